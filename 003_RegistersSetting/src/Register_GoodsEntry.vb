' Turns scanned or typed codes and money-in/out amounts into line items for the Register, and
' builds the text for the customer display and the total labels. Each entry is kept in two arrays:
' goodsItem holds the item structures, and tableItem holds rows whose type and index point back
' into goodsItem. A trailing goodsItem entry with no name and a nonzero quantity is treated as a
' pending entry. The next scan or Enter absorbs it and removes it from both arrays before the real
' item is appended. For scanned goods, the item is priced, then CalcMember runs, then
' AddGoodsItem, then CalcMmt, and DisplayOrder shows the result.
Imports System.Drawing.Printing
Imports DotNetBarcode
Imports JRO
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports Ionic.Zip

Partial Public Class Register

    '//商品情報

    '//小計の割引があればこちらに入る


    Private Sub DisplayCustomerSub(ByVal goods As goodsItemStructure, Optional ByVal goodsType As Integer = 1)

        ' Builds up to five display strings and passes them to SetDisplay: a katakana summary
        ' line, the item name, a price line, an optional quantity/unit line, and the grand total.
        ' Each string starts empty, so a branch that does not set one leaves it blank. A goodsType
        ' outside 1 to 7 produces only the total line.
        Dim subtotal As String = ""
        Dim name As String = ""
        Dim price As String = ""
        Dim amount As String = ""
        Dim total As String = ""

        ' An item with zero quantity, no name and zero amount counts as empty, and the summary
        ' shows only the grand total. The Space(20) prefix fills the same 20 columns that the
        ' label-plus-amount part takes in the other branches.
        If goods.goodsQuantity = 0 AndAlso (goods.goodsName Is Nothing OrElse goods.goodsName.Length = 0) AndAlso goods.goodsAmount = 0 Then
            If isTrial = True Then
                ' When isTrial is set, each total digit and comma is replaced by an asterisk.
                ' Example: a cashTotal of 12345 formats as "12,345", which has 6 characters, so
                ' "******" is padded to 15.
                subtotal = Space(20) & "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15)
            Else
                subtotal = Space(20) & "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15)
            End If
        Else
            ' In every branch, the half-width label length plus the pad width comes to 20.
            ' Examples: ｼｮｳﾋﾝ has 5 characters plus 15, ﾏﾄﾒﾋﾞｷ has 6 plus 14, ｳﾘｶｹ has 4 plus 16,
            ' and ｼｮｳｹｲﾋﾞｷ has 8 plus 12. A voiced mark is counted as its own character. This
            ' keeps ｺﾞｳｹｲ and the total in the same columns.
            If goodsType = 1 Then '//商品
                Dim opt As String = ""
                ' The discount note is shown only for a nonzero discount. discountType 1 is
                ' labelled as a 割 (tenths) discount, and any other type as a yen amount.
                If goods.discountAmount <> 0 Then
                    If goods.discountType = 1 Then
                        opt = "(" & goods.discountAmount.ToString & "割引)"
                    Else
                        opt = "(" & goods.discountAmount.ToString & "円引)"
                    End If
                End If
                If isTrial = True Then
                    subtotal = "ｼｮｳﾋﾝ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 15) & "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15)
                Else
                    subtotal = "ｼｮｳﾋﾝ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 15) & "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15)
                End If
                name = goods.goodsName
                ' The quantity is padded to 7 and the line amount to 13, which fills the same 20
                ' columns. Example: quantity 3 and amount 1500 give "3点" right-aligned in 7
                ' columns and "1,500円" in 13.
                price = MyString.PadLeft(goods.goodsQuantity & "点", 7) & MyString.PadLeft(goods.goodsAmount.ToString("#,0") & "円", 13)
                amount = MyString.PadLeft("@" & goods.goodsPrice.ToString("#,0") & "円" & opt, 20)
            ElseIf goodsType = 2 Then 'まとめ引き
                If isTrial = True Then
                    subtotal = "ﾏﾄﾒﾋﾞｷ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 14) & "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15)
                Else
                    subtotal = "ﾏﾄﾒﾋﾞｷ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 14) & "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15)
                End If
                name = "まとめ引き"
                price = MyString.PadLeft(goods.goodsAmount.ToString("#,0") & "円", 20)
            ElseIf goodsType = 3 Then '空瓶
                If isTrial = True Then
                    subtotal = "ｱｷﾋﾞﾝ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 15) & "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15)
                Else
                    subtotal = "ｱｷﾋﾞﾝ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 15) & "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15)
                End If
                name = "空瓶"
                price = MyString.PadLeft(goods.goodsAmount.ToString("#,0") & "円", 20)
            ElseIf goodsType = 4 Then '商品券
                If isTrial = True Then
                    subtotal = "ｷﾞﾌﾄｹﾝ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 14) & "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15)
                Else
                    subtotal = "ｷﾞﾌﾄｹﾝ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 14) & "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15)
                End If
                name = "ギフト券"
                price = MyString.PadLeft(goods.goodsAmount.ToString("#,0") & "円", 20)
                ' The quantity/unit line appears only when more than one voucher is counted in
                ' either direction. The unit price is printed with its sign flipped, because these
                ' items carry negative prices.
                If Math.Abs(goods.goodsQuantity) > 1 Then
                    amount = MyString.PadLeft(goods.goodsQuantity.ToString & "枚", 7) & MyString.PadLeft("@" & (-goods.goodsPrice).ToString("#,0") & "円", 13)
                End If
            ElseIf goodsType = 5 Then '売掛
                If isTrial = True Then
                    subtotal = "ｳﾘｶｹ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 16) & "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15)
                Else
                    subtotal = "ｳﾘｶｹ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 16) & "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15)
                End If
                name = "売掛"
                price = MyString.PadLeft(goods.goodsAmount.ToString("#,0") & "円", 20)
            ElseIf goodsType = 6 Then 'クーポン
                ' A coupon whose code equals DB.POINTCHANGE_CODE is labelled ﾎﾟｲﾝﾄ instead of
                ' ｸｰﾎﾟﾝ. Everything else in the coupon output is the same.
                If goods.goodsCode = DB.POINTCHANGE_CODE Then '//ポイント交換読込
                    If isTrial = True Then
                        subtotal = "ﾎﾟｲﾝﾄ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 15) & "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15)
                    Else
                        subtotal = "ﾎﾟｲﾝﾄ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 15) & "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15)
                    End If
                Else
                    If isTrial = True Then
                        subtotal = "ｸｰﾎﾟﾝ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 15) & "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15)
                    Else
                        subtotal = "ｸｰﾎﾟﾝ" & MyString.PadLeft(goods.goodsAmount.ToString("#,0"), 15) & "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15)
                    End If
                End If
                name = goods.goodsName
                price = MyString.PadLeft(goods.goodsAmount.ToString("#,0") & "円", 20)
                If Math.Abs(goods.goodsQuantity) > 1 Then
                    amount = MyString.PadLeft(goods.goodsQuantity.ToString & "枚", 7) & MyString.PadLeft("@" & (-goods.goodsPrice).ToString("#,0") & "円", 13)
                End If
            ElseIf goodsType = 7 Then
                '小計割引
                If isTrial Then
                    ' The subtotal discount takes its amount from the class field
                    ' subtotalDiscount, not from the goods argument. Only the name comes from
                    ' goods.
                    subtotal = "ｼｮｳｹｲﾋﾞｷ" & MyString.PadLeft(subtotalDiscount.goodsAmount.ToString("#,0"), 12) & "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15)
                Else
                    subtotal = "ｼｮｳｹｲﾋﾞｷ" & MyString.PadLeft(subtotalDiscount.goodsAmount.ToString("#,0"), 12) & "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15)
                End If
                name = goods.goodsName
                price = MyString.PadLeft(subtotalDiscount.goodsAmount.ToString("#,0") & "円", 20)
            End If
        End If

        ' The total line is built the same way for every goodsType, including the empty case, with
        ' the same asterisk masking in trial mode.
        If isTrial = True Then
            total = "合  計:" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c) & "円", 13)
        Else
            total = "合  計:" & MyString.PadLeft(cashTotal.ToString("#,0") & "円", 13)
        End If
        Call SetDisplay(subtotal, name, price, amount, total, False)

    End Sub

    Private Sub SetDisplayText(ByVal cashTotal As String, ByVal diff As String, ByVal point As String, ByVal pointTarget As String, ByVal goodsCount As String, ByVal y10000 As String)
        ' When called from a thread other than the one owning the labels, the method re-enters
        ' itself through Invoke with the same six values, so the label writes run on the UI
        ' thread.
        If f.InvokeRequired = True Then
            Dim d As New SetDisplayTextInvoker(AddressOf SetDisplayText)
            f.Invoke(d, New Object() {cashTotal, diff, point, pointTarget, goodsCount, y10000})
        Else
            ' Each value is shown twice. The cash total goes to TotalLabel and subTotalLabel4, and
            ' y10000 goes to TotalSubLabel2 and subTotalLabel7.
            TotalLabel.Text = cashTotal
            subTotalLabel4.LText = cashTotal
            TotalSubLabel.Text = diff
            TotalSubLabel3.Text = point
            TotalSubLabel4.LText = pointTarget
            TotalSubLabel5.LText = goodsCount
            TotalSubLabel2.LText = y10000
            subTotalLabel7.LText = y10000
        End If
    End Sub

    '//金額から商品情報を取得
    Private Sub GetPriceRow(ByVal inputText As String, ByVal janFlag As Boolean)

        ' The flag is cleared on every call, so after the call it reflects only this lookup. It is
        ' set again below when a case price or a price is missing.
        priceSearchFailer = False

        Dim inputCode As Double = 0.0 '//仮の値を入れる,商品番号
        ' Non-numeric text leaves inputCode at 0, and zero or negative codes return here, so the
        ' test inputCode > 0 below always holds. 13-digit codes are exact in a Double, which holds
        ' integers up to 2^53.
        Double.TryParse(inputText, inputCode)
        If inputCode <= 0 Then
            Exit Sub
        End If

        Dim storeNo As Integer = Config.GetStoreNo

        Dim goodsR As DataRow = Nothing '//商品その1行
        Dim goodsCode As Double = 0.0
        Dim goodsName As String = Nothing
        Dim goodsPrice As Long = 0 '//値段
        Dim campaignFlag As Boolean = False '//キャンペーンフラグ
        Dim nonPointGoods As Integer = 0 '//非ポイント対象
        Dim goodsPriceNonMemberR As Long = 0
        Dim pointNonMemberR As Integer = 0
        Dim goodsPriceMemberR As Long = 0
        Dim pointMemberR As Integer = 0
        Dim goodsPriceMailMemberR As Long = 0
        Dim pointMailMemberR As Integer = 0
        Dim goodsPriceProMemberR As Long = 0
        Dim pointProMemberR As Integer = 0
        Dim goodsPriceSpecialR As Long = 0
        Dim pointSpecialR As Integer = 0
        Dim costPriceR As Double = 0.0
        Dim costPrice2R As Double = 0.0
        Dim sectionCode As Double = 0.0
        Dim sectionName As String = Nothing
        Dim sectionPoint As Double = 0.0
        Dim sectionTaxConfig As Integer = 0
        Dim costPriceTaxConfig As Integer = 0

        Dim mmtRows() As DataRow = Nothing '//マルチ

        If inputCode > 0 Then

            Dim priceSearchPass As Boolean = True

            ' A scan is treated as a member card only when it has the same digit count as
            ' memberCardStart and falls within memberCardStart to memberCardEnd inclusive.
            ' Example: with a start of 2000000000000 and an end of 2000000009999, the scan
            ' 2000000000123 selects the member, while the 12-digit 200000000012 does not.
            If janFlag = True AndAlso memberCardStart > 0 AndAlso memberCardStart.ToString.Length = inputCode.ToString.Length AndAlso inputCode >= memberCardStart AndAlso inputCode <= memberCardEnd Then
                MemberButtonLabelClick(inputCode)

            ElseIf janFlag AndAlso inputText.Length = 10 Then '//10桁タグ箇所
                ' A 10-character scan is handled as an order tag. All lines of that order are
                ' loaded at once instead of looking up a single item.
                Dim flag As Boolean = True
                If Config.GetRegiSameLabel = True Then '//同一商品チェック
                    ' prePlu1 = 3 marks that the previous scan was an order tag. A
                    ' DialogResult.Cancel from the warning skips loading this tag.
                    If Me.prePlu1 = 3 AndAlso inputCode = prePlu2 Then
                        PlayWarning()
                        SetBeep(1)
                        If MsgBoxForm.ShowBox(f, "同一商品通知", "同一商品です", "取消", "続行", 0, 0) = DialogResult.Cancel Then
                            flag = False
                        End If
                        SetBeep(0)
                    End If
                    ' The last scan is recorded whenever the same-label check is enabled, whether
                    ' or not a warning was shown.
                    prePlu1 = 3
                    prePlu2 = inputCode
                End If
                If flag = True Then
                    ' totalModeFlag 1 runs F9_SubTotal and 2 runs F5_Clear before the order lines
                    ' are added. Both checks run in sequence against the current flag value.
                    If Me.totalModeFlag = 1 Then
                        Call F9_SubTotal()
                    End If
                    If Me.totalModeFlag = 2 Then
                        Call F5_Clear()
                    End If
                    Dim orderExist As Integer = 0
                    ' orderCustomerCode lists every order tag already loaded in this sale, so
                    ' scanning the same tag again adds nothing.
                    If Me.orderCustomerCode IsNot Nothing AndAlso Me.orderCustomerCode.Length > 0 Then
                        For i = 0 To Me.orderCustomerCode.Length - 1 Step 1
                            If Me.orderCustomerCode(i) = CInt(inputCode) Then
                                orderExist = 1
                                Exit For
                            End If
                        Next
                    End If
                    If orderExist = 0 Then
                        '//DBから商品取得
                        Dim orderRes As String()() = Nothing
                        Dim result As Integer = DB.GetOrder(CInt(inputCode), orderRes)
                        ' Each row is read by position: 0 code, 1 name, 2 unit price, 3 quantity,
                        ' 4 amount, 5 no-discount flag, 6 no-point flag. The one goods structure
                        ' is reused across rows, and each field is overwritten per row.
                        If result = 0 AndAlso orderRes IsNot Nothing AndAlso orderRes.Length > 0 Then
                            Dim goods As goodsItemStructure = Nothing
                            For i As Integer = 0 To orderRes.Length - 1 Step 1
                                goods.goodsCode = CInt(orderRes(i)(0))
                                goods.goodsName = orderRes(i)(1)
                                goods.goodsPrice = CInt(orderRes(i)(2))
                                goods.goodsQuantity = CInt(orderRes(i)(3))
                                goods.discountAmount = 0
                                goods.goodsAmount = CInt(orderRes(i)(4))
                                goods.nonDiscount = CInt(orderRes(i)(5))
                                goods.nonPoint = CInt(orderRes(i)(6))
                                ' Rows with quantity 0 are skipped. The rest follow the same order
                                ' as single items: tax rate, CalcMember, AddGoodsItem, then
                                ' CalcMmt.
                                If goods.goodsQuantity <> 0 Then
                                    Dim goodsDR As DataRow = Nothing '//商品その1行
                                    result = DB.GetGoodsInfo(orderRes(i)(0), False, goodsDR)
                                    Call DB.GetTaxRate(goods.tax, Now)
                                    Call CalcMember(goods)
                                    Call AddGoodsItem(goods)
                                    Call CalcMmt(goods, Nothing, 0, False)
                                End If
                            Next
                            ' The tag is appended to orderCustomerCode after the loop, once
                            ' GetOrder has returned a non-empty result. This happens even if every
                            ' row had quantity 0.
                            If Me.orderCustomerCode Is Nothing OrElse Me.orderCustomerCode.Length = 0 Then
                                Me.orderCustomerCode = New Integer(0) {}
                                Me.orderCustomerCode(0) = CInt(inputCode)
                            Else
                                ReDim Preserve Me.orderCustomerCode(Me.orderCustomerCode.Length)
                                Me.orderCustomerCode(Me.orderCustomerCode.Length - 1) = CInt(inputCode)
                            End If
                            Call DisplayOrder(Nothing, 1, True, False)
                        End If
                    End If
                End If

                ' The input box is cleared after an order tag in every outcome, including a
                ' skipped duplicate or an order that was already loaded.
                Call InputTextBox.Clear()

            Else
                ' This branch handles a regular item lookup. prePlu1 uses 1 for a JAN scan and 2
                ' for a typed code, so a warning appears only when both the kind and the code
                ' match the previous entry.
                Dim flagR As Boolean = True
                If Config.GetRegiSameLabel = True Then '//同一商品チェック
                    If janFlag = True AndAlso Me.prePlu1 = 1 AndAlso inputCode = prePlu2 Then
                        PlayWarning()
                        SetBeep(1)
                        ' Here the scan continues only if the dialog returns DialogResult.Cancel.
                        ' Any other result sets flagR to False and nothing is registered.
                        If MsgBoxForm.ShowBox(f, "同一商品通知", "同一商品です", "取消", "続行", 0, 0) <> DialogResult.Cancel Then
                            flagR = False
                        End If
                        SetBeep(0)

                    ElseIf janFlag = False AndAlso Me.prePlu1 = 2 AndAlso inputCode = prePlu2 Then
                        PlayWarning()
                        SetBeep(1)
                        If MsgBoxForm.ShowBox(f, "同一商品通知", "同一商品です", "取消", "続行", 0, 0) <> DialogResult.Cancel Then
                            flagR = False
                        End If
                        SetBeep(0)
                    End If

                    If janFlag = True Then
                        Me.prePlu1 = 1
                    Else
                        Me.prePlu1 = 2
                    End If
                    prePlu2 = inputCode
                End If

                If flagR = True Then
                    ' AndAlso binds tighter than OrElse, so this reads as (JAN and lookup returned
                    ' 0) or (not JAN and lookup returned 0 and goodsR was found). A JAN scan can
                    ' therefore arrive here with goodsR Nothing. A typed code passes the number as
                    ' a Double instead of as a string.
                    If janFlag = True AndAlso DB.GetPriceRow(inputCode.ToString, storeNo, Me.caseFlag, False, goodsR, goodsPrice, nonPointGoods, campaignFlag, sectionName, sectionPoint, mmtRows, goodsPriceNonMemberR, pointNonMemberR, goodsPriceSpecialR, pointSpecialR, goodsPriceMemberR, pointMemberR, goodsPriceMailMemberR, pointMailMemberR, goodsPriceProMemberR, pointProMemberR, costPriceR, costPrice2R, sectionTaxConfig, costPriceTaxConfig) = 0 OrElse janFlag = False AndAlso DB.GetPriceRow(inputCode, storeNo, Me.caseFlag, False, goodsR, goodsPrice, nonPointGoods, campaignFlag, sectionName, sectionPoint, mmtRows, goodsPriceNonMemberR, pointNonMemberR, goodsPriceSpecialR, pointSpecialR, goodsPriceMemberR, pointMemberR, goodsPriceMailMemberR, pointMailMemberR, goodsPriceProMemberR, pointProMemberR, costPriceR, costPrice2R, sectionTaxConfig, costPriceTaxConfig) = 0 AndAlso goodsR IsNot Nothing Then

                        ' A JAN with no goods row falls back to GetEasyRegGoodsInfo. When caseFlag
                        ' is set, that path uses the group price instead of the single price.
                        If janFlag = True AndAlso goodsR Is Nothing Then
                            Dim goodsGroupPrice As Long = 0
                            If DB.GetEasyRegGoodsInfo(inputCode, goodsCode, goodsName, goodsPrice, goodsGroupPrice, sectionCode, sectionTaxConfig) = 0 Then
                                If Me.caseFlag <> 0 Then
                                    goodsPrice = goodsGroupPrice
                                End If
                            End If
                        Else
                            Double.TryParse(goodsR.Item("GoodsCode").ToString, goodsCode)
                            goodsName = goodsR.Item("GoodsName").ToString
                            Double.TryParse(goodsR.Item("SectionCode").ToString, sectionCode)
                        End If


                        ' In case mode, a zero price stops the entry. The code is put back
                        ' selected in the input box, priceSearchFailer is set, and the sale input
                        ' is cleared with F5_Clear.
                        If Me.caseFlag <> 0 AndAlso goodsPrice = 0 Then
                            Call PlayWarning()
                            SetBeep(1)
                            SetInputTextBox(inputText)
                            Call SetInputTextBoxSelectAll()
                            Call MsgBoxForm.ShowBox(f, "ケース価格", "ケース価格がありません", "了解", 0, 0)
                            Me.priceSearchFailer = True
                            Call F5_Clear()
                        Else

                            ' With a zero price, a DialogResult.Cancel from the dialog makes
                            ' priceSearchPass False. The method then ends by opening
                            ' F3_ManualInput.
                            If goodsPrice = 0 Then
                                Call PlayWarning()
                                SetBeep(1)
                                If MsgBoxForm.ShowBox(f, "価格", "価格がありません", "了解", "簡易登録", 0, 0) = DialogResult.Cancel Then
                                    priceSearchPass = False
                                End If
                                Me.priceSearchFailer = True
                                Call F5_Clear()

                            End If

                            ' When neither a code nor a price was found, nothing is registered.
                            ' The scanned text is left selected so it can be corrected.
                            If goodsCode = 0 AndAlso goodsPrice = 0 Then

                                Call SetInputTextBox(inputText)
                                Call SetInputTextBoxSelectAll()

                            Else

                                Dim goodsItem As goodsItemStructure = Nothing '//商品クラス
                                Dim subtractFlag As Boolean = False '//引数,ｸｰﾎﾟﾝ,返品、キャンセルしたら残らないけどプラスただ、リターンのマイナス価格もあるから仕方ない。

                                '//既存の商品にまとめる
                                If Not Me.goodsItem Is Nothing AndAlso Me.goodsItem.Length > 0 AndAlso Me.goodsItem(Me.goodsItem.Length - 1).goodsName Is Nothing AndAlso Me.goodsItem(Me.goodsItem.Length - 1).goodsQuantity <> 0 Then
                                    ' A pending nameless entry supplies the structure for this
                                    ' item, so its quantity, and any discount it holds, carry over
                                    ' to the scanned goods.
                                    goodsItem = Me.goodsItem(Me.goodsItem.Length - 1)

                                    Dim tableCount As Integer = 0
                                    ' tableItem is compacted in place. Rows pointing at the
                                    ' pending entry are dropped, and subtractFlag records that one
                                    ' was removed. Example: three rows where row 1 points at goods
                                    ' index 4, the last, leave tableCount 2, and the array shrinks
                                    ' to two rows.
                                    If Not Me.tableItem Is Nothing AndAlso Me.tableItem.Length > 1 Then
                                        For i = 0 To Me.tableItem.Length - 1
                                            If Me.tableItem(i).type <> DataType.goods OrElse Me.tableItem(i).index <> (Me.goodsItem.Length - 1) Then
                                                Me.tableItem(tableCount) = Me.tableItem(i)
                                                tableCount += 1
                                            Else
                                                subtractFlag = True
                                            End If
                                        Next

                                    ElseIf Not Me.tableItem Is Nothing AndAlso Me.tableItem.Length = 1 Then
                                        ' A single-row table is dropped whole. tableCount stays 0,
                                        ' so tableItem becomes Nothing below.
                                        subtractFlag = True
                                    End If
                                    If tableCount = 0 Then
                                        Me.tableItem = Nothing
                                    ElseIf tableCount < Me.tableItem.Length Then
                                        ReDim Preserve Me.tableItem(tableCount - 1)
                                    End If

                                    ' The pending entry is always the last goodsItem element, so
                                    ' shrinking the array by one removes exactly that entry.
                                    If Me.goodsItem.Length > 1 Then
                                        ReDim Preserve Me.goodsItem(Me.goodsItem.Length - 2)
                                    Else
                                        Me.goodsItem = Nothing
                                    End If
                                Else
                                    ' Without a pending entry, a newly scanned item starts at
                                    ' quantity 1.
                                    goodsItem.goodsQuantity = 1
                                End If

                                '//商品情報
                                goodsItem.goodsCode = goodsCode
                                goodsItem.goodsName = goodsName
                                '//不正操作モード以外は開く
                                If Me.opeModeFlag = 6 Then
                                    ' In opeModeFlag 6, the base price and the member, mail-member
                                    ' and pro-member prices are forced to 0 before they are copied
                                    ' into the item.
                                    goodsPrice = 0
                                    goodsPriceMemberR = 0
                                    goodsPriceMailMemberR = 0
                                    goodsPriceProMemberR = 0
                                End If
                                goodsItem.goodsPrice = goodsPrice
                                goodsItem.campaignFlag = IIf(campaignFlag = True, 1, 0)

                                goodsItem.netGoodsPrice = goodsPrice

                                If Not goodsR Is Nothing AndAlso goodsR.Item("Discount") IsNot DBNull.Value Then
                                    goodsItem.nonDiscount = goodsR.Item("Discount")
                                Else
                                    goodsItem.nonDiscount = 0
                                End If

                                goodsItem.nonPoint = nonPointGoods

                                '//一時的
                                goodsItem.goodsPrice = goodsPrice
                                goodsItem.nonPoint = nonPointGoods

                                ' The non-member price copies goodsPrice, while the member tiers
                                ' take their own looked-up prices and points.
                                goodsItem.goodsPriceNonMember = goodsPrice
                                goodsItem.pointNonMember = nonPointGoods


                                goodsItem.goodsPriceMember = goodsPriceMemberR
                                goodsItem.pointMember = pointMemberR

                                goodsItem.goodsPriceMailMember = goodsPriceMailMemberR
                                goodsItem.pointMailMember = pointMailMemberR

                                goodsItem.goodsPriceProMember = goodsPriceProMemberR
                                goodsItem.pointProMember = pointProMemberR

                                goodsItem.netCostPrice = MyRound.Round(costPriceR, 5, -3)
                                goodsItem.netCostPrice2 = MyRound.Round(costPrice2R, 5, -3)

                                goodsItem.sectionCode = sectionCode
                                goodsItem.sectionName = sectionName
                                goodsItem.sectionPoint = sectionPoint

                                goodsItem.taxConfig = sectionTaxConfig
                                goodsItem.netCostPriceTaxConfig = costPriceTaxConfig
                                goodsItem.netCostPrice2TaxConfig = costPriceTaxConfig

                                ' The tax rate is read for the current time at each scan.
                                Call DB.GetTaxRate(goodsItem.tax, Now)

                                If Not goodsR Is Nothing AndAlso goodsR.Item("Capacity") IsNot DBNull.Value Then
                                    Double.TryParse(goodsR.Item("Capacity").ToString, goodsItem.capacity)
                                Else
                                    goodsItem.capacity = 0.0
                                End If

                                If Not goodsR Is Nothing AndAlso goodsR.Item("CaseAmount") IsNot DBNull.Value Then
                                    Integer.TryParse(goodsR.Item("CaseAmount").ToString, goodsItem.caseAmount)
                                Else
                                    goodsItem.caseAmount = 0
                                End If

                                ' In case mode, the entered quantity is kept as a case count in
                                ' goodsCaseQuantity before SetCase(False) runs.
                                If Me.caseFlag <> 0 Then
                                    goodsItem.goodsCaseQuantity = goodsItem.goodsQuantity
                                    Call SetCase(False)
                                End If

                                If Not goodsR Is Nothing AndAlso goodsR.Item("GoodsType") IsNot DBNull.Value Then
                                    Integer.TryParse(goodsR.Item("GoodsType").ToString, goodsItem.goodsType)
                                End If

                                ' The amount is (unit price minus discount) times quantity.
                                ' discountType 0 subtracts a yen amount, and any other type
                                ' subtracts a percentage of the price. Example: price 500,
                                ' discountType 1, discount 10 and quantity 2 give (500 − 50) × 2 =
                                ' 900. With discountType 0 and a discount of 30, the result is
                                ' (500 − 30) × 2 = 940.
                                goodsItem.goodsAmount = (goodsItem.goodsPrice - CInt(IIf(goodsItem.discountType = 0, goodsItem.discountAmount, goodsItem.goodsPrice * goodsItem.discountAmount / 100))) * goodsItem.goodsQuantity

                                ' Only the first matching mix-and-match row is used. A null
                                ' MmtType or TaxConfig becomes 0.
                                If Not mmtRows Is Nothing AndAlso mmtRows.Length > 0 Then
                                    goodsItem.mmtCode = mmtRows(0).Item("MmtCode")
                                    goodsItem.mmtAmount = mmtRows(0).Item("Amount")
                                    goodsItem.mmtPrice = mmtRows(0).Item("Price")
                                    goodsItem.mmtType = IIf(mmtRows(0).Item("MmtType") Is DBNull.Value, 0, mmtRows(0).Item("MmtType"))
                                    goodsItem.mmtTaxConfig = IIf(mmtRows(0).Item("TaxConfig") Is DBNull.Value, 0, mmtRows(0).Item("TaxConfig"))
                                    goodsItem.mmtPoint = goodsItem.nonPoint
                                    goodsItem.mmtSectionPoint = sectionPoint
                                End If

                                ' goodsType 5 items reduce the sale, so every price, cost,
                                ' discount and mix-and-match price is negated. Example: a 1000
                                ' voucher at quantity 1 ends with goodsAmount −1000.
                                If goodsItem.goodsType = 5 Then '//金券
                                    goodsItem.goodsAmount = -goodsItem.goodsAmount
                                    goodsItem.goodsPrice = -goodsItem.goodsPrice
                                    goodsItem.goodsPriceMailMember = -goodsItem.goodsPriceMailMember
                                    goodsItem.goodsPriceMember = -goodsItem.goodsPriceMember
                                    goodsItem.goodsPriceNonMember = -goodsItem.goodsPriceNonMember
                                    goodsItem.goodsPriceProMember = -goodsItem.goodsPriceProMember
                                    goodsItem.discountAmount = -goodsItem.discountAmount
                                    goodsItem.mmtPrice = -goodsItem.mmtPrice
                                    goodsItem.netCostPrice = -goodsItem.netCostPrice
                                    goodsItem.netCostPrice2 = -goodsItem.netCostPrice2
                                    goodsItem.netGoodsPrice = -goodsItem.netGoodsPrice
                                End If

                                Call CalcMember(goodsItem)
                                ' goodsItemStructure is a value type, because its fields are set
                                ' on a variable initialized to Nothing. This assignment therefore
                                ' takes an independent copy that CalcMmt can return as the
                                ' combined line.
                                Dim mmtGoodsItem As goodsItemStructure = goodsItem
                                Dim mmtGoodsItemResult As Integer = 1

                                Dim repPlu As Boolean = False

                                Call AddGoodsItem(goodsItem)

                                Call CalcMmt(goodsItem, mmtGoodsItem, mmtGoodsItemResult, repPlu)
                                ' When CalcMmt leaves the result at 1 and no replacement is
                                ' flagged, the single item is shown along with subtractFlag.
                                ' Otherwise the mix-and-match line is shown with a full redraw.
                                If mmtGoodsItemResult = 1 AndAlso repPlu = False Then
                                    Call DisplayOrder(goodsItem, mmtGoodsItemResult, False, subtractFlag)
                                Else
                                    Call DisplayOrder(mmtGoodsItem, mmtGoodsItemResult, True, False)
                                End If

                            End If
                        End If
                    Else '//該当する商品無し
                        ' An unknown JAN can go to manual entry through the dialog. An unknown
                        ' typed code only shows a message. Both clear the sale input.
                        Call PlayWarning()
                        SetBeep(1)
                        If janFlag = True Then
                            Call SetInputTextBox(inputText)
                            Call SetInputTextBoxSelectAll()
                            If MsgBoxForm.ShowBox(f, "価格", "価格がありません", "了解", "簡易登録", 0, 0) = DialogResult.Cancel Then
                                priceSearchPass = False
                            End If
                            Call F5_Clear()
                        Else
                            Call MsgBoxForm.ShowBox(f, "価格", "商品がありません", "了解", 0, 0)
                            Call F5_Clear()
                        End If
                    End If
                End If
            End If

            ' This runs last, after any F5_Clear above, so manual input starts from a cleared
            ' input.
            If priceSearchPass = False Then
                Call F3_ManualInput()
            End If
        End If

    End Sub

    '//エンターボタン押下
    Public Sub PressEnter()

        ' In opeModeFlag 2 (money in) and 3 (money out), Enter records the typed amount as a line.
        ' In any other mode, Enter goes to F10_Check.
        If Me.opeModeFlag = 2 OrElse Me.opeModeFlag = 3 Then '//入出金

            ' The text is captured before the box is cleared, because it is parsed further down.
            Dim str As String = InputTextBox.Text
            SetInputTextBox("")

            ' An amount is recorded when text was typed or when y10000Flag holds counted
            ' ten-thousands. Otherwise Enter goes to checkout.
            If str.Length > 0 OrElse y10000Flag > 0 Then

                Call PlayPi()

                Dim goodsItem As New goodsItemStructure '//商品クラス

                ' A pending nameless entry is absorbed and removed exactly as in GetPriceRow, so
                ' its quantity multiplies the amount entered here.
                If Not Me.goodsItem Is Nothing AndAlso Me.goodsItem.Length > 0 AndAlso Me.goodsItem(Me.goodsItem.Length - 1).goodsName Is Nothing AndAlso Me.goodsItem(Me.goodsItem.Length - 1).goodsQuantity <> 0 Then

                    goodsItem = Me.goodsItem(Me.goodsItem.Length - 1)

                    Dim tableCount As Integer = 0
                    If Not Me.tableItem Is Nothing AndAlso Me.tableItem.Length > 1 Then
                        For i = 0 To Me.tableItem.Length - 1
                            If Me.tableItem(i).type <> DataType.goods OrElse Me.tableItem(i).index <> (Me.goodsItem.Length - 1) Then
                                Me.tableItem(tableCount) = Me.tableItem(i)
                                tableCount += 1
                            End If
                        Next
                    End If
                    If tableCount = 0 Then
                        Me.tableItem = Nothing
                    ElseIf tableCount < Me.tableItem.Length Then
                        ReDim Preserve Me.tableItem(tableCount - 1)
                    End If

                    If Me.goodsItem.Length > 1 Then
                        ReDim Preserve Me.goodsItem(Me.goodsItem.Length - 2)
                    Else
                        Me.goodsItem = Nothing
                    End If
                Else
                    goodsItem.goodsQuantity = 1
                End If

                ' Text that is not a number gives a price of 0, and with no ten-thousands added,
                ' no line is added.
                Long.TryParse(str, goodsItem.goodsPrice)

                ' Each count in y10000Flag adds 10000. Example: a flag of 2 and typed text "500"
                ' give 20500. The flag and both of its labels are then reset.
                If y10000Flag > 0 Then
                    goodsItem.goodsPrice += y10000Flag * 10000
                    y10000Flag = 0
                    Call SetMyLabelText(TotalSubLabel2, "")
                    Call SetMyLabelText(subTotalLabel7, "")
                End If

                If goodsItem.goodsPrice > 0 Then

                    ' Mode 2 names the line with DB.INPUT_NAME/INPUT_CODE, and mode 3 with
                    ' DB.OUTPUT_NAME/OUTPUT_CODE.
                    If Me.opeModeFlag = 2 Then
                        goodsItem.goodsName = DB.INPUT_NAME
                        goodsItem.goodsCode = DB.INPUT_CODE
                    Else
                        goodsItem.goodsName = DB.OUTPUT_NAME
                        goodsItem.goodsCode = DB.OUTPUT_CODE
                    End If

                    ' These lines have no discount, so the amount is simply price times quantity.
                    goodsItem.goodsAmount = goodsItem.goodsPrice * goodsItem.goodsQuantity

                    '//配列追加
                    If Not Me.goodsItem Is Nothing AndAlso Me.goodsItem.Length > 0 Then
                        ' The line is appended directly, without AddGoodsItem. It also skips
                        ' CalcMember and CalcMmt, which scanned goods go through.
                        ReDim Preserve Me.goodsItem(Me.goodsItem.Length)
                    Else
                        ReDim Me.goodsItem(0)
                    End If

                    Me.goodsItem(Me.goodsItem.Length - 1) = goodsItem

                    If Me.tableItem Is Nothing OrElse Me.tableItem.Length = 0 Then
                        ReDim Me.tableItem(0)
                    Else
                        ReDim Preserve Me.tableItem(Me.tableItem.Length)
                    End If
                    Me.tableItem(Me.tableItem.Length - 1).type = DataType.goods
                    ' The new table row points at the last goodsItem index, keeping both arrays in
                    ' step.
                    Me.tableItem(Me.tableItem.Length - 1).index = Me.goodsItem.Length - 1

                    Call DisplayOrder(Nothing, 1, True, False)

                End If

                Call PlayPi()

            Else
                ' With no items in the sale, Enter on empty input does nothing in these modes.
                If Not Me.goodsItem Is Nothing Then
                    Call F10_Check()
                End If
            End If
        Else
            Call F10_Check()
        End If
    End Sub

    ''' <summary>
    ''' Appends one item to goodsItem, then adds a tableItem row of type goods that points at the
    ''' new last index. Callers rely on the item landing at goodsItem.Length − 1.
    ''' </summary>
    Private Function AddGoodsItem(ByVal add As goodsItemStructure) As Integer
        Dim index As Integer = 0

        ' An empty or missing array starts with a single element. Otherwise the array grows by one
        ' and keeps its existing items.
        If goodsItem Is Nothing OrElse goodsItem.Length = 0 Then
            ReDim goodsItem(0)
        Else
            ReDim Preserve goodsItem(goodsItem.Length)
        End If
        goodsItem(goodsItem.Length - 1) = add

        ' Only Nothing restarts tableItem. An existing array, even an empty one, grows by one.
        If tableItem Is Nothing Then
            ReDim tableItem(0)
        Else
            ReDim Preserve tableItem(tableItem.Length)
        End If
        tableItem(tableItem.Length - 1).type = DataType.goods
        tableItem(tableItem.Length - 1).index = goodsItem.Length - 1

        Return index

    End Function
End Class
