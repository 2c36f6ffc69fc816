' Handles the register's shortcut keys, receipt and coupon printing, member lookup, line
' cancellation and the 10,000-yen and case inputs. All of these work on sale state held in
' Register fields such as opeModeFlag, totalModeFlag, tableItem, goodsItem and the member fields.
' Key presses arrive through DoShortcutKey, which dispatches on a key number to the handlers. The
' printing methods build string arrays, pass them with a bit-flag word to OposIF, and show
' MsgBoxForm when the call returns non-zero. SearchMemberForm fills the member fields, and the
' notice and gift lookups derive a customer kind from them. While SetBeep has beepFlag set, the
' cancel and 10,000-yen actions accept no input and only play a warning.
Partial Public Class Register

    '' <summary>レジ動作モード 0:販売モード 1:返品モード　2:入金モード　3:支払モード　4:入金取消　5:支払取消</summary>
    '' <summary>計上モード 0:販売中 1:小計済み、支払い中 2:支払金額一部回収</summary>
    '' <summary>注文表のデータを保存する配列</summary>
    '' <summary>ピーの音ファイル名</summary>
    '' <summary>ピッの音ファイル名</summary>

    '' <summary>商品</summary>
    '' <summary>変更メディア</summary>
    '' <summary>小計値引</summary>
    '' <summary>クレジット決済</summary>
    '' <summary>ギフト券を使う</summary>
    '' <summary>ポイント含商品券を使う</summary>
    '' <summary>リターナブルボトル</summary>

    '' <summary>合計金額</summary>
    '' <summary>商品点数</summary>

    '' <summary>商品の合計金額（外税）</summary>
    '' <summary>商品の合計金額（内税）</summary>
    '' <summary>ポイント対象となる金額(内税)</summary>
    '' <summary>ポイント対象となる金額(外税)</summary>

    '' <summary>支払い対象となる商品代金合計</summary>
    '' <summary>支払い対象となる商品代金合計</summary>
    '' <summary>リターナブルビンの返却金（外税）</summary>
    '' <summary>リターナブルビンの返却金（内税）</summary>

    '' <summary>ポイント精算金額</summary>


    '' <summary>会員番号</summary>
    '' <summary>会員氏名</summary>
    '' <summary>メールアドレス</summary>
    '' <summary>累計ポイント</summary>
    '' <summary>無効フラグ</summary>
    '' <summary>最終購買日</summary>
    '' <summary>最終購買金額</summary>
    '' <summary>最終購買レジ</summary>
    '' <summary>電話番号</summary>

    '' <summary>万円レジフラグ値</summary>
    '' <summary>合入力フラグ</summary>

    '' <summary>自動印字フラグ</summary>

    '' <summary>タッチキー入力製品コード</summary>
    '' <summary>タッチキーフラグ</summary>

    Private Sub DoShortcutKey(ByVal keyType As Integer)
        ' Key numbers 1 to 18 each select one action. Any other number falls through every branch
        ' and does nothing, and so does key 17 when DB.ExistsPointChange is false.
        If (keyType = 1) Then
            '設定
            Dim disptype As Integer = 0
            ' The settings form gets display type 1 for RegisterForm2 and 0 for any other form;
            ' after it returns, the status bar is rewritten with the key comment from Config.
            If TypeOf f Is RegisterForm2 Then
                disptype = 1
            End If
            ShortcutKeyConfigForm.ShowForm(f, disptype)
            Me.WriteStatusBar(Config.GetKeyComment, Color.Black, 2)

        ElseIf (keyType = 2) Then
            '再印字
            PressReprint()

        ElseIf (keyType = 3) Then
            '自動レシート
            PressNonReceipt()

        ElseIf (keyType = 4) Then
            'レシート出力テスト
            PressTestReceipt()

        ElseIf (keyType = 5) Then
            '商品マスタ参照
            PriceLookUp()

        ElseIf (keyType = 6) Then
            '商品参照
            Dim code As String
            code = Me.InputTextBox.Text
            ' A code set by a touch key takes precedence over the typed text and is then cleared,
            ' so the next lookup falls back to InputTextBox unless a touch key sets it again.
            If Me.touchGoodsCode IsNot Nothing AndAlso touchGoodsCode.Length > 0 Then
                code = touchGoodsCode
            End If
            touchGoodsCode = ""
            GetGoodsPriceFromGoodsCode(code)

        ElseIf (keyType = 7) Then
            '担当者変更
            PauseAndCall()

        ElseIf keyType = 8 Then
            '戻ｘ1
            ReturnCountTo0()

        ElseIf keyType = 9 Then
            '合ｘ
            PressCase()

        ElseIf keyType = 10 Then
            'ドロアを開く

            PlayPi()

            ' OpenCashDrawer results 0 and 1 are both accepted; any other value shows the returned
            ' error text.
            Dim errStr As String = Nothing
            Dim ret As Integer = OposIF.OpenCashDrawer(errStr)
            If ret <> 1 AndAlso ret <> 0 Then
                MsgBoxForm.ShowBox(Me.f, "ドロワーエラー", errStr, "了解", 1, 0)
            End If

        ElseIf keyType = 11 Then
            '1万円
            SetY10000Flag()

        ElseIf keyType = 12 Then
            'S
            Me.SetOff(Config.GetKeySType, Config.GetKeySVal)

        ElseIf keyType = 13 Then
            'F
            Me.SetOff(Config.GetKeyFType, Config.GetKeyFVal)

        ElseIf keyType = 14 Then
            'H
            Me.SetOff(Config.GetKeyHType, Config.GetKeyHVal)

        ElseIf keyType = 15 Then
            '小数点 .をキーとして打つとレジスター部分をボタンでクリックした場合の処理が起動する
            My.Computer.Keyboard.SendKeys(".")

        ElseIf keyType = 16 Then
            '承認番号からメールアドレス取得
            MemberEmailByAcceptNumber()

        ElseIf keyType = 17 AndAlso DB.ExistsPointChange() Then
            'ポイント引き換え券印字
            PrintCoupon()

        ElseIf keyType = 18 Then
            '会員コード.これを押すとボタンでクリックした場合の処理が起動する IPadでの動作向け
            Me.MemberButtonLabelClick(0)
        End If

    End Sub

    ''' <summary>
    ''' Prints the full receipt for a stored slip. The same four message array variables are passed
    ''' first to RegisterString.WriteReceiptDetail, with the member fields, and then to the printer
    ''' call; a non-zero result from the first call stops before anything is printed.
    ''' </summary>
    Private Sub WriteReceiptDetail(ByVal receiptSlipCode As Double, ByVal type As Integer)
        Dim msg1 As String() = Nothing
        Dim msg() As String = New String() {}
        Dim pontaError As String() = Nothing
        Dim errLines As String() = New String() {}
        Dim dAll() As String
        ' dAll carries one line taken from Config.GetReceiptLast and goes to the printer call
        ' alongside the other arrays.
        dAll = New String() {Config.GetReceiptLast}

        Dim dbret As Integer = RegisterString.WriteReceiptDetail(trainingMode, -1, -1, receiptSlipCode, type, memberCode, memberName, memberEmail, memberPro, memberPoint, memberDisenabled, memberLastBuyDay, memberLastTotal, memberLastRegi, memberPhone, msg1, msg, pontaError, errLines, Config.GetBuyPointNonMemberFlag, False)
        If dbret <> 0 Then
            MsgBoxForm.ShowBox(Me.f, "レシートプリンタエラー", "レシートデータの作成に失敗しました", "了解", 1, 0)
            Return
        End If


        ' Flag bits are 1 when receiptFlag is set and 2 when the journal config string is exactly
        ' "True". For example, receipt on with journal on gives 3, and receipt off with journal on
        ' gives 2.
        Dim flag As Integer = 0
        If Me.receiptFlag Then
            flag = 1
        End If
        If Config.GetJournalUseFlag = "True" Then
            flag = flag Or 2
        End If

        Dim errstr As String = Nothing
        Dim ret As Integer = OposIF.WriteReceiptDetail(flag, msg1, msg, pontaError, errLines, dAll, errstr)
        ' The reprint counter goes up only when printing returned 0 and bit 1 was set, so
        ' journal-only output (flag 2) is not counted.
        If ret = 0 Then
            If (flag And 1) <> 0 Then
                'レシート印字回数カウントアップ
                DB.PutReprintTimes(receiptSlipCode)
            End If
        Else
            MsgBoxForm.ShowBox(Me.f, "レシートプリンタエラー", errstr, "了解", 1, 0)
        End If
    End Sub

    ''' <summary>
    ''' Prints a cancellation receipt from the current sale; with no table rows nothing is printed.
    ''' The header uses slip number 0 padded to ten digits (0000000000).
    ''' </summary>
    Private Sub WriteStopReceiptDetail()
        If Me.tableItem Is Nothing OrElse Me.tableItem.Length = 0 Then
            Return
        End If

        Dim regiMsg1() As String = New String() {Config.GetStoreAddress(), Config.GetStorePhoneNo(), Now.ToString("yyyy/MM/dd HH:mm") & "  " & Config.GetStoreNo() & "-" & Config.GetTerminalNo() & "-" & 0.ToString("0000000000"), "担当：" & User.GetCurrentUserNameForReceipt() & "（" & User.GetCurrentUserId & "）"}
        If Me.trainingMode Then
            ' ReDim Preserve to the current Length adds exactly one slot, because VB array bounds
            ' are upper indexes: four lines become five and the banner goes in index 4. The
            ' training banner and then one mode banner are appended, each only when its condition
            ' holds.
            ReDim Preserve regiMsg1(regiMsg1.Length)
            regiMsg1(regiMsg1.Length - 1) = "============トレーニングモード============"
        End If
        If Me.opeModeFlag = 1 Then
            ReDim Preserve regiMsg1(regiMsg1.Length)
            regiMsg1(regiMsg1.Length - 1) = "================  返  品  ================"
        ElseIf Me.opeModeFlag = 2 Then
            ReDim Preserve regiMsg1(regiMsg1.Length)
            regiMsg1(regiMsg1.Length - 1) = "================  入  金  ================"
        ElseIf Me.opeModeFlag = 3 Then
            ReDim Preserve regiMsg1(regiMsg1.Length)
            regiMsg1(regiMsg1.Length - 1) = "================  支  払  ================"
        ElseIf Me.opeModeFlag = 4 Then
            ReDim Preserve regiMsg1(regiMsg1.Length)
            regiMsg1(regiMsg1.Length - 1) = "================ 入金取消 ================"
        ElseIf Me.opeModeFlag = 5 Then
            ReDim Preserve regiMsg1(regiMsg1.Length)
            regiMsg1(regiMsg1.Length - 1) = "================ 支払取消 ================"
        End If


        ' Item lines get +1 only in mode 0 and -1 in modes 1 to 5; the totals passed below use
        ' their own sign rule.
        Dim sign As Integer = CInt(IIf(opeModeFlag = 0, 1, -1))
        Dim item As String()()
        Dim i, j As Integer
        item = Nothing
        ' Rows are walked in table order. Goods rows whose quantity was zeroed, as ReturnCountTo0
        ' does, or whose name is Nothing are left off, and row types other than goods and mmt are
        ' not printed.
        For i = 0 To Me.tableItem.Length - 1
            If Me.tableItem(i).type = DataType.goods Then
                If Me.goodsItem(Me.tableItem(i).index).goodsQuantity <> 0 AndAlso Me.goodsItem(Me.tableItem(i).index).goodsName IsNot Nothing Then
                    addItem(item, Me.goodsItem(Me.tableItem(i).index), sign)
                End If
            ElseIf Me.tableItem(i).type = DataType.mmt Then
                addItem(item, Me.mmtItem(Me.tableItem(i).index), sign)
            End If
        Next

        Dim regiMsg2() As String = New String() {}
        ' Both totals are negated in modes 1, 3 and 4 and stay positive in modes 0, 2 and 5. The
        ' second total adds goods and returnable-bottle amounts with and without tax: for example,
        ' 1000 + 500 + 0 + 0 gives 1500, which is printed as -1500 in return mode.
        Dim reslt As Integer = RegisterString.WriteReceiptDetailItem(item, Me.sumTotal * CInt(IIf(Me.opeModeFlag = 1 OrElse Me.opeModeFlag = 3 OrElse Me.opeModeFlag = 4, -1, 1)), (Me.goodsTotalInTax + Me.goodsTotalOutTax + Me.bottleReturnTotalInTax + Me.bottleReturnTotalOutTax) * CInt(IIf(Me.opeModeFlag = 1 OrElse Me.opeModeFlag = 3 OrElse Me.opeModeFlag = 4, -1, 1)), regiMsg2)
        If reslt <> 0 Then
            MsgBoxForm.ShowBox(Me.f, "レシートプリンタエラー", "レシートデータの作成に失敗しました", "了解", 1, 0)
            Return
        End If

        '中止の場合はこれを追加後挿入
        ReDim Preserve regiMsg1(regiMsg1.Length)
        ' The cancel banner is added only after the item text is built, so it ends the header
        ' block after any training and mode banners.
        regiMsg1(regiMsg1.Length - 1) = "================  中  止  ================"

        ' Only bit 1 is ever set here, so this receipt is not sent with the journal bit even when
        ' journal use is on.
        Dim flag As Integer = 0
        If Me.receiptFlag Then
            flag = 1
        End If
        Dim errStr As String = Nothing
        Dim ret As Integer = OposIF.WriteReceiptDetail(flag, regiMsg1, regiMsg2, Nothing, Nothing, Nothing, errStr)

        If ret <> 0 Then
            MsgBoxForm.ShowBox(Me.f, "レシートプリンタエラー", errStr, "了解", 1, 0)
        End If
    End Sub


    ''' <summary>
    ''' Prints a point-discount slip with the member code, name and points used. It does nothing
    ''' when receiptFlag is off; otherwise it sends flag 1 on every call.
    ''' </summary>
    Private Sub WriteReceiptPointPayed(ByVal receiptSlipCode As Double, ByVal memberCode As Double, ByVal pointChangeTotal As Long)
        If Not Me.receiptFlag Then
            Return
        End If
        Dim regiMsg1() As String = New String() {Now.ToString("yyyy/MM/dd HH:mm") & "  " & Config.GetStoreNo() & "-" & Config.GetTerminalNo() & "-" & receiptSlipCode.ToString("0000000000"), "担当：" & User.GetCurrentUserNameForReceipt() & "（" & User.GetCurrentUserId & "）", "===============ポイント値引==============="}
        ' Each body line is padded to 42 characters. Code and name are padded on the right, and
        ' the point total, formatted without decimals, is padded on the left.
        Dim msg() As String = New String() {MyString.PadRight(memberCode.ToString(""), 42), MyString.PadRight(memberName, 42), MyString.PadLeft(pointChangeTotal.ToString("0"), 42)}
        ' Unlike the cancel receipt, the training banner here goes at the end of the body, not the
        ' header.
        If Me.trainingMode Then
            ReDim Preserve msg(msg.Length)
            msg(msg.Length - 1) = "============トレーニングモード============"
        End If

        '' レシートプリンタ同期
        Dim errStr As String = Nothing
        Dim ret As Integer = OposIF.WriteReceiptDetail(1, regiMsg1, msg, Nothing, Nothing, Nothing, errStr)
        If ret <> 0 Then
            MsgBoxForm.ShowBox(Me.f, "レシートプリンタエラー", errStr, "了解", 1, 0)
        End If
    End Sub

    ''' <summary>
    ''' Prints the summary receipt for a stored slip only while sheetHead(1) is "0"; after a
    ''' successful print, DB.PutReceiptPrintTimes records it. sheetHead needs at least four entries
    ''' and sheetHead(0) at least ten characters, or the indexing and Substring throw.
    ''' </summary>
    Private Sub WriteReceiptSum(ByVal receiptSlipCode As Double)
        Dim sheetHead As String() = Nothing
        Dim sheetDetail As String()() = Nothing
        DB.GetReceiptSlip(Me.trainingMode, False, receiptSlipCode, sheetHead, sheetDetail)
        If sheetHead(1) = "0" Then
            '未印字の場合のみ印字

            Dim flag As Integer = 0
            ' Flag bits here are 2 for journal, 4 for training and 8 for isTrial, and bit 1 is
            ' never set; for example, journal plus training gives 6.
            If Config.GetJournalUseFlag = "True" Then
                flag = flag Or 2
            End If
            If Me.trainingMode Then
                flag = flag Or 4
            End If
            If Me.isTrial Then
                flag = flag Or 8
            End If

            Dim errstr As String = Nothing
            Dim ret As Integer = OposIF.WriteReceiptSum(flag, receiptSlipCode, CDbl(sheetHead(3)), 0, sheetHead(0).Substring(0, 10), Config.GetStoreName, Config.GetStoreAddress(), Config.GetStorePhoneNo(), errstr)
            If ret = 0 Then
                'レシート印字フラグ更新
                DB.PutReceiptPrintTimes(receiptSlipCode)

            Else
                MsgBoxForm.ShowBox(Me.f, "レシートプリンタエラー", errstr, "了解", 1, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints count coupons, one per loop pass, each dated now and expiring one year later. Because
    ''' count is a Double, 2.5 gives two passes and 0 or less gives none. A printer error shows a
    ''' message, but the loop goes on to the next coupon.
    ''' </summary>
    Private Sub WriteCoupon(ByVal name As String, ByVal amount As Double, ByVal count As Double)
        Dim i As Double
        For i = 1 To count
            Dim errstr As String = Nothing
            Dim flag As Integer = 0
            If Config.GetJournalUseFlag = "True" Then
                flag = flag Or 2
            End If
            If Me.trainingMode Then
                flag = flag Or 4
            End If
            Dim ret As Integer = OposIF.WriteCoupon(flag, name, amount, Now.ToString("yyyy年MM月dd日 HH時mm分"), Now.AddYears(1).ToString("yyyy年MM月dd日"), Config.GetStoreName, Config.GetStoreAddress(), Config.GetStorePhoneNo(), errstr)
            If ret <> 0 Then
                MsgBoxForm.ShowBox(Me.f, "レシートプリンタエラー", errstr, "了解", 1, 0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prints service notices as text blocks. In manual mode, titles and texts come from
    ''' SelectRegisterServiceCode2Form and are discarded unless it returns 0. Otherwise
    ''' DB.GetRegisterServiceNotice gets the store number, the customer kind and the sale's money
    ''' and point-eligible totals.
    ''' </summary>
    Private Sub WriteReceiptNotice(ByVal manual As Boolean)
        Dim msgTitles As Boolean() = Nothing
        Dim msgs As String() = Nothing
        If manual Then
            If SelectRegisterServiceCode2Form.ShowForm(f, 2, 0, 0, Nothing, Nothing, msgTitles, msgs) <> 0 Then
                msgTitles = Nothing
                msgs = Nothing
            End If
        Else
            Dim moneyTotalTaxExclude As Double = Me.moneyTotalTaxExclude
            Dim moneyTotalTaxInclude As Double = Me.moneyTotalTaxInclude
            Dim pointableTotalTaxExclude As Double = Me.pointableTotalTaxExcludeBase
            Dim pointableTotalTaxInclude As Double = Me.pointableTotalTaxIncludeBase
            Dim customerKindId As Integer = 0
            ' Customer kind is 1 with no member (code 0), and codes -1, -2 and -3 map to 2, 3 and
            ' 4. Any other code starts at 2, becomes 4 when memberPro is set, and otherwise
            ' becomes 3 when the email has exactly one @ that is neither first nor last: "a@b"
            ' gives 3, but "@b", "a@" and "a@b@c" stay 2.
            If Me.memberCode <> 0 Then
                If Me.memberCode = -1 Then
                    customerKindId = 2
                ElseIf Me.memberCode = -2 Then
                    customerKindId = 3
                ElseIf Me.memberCode = -3 Then
                    customerKindId = 4
                Else
                    customerKindId = 2
                    If Me.memberPro Then
                        customerKindId = 4
                    ElseIf Me.memberEmail IsNot Nothing AndAlso Me.memberEmail.Length > 0 Then
                        '有り
                        Dim i As Integer
                        Dim i2 As Integer
                        i = Me.memberEmail.IndexOf("@")
                        i2 = Me.memberEmail.LastIndexOf("@")
                        If i > 0 AndAlso i = i2 AndAlso Me.memberEmail.Substring(i + 1).Length > 0 Then
                            customerKindId = 3
                        End If
                    End If
                End If
            Else
                customerKindId = 1
            End If
            DB.GetRegisterServiceNotice(CInt(Config.GetStoreNo), customerKindId, moneyTotalTaxExclude, moneyTotalTaxInclude, pointableTotalTaxExclude, pointableTotalTaxInclude, msgTitles, msgs)
        End If

        ' Output happens only when both arrays exist, are non-empty and have equal length. Each
        ' title and text pair is sent through WriteText with third argument 2, and an error on one
        ' pair does not stop the others.
        If msgTitles IsNot Nothing AndAlso msgs IsNot Nothing AndAlso msgTitles.Length > 0 AndAlso msgTitles.Length = msgs.Length Then
            Dim i As Integer
            For i = 0 To msgTitles.Length - 1
                Dim errstr As String = Nothing
                Dim ret As Integer = OposIF.WriteText(msgs(i), msgTitles(i), 2, errstr)
                If ret <> 0 Then
                    MsgBoxForm.ShowBox(Me.f, "レシートプリンタエラー", errstr, "了解", 1, 0)
                End If
            Next
        End If
    End Sub

    ''' <param name="slipCode">
    ''' 伝票の場合　＞０
    ''' プレビュー再生時の場合　＝ー１
    ''' </param>
    Private Function CheckGiftPresent(ByVal slipCode As Double, ByVal manual As Boolean, ByRef giftPresentNum() As Integer, ByRef msg1() As String, ByRef dbItem()() As String) As Integer
        ' Returns 1 when no GiftPresentForm is shown, and otherwise the result of the last form
        ' shown. In manual mode, a Nothing giftPresentNum becomes one entry with count 1 and title
        ' 景品編集; an array that is already set is used as given, and the form is then told manual is
        ' False.
        Dim ret As Integer = 1
        If manual Then
            If giftPresentNum Is Nothing Then
                ReDim giftPresentNum(0)
                giftPresentNum(0) = 1
                ReDim msg1(0)
                msg1(0) = "景品編集"
            Else
                manual = False
            End If
        Else
            Dim customerKindId As Integer = 0
            ' Customer kind is derived exactly as in WriteReceiptNotice, and both arrays are reset
            ' to Nothing before they go to DB.GetRegisterServiceGiftPresent.
            If Me.memberCode <> 0 Then
                If Me.memberCode = -1 Then
                    customerKindId = 2
                ElseIf Me.memberCode = -2 Then
                    customerKindId = 3
                ElseIf Me.memberCode = -3 Then
                    customerKindId = 4
                Else
                    customerKindId = 2
                    If Me.memberPro Then
                        customerKindId = 4
                    ElseIf Me.memberEmail IsNot Nothing AndAlso Me.memberEmail.Length > 0 Then
                        '有り
                        Dim i As Integer
                        Dim i2 As Integer
                        i = Me.memberEmail.IndexOf("@")
                        i2 = Me.memberEmail.LastIndexOf("@")
                        If i > 0 AndAlso i = i2 AndAlso Me.memberEmail.Substring(i + 1).Length > 0 Then
                            customerKindId = 3
                        End If
                    End If
                End If
            Else
                customerKindId = 1
            End If
            giftPresentNum = Nothing
            msg1 = Nothing
            DB.GetRegisterServiceGiftPresent(CInt(Config.GetStoreNo), customerKindId, Me.moneyTotalTaxExclude, Me.moneyTotalTaxInclude, Me.pointableTotalTaxExcludeBase, Me.pointableTotalTaxIncludeBase, giftPresentNum, msg1)
        End If
        ' Forms are shown only for a real slip (slipCode > 0, so the -1 preview skips them) and
        ' only when counts and titles have equal length. Entries with count 0 or less are skipped:
        ' counts {2,0} show one form asking for 2 prizes.
        If slipCode > 0 AndAlso giftPresentNum IsNot Nothing AndAlso giftPresentNum.Length > 0 AndAlso msg1 IsNot Nothing AndAlso giftPresentNum.Length = msg1.Length Then
            Dim i As Integer
            For i = 0 To giftPresentNum.Length - 1
                If giftPresentNum(i) > 0 Then
                    Dim msg As String = giftPresentNum(i) & "個の景品を渡してください。"
                    ret = GiftPresentForm.ShowForm(Me.f, Me.trainingMode, msg1(i), msg, giftPresentNum(i), manual, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), slipCode, Me.touchKey, dbItem)
                End If
            Next
        End If
        Return ret
    End Function

    '' <summary>会員情報表示</summary>
    Private Sub MemberButtonLabelClick(ByVal searchMemberCode As Double)
        ' The click sound plays even when the mode check below then rejects the action.
        PlayPi()

        If Me.opeModeFlag <> 0 AndAlso Me.opeModeFlag <> 1 Then
            '販売中と返品モード時のみ変更可能
            Return

        End If

        '表示意用の会員コードを作成
        Dim codeStr As String = ""
        Dim codeStrNum As Boolean = False
        ' A positive searchMemberCode discards the current member and searches by that number with
        ' codeStrNum True. Otherwise the code shown on the member label becomes the search text;
        ' key 18 in DoShortcutKey takes this path by passing 0.
        If searchMemberCode > 0 Then
            Me.memberCode = 0
            Me.memberName = ""
            Me.memberEmail = ""
            Me.memberPro = False
            Me.memberPoint = 0
            Me.memberDisenabled = False
            Me.memberLastBuyDay = Nothing
            Me.memberLastTotal = 0
            Me.memberLastRegi = 0
            Me.memberPhone = ""
            SetMemberLabel(False)

            codeStr = searchMemberCode.ToString
            codeStrNum = True
        ElseIf TypeOf Me.f Is RegisterForm2 Then
            ' Here the text before the first vbCrLf is used: "12345" + vbCrLf + name gives
            ' "12345". A line break at index 0 or 1 leaves codeStr empty.
            If MemberLabel1.Text.Length > 0 Then
                Dim i As Integer
                Dim j As Integer
                i = 0
                j = MemberLabel1.Text.IndexOf(vbCrLf)
                If i >= 0 AndAlso j > 0 AndAlso j - i - 1 > 0 Then
                    codeStr = MemberLabel1.Text.Substring(i, j - i)
                End If
            End If
        Else
            ' Other forms take the text between the first ( and the first ): "Name(12345)" gives i
            ' 4, j 10 and Substring(5, 5) = "12345". Empty brackets, or a ) before the (, leave
            ' codeStr empty.
            If MemberLabel1.Text.Length > 0 Then
                Dim i As Integer
                Dim j As Integer
                i = MemberLabel1.Text.IndexOf("(")
                j = MemberLabel1.Text.IndexOf(")")
                If i >= 0 AndAlso j > 0 AndAlso j - i - 1 > 0 Then
                    codeStr = MemberLabel1.Text.Substring(i + 1, j - i - 1)
                End If
            End If
        End If

        '会員情報表示
        If SearchMemberForm.ShowForm(Me.f, Me.trainingMode, True, codeStr, Me.memberCode, Me.memberName, Me.memberEmail, Me.memberPro, Me.memberPoint, Me.memberDisenabled, Me.memberLastBuyDay, Me.memberLastTotal, Me.memberLastRegi, codeStrNum, Me.touchKey) = 0 Then
            ' Every member field is copied to locals before F5_Clear and written back after it, so
            ' the chosen member stays set whatever F5_Clear does to those fields.
            If Me.totalModeFlag = 3 Then
                '終了伝票番号呼び出し済みの場合
                '会員情報を保存してクリアしてから呼び出した会員情報を入れる
                Dim memberCode As Double = Me.memberCode
                Dim memberName As String = Me.memberName
                Dim memberEmail As String = Me.memberEmail
                Dim memberPro As Boolean = Me.memberPro
                Dim memberPoint As Double = Me.memberPoint
                Dim memberDisenabled As Boolean = Me.memberDisenabled
                Dim memberLastBuyDay As Date = Me.memberLastBuyDay
                Dim memberLastTotal As Double = Me.memberLastTotal
                Dim memberLastRegi As Integer = Me.memberLastRegi
                Dim memberPhone As String = Me.memberPhone
                Me.F5_Clear()
                Me.memberCode = memberCode
                Me.memberName = memberName
                Me.memberEmail = memberEmail
                Me.memberPro = memberPro
                Me.memberPoint = memberPoint
                Me.memberDisenabled = memberDisenabled
                Me.memberLastBuyDay = memberLastBuyDay
                Me.memberLastTotal = memberLastTotal
                Me.memberLastRegi = memberLastRegi
                Me.memberPhone = memberPhone
            End If
            SetMemberLabel(True)
        Else
            ' A search that does not return 0 clears the member entirely, including any member
            ' chosen before.
            Me.memberCode = 0
            Me.memberName = ""
            Me.memberEmail = ""
            Me.memberPro = False
            Me.memberPoint = 0
            Me.memberDisenabled = False
            Me.memberLastBuyDay = Nothing
            Me.memberLastTotal = 0
            Me.memberLastRegi = 0
            Me.memberPhone = ""
            SetMemberLabel(False)
        End If

        ' Member-dependent values are recalculated and the order is redrawn on every path past the
        ' mode check.
        CalcMember()
        DisplayOrder(Nothing, 1, True, False)

    End Sub

    Private Sub MemberEmailByAcceptNumber()
        PlayPi()

        '会員情報表示

        If Config.GetMailMemberUse AndAlso (Me.opeModeFlag = 0 AndAlso Me.totalModeFlag < 2 AndAlso Me.memberCode > 0) Then
            If MailAddressConnectForm.ShowForm(Me.f, Me.memberCode, Me.memberEmail, Me.touchKey) = 0 Then
                SetMemberLabel(True)

                CalcMember()
                DisplayOrder(Nothing, 1, True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any non-zero value turns the warning on and loops the pee sound in the background until a
    ''' later call with 0 stops it. The flag is set even when no file path exists, and audio errors
    ''' are ignored.
    ''' </summary>
    Private Sub SetBeep(ByVal beep As Integer)
        If beep = 0 Then
            beepFlag = False
        Else
            beepFlag = True
        End If

        If beepFlag Then
            Try
                If Me.filePathPee IsNot Nothing AndAlso Me.filePathPee.Length > 0 Then
                    My.Computer.Audio.Play(Me.filePathPee, AudioPlayMode.BackgroundLoop)
                End If
            Catch ex As Exception
            End Try
        Else
            Try
                My.Computer.Audio.Stop()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The short click goes through RegisterSound instead of My.Computer.Audio, only when a file
    ''' path is set, and any error is ignored.
    ''' </summary>
    Public Sub PlayPi()
        Try
            If Me.filePathPi IsNot Nothing AndAlso Me.filePathPi.Length > 0 Then
                RegisterSound.StartPi(Me.filePathPi)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PlayWarning()
        Try
            My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Asterisk)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cancels one order line. While beepFlag is set it only plays the warning and returns. The
    ''' input text is read as a row number and then cleared; empty or non-numeric input leaves
    ''' stampNo at 0, so the selected grid row is used.
    ''' </summary>
    Private Sub ReturnCountTo0()
        PlayPi()

        If Me.beepFlag Then
            '警告音を再生中は操作を無効にする
            Try
                PlayWarning()
            Catch ex As Exception
            End Try
            Return

        End If

        Dim numStr As String = InputTextBox.Text
        SetInputTextBox("")
        Dim stampNo As Integer = 0
        Int32.TryParse(numStr, stampNo)

        If Me.caseFlag <> 0 Then
            '合入力をキャンセル
            SetCase(False)
        End If

        ' In payment (1) the subtotal step is called, and a finished sale (3) is cleared. The
        ' cancel continues only if totalModeFlag is 0 afterwards.
        If Me.totalModeFlag = 1 Then
            '小計済み、支払い中の場合

            ' 小計する
            SetSubTotal()
        End If

        If Me.totalModeFlag = 3 Then

            ClearALL()
        End If

        If Me.totalModeFlag <> 0 Then
            '未会計のみ
            Return
        End If

        ' SelectedRow is treated as 1-based: row 1 maps to tableItem index 0, and row 0 gives -1,
        ' which selects nothing.
        Dim deleteRow As Integer = Me.RegisterGoodsTable1.SelectedRow - 1

        If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 Then
            ' A last goods entry that has a quantity but no name is removed outright from both
            ' goodsItem and tableItem instead of being zeroed.
            If goodsItem(goodsItem.Length - 1).goodsName Is Nothing AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
                '商品数不明商品のみを取り消す場合
                Dim j2 As Integer
                Dim j1 As Integer = 0
                ' Table entries pointing at that goods index are skipped and the rest shift down
                ' in order. The array then shrinks by one: three entries, the last pointing at
                ' that goods entry, become two, and a single entry becomes Nothing.
                For j2 = 0 To Me.tableItem.Length - 1
                    If Me.tableItem(j2).type = DataType.goods AndAlso Me.tableItem(j2).index = goodsItem.Length - 1 Then
                    Else
                        Me.tableItem(j1) = Me.tableItem(j2)
                        j1 = j1 + 1
                    End If
                Next
                If tableItem.Length > 1 Then
                    ReDim Preserve Me.tableItem(tableItem.Length - 2)
                Else
                    Me.tableItem = Nothing
                End If
                If goodsItem.Length > 1 Then
                    ReDim Preserve Me.goodsItem(goodsItem.Length - 2)
                Else
                    Me.goodsItem = Nothing
                End If

                DisplayOrder(Nothing, 1, True, False)
            End If
        End If

        ' A typed number overrides the selected row, so input "3" targets tableItem(2); numbers
        ' out of range fall to the later branches.
        If stampNo > 0 Then
            deleteRow = stampNo - 1
        End If
        ' Lines are voided by zeroing their quantity and amount instead of being removed, so other
        ' table indexes keep pointing at the same items; goods lines also rerun CalcMmt. Media
        ' change rows and subtotal discount rows (type 7) are left unchanged.
        If deleteRow >= 0 AndAlso Me.tableItem IsNot Nothing AndAlso deleteRow < Me.tableItem.Length Then
            'レコードナンバー指定
            If Me.tableItem(deleteRow).type = DataType.goods Then
                '商品

                Me.goodsItem(Me.tableItem(deleteRow).index).goodsQuantity = 0
                Me.goodsItem(Me.tableItem(deleteRow).index).goodsCaseQuantity = 0
                Me.goodsItem(Me.tableItem(deleteRow).index).goodsAmount = 0
                CalcMmt(Me.goodsItem(Me.tableItem(deleteRow).index), Nothing, 0, False)
                DisplayOrder(Nothing, 1, True, False)
            ElseIf Me.tableItem(deleteRow).type = DataType.mmt Then
                '変更メディア

            ElseIf Me.tableItem(deleteRow).type = DataType.bottleReturn Then
                'リターナブルボトル

                Me.bottleReturnItem(Me.tableItem(deleteRow).index).goodsAmount = 0
                DisplayOrder(Nothing, 1, True, False)
            ElseIf Me.tableItem(deleteRow).type = DataType.giftCard Then
                'ギフト券

                Me.giftCardItem(Me.tableItem(deleteRow).index).goodsQuantity = 0
                Me.giftCardItem(Me.tableItem(deleteRow).index).goodsAmount = 0
                DisplayOrder(Nothing, 1, True, False)
            ElseIf Me.tableItem(deleteRow).type = DataType.creditData Then
                'クレジット決済

                Me.creditItem(Me.tableItem(deleteRow).index).goodsAmount = 0
                DisplayOrder(Nothing, 1, True, False)
            ElseIf Me.tableItem(deleteRow).type = DataType.couponPointChange Then
                'ポイント含む商品券

                Me.couponPointItem(Me.tableItem(deleteRow).index).goodsQuantity = 0
                Me.couponPointItem(Me.tableItem(deleteRow).index).goodsAmount = 0
                DisplayOrder(Nothing, 1, True, False)
            ElseIf Me.tableItem(deleteRow).type = 7 Then
                '小計値引

            End If

        ElseIf Not Me.subtotalDiscount.goodsCode = 0 Then
            '小計値引
            Me.subtotalDiscount.goodsCode = 0
            ' With no valid row, an active subtotal discount (non-zero code) is cancelled instead.
            DisplayOrder(Nothing, 1, True, False)
        Else
            ' With no row to cancel and no subtotal discount, the warning beep starts before the
            ' message and F5_Clear then runs. While beepFlag stays set, this method and
            ' SetY10000Flag refuse further input.
            SetBeep(1)
            MsgBoxForm.ShowBox(Me.f, "戻", "商品がありません", "了解", 0, 0)
            Me.F5_Clear()
        End If
    End Sub

    ''' <summary>
    ''' Sets the 10,000-yen flag to the typed number, or to 1 when nothing usable is typed: "3"
    ''' gives 3, and blank or "x" gives 1. It is refused while the warning plays or once
    ''' totalModeFlag is 2 or more, and any open case entry is cancelled first.
    ''' </summary>
    Private Sub SetY10000Flag()
        PlayPi()

        If Me.beepFlag Then
            '警告音を再生中は操作を無効にする
            PlayWarning()
            Return

        End If
        If Me.totalModeFlag >= 2 Then
            '小計後は操作できない
            Return

        End If

        If Me.totalModeFlag < 2 Then
            Dim flag As Integer = 0
            Int32.TryParse(InputTextBox.Text, flag)
            SetInputTextBox("")
            If Me.caseFlag <> 0 Then
                '合入力をキャンセル
                SetCase(False)
            End If

            ' In modes 0 and 1, a sale that is not yet subtotalled is subtotalled first, and the
            ' flag is set only if totalModeFlag is then 1. Modes 2 to 5 set the flag without
            ' subtotalling.
            If Me.opeModeFlag = 0 OrElse Me.opeModeFlag = 1 Then
                If Me.totalModeFlag = 0 Then
                    ' 小計する
                    SetSubTotal()
                End If
            End If

            If Me.totalModeFlag = 1 OrElse Me.opeModeFlag > 1 Then
                If flag > 0 Then
                    Me.y10000Flag = flag

                Else
                    Me.y10000Flag = 1
                End If
                DisplayOrder(Nothing, 1, True, False)
            End If
        End If
    End Sub

    '' <summary>合ボタンを押した場合の処理</summary>
    Private Sub PressCase()
        If Me.opeModeFlag <> 0 AndAlso Me.opeModeFlag <> 1 Then
            '販売中と返品モード時以外では入力できない
            Return

        End If
        ' Case entry toggles: when case is already on and nothing is typed, it is switched off.
        ' Otherwise F2_Amount handles the typed text first, then the sale is re-subtotalled or
        ' cleared as in ReturnCountTo0, and case mode is switched on.
        If Me.caseFlag <> 0 Then
            If InputTextBox.Text Is Nothing OrElse InputTextBox.Text.Length = 0 Then
                SetCase(False)
                Return

            End If
        End If
        F2_Amount()
        If Me.totalModeFlag = 1 Then
            '小計済み、支払い中の場合
            ' 小計する
            SetSubTotal()
        End If
        If Me.totalModeFlag = 3 Then
            ClearALL()
        End If

        SetCase(True)
    End Sub

End Class
