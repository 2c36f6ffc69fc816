' RegisterString turns a stored sales slip into receipt text as arrays of header, item, footer and
' barcode lines. WriteReceiptDetail reads the slip summary (item) and detail rows (dtl) through DB
' and builds the header from configuration and slip fields. It then adds banner lines chosen by
' training mode, slip status item(1) and the requested type. Cancelled slips get a short list of
' lines with signed amounts. Other slips get their item lines and totals from
' WriteReceiptDetailItem, followed by extra stored lines, tendered and change amounts, points,
' member number and a barcode. Member details are looked up and returned through the ByRef member
' parameters.
Imports Utility

Public Class RegisterString

#Region "レシート文字列作成"

    ''' <summary>
    ''' レシート文字列を作成
    ''' </summary>
    ''' <param name="type">1: レシート 2:リプリント 3:その他</param>
    Public Shared Function WriteReceiptDetail(ByVal trainingMode As Boolean, ByVal storeCode As Integer, ByVal regiCode As Integer, ByVal receiptSlipCode As Double, ByVal type As Integer, ByRef memberCode As Double, ByRef memberName As String, ByRef memberEmail As String, ByRef memberPro As Boolean, ByRef memberPoint As Double, ByRef memberDisenabled As Boolean, ByRef memberLastBuyDay As DateTime, ByRef memberLastTotal As Double, ByRef memberLastRegi As Integer, ByVal memberPhone As String, ByRef receiptHeader As String(), ByRef receiptItem As String(), ByRef receiptFooter As String(), ByRef receiptBarcode As String(), ByVal buyPointNonMemberFlag As String, ByVal present As Boolean) As Integer
        ' Stays 1 unless the slip is read and its summary has at least nine fields. The outputs
        ' are cleared first, so a failed call never hands back arrays left over from the caller.
        Dim ret As Integer = 1

        receiptHeader = Nothing
        receiptItem = Nothing
        receiptFooter = Nothing
        receiptBarcode = Nothing

        Dim result As Integer = -1

        Dim item() As String = Nothing
        Dim dtl()() As String = Nothing

        ' The store/register summary query is used only when both codes are positive and training
        ' mode is off. Every other case reads the slip by its code, with the training flag passed
        ' through.
        If storeCode > 0 AndAlso regiCode > 0 Then
            If trainingMode = False Then
                result = DB.GetReceiptSlipSum(present, storeCode, regiCode, receiptSlipCode, item, dtl)
            Else
                result = DB.GetReceiptSlip(trainingMode, present, receiptSlipCode, item, dtl)
            End If
        Else
            result = DB.GetReceiptSlip(trainingMode, present, receiptSlipCode, item, dtl)
        End If
        ' Summary fields used below are: 0 slip prefix, 1 status, 2 staff, 3 total, 4 tendered, 5
        ' change, 6 points earned, 7 member code, 8 tax total. Any fields from index 9 on are
        ' extra printable lines.
        If result = 0 AndAlso item IsNot Nothing AndAlso item.Length > 8 Then
            receiptHeader = New String(3) {}
            receiptHeader(0) = Config.GetStoreAddress
            receiptHeader(1) = Config.GetStorePhoneNo
            ' The slip code is zero-padded to ten digits, so 123 prints as 0000000123.
            receiptHeader(2) = item(0) & "  " & Config.GetStoreNo & "-" & Config.GetTerminalNo & "-" & receiptSlipCode.ToString("0000000000")
            receiptHeader(3) = "担当：" & item(2)
            If trainingMode = True Then
                ' ReDim Preserve x(x.Length) grows the array by one element, which is then filled
                ' at Length-1. Every banner and extra line below is appended the same way.
                ReDim Preserve receiptHeader(receiptHeader.Length)
                receiptHeader(receiptHeader.Length - 1) = "************トレーニングモード************"
            End If
            If item(1).ToString = "2" OrElse item(1).ToString = "3" OrElse item(1).ToString = "4" OrElse item(1).ToString = "5" Then
                '2:売上中止 3:売上取消 4:売上中止後精算 5:売上取消後精算
                If item(1).ToString = "4" OrElse item(1).ToString = "5" Then
                    ReDim Preserve receiptHeader(receiptHeader.Length)
                    receiptHeader(receiptHeader.Length - 1) = "================  取  消  ================"
                End If
                If dtl Is Nothing = False AndAlso dtl.Length > 0 Then
                    ' The array has one slot per detail row plus a final slot, at index
                    ' dtl.Length, for the total.
                    ReDim receiptItem(dtl.Length)
                    Dim plus As Integer = 1
                    Dim cnt As Integer
                    If item(1).ToString = "4" OrElse item(1).ToString = "5" Then
                        ' Statuses 4 and 5 print amounts negated, so a row amount of 1200 shows as
                        ' -1,200.
                        plus = -1
                    End If

                    For cnt = 0 To dtl.Length - 1
                        ' The name is padded to 18 columns, followed by blank 3- and 8-column
                        ' fields and the amount right-aligned in 7. The "#,#" format prints an
                        ' amount of 0 as blanks.
                        receiptItem(cnt) = MyString.PadRight(dtl(cnt)(1), 18) & " " & "".PadLeft(3) & " " & "".PadLeft(8) & " " & (CInt(dtl(cnt)(7)) * plus).ToString("#,#").PadLeft(7)
                    Next

                    If Config.IsTrial Then
                        ' In trial mode the total is masked with asterisks matching its formatted
                        ' length, so 12,345 becomes ******.
                        receiptItem(dtl.Length) = MyString.PadLeft("合　計   " & "".PadRight((CInt(item(3)) * plus).ToString("#,0").Length, "*"c).PadLeft(13) & "円     ", 42)
                    Else
                        receiptItem(dtl.Length) = MyString.PadLeft("合　計   " & ((CInt(item(3)) * plus).ToString("#,#").PadLeft(13)) & "円     ", 42)
                    End If
                End If

            Else
                '1:通常 6:廃棄
                If type = 1 OrElse type = 3 Then
                    Dim reprintTimes As Integer = 0
                    If type = 3 Then
                        ReDim Preserve receiptHeader(receiptHeader.Length)
                        receiptHeader(receiptHeader.Length - 1) = "=========== 領 収 書  発 行 済 ==========="
                    ElseIf DB.GetReprintTimes(receiptSlipCode, reprintTimes) = 0 AndAlso reprintTimes >= 0 Then
                        ReDim Preserve receiptHeader(receiptHeader.Length)
                        receiptHeader(receiptHeader.Length - 1) = "================リプリント================"
                    End If
                    ' The member code comes from item(7). A found member fills the ByRef fields
                    ' through the lookup. A code that does not parse, is not positive, or fails
                    ' the lookup resets them all to empty values.
                    If Double.TryParse(item(7), memberCode) = True AndAlso memberCode > 0 AndAlso SendComMember.GetMemberInfoByMemberCode(memberCode, storeCode, trainingMode, memberName, memberEmail, memberPoint, memberDisenabled, memberLastBuyDay, memberLastTotal, memberLastRegi, memberPhone, memberPro) = 0 Then
                    Else
                        memberCode = 0
                        memberName = ""
                        memberEmail = ""
                        memberPro = False
                        memberPoint = 0
                        memberDisenabled = False
                        memberLastBuyDay = Nothing
                        memberLastTotal = 0
                        memberLastRegi = 0
                    End If
                ElseIf type = 2 Then
                    ReDim Preserve receiptHeader(receiptHeader.Length)
                    receiptHeader(receiptHeader.Length - 1) = "================  控  え  ================"
                End If

                ' The return and disposal banners depend only on the slip status, so they are
                ' added for every type.
                If item(1) = "1" Then
                    ReDim Preserve receiptHeader(receiptHeader.Length)
                    receiptHeader(receiptHeader.Length - 1) = "================  返  品  ================"
                ElseIf item(1) = "6" Then
                    ReDim Preserve receiptHeader(receiptHeader.Length)
                    receiptHeader(receiptHeader.Length - 1) = "================  廃  棄  ================"
                End If

                ' WriteReceiptDetailItem returns 0 whenever it finishes without an exception, so
                ' the lines below normally follow its footer.
                If WriteReceiptDetailItem(dtl, item(3), item(8), receiptItem) = 0 Then
                    If item.Length > 9 Then
                        '9より後Bは売上確定後、更新して付加した行（メモ行・送り状留め行など）
                        Dim step2 As Integer
                        ' Runs from 10 to Length, appending item(9) through the last field.
                        For step2 = 10 To item.Length
                            ReDim Preserve receiptItem(receiptItem.Length)
                            receiptItem(receiptItem.Length - 1) = item(step2 - 1).ToString
                        Next
                    End If
                    If item(4) <> "0" Then
                        ReDim Preserve receiptItem(receiptItem.Length)
                        receiptItem(receiptItem.Length - 1) = MyString.PadLeft("お預り             " & CDbl(item(4)).ToString("#,0").PadLeft(13) & "円   ", 42)
                    End If
                    If item(5) <> "0" Then
                        ReDim Preserve receiptItem(receiptItem.Length)
                        receiptItem(receiptItem.Length - 1) = MyString.PadLeft("お釣り             " & CDbl(item(5)).ToString("#,0").PadLeft(13) & "円   ", 42)
                    End If
                    If item(6) <> "0" Then
                        ' ''今回のポイント追加
                        If buyPointNonMemberFlag = "True" OrElse memberCode > 0 Then
                            ReDim Preserve receiptItem(receiptItem.Length)
                            receiptItem(receiptItem.Length - 1) = MyString.PadLeft("今回のﾎﾟｲﾝﾄ        " & CDbl(item(6)).ToString("#,0").PadLeft(13) & "ﾎﾟｲﾝﾄ", 42)
                        End If
                    End If
                    If memberCode > 0 Then
                        ReDim Preserve receiptItem(receiptItem.Length)
                        receiptItem(receiptItem.Length - 1) = MyString.PadLeft("現在のﾎﾟｲﾝﾄ        " & memberPoint.ToString("#,0").PadLeft(13) & "ﾎﾟｲﾝﾄ", 42)
                        ReDim Preserve receiptItem(receiptItem.Length)
                        receiptItem(receiptItem.Length - 1) = MyString.PadLeft("会員番号           " & memberCode.ToString.PadLeft(13) & "     ", 42)
                        ' For type 1 the ByRef memberCode is set to 0 after the member lines are
                        ' written, so the caller gets 0 back even when a member was found.
                        If type = 1 Then
                            memberCode = Nothing
                        End If
                    ElseIf item(7) <> "0" Then
                        ReDim Preserve receiptItem(receiptItem.Length)
                        receiptItem(receiptItem.Length - 1) = MyString.PadLeft("会員番号           " & item(7).PadLeft(13) & "     ", 42)
                    End If
                End If
                ' Only non-cancelled slips get a barcode: one entry holding the ten-digit slip
                ' number.
                ReDim receiptBarcode(0)
                receiptBarcode(0) = receiptSlipCode.ToString("0000000000")
            End If

            ' The training banner goes last on the item lines. If no item lines exist, a
            ' one-element array is created for it.
            If trainingMode = True Then
                If receiptItem IsNot Nothing AndAlso receiptItem.Length > 0 Then
                    ReDim Preserve receiptItem(receiptItem.Length)
                Else
                    ReDim receiptItem(0)
                End If
                receiptItem(receiptItem.Length - 1) = "************トレーニングモード************"
            End If

            ret = 0
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Appends printable lines for each detail row to receiptItem, keeping any lines already there.
    ''' It then adds a separator, an optional subtotal and tax line, the total, and an optional
    ''' included-tax line.
    ''' </summary>
    Public Shared Function WriteReceiptDetailItem(ByVal dbItem()() As String, ByVal total As Double, ByVal taxTotal As Double, ByRef receiptItem() As String) As Integer
        Dim ret As Integer = 1

        Dim str1 As String = ""
        Dim str2 As String = ""
        Dim str3 As String = ""
        Dim str4 As String = ""
        Dim str5 As String = ""
        Dim str6 As String = ""
        Dim vol As Double = 0
        Dim price As Double = 0
        Dim TaxStr As String = " "
        Dim TaxFlag As Integer = 0
        Dim tmpTotal As Double = 0
        Dim nonSubSumTotal As Double

        If dbItem IsNot Nothing AndAlso dbItem.Length > 0 Then
            Dim step1 As Integer
            For step1 = 0 To dbItem.Length - 1
                nonSubSumTotal = 0
                ' A row is printed and summed only if its column 0 parses as a number other than
                ' one of the five payment codes (credit, gift card, coupon, point change). Rows
                ' whose code does not parse are skipped entirely.
                If Double.TryParse(dbItem(step1)(0).ToString, nonSubSumTotal) = True AndAlso nonSubSumTotal <> DB.CREDIT_CODE1 AndAlso nonSubSumTotal <> DB.CREDIT_CODE2 AndAlso nonSubSumTotal <> DB.GIFTCARD_CODE AndAlso nonSubSumTotal <> DB.COUPON_CODE AndAlso nonSubSumTotal <> DB.POINTCHANGE_CODE Then
                    If receiptItem Is Nothing Then
                        ReDim receiptItem(0)
                    Else
                        ReDim Preserve receiptItem(receiptItem.Length)
                    End If
                    ' A non-empty, non-zero column 4 gives the quantity and a "C" prefix.
                    ' Otherwise the quantity comes from column 3 with a space prefix.
                    If dbItem(step1)(4) Is Nothing = False AndAlso dbItem(step1)(4) <> "" AndAlso dbItem(step1)(4) <> 0 Then
                        Double.TryParse(dbItem(step1)(4), vol)
                        str1 = "C"
                    Else
                        Double.TryParse(dbItem(step1)(3), vol)
                        str1 = " "
                    End If

                    ' Column 22 is a tax flag: 1 prints 外, 2 prints 内, and anything else or
                    ' missing prints two spaces.
                    If dbItem(step1)(22) IsNot Nothing AndAlso dbItem(step1)(22) <> "" AndAlso Integer.TryParse(dbItem(step1)(22), TaxFlag) = True Then
                        If TaxFlag = 1 Then
                            TaxStr = "外"
                        ElseIf TaxFlag = 2 Then
                            TaxStr = "内"
                        Else
                            TaxStr = "  "
                        End If
                    Else
                        TaxStr = "  "
                    End If

                    str2 = MyString.PadRight(dbItem(step1)(1), 30)
                    ' Amounts over 999999 or below -99999 take two lines: the name padded to 41
                    ' columns, then the yen amount right-aligned in 40. Smaller amounts share one
                    ' line, for example 1500 as "\1,500" padded to 8 after a 30-column name.
                    If dbItem(step1)(7) > 999999 OrElse CInt(dbItem(step1)(7)) < -99999 Then
                        str3 = MyString.PadLeft("\" & CDbl(dbItem(step1)(7)).ToString("#,0"), 40)
                        receiptItem(receiptItem.Length - 1) = str1 & MyString.PadRight(dbItem(step1)(1), 41)
                        ReDim Preserve receiptItem(receiptItem.Length)
                        receiptItem(receiptItem.Length - 1) = str3 & TaxStr
                    Else
                        str3 = MyString.PadLeft("\" & CDbl(dbItem(step1)(7)).ToString("#,0"), 8)
                        receiptItem(receiptItem.Length - 1) = str1 & str2 & " " & str3 & TaxStr
                    End If

                    Double.TryParse(dbItem(step1)(5), price)
                    ' No detail line is added for quantity 1 at price 0, or for quantity 0.
                    ' Otherwise the line shows the quantity with ｺ, the column 2 unit price
                    ' prefixed by @, and column 5. If column 6 is empty or "0", or column 5 is
                    ' "0", column 5 is shown negated, so 50 prints -50. Otherwise it is shown as a
                    ' percentage, so 10 prints 10%OFF.
                    If vol = 1 AndAlso price = 0 Then
                    ElseIf vol <> 0 Then
                        str5 = (vol).ToString("#,0").PadLeft(10) & "ｺ"
                        str6 = CStr(IIf(dbItem(step1)(6) = Nothing OrElse dbItem(step1)(6) = "" OrElse dbItem(step1)(6) = "0" OrElse dbItem(step1)(5) = "0", (-CDbl(dbItem(step1)(5))).ToString("#,#"), dbItem(step1)(5) & "%OFF")).PadRight(11)
                        str4 = (CInt(dbItem(step1)(2))).ToString("@#,0").PadLeft(11)
                        ReDim Preserve receiptItem(receiptItem.Length)
                        receiptItem(receiptItem.Length - 1) = "  " & str5 & " " & str4 & " " & str6 'レシート明細の金額
                    End If

                    ' tmpTotal sums the column 7 amounts of printed rows only. subTotal below is
                    ' therefore the part of the total those lines do not account for.
                    tmpTotal = tmpTotal + dbItem(step1)(7)
                End If
            Next
        End If

        ' 追加　Start -------------------------------------------
        If receiptItem IsNot Nothing AndAlso receiptItem.Length > 0 Then
            ' Two slots are added: the separator at Length-2 and an empty last slot kept for the
            ' total. Each later insert grows the array by one and writes at Length-2, so the total
            ' slot always stays last.
            ReDim Preserve receiptItem(receiptItem.Length + 1)
        Else
            ReDim receiptItem(1)
        End If
        receiptItem(receiptItem.Length - 2) = MyString.PadLeft("- - - - - - - - - - - - - - - - - - - -", 42)
        Dim subTotal As Double = total - tmpTotal
        If Config.GetRegSubSumReceipt = True Then
            ReDim Preserve receiptItem(receiptItem.Length)
            If Config.IsTrial Then
                ' The subtotal is the total less tax, so a total of 1,100 with tax of 100 prints
                ' 1,000.
                receiptItem(receiptItem.Length - 2) = MyString.PadLeft("小　計             " & "".PadRight((total - taxTotal).ToString("#,0").Length, "*"c).PadLeft(13) & "円   ", 42)
            Else
                receiptItem(receiptItem.Length - 2) = MyString.PadLeft("小　計             " & (total - taxTotal).ToString("#,0").PadLeft(13) & "円   ", 42)
            End If
            If subTotal <> 0 Then
                ReDim Preserve receiptItem(receiptItem.Length)
                If Config.IsTrial Then
                    ' The tax is labelled 消費税 when it equals the unaccounted remainder, and 消費税等
                    ' otherwise. In the non-trial branch the second assignment wins, so the
                    ' printed value is taxTotal.
                    If taxTotal = subTotal Then
                        receiptItem(receiptItem.Length - 2) = MyString.PadLeft("消費税             " & "".PadRight((total - taxTotal).ToString("#,0").Length, "*"c).PadLeft(13) & "円   ", 42)
                    Else
                        receiptItem(receiptItem.Length - 2) = MyString.PadLeft("消費税等           " & "".PadRight((total - taxTotal).ToString("#,0").Length, "*"c).PadLeft(13) & "円   ", 42)
                    End If
                Else
                    If taxTotal = subTotal Then
                        receiptItem(receiptItem.Length - 2) = MyString.PadLeft("消費税             " & subTotal.ToString("#,0").PadLeft(13) & "円   ", 42)
                        receiptItem(receiptItem.Length - 2) = MyString.PadLeft("消費税             " & (taxTotal).ToString("#,0").PadLeft(13) & "円   ", 42)
                    Else
                        receiptItem(receiptItem.Length - 2) = MyString.PadLeft("消費税等           " & subTotal.ToString("#,0").PadLeft(13) & "円   ", 42)
                        receiptItem(receiptItem.Length - 2) = MyString.PadLeft("消費税等           " & (taxTotal).ToString("#,0").PadLeft(13) & "円   ", 42)
                    End If
                End If
            End If
        End If
        ' 追加　End ----------------------------------------------
        If Config.IsTrial Then
            receiptItem(receiptItem.Length - 1) = MyString.PadLeft("合　計             " & "".PadRight(total.ToString("#,0").Length, "*"c).PadLeft(13) & "円   ", 42)
        Else
            receiptItem(receiptItem.Length - 1) = MyString.PadLeft("合　計             " & total.ToString("#,0").PadLeft(13) & "円   ", 42)
        End If

        ' The included-tax line follows the total when the subtotal section is off, or when the
        ' tax differs from the remainder, and only for non-zero tax.
        If (Config.GetRegSubSumReceipt = False OrElse taxTotal <> subTotal) Then ' taxTotalはsubtotalとの比較をするかどうか
            If taxTotal <> 0 Then
                ReDim Preserve receiptItem(receiptItem.Length)
                If Config.IsTrial Then
                    receiptItem(receiptItem.Length - 1) = MyString.PadLeft("(内消費税計         " & "".PadRight(taxTotal.ToString("#,0").Length, "*"c).PadLeft(13) & "円)  ", 42)
                Else
                    receiptItem(receiptItem.Length - 1) = MyString.PadLeft("(内消費税計         " & taxTotal.ToString("#,0").PadLeft(13) & "円)  ", 42)
                End If
            End If
        End If
        ret = 0
        Return ret
    End Function

#End Region

End Class
