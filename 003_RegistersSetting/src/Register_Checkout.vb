' Finalizes the sale on the register form when the total key is pressed, or cancels it when
' stopCheck is True. check first recomputes net prices for the goods items. For operation modes 2
' to 5 it then writes a slip straight from goodsItem. Otherwise it adds up the cash tendered and
' updates the customer display, and once enough money is in it builds the slip and its rows,
' applies point use, writes through DB.PutReceiptSlip and prints receipts. The form-level
' totalModeFlag carries state between calls: 1 while more tender is awaited, 2 while totaling and
' 3 after a completed sale. Member fields, point and the totals are shared with the rest of the
' Register class and are reset here after a successful sale.
Option Strict Off
Option Explicit On

Imports Utility.Mouse

Partial Public Class Register



    ''' <summary>
    ''' stopCheck True runs the cancel flow: no confirmation, no trial limit, tender and change
    ''' forced to 0, no point handling, no drawer opening, and a stop receipt instead of the normal
    ''' one.
    ''' </summary>
    Private Sub check(ByVal stopCheck As Boolean)

        ' A beep sounds on every call. When beepFlag is set, the warning sound replaces the whole
        ' operation and nothing else happens.
        PlayPi()
        If beepFlag Then
            PlayWarning()
            Exit Sub
        End If

        ' More than seven characters in the input box asks for confirmation first. The sale goes
        ' on only when the dialog returns MsgBoxResult.Cancel; any other answer leaves everything
        ' untouched.
        If stopCheck = False AndAlso Not (InputTextBox.Text Is Nothing) AndAlso InputTextBox.Text.Length > 7 Then
            If MsgBoxForm.ShowBox(f, "確認", "現計でよろしいですか？", "いいえ", "現計", 0, 0) <> MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        Dim receiptSlipCode As Double
        receiptSlipCode = 0

        ' The fetched code is used only for the trial limit, because both paths below set
        ' receiptSlipCode to 1 before writing.
        DB.GetReceiptSlipCode(trainingMode, receiptSlipCode)

        ' A fetched 51 stops a trial build here, while 50 still goes through.
        If stopCheck = False AndAlso isTrial = True AndAlso receiptSlipCode > 50 Then
            MsgBoxForm.ShowBox(f, "体験版", "体験版では50件までの登録しかできません。", "了解", 0, 0)
            Exit Sub
        End If

        Dim receiptSlipInfo() As String
        Dim receiptGoodsInfo()() As String


        Dim i As Integer


        ' Recomputes netGoodsPrice for each item before either path writes it: price less the
        ' item's own discount, its share of a matching mmtItem and its share of any subtotal
        ' discount.
        If Not goodsItem Is Nothing AndAlso goodsItem.Length > 0 Then
            For i = 0 To goodsItem.Length - 1
                ' discountType 0 makes discountAmount a fixed amount; otherwise it is a percentage
                ' of goodsPrice, e.g. price 800 with discountAmount 25 gives 200. IIf evaluates
                ' both branches either way.
                Dim discount As Double = IIf(goodsItem(i).discountType = 0, goodsItem(i).discountAmount, goodsItem(i).goodsPrice * goodsItem(i).discountAmount / 100)
                Dim mmtDiscount As Double = 0
                Dim subtotalDiscountAmount As Double = 0


                If Not mmtIndex Is Nothing AndAlso mmtIndex.Length > 0 Then
                    Dim j As Integer
                    For j = 0 To mmtIndex.Length - 1
                        ' When several mmtIndex entries carry the item's mmtCode, the last one
                        ' wins. The share is the negated goodsAmount over mmtAmount, e.g.
                        ' goodsAmount -300 and mmtAmount 3 give 100.
                        If goodsItem(i).mmtCode = mmtItem(mmtIndex(j)).mmtCode Then
                            mmtDiscount = -(mmtItem(mmtIndex(j)).goodsAmount / mmtItem(mmtIndex(j)).mmtAmount)
                        End If
                    Next
                End If

                ' Only items with goodsCode 0 or more, nonDiscount other than 3 and discountAmount
                ' 0 share the subtotal discount. Because discountAmount is 0 in both branches,
                ' discount is also 0 there.
                If subtotalDiscount.goodsCode = DB.SUBTOTAL_DISCOUNT_PERCENT_CODE _
                    AndAlso goodsItem(i).goodsCode >= 0 _
                    AndAlso goodsItem(i).nonDiscount <> 3 _
                    AndAlso goodsItem(i).discountAmount = 0 Then
                    ' For the percent code, subtotalDiscount.goodsPrice holds the rate, e.g. an
                    ' item netting 500 at a rate of 10 gets 50.
                    subtotalDiscountAmount = (goodsItem(i).goodsPrice - mmtDiscount - discount) _
                                                * (subtotalDiscount.goodsPrice / 100)
                ElseIf subtotalDiscount.goodsCode = DB.SUBTOTAL_DISCOUNT_CODE _
                            AndAlso goodsItem(i).goodsCode >= 0 _
                            AndAlso goodsItem(i).nonDiscount <> 3 _
                            AndAlso goodsItem(i).discountAmount = 0 Then
                    ' For the amount code, the discount is spread in proportion to goodsTotal,
                    ' e.g. 100 over a goodsTotal of 1000 gives an item netting 300 a share of 30.
                    subtotalDiscountAmount = (subtotalDiscount.goodsPrice _
                                                * (goodsItem(i).goodsPrice - mmtDiscount - discount)) _
                                                / goodsTotal
                End If

                ' Only rows with a positive goodsCode have netGoodsPrice written; the others keep
                ' the value they already hold.
                If goodsItem(i).goodsCode > 0 Then
                    goodsItem(i).netGoodsPrice = goodsItem(i).goodsPrice - mmtDiscount - subtotalDiscountAmount - discount
                End If

            Next
        End If

        ' Modes 2 to 5 skip tendering. The slip records sumTotal as both total and received,
        ' carries no member, point or payment breakdown, and takes its rows from goodsItem in its
        ' own order.
        If opeModeFlag = 2 OrElse opeModeFlag = 3 OrElse opeModeFlag = 4 OrElse opeModeFlag = 5 Then
            Dim receiptDate As Date
            Dim moneySign As Integer
            Dim ifOpeMode As Integer


            receiptSlipCode = 1
            receiptDate = Now
            moneySign = 1

            ' Modes 3 and 4 store every amount negated.
            If opeModeFlag = 3 OrElse opeModeFlag = 4 Then
                moneySign = -1
            End If


            ifOpeMode = opeModeFlag

            ' Thirteen fields: the mode, member 0, point 0, the operator as a name with the id in
            ' full-width parentheses, sumTotal twice, then seven zeros.
            receiptSlipInfo = New String() {ifOpeMode.ToString(), "0", "0", User.GetCurrentUserNameForReceipt() & "（" & User.GetCurrentUserId() & "）", (sumTotal * moneySign).ToString, (sumTotal * moneySign).ToString, "0", "0", "0", "0", "0", "0", "0"}

            ' With nothing rung up there is no slip to record.
            If goodsItem Is Nothing Then Exit Sub

            Dim j As Integer
            ' The array starts from Nothing, and the next line indexes row j, so each addItem call
            ' has to add exactly the row for goodsItem(j).
            receiptGoodsInfo = Nothing
            For j = 0 To goodsItem.Length - 1
                addItem(receiptGoodsInfo, goodsItem(j), moneySign)
                If opeModeFlag = 3 OrElse opeModeFlag = 5 Then
                    ' Column 3 becomes the quantity times -moneySign: in mode 3 a quantity of 2
                    ' stays 2, while in mode 5 it becomes -2.
                    receiptGoodsInfo(j)(3) = (goodsItem(j).goodsQuantity * moneySign * -1).ToString()
                End If
            Next j

            ' A return of 0 means the slip was written. On any other value nothing is printed and
            ' the sale stays on screen.
            If DB.PutReceiptSlip(trainingMode, Config.GetStoreNo, Config.GetTerminalNo, receiptSlipCode, receiptDate, receiptSlipInfo, receiptGoodsInfo, Nothing, stopCheck) = 0 Then

                If stopCheck = False Then
                    Dim errMsg As String = Nothing
                    Dim cdStatus As Integer = OposIF.OpenCashDrawer(errMsg)
                    ' Drawer statuses 0 and 1 count as normal; any other value shows the message
                    ' OposIF put into errMsg.
                    If cdStatus <> 1 AndAlso cdStatus <> 0 Then
                        MsgBoxForm.ShowBox(f, "ドロワーエラー", errMsg, "了解", 1, 0)
                    End If
                    WriteReceiptDetail(receiptSlipCode, 0)
                Else
                    WriteStopReceiptDetail()
                End If

                ClearALL()
            End If
        Else

            ' With caseFlag set, the key only clears the case and reports it; the sale is not
            ' totaled.
            If caseFlag Then
                SetCase(False)
                MsgBoxForm.ShowBox(f, "現計", "ケースをクリアします", "了解", 0, 0)
                Exit Sub
            End If

            ' totalModeFlag 2 or 3 means this sale is already totaled, so a repeated press only
            ' reaches errCheck.
            If totalModeFlag >= 2 Then
                GoTo errCheck
            End If

            ' An empty sale with every total at zero, or an empty tableItem list, also ends at
            ' errCheck.
            If sumTotal = 0 AndAlso cashTotal = 0 AndAlso bottleReturnTotal = 0 AndAlso giftcardTotal = 0 AndAlso credit1Total = 0 AndAlso credit2Total = 0 AndAlso (goodsItem Is Nothing OrElse goodsItem.Length <= 0) Then
                GoTo errCheck
            End If
            If tableItem Is Nothing OrElse tableItem.Length <= 0 Then
                GoTo errCheck
            End If

            Dim inputMoney As Double = 0


            ' With no typed amount and no y10000Flag count, an empty ReceiptMoneyLabel means exact
            ' payment of cashTotal. If the label already holds an amount, inputMoney stays 0 and
            ' the label's amount is added below.
            If (InputTextBox.Text Is Nothing OrElse InputTextBox.Text = "") AndAlso y10000Flag <= 0 Then
                If ReceiptMoneyLabel.Text Is Nothing OrElse ReceiptMoneyLabel.Text = "" Then
                    If cashTotal > 0 Then
                        inputMoney = cashTotal
                    Else
                        inputMoney = 0
                    End If
                Else
                End If
            Else
                If Not (InputTextBox.Text Is Nothing) AndAlso InputTextBox.Text <> "" Then
                    ' Fix drops any fraction, and each unit of y10000Flag adds 10000, e.g. typed
                    ' 300 with y10000Flag 2 gives 20300. The count moves into y10000Flag2 and is
                    ' cleared so it is not counted twice.
                    inputMoney = Fix(InputTextBox.Text)
                End If

                inputMoney = inputMoney + y10000Flag * 10000
                SetInputTextBox("")

                y10000Flag2 = y10000Flag2 + y10000Flag
                y10000Flag = 0

                SetMyLabelText(TotalSubLabel2, "")
                SetMyLabelText(subTotalLabel7, "")
            End If

            If Not ReceiptMoneyLabel.Text Is Nothing AndAlso ReceiptMoneyLabel.Text <> "" Then
                ' Adds what earlier partial tenders left in ReceiptMoneyLabel, e.g. a label of
                ' 1,000 plus a new 500 gives 1,500.
                inputMoney = inputMoney + CInt(ReceiptMoneyLabel.Text)
            End If

            If stopCheck Then
                inputMoney = 0
            End If

            ' ReceiptMoneyLabel now holds the running tender that the next call reads back. The
            ' change shown here is negative while money is still owed.
            SetLabel(ReceiptMoneyLabel, (inputMoney.ToString("#,0")).PadLeft(10))
            SetMyLabelText(subTotalLabel5, ReceiptMoneyLabel.Text)
            If Not stopCheck Then
                SetLabel(ChangeLabel, ((inputMoney - cashTotal).ToString("#,0")).PadLeft(10))
            Else
                SetLabel(ChangeLabel, "".PadLeft(10))
            End If
            SetMyLabelText(subTotalLabel6, ChangeLabel.Text)

            Dim receiptStr11 As String
            Dim receiptStr12 As String
            Dim receiptStr13 As String
            Dim receiptStr14 As String
            Dim receiptStr15 As String

            receiptStr11 = ""
            receiptStr12 = ""
            receiptStr13 = ""
            receiptStr14 = ""
            receiptStr15 = ""

            ' receiptStr11 is the half-width first display line. Exact payment shows total and
            ' change, overpayment shows tendered and change, and underpayment shows total and
            ' tendered. Trial builds replace the total with asterisks of the same length, e.g.
            ' 1,234 shows as *****.
            If inputMoney = cashTotal Then
                If isTrial Then
                    receiptStr11 = "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15) & "ｵﾂﾘ" & MyString.PadLeft(ChangeLabel.Text, 17)
                Else
                    receiptStr11 = "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15) & "ｵﾂﾘ" & MyString.PadLeft(ChangeLabel.Text, 17)
                End If
            Else
                If inputMoney > cashTotal Then
                    receiptStr11 = "ｵｱｽﾞｶﾘ" & MyString.PadLeft(inputMoney.ToString("#,0"), 14) & "ｵﾂﾘ" & MyString.PadLeft(ChangeLabel.Text, 17)
                Else
                    If isTrial Then
                        receiptStr11 = "ｺﾞｳｹｲ" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c), 15) & "ｵｱｽﾞｶﾘ" & MyString.PadLeft(inputMoney.ToString("#,0"), 14)
                    Else
                        receiptStr11 = "ｺﾞｳｹｲ" & MyString.PadLeft(cashTotal.ToString("#,0"), 15) & "ｵｱｽﾞｶﾘ" & MyString.PadLeft(inputMoney.ToString("#,0"), 14)
                    End If
                End If
            End If

            ' receiptStr12 to receiptStr14 show total, tendered and change in the second display
            ' area; the trial masking applies to the total here too.
            If isTrial Then
                receiptStr12 = "合  計:" & MyString.PadLeft("".PadRight(cashTotal.ToString("#,0").Length, "*"c) + "円", 13)
            Else
                receiptStr12 = "合  計:" & MyString.PadLeft(cashTotal.ToString("#,0") + "円", 13)
            End If
            receiptStr13 = "お預り:" & MyString.PadLeft(inputMoney.ToString("#,0") + "円", 13)
            receiptStr14 = "お釣り:" & MyString.PadLeft(ChangeLabel.Text + "円", 13)

            If Not stopCheck Then
                receiptStr15 = "ありがとうございます"
            Else
                receiptStr15 = "中止します"
                receiptStr11 = "ﾁｭｳｼｼﾏｽ"
            End If
            SetDisplay(receiptStr11, receiptStr12, receiptStr13, receiptStr14, receiptStr15, False)

            ' The flag is set before the yield below, so a key press handled during DoEvents goes
            ' to errCheck instead of totaling again. The sleep and DoEvents let the display update
            ' first.
            totalModeFlag = 2

            Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()

            ' On underpayment the flag goes back to 1, the tender field is highlighted and the
            ' subtotal panel is shown, so the next amount is added to the one already shown.
            If inputMoney < cashTotal AndAlso stopCheck = False Then
                totalModeFlag = 1
                SetReceiptMoneyLabelBackColor(Color.Aquamarine)
                SetPanelVisible(subTotalPanel, True)
                Exit Sub
            End If

            receiptSlipCode = 1
            Dim receiptDate As Date
            receiptDate = Now
            Dim moneySign As Integer
            ' Mode 1 records every amount negated.
            moneySign = IIf(opeModeFlag = 1, -1, 1)

            ' This negates the field itself. A pass that later exits early on errFlag or a
            ' failed slip write restores its sign before leaving.
            point = point * moneySign


            Dim orderCustomerCodeStr As String
            orderCustomerCodeStr = "0"
            ' Only the first order customer code goes into the slip; all of them are marked
            ' further down.
            If Not orderCustomerCode Is Nothing AndAlso orderCustomerCode.Length > 0 Then
                orderCustomerCodeStr = orderCustomerCode(0).ToString()
            End If

            Dim change As Double
            change = inputMoney - cashTotal
            If stopCheck Then
                change = 0
            End If

            ' Fourteen fields. The payment totals (credit 1 and 2, gift card, coupon and point
            ' use) are multiplied by -1 before the sign, so a negative running total is stored as
            ' a positive amount on an unsigned sale. The last amount field sums inclusive and
            ' exclusive tax for goods and bottle returns.
            receiptSlipInfo = New String() {opeModeFlag.ToString, memberCode.ToString("0"), point.ToString, User.GetCurrentUserNameForReceipt() & "（" & User.GetCurrentUserId() & "）",
                                (sumTotal * moneySign).ToString, (inputMoney * moneySign).ToString(), (change * moneySign).ToString(),
                                ((creditItem(0).goodsAmount * -1) * moneySign).ToString, ((creditItem(1).goodsAmount * -1) * moneySign).ToString, ((giftcardTotal * -1) * moneySign).ToString,
                                ((couponTotal * -1) * moneySign).ToString, ((pointChangeTotal * -1) * moneySign).ToString, ((goodsTotalInTax + goodsTotalOutTax + bottleReturnTotalInTax + bottleReturnTotalOutTax) * moneySign).ToString, orderCustomerCodeStr}


            Dim goodsInfo()() As String = Nothing
            Dim orderGoodInfo()() As String = Nothing

            MyLog.WriteLog("reg:F10 Len:" & tableItem.Length, MyLog.LogType.All)
            ' Rows follow tableItem order, so the slip matches the screen; i is the Integer
            ' declared before the net price loop.
            For i = 0 To tableItem.Length - 1
                ' orderGoodInfo takes zero-quantity goods rows only if row 0 is one. Once it holds
                ' a row, every later zero-quantity goods row is added too.
                If i = 0 OrElse Not orderGoodInfo Is Nothing Then
                    If Not goodsItem Is Nothing AndAlso tableItem(i).type = tableItemType.TypeGoods AndAlso goodsItem.Length > tableItem(i).index AndAlso goodsItem(tableItem(i).index).goodsQuantity = 0 Then
                        '0だから代引き処理

                        addItem(orderGoodInfo, goodsItem(tableItem(i).index), moneySign)

                    End If
                End If

                ' Goods rows go into goodsInfo whatever their quantity; a zero quantity only adds
                ' a log line. mmt rows read mmtItem at the same index.
                If tableItem(i).type = tableItemType.TypeGoods Then
                    If goodsItem(tableItem(i).index).goodsQuantity <> 0 Then
                        addItem(goodsInfo, goodsItem(tableItem(i).index), moneySign)
                    Else
                        MyLog.WriteLog("reg:F10 <>0 :", MyLog.LogType.All)
                        addItem(goodsInfo, goodsItem(tableItem(i).index), moneySign)

                    End If
                ElseIf tableItem(i).type = tableItemType.TypeMmt Then
                    addItem(goodsInfo, mmtItem(tableItem(i).index), moneySign)
                End If
            Next
            If Not goodsInfo Is Nothing AndAlso goodsInfo.Length > 0 Then
                MyLog.WriteLog("reg:F10 dbLen:" & goodsInfo.Length, MyLog.LogType.All)
            End If


            ' After the table rows come bottle returns, then the subtotal discount, credit rows,
            ' coupon or point rows and gift card rows, each only when its amount is non-zero.
            If Not bottleReturnItem Is Nothing AndAlso bottleReturnItem.Length > 0 Then
                For i = 0 To bottleReturnItem.Length - 1
                    If bottleReturnItem(i).goodsAmount <> 0 Then
                        addItem(goodsInfo, bottleReturnItem(i), moneySign)
                    End If
                Next
            End If

            Dim j As Integer

            If subtotalDiscount.goodsPrice <> 0 Then
                addItem(goodsInfo, subtotalDiscount, moneySign)
            End If

            ' creditItem has no Nothing check, and the slip fields above read indexes 0 and 1, so
            ' it must hold at least two entries by now.
            For j = 0 To creditItem.Length - 1
                If creditItem(j).goodsAmount <> 0 Then
                    addItem(goodsInfo, creditItem(j), moneySign)
                End If
            Next


            If Not couponPointItem Is Nothing AndAlso couponPointItem.Length > 0 Then
                For j = 0 To couponPointItem.Length - 1
                    If couponPointItem(j).goodsAmount <> 0 Then
                        addItem(goodsInfo, couponPointItem(j), moneySign)
                    End If
                Next
            End If


            If Not giftCardItem Is Nothing AndAlso giftCardItem.Length > 0 Then
                For j = 0 To giftCardItem.Length - 1
                    If giftCardItem(j).goodsAmount <> 0 Then
                        addItem(goodsInfo, giftCardItem(j), moneySign)
                    End If
                Next
            End If

            Dim errFlag As Boolean

            errFlag = False
            ' Point use is checked only outside training mode and only when points paid part of
            ' the sale, which pointChangeTotal shows as a negative value.
            If Not trainingMode AndAlso pointChangeTotal < 0 AndAlso stopCheck = False Then
                If memberCode > 0 Then
                    Dim rate As Double
                    Dim point_amount As Double
                    Dim valueOfPoint As Double
                    Dim ret As Integer

                    rate = 0
                    point_amount = 0
                    valueOfPoint = 0
                    ' Setting 1 must return 0 with both point_amount and valueOfPoint positive, or
                    ' point use is refused.
                    ret = DB.GetPointConfig(1, point_amount, valueOfPoint)
                    If ret = 0 AndAlso point_amount > 0 AndAlso valueOfPoint > 0 Then
                        Dim pointTemp As Double
                        pointTemp = (pointChangeTotal / valueOfPoint)
                        ' Turns the amount into points, rounding the magnitude up and keeping the
                        ' sign. For example, -250 over 100 gives -2.5; Int(-2.5) is -3, then times
                        ' -1 and -1 it stays -3, times point_amount. An exact -200 gives -2.
                        rate = (Int(System.Math.Abs(pointTemp) * -1) * System.Math.Sign(pointTemp) * -1) * point_amount
                        ' A non-zero result from the form means the deduction did not go through.
                        If MemberPointAutoEditForm.ShowForm(f, memberCode, rate * moneySign, memberPoint, 0, 2) <> 0 Then
                            MsgBoxForm.ShowBox(f, "ポイント値引", "ポイントが使えませんでした" & vbCrLf & "保有ポイントやポイントサーバの確認をお願いします", "了解", 0, 0)
                            errFlag = True
                        End If
                    Else
                        errFlag = True
                        MsgBoxForm.ShowBox(f, "ポイント値引", "ポイントが使えませんでした" & vbCrLf & "ポイント設定の確認をお願いします", "了解", 0, 0)
                    End If
                ElseIf memberCode < 0 Then
                    errFlag = True
                    MsgBoxForm.ShowBox(f, "ポイント値引", "仮会員ではポイント値引ができません", "了解", 0, 0)
                Else
                    MsgBoxForm.ShowBox(f, "ポイント値引", "会員を入力して下さい", "了解", 0, 0)
                    errFlag = True
                End If
            End If

            ' Undoes the point negation and clears the tender, so the operator can retotal from
            ' totalModeFlag 1 with the display back to the plain total.
            If errFlag Then
                totalModeFlag = 1
                point = point * moneySign
                SetLabel(ReceiptMoneyLabel, "")
                SetMyLabelText(subTotalLabel5, ReceiptMoneyLabel.Text)
                SetLabel(ChangeLabel, "")
                SetMyLabelText(subTotalLabel6, ChangeLabel.Text)
                SetDisplay("ｺﾞｳｹｲ" + MyString.PadLeft(cashTotal.ToString("#,0"), 35), "合  計:" + MyString.PadLeft(cashTotal.ToString("#,0") + "円", 13), "", "", "", False)
                Exit Sub
            End If

            Dim treatmentGiftInfo()() As String = Nothing



            ' The gift check runs only when the register service is on, in Normal mode and not
            ' stopping. Its result is ignored, and whatever it puts in treatmentGiftInfo is
            ' written with the slip.
            If Config.GetRegisterServiceUse AndAlso opeModeFlag = OpeModeType.Normal AndAlso Not stopCheck Then
                If CheckGiftPresent(receiptSlipCode, False, Nothing, Nothing, treatmentGiftInfo) <> 0 Then
                    'サービス動作失敗はとりあえず無視
                End If

            End If

            ' The drawer opens before the slip is written. If the write below fails, check exits
            ' with totalModeFlag 1, so the sale can be totaled again.
            If stopCheck = False AndAlso opeModeFlag <> OpeModeType.Moving Then


                Dim errMsg As String = Nothing
                Dim cdStatus As Integer = OposIF.OpenCashDrawer(errMsg)
                If cdStatus <> 1 AndAlso cdStatus <> 0 Then
                    MsgBoxForm.ShowBox(f, "ドロワーエラー", errMsg, "了解", 1, 0)
                End If
            End If

            ' Shows the hours, minutes and seconds on three lines.
            SetLabel(RegTimeLabel, Now.ToString("HH") + vbCrLf + Now.ToString("mm") + vbCrLf + Now.ToString("ss"))

            ' A non-zero return means the slip was not stored. The point sign is restored and the
            ' flag goes back to tender mode, while member data and the screen are left as they
            ' are.
            If DB.PutReceiptSlip(trainingMode, Config.GetStoreNo, Config.GetTerminalNo, receiptSlipCode, receiptDate, receiptSlipInfo, goodsInfo, treatmentGiftInfo, stopCheck) <> 0 Then
                totalModeFlag = 1
                point = point * moneySign
                Exit Sub
            End If
            ' Earned points are added only after the slip is stored, and point is already signed
            ' for the mode. If adding them fails, the operator is only warned; the sale stays
            ' recorded.
            If Not trainingMode AndAlso memberCode > 0 AndAlso point <> 0 AndAlso stopCheck = False Then
                If MemberPointAutoEditForm.ShowForm(f, memberCode, point, memberPoint, 0, 0) = 0 Then
                    'ポイント追加処理でポイントがプラスの時に金券発券を行うかどうか

                    Dim nextPoint As Double
                    Dim price As Double
                    Dim count As Double


                    nextPoint = 0
                    price = 0
                    count = 0

                    ' Works from the updated memberPoint. A coupon is offered only on a 0 return
                    ' with positive price and count, and issuing first deducts nextPoint through
                    ' form mode 3, printing only if that deduction succeeds.
                    If DB.GetPointChange(memberPoint, nextPoint, price, count) = 0 AndAlso price > 0 AndAlso count > 0 Then
                        If MsgBoxForm.ShowBox(f, "金券発行", "金券を発行しますか？" & vbCrLf & "金額：" & price.ToString("0,0") & "円" & vbCrLf & "枚数：" & count.ToString("0,0") & "枚", "発行", "中止", 0, 0) = MsgBoxResult.Ok Then
                            If MemberPointAutoEditForm.ShowForm(f, memberCode, -nextPoint, memberPoint, 0, 3) = 0 Then
                                WriteCoupon(memberName, price, count)
                            Else
                                MsgBoxForm.ShowBox(f, "金券発行", "金券の発行ができませんでした。" & vbCrLf & "ポイント発券処理もしくは次回精算時に自動発券にして下さい。", "了解", 0, 0)
                            End If
                        End If
                    End If
                Else
                    MsgBoxForm.ShowBox(f, "ポイント更新", "ポイント更新できませんでした。" & vbCrLf & "ポイント追加処理をして下さい。", "了解", 0, 0)
                End If
            End If

            If memberCode > 0 AndAlso stopCheck = False Then
                SetMemberLabel(True)
            ElseIf memberCode < 0 Then

            End If

            If pointChangeTotal < 0 AndAlso stopCheck = False Then
                ' The amount is negated and then signed like the slip's payment fields.
                WriteReceiptPointPayed(receiptSlipCode, memberCode, ((pointChangeTotal * -1) * moneySign))
            End If


            ' Prints the normal receipt (second argument 0) or the stop receipt. A negative credit
            ' total adds a second print with argument 2 below.
            If stopCheck = False Then
                WriteReceiptDetail(receiptSlipCode, 0)
            Else
                WriteStopReceiptDetail()
            End If

            If Config.GetRegisterServiceUse AndAlso opeModeFlag = OpeModeType.Normal AndAlso stopCheck = False Then
                WriteReceiptNotice(False)
            End If

            'クレジット券
            If credit1Total < 0 OrElse credit2Total < 0 Then
                If stopCheck = False Then
                    WriteReceiptDetail(receiptSlipCode, 2)
                End If
            End If

            If Not orderCustomerCode Is Nothing AndAlso orderCustomerCode.Length > 0 AndAlso stopCheck = False Then

                Dim k As Integer
                Dim no As String
                ' Every order customer code is marked with this slip's date and code, not only the
                ' first one stored in the slip.
                For k = 0 To orderCustomerCode.Length - 1
                    no = orderCustomerCode(k).ToString()
                    DB.PutOrderCustomerInfoCheck(no, receiptDate, receiptSlipCode)
                Next
            End If

            ' Member and total state is cleared and the flag set to 3, so a further press goes to
            ' errCheck. ClearALL runs only in mode 1 or on a stop.
            sumTotal = 0
            memberCode = 0
            memberName = ""
            memberEmail = ""
            memberPro = False
            memberPoint = 0
            memberDisenabled = False
            memberLastBuyDay = Nothing
            memberLastTotal = 0
            memberLastRegi = 0
            memberPhone = ""
            totalModeFlag = 3

            '画面初期化
            If opeModeFlag = 1 OrElse stopCheck Then
                ClearALL()
            End If
            Exit Sub

' Reached only from the guards above: opens the drawer unless stopping and leaves the sale
' untouched.
errCheck:
            If stopCheck = False Then
                Dim errMsg As String = Nothing
                Dim cdStatus As Integer = OposIF.OpenCashDrawer(errMsg)
                If cdStatus <> 1 AndAlso cdStatus <> 0 Then
                    MsgBoxForm.ShowBox(f, "ドロワーエラー", errMsg, "了解", 1, 0)
                End If
            End If
        End If

    End Sub
End Class
