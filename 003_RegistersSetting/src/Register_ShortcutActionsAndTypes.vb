' Handles the register's shortcut actions and declares the data types they share. The actions
' include a single hold slot that parks or swaps the current sale, the no-receipt toggle, printer
' checks and reprints, price lookup and goods search, coupon issuing, and subtotal, line and
' cancel discounts. Every action works on state shared across the class: tableItem, whose rows
' point by type and index into goodsItem, giftCardItem and the other item arrays; the mode flags
' opeModeFlag and totalModeFlag; and the member fields. Most actions first check or change
' totalModeFlag through SetSubTotal, F5_Clear or ClearALL before editing the sale. They then
' redraw the screen through DisplayOrder or the Set* UI helpers.
Partial Public Class Register

    '　一時保留

    '一時保留前会員

    '------------伝票------------

    '--------現在計算中の商品--------

    '--------会員--------

    '-----------------------------

    '----時計------
    'Form1

    ':::::::::::::Form1::::::::::

    '保留ボタン処理
    Private Sub PauseAndCall()
        ' These locals hold the parked sale during a swap, so the current sale can go into the
        ' pause fields before the parked one is written back; pause3 is a single structure and is
        ' copied by value, while the others are arrays whose references are moved.
        Dim wPause As Integer
        Dim wPause0() As tableItemStructure
        Dim wPause1() As goodsItemStructure
        Dim wPause2() As goodsItemStructure
        Dim wPause3 As goodsItemStructure
        Dim wPause4() As goodsItemStructure
        Dim wPause5() As goodsItemStructure
        Dim wPause6() As goodsItemStructure
        Dim wPause7() As goodsItemStructure
        Dim wPause8() As goodsItemStructure
        '------------会員--------
        Dim wPauseMemberCode As Double
        Dim wPauseMemberName As String
        Dim wPauseMemberEmail As String
        Dim wPauseMemberPro As Boolean
        Dim wPauseMemberPoint As Double
        Dim wPauseMemberDisenabled As Boolean '退会フラグ
        Dim wPauseMemberLastBuyDay As Date '最新購入日
        Dim wPauseMemberLastTotal As Double '最新購入額
        Dim wPauseMemberLastRegi As Integer '最新購入額
        Dim wPauseMemberPhone As String

        '保留一覧など

        Dim clickItem As goodsItemStructure

        '保留＆呼出
        If pause0 IsNot Nothing AndAlso totalModeFlag < 2 AndAlso tableItem IsNot Nothing Then
            ' Hold-and-call runs when something is parked, totalModeFlag is below 2 and a sale is
            ' on screen. The two sales are exchanged, and nothing changes unless ShowBox returns 1
            ' for the first button.
            If MsgBoxForm.ShowBox(f, "保留&呼出", "保留して呼出しますか？", "保留&呼出", "取消", 0, 0) = 1 Then
                '保留中の商品で入れ替える
                wPause = pause
                wPause0 = pause0
                wPause1 = pause1
                wPause2 = pause2
                wPause3 = pause3
                wPause4 = pause4
                wPause5 = pause5
                wPause6 = pause6
                wPause7 = pause7
                wPause8 = pause8
                '------------会員--------
                wPauseMemberCode = pauseMemberCode
                wPauseMemberName = pauseMemberName
                wPauseMemberEmail = pauseMemberEmail
                wPauseMemberPro = pauseMemberPro
                wPauseMemberPoint = pauseMemberPoint
                wPauseMemberDisenabled = pauseMemberDisenabled
                wPauseMemberLastBuyDay = pauseMemberLastBuyDay
                wPauseMemberLastTotal = pauseMemberLastTotal
                wPauseMemberLastRegi = pauseMemberLastRegi
                wPauseMemberPhone = pauseMemberPhone
                '入れ替え
                pause = opeModeFlag
                pause0 = tableItem
                pause1 = goodsItem
                pause2 = mmtItem
                pause3 = subtotalDiscount
                pause4 = creditItem
                pause5 = giftCardItem
                pause6 = couponPointItem
                pause7 = pointChangeItem
                pause8 = bottleReturnItem
                '------------会員--------
                pauseMemberCode = memberCode
                pauseMemberName = memberName
                pauseMemberEmail = memberEmail
                pauseMemberPro = memberPro
                pauseMemberPoint = memberPoint
                pauseMemberDisenabled = memberDisenabled
                pauseMemberLastBuyDay = memberLastBuyDay
                pauseMemberLastTotal = memberLastTotal
                pauseMemberLastRegi = memberLastRegi
                pauseMemberPhone = memberPhone
                '保留中表示
                SetLabelVisible(PauseLabel, True)
                '外観上の元に戻す
                ClearDim()
                ' This maps the parked mode to the value set before F1_OpeMode runs, for example
                ' parked 1 sets 0 and parked 0 sets 6. Parked values not listed here leave
                ' opeModeFlag as it was.
                Select Case wPause
                    Case 0
                        opeModeFlag = 6
                    Case 1
                        opeModeFlag = 0
                    Case 2
                        opeModeFlag = 1
                    Case 3
                        opeModeFlag = 2
                    Case 6
                        opeModeFlag = 3
                End Select
                ' F1_OpeMode runs before the parked rows are restored, and ClearDim has already
                ' run above, so the restored items are not touched by the mode change.
                F1_OpeMode()
                '呼出
                tableItem = wPause0
                goodsItem = wPause1
                mmtItem = wPause2
                subtotalDiscount = wPause3
                creditItem = wPause4
                giftCardItem = wPause5
                couponPointItem = wPause6
                pointChangeItem = wPause7
                bottleReturnItem = wPause8
                '------------会員--------
                memberCode = wPauseMemberCode
                memberName = wPauseMemberName
                memberEmail = wPauseMemberEmail
                memberPro = wPauseMemberPro
                memberPoint = wPauseMemberPoint
                memberDisenabled = wPauseMemberDisenabled
                memberLastBuyDay = wPauseMemberLastBuyDay
                memberLastTotal = wPauseMemberLastTotal
                memberLastRegi = wPauseMemberLastRegi
                memberPhone = wPauseMemberPhone
                ' A member code of 0 is treated as no member, so the member label is shown only
                ' for a nonzero code.
                If memberCode <> 0 Then
                    SetMemberLabel(True)
                Else
                    SetMemberLabel(False)
                End If
                '外観表示
                DisplayOrder(clickItem, 1, True, False)
            End If

            '呼出
        ElseIf pause0 IsNot Nothing AndAlso totalModeFlag <> 2 Then
            ' Call-only is reached when something is parked but the first branch failed, for
            ' example when no sale is on screen or totalModeFlag is 3. It still refuses while
            ' totalModeFlag is 2.
            If MsgBoxForm.ShowBox(f, "呼出", "呼出しますか？", "呼出", "取消", 0, 0) = 1 Then
                '外観上の元に戻す
                ClearDim()
                '保留中表示
                SetLabelVisible(PauseLabel, False)
                Select Case pause
                    Case 0
                        opeModeFlag = 6
                    Case 1
                        opeModeFlag = 0
                    Case 2
                        opeModeFlag = 1
                    Case 3
                        opeModeFlag = 2
                    Case 6
                        opeModeFlag = 3
                End Select
                F1_OpeMode()
                '呼出
                tableItem = pause0
                ' Setting pause0 to Nothing is what marks the hold slot as empty, because every
                ' branch tests pause0; the other pause fields keep their old values.
                pause0 = Nothing
                goodsItem = pause1
                mmtItem = pause2
                subtotalDiscount = pause3
                creditItem = pause4
                giftCardItem = pause5
                couponPointItem = pause6
                pointChangeItem = pause7
                bottleReturnItem = pause8
                '------------会員--------
                memberCode = pauseMemberCode
                memberName = pauseMemberName
                memberEmail = pauseMemberEmail
                memberPro = pauseMemberPro
                memberPoint = pauseMemberPoint
                memberDisenabled = pauseMemberDisenabled
                memberLastBuyDay = pauseMemberLastBuyDay
                memberLastTotal = pauseMemberLastTotal
                memberLastRegi = pauseMemberLastRegi
                memberDisenabled = pauseMemberDisenabled
                memberLastBuyDay = pauseMemberLastBuyDay
                memberLastTotal = pauseMemberLastTotal
                memberLastRegi = pauseMemberLastRegi
                memberPhone = pauseMemberPhone
                If memberCode <> 0 Then
                    SetMemberLabel(True)
                Else
                    SetMemberLabel(False)
                End If
                '外観表示
                DisplayOrder(clickItem, 1, True, False)
            End If

            '保留
        ElseIf (pause0 Is Nothing) AndAlso totalModeFlag < 2 AndAlso tableItem IsNot Nothing Then
            ' Hold-only parks the current sale when the slot is empty. It does not restore
            ' anything, so the screen is cleared and the hold label is shown.
            If MsgBoxForm.ShowBox(f, "保留", "保留しますか？", "保留", "取消", 0, 0) = 1 Then
                pause = opeModeFlag
                pause0 = tableItem
                pause1 = goodsItem
                pause2 = mmtItem
                pause3 = subtotalDiscount
                pause4 = creditItem
                pause5 = giftCardItem
                pause6 = couponPointItem
                pause7 = pointChangeItem
                pause8 = bottleReturnItem
                '------------会員--------
                pauseMemberCode = memberCode
                pauseMemberName = memberName
                pauseMemberEmail = memberEmail
                pauseMemberPro = memberPro
                pauseMemberPoint = memberPoint
                pauseMemberDisenabled = memberDisenabled
                pauseMemberLastBuyDay = memberLastBuyDay
                pauseMemberLastTotal = memberLastTotal
                pauseMemberLastRegi = memberLastRegi
                pauseMemberPhone = memberPhone
                '外観上の元に戻す
                ClearDim()
                '保留中表示
                SetLabelVisible(PauseLabel, True)
            End If
        End If

    End Sub

    '無領収書ボタン処理
    Private Sub PressNonReceipt()
        ' Each press flips receiptFlag, and NonReceiptLabel is visible exactly while receiptFlag
        ' is False.
        If receiptFlag = True Then
            receiptFlag = False
            SetLabelVisible(NonReceiptLabel, True)
        Else
            receiptFlag = True
            SetLabelVisible(NonReceiptLabel, False)
        End If

    End Sub

    'レシート確認
    Private Sub PressTestReceipt()

        Dim ans As Integer
        Dim o As String = Nothing

        ' Answer 1 prints a short test line, answer 2 reinitializes the printer (and reopens the
        ' sub display if one is set up) before printing, and any other answer does nothing.
        ans = MsgBoxForm.ShowBox(f, "プリンタ", "プリンタ確認しますか？", "簡易確認", "詳細確認", "取消", 0, 0)
        If ans = 1 Then
            'レシート簡易印字
            If OposIF.WriteText("レシート簡易確認ＯＫ", True, 1, o) <> 0 Then
                MsgBoxForm.ShowBox(f, "レシートプリンタエラー", o, "了解", 1, 0)
            End If

        ElseIf ans = 2 Then
            OposIF.PrinterReInit()
            ' A location value above 0 means a sub display is in use. It is paused and then shown
            ' again with the SubDisplayData folder that sits beside the application folder.
            If Config.GetSubDisplayLocation() > 0 Then
                SubDisplayForm.PauseForm()
                Dim tmp = My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\SubDisplayData\")
                SubDisplayForm.ShowForm(f, tmp)
            End If

            If OposIF.WriteText("レシート詳細確認ＯＫ", True, 1, o) <> 0 Then
                MsgBoxForm.ShowBox(f, "レシートプリンタエラー", o, "了解", 1, 0)
            End If
        End If

    End Sub

    '最新レシートの再印字
    Private Sub PressReprint()
        ' The member fields are copied here and written back after WriteReceiptDetail, so
        ' reprinting an older receipt leaves the current sale's member as it was.
        Dim lastSlipCode As Double

        ' テンポラリののMember変数に保持
        Dim wMemberCode As Double
        Dim wMemberName As String
        Dim wMemberEmail As String
        Dim wMemberPro As Boolean
        Dim wMemberPoint As Double
        Dim wMemberDisenabled As Boolean
        Dim wMemberLastBuyDay As Date
        Dim wMemberLastTotal As Double
        Dim wMemberLastRegi As Integer
        Dim wMemberPhone As String
        wMemberCode = memberCode
        wMemberName = memberName
        wMemberEmail = memberEmail
        wMemberPro = memberPro
        wMemberPoint = memberPoint
        wMemberDisenabled = memberDisenabled
        wMemberLastBuyDay = memberLastBuyDay
        wMemberLastTotal = memberLastTotal
        wMemberLastRegi = memberLastRegi
        wMemberPhone = memberPhone

        lastSlipCode = 0
        ' The value that GetReceiptSlipCode fills in for the current training mode, minus one, is
        ' the receipt that gets reprinted; for example, 1024 reprints slip 1023.
        DB.GetReceiptSlipCode(trainingMode, lastSlipCode)
        lastSlipCode = lastSlipCode - 1

        WriteReceiptDetail(lastSlipCode, 1)

        ' 戻す
        memberCode = wMemberCode
        memberName = wMemberName
        memberEmail = wMemberEmail
        memberPro = wMemberPro
        memberPoint = wMemberPoint
        memberDisenabled = wMemberDisenabled
        memberLastBuyDay = wMemberLastBuyDay
        memberLastTotal = wMemberLastTotal
        memberLastRegi = wMemberLastRegi
        memberPhone = wMemberPhone
    End Sub

    '引数で計算を行う
    Private Sub PriceLookUp()

        Dim tmpText0 As String
        Dim tmpText1 As String
        Dim tmpText2 As String
        Dim tmpText3 As String
        Dim tmpText4 As String

        '-------ここで金額表示を消去------
        tmpText0 = displayText0    '総計
        ' The five display texts are saved, blanked while the lookup form is open, and put back
        ' unchanged once ShowForm returns, which discards any changes made during the lookup.
        tmpText1 = displayText1    'おつり
        tmpText2 = displayText2    '商品点数
        tmpText3 = displayText3    '購入で貯まるポイント
        tmpText4 = displayText4    '次のポイント進化まで
        SetDisplay("", "", "", "", "", False)
        PriceLookUpForm.ShowForm(f.AppPath, touchKey)
        '-------ポップアップ画面終了後表示に戻す--
        SetDisplay(tmpText0, tmpText1, tmpText2, tmpText3, tmpText4, False)

    End Sub

    'DBから商品検索
    Private Sub GetGoodsPriceFromGoodsCode(ByVal inputText As String)
        Dim result As Double

        '電子音を鳴らす
        PlayPi()
        '入力エリアの文字消去
        SetInputTextBox("")


        ' A goods code is accepted only in operation modes 0, 1 and 6; in any other mode the key
        ' press only beeps and clears the input.
        If opeModeFlag = 0 OrElse opeModeFlag = 1 OrElse opeModeFlag = 6 Then
            '小計表示中に商品が押されたらとりあえず小計モードを終える
            If totalModeFlag = 1 Then
                ' These checks run in order, so if SetSubTotal or ClearALL brings totalModeFlag
                ' back to 0, the empty-input search below still runs in the same press.
                SetSubTotal()
            End If
            '完了表示中に商品が押されたらとりあえず支払いモードを終える
            If totalModeFlag = 3 Then
                ClearALL()
            End If

            If totalModeFlag = 0 Then
                ' With no code typed, the search form is opened; a return of 0 means a goods code
                ' was chosen into result, which then replaces inputText.
                If inputText Is Nothing OrElse inputText = "" OrElse inputText.Length = 0 Then
                    If SearchGoodsForm.ShowForm(f, result, -1) = 0 Then
                        inputText = result.ToString
                    End If
                End If
            End If
            'プライスルックアップ以外の商品購入
            GetPriceRow(inputText, False)


        End If

    End Sub

    'クーポン券発行
    Private Sub PrintCoupon()
        Dim wCouponAmount As Double
        Dim realAmount As Double
        Dim status As String
        wCouponAmount = 0
        realAmount = 0
        status = Nothing
        ' A coupon is written and logged only when the form returns 0 and both the coupon amount
        ' and the real amount are positive.
        If CouponAmountCountForm.ShowForm(status, wCouponAmount, realAmount, touchKey) = 0 Then
            If wCouponAmount > 0 AndAlso realAmount > 0 Then
                '券発行
                WriteCoupon(status, wCouponAmount, realAmount)
                MyLog.WriteLog("レジ金券発行", MyLog.LogType.KeisanAccess)
            End If
        End If

    End Sub

    '小計割引処理
    Private Sub SubTotal5perOff()
        ' actionType 2 stores the value under DB.SUBTOTAL_DISCOUNT_PERCENT_CODE with the name 小計割引5%.
        SetOff(2, 5)
    End Sub

    '値引き処理のため追加
    Private Sub SetOff(ByVal actionType As Integer, ByVal val As Integer)
        ' status stays 1 when already in subtotal or complete mode, and becomes 2 when this call
        ' had to enter subtotal mode itself, which triggers a second SetSubTotal after the
        ' discount is set.
        Dim status As Integer '状態伝文を発生
        Dim upLoop As Integer
        Dim i As Integer
        Dim newIndex As Integer
        Dim someMMTDiscount As Integer

        'ブザー音を鳴らす
        PlayPi()
        '行預りや返品が処理中なら抜ける
        If beepFlag Then
            ' While beepFlag is set, every discount or cancel is refused with a warning sound.
            PlayWarning()
            Exit Sub
        End If
        Dim tmpGoodsItem As goodsItemStructure
        ' With val of 0 or less, all discount branches are skipped and only the actionType 7
        ' cancel below can run.
        If val > 0 Then
            'ActionTypeの種類によって処理を分岐
            '小計値割引されました#1
            If actionType = 1 OrElse actionType = 2 OrElse actionType = 3 OrElse actionType = 4 Then
                'totalModeFlagの状態によって処理を分岐
                status = 1
                ' Action types 1 to 4 set the single subtotal discount: 1 and 3 are a fixed
                ' amount, while 2 and 4 are a percentage; 3 and 4 set taxConfig 1, and 1 and 2 set
                ' taxConfig 2.
                If totalModeFlag = 1 Then
                    '小計表示中なら小計加算の処理
                    '入力中の値を消去する
                    SetInputTextBox("")
                    '　サービスモードだったら抜ける
                    If caseFlag Then
                        SetCase(False)
                    End If
                ElseIf totalModeFlag = 3 Then
                    '完了表示中ならクリア＆購入の処理
                    F5_Clear()
                ElseIf totalModeFlag <> 2 Then
                    '上記ではない場合小計モードに移す
                    SetSubTotal()
                    status = 2
                End If
                ' Nothing is applied while totalModeFlag is 2, and the discount replaces any
                ' earlier one rather than adding to it.
                If totalModeFlag < 2 Then
                    '単品値段を置き換える
                    subtotalDiscount.goodsPrice = val
                    subtotalDiscount.goodsQuantity = 1
                    '課金対象（置き換えられた処理の指定）
                    If actionType = 3 OrElse actionType = 4 Then
                        subtotalDiscount.taxConfig = 1
                    Else
                        subtotalDiscount.taxConfig = 2
                    End If

                    If actionType = 1 OrElse actionType = 3 Then
                        '商品名を置き換える（Discount)
                        subtotalDiscount.goodsCode = DB.SUBTOTAL_DISCOUNT_CODE
                        subtotalDiscount.goodsName = "小計値引"
                    ElseIf actionType = 2 OrElse actionType = 4 Then
                        '商品名を置き換える(割引き)
                        subtotalDiscount.goodsCode = DB.SUBTOTAL_DISCOUNT_PERCENT_CODE
                        subtotalDiscount.goodsName = "小計割引" & subtotalDiscount.goodsPrice & "%"
                    End If
                    If status = 2 Then
                        SetSubTotal()
                    End If

                    'コマンドの前処理
                    DisplayOrder(subtotalDiscount, 7, True, False)
                End If

                '行割引き
            ElseIf actionType = 5 OrElse actionType = 6 Then
                ' Line discounts 5 (amount) and 6 (percent) apply only while goods are being
                ' entered, which is totalModeFlag 0.
                If totalModeFlag <> 0 Then
                    Exit Sub
                End If
                '入力中の値を消去する
                SetInputTextBox("")
                '　サービスモードだったら抜ける
                If caseFlag Then
                    SetCase(False)
                End If
                'テーブル上の単品を置き換える
                upLoop = RegisterGoodsTable1.SelectedRow - 1
                ' SelectedRow is one more than the tableItem index, and only a row that points
                ' into goodsItem qualifies; items priced 0 are left alone.
                If upLoop >= 0 AndAlso upLoop < tableItem.Length AndAlso tableItem(upLoop).type = DataType.goods Then
                    tmpGoodsItem = goodsItem(tableItem(upLoop).index)
                    If tmpGoodsItem.goodsPrice = 0 Then
                        Exit Sub

                    End If
                    '最終行にダイレクトに割引き命令が入った場合の対処
                    If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 AndAlso goodsItem(goodsItem.Length - 1).goodsName Is Nothing AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
                        '末行を削除
                        newIndex = 0
                        For i = 0 To tableItem.Length - 1
                            If tableItem(i).type <> DataType.goods OrElse tableItem(i).index <> goodsItem.Length - 1 Then
                                tableItem(newIndex) = tableItem(i)
                                newIndex += 1
                            End If
                        Next
                        If tableItem.Length > 1 Then
                            ReDim Preserve tableItem(tableItem.Length - 2)
                        Else
                            tableItem = Nothing
                        End If
                        If goodsItem.Length > 1 Then
                            ReDim Preserve goodsItem(goodsItem.Length - 2)
                        Else
                            goodsItem = Nothing
                        End If
                    End If
                    '単品値段を更正
                    If actionType = 5 Then
                        tmpGoodsItem.discountType = 0
                    ElseIf actionType = 6 Then
                        tmpGoodsItem.discountType = 1
                    End If
                    tmpGoodsItem.discountAmount = val
                    'テーブル上の単品を置き換える
                    someMMTDiscount = 0
                    ' For example, a price of 1000 with type 1 and val 10 subtracts
                    ' MyRound.Round(100), giving a net price of 900; with 3 units, goodsAmount is
                    ' 2700. Type 0 with val 50 gives a net price of 950 instead.
                    tmpGoodsItem.netGoodsPrice = tmpGoodsItem.goodsPrice - CLng(IIf(tmpGoodsItem.discountType = 0, tmpGoodsItem.discountAmount, MyRound.Round(tmpGoodsItem.goodsPrice * tmpGoodsItem.discountAmount / 100, someMMTDiscount)))
                    tmpGoodsItem.goodsAmount = CLng(tmpGoodsItem.netGoodsPrice * tmpGoodsItem.goodsQuantity)
                    ' goodsItemStructure is a value type, so the edited copy has to be written
                    ' back into goodsItem for the discount to last.
                    goodsItem(tableItem(upLoop).index) = tmpGoodsItem

                    Dim tmpGoodsItem2 As goodsItemStructure
                    tmpGoodsItem2 = tmpGoodsItem
                    Dim tmpUpLoop2 As Integer = 1
                    ' CalcMmt gets the updated item and a copy of it; the copy and the counter
                    ' passed here, which starts at 1, are what DisplayOrder then draws.
                    CalcMmt(tmpGoodsItem, tmpGoodsItem2, tmpUpLoop2, False)

                    DisplayOrder(tmpGoodsItem2, tmpUpLoop2, True, False)
                End If
                ' A line discount always ends here, so it never reaches the cancel handling below.
                Exit Sub
            End If
        End If
        '返品処理
        '商品名を置き換える（取消)
        '　サービスモードだったら抜ける
        If actionType = 7 Then
            If caseFlag Then
                SetCase(False)
            End If
            Dim val2 As String
            Dim val3 As Long
            Dim val4 As Integer
            ' The typed text is read as a Long amount before the box is cleared; text that is not
            ' a number leaves val3 at 0, so no cancel row is added.
            val2 = InputTextBox.Text
            '入力中の値を消去する
            SetInputTextBox("")
            val3 = 0
            val4 = 1
            Long.TryParse(val2, val3)
            '最終行にダイレクトに取消命令が入った場合の対処
            If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 AndAlso goodsItem(goodsItem.Length - 1).goodsName Is Nothing AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
                '末行を削除
                upLoop = 0
                ' Same compaction as for line discounts: rows pointing to the nameless last goods
                ' item are removed, and val4 (which starts as 1) is overwritten from a goodsItem
                ' quantity read inside the loop.
                For i = 0 To tableItem.Length - 1
                    If tableItem(i).type <> DataType.goods OrElse tableItem(i).index <> goodsItem.Length - 1 Then
                        tableItem(upLoop) = tableItem(i)
                        upLoop += 1
                    Else
                        '末行であれば取消数を取得
                        val4 = goodsItem(tableItem(upLoop).index).goodsQuantity
                    End If
                Next
                If tableItem.Length > 1 Then
                    ReDim Preserve tableItem(tableItem.Length - 2)
                Else
                    tableItem = Nothing
                End If
                If goodsItem.Length > 1 Then
                    ReDim Preserve goodsItem(goodsItem.Length - 2)
                Else
                    goodsItem = Nothing
                End If
                DisplayOrder(tmpGoodsItem, 1, True, False)

            End If
            '小計中もしくは商品登録中の取消処理
            If totalModeFlag = 1 OrElse (totalModeFlag = 0 AndAlso goodsItem IsNot Nothing AndAlso goodsItem.Length > 0) Then
                ' A cancel row is added only in subtotal mode, or in entry mode with at least one
                ' goods item, and it clears the change and subtotal labels first.
                SetLabel(ChangeLabel, "")
                SetMyLabelText(subTotalLabel6, "")
                If val3 <> 0 AndAlso val4 <> 0 Then
                    '取消入力アイテムの追加
                    If giftCardItem IsNot Nothing AndAlso giftCardItem.Length > 0 Then
                        ' The cancel is stored as a giftCardItem with a negative price. For
                        ' example, an input of 500 with count 2 gives a price of -500 and an
                        ' amount of -1000.
                        ReDim Preserve giftCardItem(giftCardItem.Length)
                    Else
                        ReDim giftCardItem(0)
                    End If
                    giftCardItem(giftCardItem.Length - 1).goodsCode = DB.GIFTCARD_CODE
                    giftCardItem(giftCardItem.Length - 1).goodsName = DB.GIFTCARD_NAME
                    giftCardItem(giftCardItem.Length - 1).goodsPrice = -val3
                    giftCardItem(giftCardItem.Length - 1).goodsQuantity = val4
                    giftCardItem(giftCardItem.Length - 1).goodsAmount = -val3 * val4

                    'テーブルを増やす
                    If tableItem Is Nothing Then
                        ' A new tableItem row of type giftCard points at the new entry, so it is
                        ' drawn and totalled with the rest of the sale.
                        ReDim tableItem(0)
                    Else
                        ReDim Preserve tableItem(tableItem.Length)
                    End If
                    tableItem(tableItem.Length - 1).type = DataType.giftCard
                    tableItem(tableItem.Length - 1).index = giftCardItem.Length - 1
                    '全行表示
                    DisplayOrder(giftCardItem(giftCardItem.Length - 1), 4, True, False)
                Else
                    ' tmpGoodsItem is still a default-valued structure at this point, so this only
                    ' redraws the sale without adding a row.
                    DisplayOrder(tmpGoodsItem, 1, True, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' These delegate types match the signatures of the Set* UI helpers; the ByRef parameters pass
    ''' the target control itself.
    ''' </summary>
    Private Delegate Sub SetButtonLabelVisibleInvoker(ByRef label As ButtonLabel, ByVal val As Boolean)
    Private Delegate Sub SetCaseInvoker(ByVal val As Boolean)
    Private Delegate Sub SetDisplayTextInvoker(ByVal cashTotal As String, ByVal diff As String, ByVal point As String, ByVal pointTarget As String, ByVal goodsCount As String, ByVal y10000 As String)
    Private Delegate Sub SetInputTextBoxBackColorInvoker(ByVal color As Color)
    Private Delegate Sub SetInputTextBoxInvoker(ByVal text As String)
    Private Delegate Sub SetInputTextBoxStartInvoker(ByVal val As Integer)
    Private Delegate Sub SetLabelInvoker(ByRef label As Label, ByVal text As String)
    Private Delegate Sub SetLabelVisibleInvoker(ByRef label As Label, ByVal val As Boolean)
    Private Delegate Sub SetMyLabelBackColorInvoker(ByRef label As MyLabel1, ByVal color As Color)
    Private Delegate Sub SetMyLabelBlinkInvoker(ByRef label As MyLabel1, ByVal val As Boolean)
    Private Delegate Sub SetMyLabelForeColorInvoker(ByRef label As MyLabel1, ByVal color As Color)
    Private Delegate Sub SetMyLabelFrameInvoker(ByRef label As MyLabel1, ByVal val As Boolean)
    Private Delegate Sub SetMyLabelSizeChangeInvoker(ByRef label As MyLabel1, ByVal size As Size, ByVal pos As Point)
    Private Delegate Sub SetMyLabelTextInvoker(ByRef label As MyLabel1, ByVal text As String)
    Private Delegate Sub SetMyLabelVisibleInvoker(ByRef label As MyLabel1, ByVal val As Boolean)
    Private Delegate Sub SetPanelVisibleInvoker(ByRef panel As Panel, ByVal val As Boolean)
    Private Delegate Sub SetReceiptMoneyLabelBackColorInvoker(ByVal clr As Color)
    Private Delegate Sub SetReceiptNumberLabelInvoker(ByRef receiptNumberLabel As Label)
    Private Delegate Sub SetTrainInvoker(ByVal val As Boolean, ByRef trainingLabel As Label)

    ''' <summary>
    ''' Holds one line of a sale. Because it is a structure, assigning it copies every field, so
    ''' edits made to a copy must be stored back into the array.
    ''' </summary>
    Public Structure goodsItemStructure
        Public goodsCode As Double
        Public goodsName As String
        Public sectionCode As Integer
        Public sectionName As String
        Public sectionPoint As Double
        Public liquorSectionCode As Integer
        Public liquorSectionName As String
        Public nonReadCode As String
        Public goodsPrice As Long
        ''' <summary>
        ''' Separate price and point values are kept for non-members, members, mail members and pro
        ''' members.
        ''' </summary>
        Public goodsPriceNonMember As Long
        Public pointNonMember As Integer
        Public goodsPriceMember As Long
        Public pointMember As Integer
        Public goodsPriceMailMember As Long
        Public pointMailMember As Integer
        Public goodsPriceProMember As Long
        Public pointProMember As Integer
        Public campaignFlag As Integer
        Public goodsQuantity As Integer
        Public goodsCaseQuantity As Integer
        Public discountAmount As Long
        ''' <summary>
        ''' SetOff writes 0 here for an amount discount and 1 for a percentage, which MyRound.Round
        ''' then turns into an amount taken from goodsPrice.
        ''' </summary>
        Public discountType As Integer
        ''' <summary>
        ''' SetOff sets this to CLng(netGoodsPrice × goodsQuantity).
        ''' </summary>
        Public goodsAmount As Long
        Public nonDiscount As Integer
        Public nonPoint As Integer
        Public unit As Integer
        Public unitAmount As Integer
        Public capacity As Double
        Public caseAmount As Integer
        ''' <summary>
        ''' Holds goodsPrice minus the line discount; it is a Double even though goodsPrice is a
        ''' Long.
        ''' </summary>
        Public netGoodsPrice As Double
        Public netCostPrice As Double
        Public netCostPrice2 As Double
        Public preGoodsPrice As Double
        Public mmtCode As Integer
        Public mmtAmount As Integer
        Public mmtPrice As Integer
        Public mmtType As Integer
        Public mmtTaxConfig As Integer
        Public mmtPoint As Integer
        Public mmtSectionPoint As Double
        ''' <summary>
        ''' SetOff writes 1 or 2 here for the subtotal discount, depending on its action type.
        ''' </summary>
        Public taxConfig As Integer
        Public netCostPriceTaxConfig As Integer
        Public netCostPrice2TaxConfig As Integer
        Public tax As Double
        Public goodsType As Integer
    End Structure

    ''' <summary>
    ''' One displayed row of the sale. It stores only which array the row comes from and where, so
    ''' the same item arrays can be drawn in tableItem order.
    ''' </summary>
    Public Structure tableItemStructure
        ''' <summary>
        ''' Holds a DataType value; index is a position in the array that matches it, for example
        ''' type giftCard with index 2 means giftCardItem(2).
        ''' </summary>
        Public type As Integer
        Public index As Integer
    End Structure

    ''' <summary>
    ''' The kinds of tableItem rows, the type values 1 to 6 that DisplayOrderGoodsItemOne tests.
    ''' </summary>
    Public Enum DataType
        goods = 1
        mmt = 2
        bottleReturn = 3
        giftCard = 4
        creditData = 5
        couponPointChange = 6
    End Enum

    ''' <summary>
    ''' Aliases for the first two DataType values.
    ''' </summary>
    Public Enum tableItemType
        TypeGoods = DataType.goods
        TypeMmt = DataType.mmt
    End Enum

    ''' <summary>
    ''' opeModeFlag values: 0 sale; 6 discard, which moves goods but no money.
    ''' </summary>
    Public Enum OpeModeType
        Normal = 0
        Moving = 6
    End Enum
End Class
