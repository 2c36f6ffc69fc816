' Handles the events of the touch register screen: setup and layout, the function keys, a ten-key
' pad, paged touch keys drawn from the touch panel data, and configurable register buttons. Nearly
' every input handler takes syncObject and then hands the work to r, so this part of the class
' mostly routes input and places controls. The touch keys share state: buttonLabel holds 24 keys
' and pageLabel 10 page tabs, both filled by ShowFormSubTouch, while pageTab (1 or 2) and page (1
' to 20) choose what UpdatePageButton and UpdateButton draw from the shared touchPanelDR rows. A
' key press turns its control name into a slot number, finds the row for the current page and
' slot, and passes that row's code to r.OnUserTouch. The shared UpdateForm and UpdateFormRegButton
' redraw every open instance on that instance's own thread.
Option Strict Off 'ON -> OFF に変更
Option Explicit On


Partial Public Class RegisterForm2
    Inherits BaseFButtonForm1

#Region "フォーム初期化処理"
    ''' <summary>
    ''' Sets up the touch keys first. It then hands the screen's labels and panels to r and applies
    ''' the close and training flags. Last, it sizes the subtotal panel before r.PanelSizeChange
    ''' runs, so that call sees the final size.
    ''' </summary>
    Overloads Sub ShowForm(ByVal parent As Form _
                              , Optional ByVal closeNotify As Boolean = True _
                              , Optional ByVal trainingMode As Boolean = False)
        ShowFormSubTouch()

        r.ShowFormSub1(Me, TrainingLabel, ReceiptNumberLabel, PauseLabel, RegTimeLabel, MemberLabel1, _
                     MemberLabel2, TotalLabel, TotalSubLabel, TotalSubLabel2, _
                     TotalSubLabel3, TotalSubLabel4, TotalSubLabel6, ReceiptMoneyLabel, _
                     ChangeLabel, CaseLabel, NonReceiptLabel, InputTextBox, Nothing, _
                     ButtonLabelGiftPresent, SubTotalPanel, subTotalLabel1, subTotalLabel2, _
                     subTotalLabel3, subTotalLabel4, subTotalLabel5, subTotalLabel6, subTotalLabel7, _
                     RegisterGoodsTable1)
        r.ShowFormSub2(closeNotify, trainingMode)

        ' Hidden after both r.ShowFormSub calls that were given this label, so this later
        ' assignment decides its visibility here. Its text still feeds the window title in
        ' Timer1sec and RePutTitleLabel.
        ReceiptNumberLabel.Visible = False

        'サブトータルパネル位置・大きさ設定
        SubTotalPanel.Width = RegisterGoodsTable1.Width
        ' Spans from the top of the goods table to Label1.Height below the top of the function
        ' panel, so it overlaps the table. For example, a table top of 80, a panel top of 500 and
        ' a label height of 30 give 450.
        SubTotalPanel.Height = PanelButton.Top + Label1.Height - RegisterGoodsTable1.Top

        ' Runs after both sizes are set; SetSizeWith repeats the same two lines and this call when
        ' the screen is resized.
        r.PanelSizeChange()
    End Sub
#End Region

#Region "フォームロード、アンロード"

    Protected Overrides Sub LoadInit()
        ' Any nonzero result from r.LoadInitSub is treated as a failure and closes the form; zero
        ' lets loading go on.
        If r.LoadInitSub() <> 0 Then
            'エラーの場合
            CloseForm()
        End If
    End Sub

    Protected Overrides Sub Unload()
        r.UnloadSub()
    End Sub
#End Region

#Region "フォームキー"
    Protected Overrides Sub Form_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Takes syncObject like every input handler here, so key handling does not run while
        ' another thread holds the lock. A Monitor lock is reentrant, so code on the same thread
        ' that already holds it still enters.
        SyncLock syncObject
            r.Form_KeyDown(e)
        End SyncLock
    End Sub

    Private Sub InputTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InputTextBox.KeyPress
        SyncLock syncObject
            r.InputTextBox_KeyPress(sender, e)
        End SyncLock
    End Sub

    Private Sub Form_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub InputTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputTextBox.TextChanged
        SyncLock syncObject
            r.InputTextBox_TextChanged(sender, e)
        End SyncLock
    End Sub

#End Region

#Region "フォーム表示切換"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' ファンクションボタン表示変更タイトル
    '
    Protected Overrides Sub SetButtonText()
        r.SetButtonText()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' 表示領域領域の切換
    '
    Protected Overrides Sub SetSizeWith(ByVal form As Control)
        ' Lays out the screen from the client width and the function button row. Later steps read
        ' positions set by earlier ones, so the order of these assignments matters.
        Dim cs As Size = form.ClientSize

        '購入点数とキャッシャーの表示位置
        NonReceiptLabel.Left = ScreenButtonLabelLeft - 6 - NonReceiptLabel.Width
        ' Status labels are chained leftward from ScreenButtonLabelLeft with 6-pixel gaps. With
        ' ScreenButtonLabelLeft 700 and widths 80 and 60, the first label starts at 614 and this
        ' one at 548.
        TrainingLabel.Left = NonReceiptLabel.Left - 6 - TrainingLabel.Width
        ' Right-aligns the receipt number with the right edge of the screen button area instead of
        ' joining the chain.
        ReceiptNumberLabel.Left = ScreenButtonLabelLeft + ScreenButtonLabelWidth - ReceiptNumberLabel.Width
        CaseLabel.Left = TrainingLabel.Left - 6 - CaseLabel.Width

        'ファンクションパネル位置・大きさ設定
        PanelButton.Top = FunctionButtonLabelTop - 1 - PanelButton.Height

        'レジ明細パネル位置・大きさ設定
        RegisterGoodsTable1.Width = cs.Width - 24 - PanelMember.Width - 6
        ' Must come after PanelButton.Top is set, because the goods table fills down to 3 pixels
        ' above the function panel. Its width leaves room for PanelMember plus 30 pixels of
        ' margin: a 1024-wide client and a 300-wide PanelMember give 694.
        RegisterGoodsTable1.Height = PanelButton.Top - 3 - RegisterGoodsTable1.Top

        'サブトータルパネル位置・大きさ設定
        SubTotalPanel.Width = RegisterGoodsTable1.Width
        ' Must follow the table sizing above, since the subtotal panel copies the table's new
        ' width and measures from its top.
        SubTotalPanel.Height = PanelButton.Top + Label1.Height - RegisterGoodsTable1.Top

        ' Called only after the table and the subtotal panel have their new sizes.
        r.PanelSizeChange()

        ' PanelMember sits 12 pixels from the right edge (712 in the 1024 and 300 example).
        ' PanelMoney and PanelTenKey share its left edge and stack down from 36 pixels above the
        ' function panel, with a 3-pixel gap between them.
        PanelMember.Left = cs.Width - 12 - PanelMember.Width
        PanelMoney.Left = PanelMember.Left
        PanelMoney.Top = PanelButton.Top - 36
        PanelTenKey.Left = PanelMoney.Left
        PanelTenKey.Top = PanelMoney.Top + PanelMoney.Height + 3
    End Sub

    Protected Overrides Sub SetVisibleWith(ByVal flag As Boolean)
        ' One flag shows or hides the sales table, the total, received and change figures with
        ' their captions, the input box and PanelMember together.
        RegisterGoodsTable1.Visible = flag
        TotalLabel.Visible = flag
        TotalNameLabel.Visible = flag
        ReceiptMoneyLabel.Visible = flag
        ReceiptMoneyNameLabel.Visible = flag
        ChangeLabel.Visible = flag
        ChangeNameLabel.Visible = flag
        InputTextBox.Visible = flag
        PanelMember.Visible = flag
    End Sub
#End Region

#Region "ファンクションキー"
    ' ファンクションボタンイベント処理
    Protected Overrides Sub F1Button_Click()
        ' Each function key takes syncObject and calls one r method, F1 to F12 in order. The
        ' ten-key Asterisk and ESC buttons below reuse the F2 and F5 calls.
        SyncLock syncObject
            r.F1_OpeMode()
        End SyncLock
    End Sub

    Protected Overrides Sub F2Button_Click()
        SyncLock syncObject
            r.F2_Amount()
        End SyncLock
    End Sub
    Protected Overrides Sub F3Button_Click()
        SyncLock syncObject
            r.F3_ManualInput()
        End SyncLock
    End Sub

    Protected Overrides Sub F4Button_Click()
        SyncLock syncObject
            r.F4_Modify()
        End SyncLock
    End Sub

    Protected Overrides Sub F5Button_Click()
        SyncLock syncObject
            r.F5_Clear()
        End SyncLock
    End Sub

    Protected Overrides Sub F6Button_Click()
        SyncLock syncObject
            r.F6_Discount()
        End SyncLock
    End Sub

    Protected Overrides Sub F7Button_Click()
        SyncLock syncObject
            r.F7_TicketCard()
        End SyncLock
    End Sub
    Protected Overrides Sub F8Button_Click()
        SyncLock syncObject
            r.F8_BottleReturn()
        End SyncLock
    End Sub

    Protected Overrides Sub F9Button_Click()
        SyncLock syncObject
            r.F9_SubTotal()
        End SyncLock
    End Sub

    Protected Overrides Sub F10Button_Click()
        SyncLock syncObject
            r.F10_Check()
        End SyncLock
    End Sub
    Protected Overrides Sub F11Button_Click()
        SyncLock syncObject
            r.F11_Reprint()
        End SyncLock
    End Sub

    Protected Overrides Sub F12Button_Click()
        SyncLock syncObject
            r.F12_PauseClearClose()
        End SyncLock
    End Sub

#End Region

    Private Sub MemberButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemberButtonLabel.Click
        SyncLock syncObject
            r.MemberButtonLabelClick()
        End SyncLock
    End Sub
    Private Sub MemberButtonLabelSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemberButtonLabelSub.Click
    End Sub

#Region "ギフト券精算呼出"
    Private Sub ButtonLabelGiftPresent_Click(sender As System.Object, e As System.EventArgs) Handles ButtonLabelGiftPresent.Click
        SyncLock syncObject
            r.ButtonLabelGiftPresentClick()
        End SyncLock
    End Sub
#End Region

#Region "タイマー"

    Protected Overrides Sub Timer1sec()
        ' Rebuilt every tick from the title, store, terminal and receipt number labels plus the
        ' current time. The ddd part gives the abbreviated day name of the current culture.
        PutTitleName(TitleLabel.Text & " - " & StoreLabel.Text & " " & TerminalLabel.Text & " - " & DateTime.Now.ToString("yyyy年MM月dd日 (ddd) HH時mm分ss秒") & " - " & ReceiptNumberLabel.Text)
    End Sub
#End Region

#Region "Function"

    'タイトル再表示
    Friend Sub RePutTitleLabel()
        ' Builds the same string as Timer1sec, so other code can refresh the title at once instead
        ' of waiting for the next tick.
        PutTitleName(TitleLabel.Text & " - " & StoreLabel.Text & " " & TerminalLabel.Text & " - " & DateTime.Now.ToString("yyyy年MM月dd日 (ddd) HH時mm分ss秒") & " - " & ReceiptNumberLabel.Text)
    End Sub

#End Region

#Region "タッチパネル"

#Region "フォームデザイン"

    ''' <summary>
    ''' Runs at the start of ShowForm, before r gets the controls. It shows the mail and coupon
    ''' buttons according to configuration and data, and resets to tab 1 and page 1. It then fills
    ''' the key arrays and draws them from freshly loaded touch data.
    ''' </summary>
    Private Sub ShowFormSubTouch()
        'メールフォームの表示/非表示
        If Config.GetMailMemberUse() Then
            '有り：表示
            ButtonLabelBtnMail.Visible = True
        Else
            '無しの場合は非表示
            ButtonLabelBtnMail.Visible = False
        End If

        'ｸｰﾎﾟﾝﾎﾞﾀﾝ表示/非表示
        If DB.ExistsPointChange() Then
            '有り：表示
            ButtonLabelBtnCoupon.Visible = True
        Else
            '無し：非表示
            ButtonLabelBtnCoupon.Visible = False
        End If

        '開いた時点でボタンをリセット
        pageTab = 1
        ButtonLabelRad11.RadioButtonState = True
        ButtonLabelRad12.RadioButtonState = False
        page = 1
        ' Keys are stored row by row, six per row: ButtonLabelRC goes to index (R-1)*6 + (C-1), so
        ' ButtonLabel23 is index 8. UpdateButton relies on this order when it maps slot numbers to
        ' indexes.
        buttonLabel(0) = ButtonLabel11
        buttonLabel(1) = ButtonLabel12
        buttonLabel(2) = ButtonLabel13
        buttonLabel(3) = ButtonLabel14
        buttonLabel(4) = ButtonLabel15
        buttonLabel(5) = ButtonLabel16
        buttonLabel(6) = ButtonLabel21
        buttonLabel(7) = ButtonLabel22
        buttonLabel(8) = ButtonLabel23
        buttonLabel(9) = ButtonLabel24
        buttonLabel(10) = ButtonLabel25
        buttonLabel(11) = ButtonLabel26
        buttonLabel(12) = ButtonLabel31
        buttonLabel(13) = ButtonLabel32
        buttonLabel(14) = ButtonLabel33
        buttonLabel(15) = ButtonLabel34
        buttonLabel(16) = ButtonLabel35
        buttonLabel(17) = ButtonLabel36
        buttonLabel(18) = ButtonLabel41
        buttonLabel(19) = ButtonLabel42
        buttonLabel(20) = ButtonLabel43
        buttonLabel(21) = ButtonLabel44
        buttonLabel(22) = ButtonLabel45
        buttonLabel(23) = ButtonLabel46

        ' pageLabel(i) is tab slot i+1. UpdatePageButton and UpdateButton check the last slot of
        ' their array for Nothing before drawing, so both arrays must be filled first.
        pageLabel(0) = ButtonLabelRad1
        pageLabel(1) = ButtonLabelRad2
        pageLabel(2) = ButtonLabelRad3
        pageLabel(3) = ButtonLabelRad4
        pageLabel(4) = ButtonLabelRad5
        pageLabel(5) = ButtonLabelRad6
        pageLabel(6) = ButtonLabelRad7
        pageLabel(7) = ButtonLabelRad8
        pageLabel(8) = ButtonLabelRad9
        pageLabel(9) = ButtonLabelRad10

        'タッチパネル初期化
        If DB.GetTouchPanel(touchPanelDR) = 0 Then
            '正常終了の場合
            UpdatePageButton()
            UpdateButton()
        End If

        'レジボタン初期化
        UpdateRegiButton()

        'ページ選択
        pageLabel(page - 1).ButtonBorderStyle = UIEnums.EnumButtonBorderStyle.Pushed
        pageLabel(page - 1).RadioButtonState = True
    End Sub

    ''' <summary>
    ''' Sends the digit keys as keystrokes rather than calling r, so they follow the same path as
    ''' typing on a keyboard.
    ''' </summary>
    Private Sub ButtonLabel10key1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabelD0.Click _
                                                                                                             , ButtonLabelD00.Click _
                                                                                                             , ButtonLabelD1.Click _
                                                                                                             , ButtonLabelD2.Click _
                                                                                                             , ButtonLabelD3.Click _
                                                                                                             , ButtonLabelD4.Click _
                                                                                                             , ButtonLabelD5.Click _
                                                                                                             , ButtonLabelD6.Click _
                                                                                                             , ButtonLabelD7.Click _
                                                                                                             , ButtonLabelD8.Click _
                                                                                                             , ButtonLabelD9.Click
        Dim tagname As String
        SyncLock syncObject
            PlayPi()

            ' "ButtonLabelD" is 12 characters, so the rest of the name is the key text:
            ' ButtonLabelD7 gives "7" and ButtonLabelD00 gives "00".
            tagname = CType(sender, Control).Name.Substring(12)

            ' SendKeys delivers keystrokes to the control that has focus, so r.SetActivateControl
            ' is called before anything is sent.
            r.SetActivateControl()
            Select Case tagname
                Case "00"
                    ' Digits have no special meaning to SendKeys, so they are sent bare; Mono's
                    ' SendKeys refuses a single character or a repeat count in braces.
                    My.Computer.Keyboard.SendKeys("00", False)
                Case Else
                    ' Every other digit name is sent as it stands. With wait False the call
                    ' returns before the keys are processed, so their effect comes after this
                    ' handler has released the lock.
                    My.Computer.Keyboard.SendKeys(tagname, False)
            End Select
        End SyncLock
    End Sub

    ''' <summary>
    ''' Handles the ten-key function keys. Only DEL and BS are sent as keystrokes; the others call r
    ''' directly.
    ''' </summary>
    Private Sub ButtonLabel10key2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabelDecimal.Click _
                                                                                                             , ButtonLabelAsterisk.Click _
                                                                                                             , ButtonLabelEnter.Click _
                                                                                                             , ButtonLabelDEL.Click _
                                                                                                             , ButtonLabelBS.Click _
                                                                                                             , ButtonLabelESC.Click
        Dim tagname As String
        SyncLock syncObject
            PlayPi()

            ' "ButtonLabel" is 11 characters, so the names reduce to Decimal, Asterisk, Enter,
            ' DEL, BS and ESC.
            tagname = CType(sender, Control).Name.Substring(11)

            r.SetActivateControl()
            Select Case tagname
                Case "Decimal"
                    ' Passes -1 with the fixed code "15", the same call form the register buttons
                    ' below use for types under 19.
                    r.OnUserTouch(-1, "15")
                Case "Asterisk"
                    ' Asterisk and ESC run the same r calls as F2 and F5, already inside the lock.
                    r.F2_Amount()
                Case "Enter"
                    r.PressEnter()
                Case "DEL"
                    ' Braces make SendKeys treat DEL and BS as named keys, giving {DEL} and {BS}.
                    My.Computer.Keyboard.SendKeys("{" & tagname & "}")
                Case "BS"
                    My.Computer.Keyboard.SendKeys("{" & tagname & "}")
                Case "ESC"
                    r.F5_Clear()
            End Select
        End SyncLock
    End Sub

    ''' <summary>
    ''' Switches between the two groups of ten pages. page moves by 10 so the selected slot stays
    ''' the same: page 3 on tab 1 becomes page 13 on tab 2, still slot index 13 - 10 - 1 = 2.
    ''' Pressing the active tab does nothing and makes no sound.
    ''' </summary>
    Private Sub ButtonLabelRad1112_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabelRad11.Click _
                                                                                                            , ButtonLabelRad12.Click
        SyncLock syncObject
            If CType(sender, ButtonLabel).Name = "ButtonLabelRad11" Then
                If pageTab = 1 Then
                Else
                    PlayPi()
                    pageTab = 1
                    ' The literal 10 matches the ten pageLabel entries that pageLabel.Length gives
                    ' in the other formulas.
                    page = page - 10

                    ' Redraws the tab labels for the new group, then the keys for the new page.
                    UpdatePageButton()
                    UpdateButton()

                    ButtonLabelRad11.RadioButtonState = True
                    ButtonLabelRad12.RadioButtonState = False

                    ' Only the radio state is set again. The slot's pushed border from earlier
                    ' stays, because the slot index does not change.
                    pageLabel(page - (pageTab - 1) * pageLabel.Length - 1).RadioButtonState = True
                End If
            ElseIf CType(sender, ButtonLabel).Name = "ButtonLabelRad12" Then
                If pageTab = 2 Then
                Else
                    PlayPi()
                    pageTab = 2
                    page = page + 10

                    UpdatePageButton()
                    UpdateButton()

                    ButtonLabelRad11.RadioButtonState = False
                    ButtonLabelRad12.RadioButtonState = True

                    pageLabel(page - (pageTab - 1) * pageLabel.Length - 1).RadioButtonState = True
                End If
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Redraws the ten page tabs for the current group from touchPanelDR rows whose Page is 0. In
    ''' those rows Num is the absolute page number, and only pages inside the current group are
    ''' drawn.
    ''' </summary>
    Private Sub UpdatePageButton()
        Dim pageLabelLength As Integer
        Dim Num As Integer
        Dim dr As DataRow

        pageLabelLength = pageLabel.Length
        If pageLabel(pageLabelLength - 1) IsNot Nothing Then
            '確認できたのでループ開始
            For Num = 1 To pageLabelLength
                pageLabel(Num - 1).LText = ""
                pageLabel(Num - 1).ButtonBackColor = UIEnums.EnumButtonBackColor.DEFAULT_COLOR
                ' RText shows the absolute page number, so on tab 2 slot 1 reads "11".
                pageLabel(Num - 1).RText = ((pageTab - 1) * pageLabelLength + Num).ToString
            Next

            If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
                For Each dr In touchPanelDR
                    If CInt(dr("Page")) = 0 Then
                        ' On tab 2 only Num 11 to 20 are taken, and Num 14 lands in slot index 14
                        ' - 10 - 1 = 3. Rows outside the group are skipped rather than indexing
                        ' past the array.
                        If CInt(dr("Num")) > (pageTab - 1) * pageLabelLength AndAlso _
                           CInt(dr("Num")) <= pageTab * pageLabelLength Then
                            ' A null Name leaves the slot blank after the reset above, and a null
                            ' or default Color keeps the default background.
                            If dr("Name") IsNot DBNull.Value Then
                                pageLabel(CInt(dr("Num")) - (pageTab - 1) * pageLabelLength - 1).LText = dr("Name").ToString
                            End If
                            If dr("Color") IsNot DBNull.Value AndAlso CInt(dr("Color")) <> UIEnums.EnumButtonBackColor.DEFAULT_COLOR Then
                                pageLabel(CInt(dr("Num")) - (pageTab - 1) * pageLabelLength - 1).ButtonBackColor = CInt(dr("Color"))
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Redraws the 24 keys for the current page. Row numbers run eight per row, but only the first
    ''' six of each row are shown: 1-6, 9-14, 17-22 and 25-30. Num 7, 8, 15, 16 and so on, and
    ''' anything above 30, are ignored.
    ''' </summary>
    Private Sub UpdateButton()
        Dim buttonLabelLength As Integer
        Dim Num As Integer
        Dim dr As DataRow

        buttonLabelLength = buttonLabel.Length
        If buttonLabel(buttonLabelLength - 1) IsNot Nothing Then
            '確認できたのでループ開始
            For Num = 1 To buttonLabelLength
                buttonLabel(Num - 1).LText = ""
                buttonLabel(Num - 1).ButtonBackColor = UIEnums.EnumButtonBackColor.DEFAULT_COLOR
            Next

            ' Clears the row remembered by the last key press, so after a redraw touchDR does not
            ' refer to a key from the page shown before.
            Me.touchDR = Nothing
            If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
                For Each dr In touchPanelDR
                    If CInt(dr("Page")) = page Then
                        ' Each row's index is Num minus 1, 3, 5 or 7, which removes the two unused
                        ' numbers of every row above it. Num 10 gives index 7, which holds
                        ' ButtonLabel22.
                        If CInt(dr("Num")) >= 1 AndAlso CInt(dr("Num")) <= 6 Then
                            '上段
                            If dr("Name") IsNot DBNull.Value Then
                                buttonLabel(CInt(dr("Num")) - 1).LText = dr("Name").ToString
                            End If
                            If dr("Color") IsNot DBNull.Value AndAlso CInt(dr("Color")) <> UIEnums.EnumButtonBackColor.DEFAULT_COLOR Then
                                buttonLabel(CInt(dr("Num")) - 1).ButtonBackColor = CInt(dr("Color"))
                            End If
                        ElseIf CInt(dr("Num")) >= 9 AndAlso CInt(dr("Num")) <= 14 Then
                            '2段目
                            If dr("Name") IsNot DBNull.Value Then
                                buttonLabel(CInt(dr("Num")) - 3).LText = dr("Name").ToString
                            End If
                            If dr("Color") IsNot DBNull.Value AndAlso CInt(dr("Color")) <> UIEnums.EnumButtonBackColor.DEFAULT_COLOR Then
                                buttonLabel(CInt(dr("Num")) - 3).ButtonBackColor = CInt(dr("Color"))
                            End If
                        ElseIf CInt(dr("Num")) >= 17 AndAlso CInt(dr("Num")) <= 22 Then
                            '3段目
                            If dr("Name") IsNot DBNull.Value Then
                                buttonLabel(CInt(dr("Num")) - 5).LText = dr("Name").ToString
                            End If
                            If dr("Color") IsNot DBNull.Value AndAlso CInt(dr("Color")) <> UIEnums.EnumButtonBackColor.DEFAULT_COLOR Then
                                buttonLabel(CInt(dr("Num")) - 5).ButtonBackColor = CInt(dr("Color"))
                            End If
                        ElseIf CInt(dr("Num")) >= 25 AndAlso CInt(dr("Num")) <= 30 Then
                            '4段目
                            If dr("Name") IsNot DBNull.Value Then
                                buttonLabel(CInt(dr("Num")) - 7).LText = dr("Name").ToString
                            End If
                            If dr("Color") IsNot DBNull.Value AndAlso CInt(dr("Color")) <> UIEnums.EnumButtonBackColor.DEFAULT_COLOR Then
                                buttonLabel(CInt(dr("Num")) - 7).ButtonBackColor = CInt(dr("Color"))
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects a page inside the current group. "ButtonLabelRad" is 14 characters, so
    ''' ButtonLabelRad4 yields slot 4; on tab 2 that gives page 4 + 10 = 14.
    ''' </summary>
    Private Sub ButtonLabelRad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabelRad1.Click _
                                                                                                       , ButtonLabelRad2.Click _
                                                                                                       , ButtonLabelRad3.Click _
                                                                                                       , ButtonLabelRad4.Click _
                                                                                                       , ButtonLabelRad5.Click _
                                                                                                       , ButtonLabelRad6.Click _
                                                                                                       , ButtonLabelRad7.Click _
                                                                                                       , ButtonLabelRad8.Click _
                                                                                                       , ButtonLabelRad9.Click _
                                                                                                       , ButtonLabelRad10.Click
        Dim Num As Integer
        Dim pageLength As Integer
        Dim tagname As String
        SyncLock syncObject
            PlayPi()

            tagname = CType(sender, Control).Name.Substring(14)
            Num = CInt(tagname)
            pageLength = pageLabel.Length
            ' Tapping the slot already selected still beeps but changes nothing.
            If Num = page - (pageTab - 1) * pageLength Then
            Else
                ' The old slot's border and radio state are cleared before page changes, because
                ' the slot index is derived from page.
                pageLabel(page - (pageTab - 1) * pageLength - 1).ButtonBorderStyle = UIEnums.EnumButtonBorderStyle.Normal
                pageLabel(page - (pageTab - 1) * pageLength - 1).RadioButtonState = False

                page = Num + (pageTab - 1) * pageLength
                pageLabel(page - (pageTab - 1) * pageLength - 1).ButtonBorderStyle = UIEnums.EnumButtonBorderStyle.Pushed
                ' Only the keys are redrawn, since the tab labels do not change within a group.
                UpdateButton()
                pageLabel(page - (pageTab - 1) * pageLength - 1).RadioButtonState = True
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Finds the touch row for the pressed key and, when the register is open, passes its code to
    ''' r.OnUserTouch with code type 1 or 2. Any other type, a code or type that does not parse, or
    ''' a closed register leads to nothing beyond setting touchDR.
    ''' </summary>
    Private Sub ButtonLabel1168_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel11.Click _
                                                                                                         , ButtonLabel12.Click _
                                                                                                         , ButtonLabel13.Click _
                                                                                                         , ButtonLabel14.Click _
                                                                                                         , ButtonLabel15.Click _
                                                                                                         , ButtonLabel16.Click _
                                                                                                         , ButtonLabel21.Click _
                                                                                                         , ButtonLabel22.Click _
                                                                                                         , ButtonLabel23.Click _
                                                                                                         , ButtonLabel24.Click _
                                                                                                         , ButtonLabel25.Click _
                                                                                                         , ButtonLabel26.Click _
                                                                                                         , ButtonLabel31.Click _
                                                                                                         , ButtonLabel32.Click _
                                                                                                         , ButtonLabel33.Click _
                                                                                                         , ButtonLabel34.Click _
                                                                                                         , ButtonLabel35.Click _
                                                                                                         , ButtonLabel36.Click _
                                                                                                         , ButtonLabel41.Click _
                                                                                                         , ButtonLabel42.Click _
                                                                                                         , ButtonLabel43.Click _
                                                                                                         , ButtonLabel44.Click _
                                                                                                         , ButtonLabel45.Click _
                                                                                                         , ButtonLabel46.Click
        Dim Num As Integer

        Dim sRow As String
        Dim sCol As String

        Dim dr As DataRow
        SyncLock syncObject
            PlayPi()

            ' Names end in a row digit and then a column digit: ButtonLabel23 gives row 2 and
            ' column 3, and the slot is (2 - 1) * 8 + 3 = 11. This is the same eight-per-row
            ' numbering that UpdateButton draws from.
            sRow = CType(sender, Control).Name.Substring(11, 1)
            sCol = CType(sender, Control).Name.Substring(12, 1)

            'シーケンシャル番号を求める
            Num = (CInt(sRow) - 1) * 8 + CInt(sCol)

            ' Reset before the search, so a key with no row on this page leaves touchDR as
            ' Nothing.
            Me.touchDR = Nothing
            If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
                ' The loop does not stop at the first match. If several rows share this page and
                ' slot, each one is handled and touchDR ends on the last.
                For Each dr In touchPanelDR
                    If CInt(dr("Page")) = page Then
                        If CInt(dr("Num")) = Num Then
                            '商品発見!!
                            Me.touchDR = dr

                            'コードが数字に変換できるか？
                            Dim code As Double = 0
                            ' The code is passed on as the text of the parsed Double, not as
                            ' stored, so a stored "00123" reaches r as "123".
                            If dr("Code") IsNot DBNull.Value AndAlso Double.TryParse(dr("Code").ToString, code) = True Then
                                'コードが数字にた変換できた場合
                                Dim codetype As Integer = 0
                                If dr("CodeType") IsNot DBNull.Value AndAlso Integer.TryParse(dr("CodeType").ToString, codetype) = True Then
                                    'コード種類が数字に変換できた場合
                                    'レジの状態を確認する
                                    If POSMenuForm.IsRegisterOpen() = True Then
                                        'レジが開いている状態であればボタンの処理を行う
                                        'コード種類により処理を振り分ける

                                        If codetype = 1 Then
                                            r.OnUserTouch(1, code.ToString)
                                        ElseIf codetype = 2 Then
                                            r.OnUserTouch(2, code.ToString)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Reloads the touch keys from touch.mdb and redraws them on every open touch register screen
    ''' after a master change. A screen that is not open is left alone and reads them when it opens.
    ''' </summary>
    Public Shared Sub UpdateForm()
        ' ToArray takes a snapshot, so forms that open or close during the loop do not disturb it.
        ' Invoke runs the reload on each form's own thread and waits for it. touchPanelDR is
        ' shared, so each form reloads it and redraws from the same data while keeping its own tab
        ' and page.
        For Each f As RegisterForm2 In Application.OpenForms.OfType(Of RegisterForm2)().ToArray()
            f.Invoke(New MethodInvoker(Sub()
                                           If DB.GetTouchPanel(touchPanelDR) = 0 Then
                                               f.UpdatePageButton()
                                               f.UpdateButton()
                                           End If
                                       End Sub))
        Next
    End Sub

#End Region

#Region "レジボタン"

    ''' <summary>
    ''' Redraws the register buttons of every open touch register screen after their texts change.
    ''' </summary>
    Public Shared Sub UpdateFormRegButton()
        ' Each form's UpdateRegiButton runs on that form's thread through Invoke, which waits for
        ' it to finish. Forms opened later read the texts in ShowFormSubTouch.
        For Each f As RegisterForm2 In Application.OpenForms.OfType(Of RegisterForm2)().ToArray()
            f.Invoke(New MethodInvoker(AddressOf f.UpdateRegiButton))
        Next
    End Sub

    Private Sub UpdateRegiButton()
        ' Buttons 1 to 13 take their captions by the number in their names, the same number the
        ' click handler passes to Config.GetButtonType.
        ButtonLabelBtn1.LText = Config.GetButtonText(1)
        ButtonLabelBtn2.LText = Config.GetButtonText(2)
        ButtonLabelBtn3.LText = Config.GetButtonText(3)
        ButtonLabelBtn4.LText = Config.GetButtonText(4)
        ButtonLabelBtn5.LText = Config.GetButtonText(5)
        ButtonLabelBtn6.LText = Config.GetButtonText(6)
        ButtonLabelBtn7.LText = Config.GetButtonText(7)
        ButtonLabelBtn8.LText = Config.GetButtonText(8)
        ButtonLabelBtn9.LText = Config.GetButtonText(9)
        ButtonLabelBtn10.LText = Config.GetButtonText(10)
        ButtonLabelBtn11.LText = Config.GetButtonText(11)
        ButtonLabelBtn12.LText = Config.GetButtonText(12)
        ButtonLabelBtn13.LText = Config.GetButtonText(13)
    End Sub

    ''' <summary>
    ''' "ButtonLabelBtn" is 14 characters, so the handler reads 1 to 13 from the name and asks
    ''' Config for that button's type. Types under 19 go to r.OnUserTouch with -1, 19 and 20 send
    ''' key input through WindowsOpe, and anything above 20 does nothing.
    ''' </summary>
    Private Sub ButtonLabelBtn8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabelBtn1.Click _
                                                                                                          , ButtonLabelBtn2.Click _
                                                                                                          , ButtonLabelBtn3.Click _
                                                                                                          , ButtonLabelBtn4.Click _
                                                                                                          , ButtonLabelBtn5.Click _
                                                                                                          , ButtonLabelBtn6.Click _
                                                                                                          , ButtonLabelBtn7.Click _
                                                                                                          , ButtonLabelBtn8.Click _
                                                                                                          , ButtonLabelBtn9.Click _
                                                                                                          , ButtonLabelBtn10.Click _
                                                                                                          , ButtonLabelBtn11.Click _
                                                                                                          , ButtonLabelBtn12.Click _
                                                                                                          , ButtonLabelBtn13.Click
        Dim tagname As String
        Dim number As Integer

        SyncLock syncObject
            PlayPi()

            'タグ名の末尾から数字を取得
            tagname = CType(sender, Control).Name.Substring(14)

            '末尾の数字をインデックスに変換してボタンのタイプを取得
            number = Config.GetButtonType(CInt(tagname))

            If number < 19 Then
                '開始内部コードと終了内部コードは同じ
                r.OnUserTouch(-1, number.ToString)
            ElseIf number = 19 Then
                '19は[抜上]
                WindowsOpe.SendKeyInputCtrlU()
            ElseIf number = 20 Then
                '20は[抜戻]
                WindowsOpe.SendKeyInputPause()
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' These three buttons use fixed numbers by name, whatever Config holds for button 11:
    ''' ButtonLabelBtn10000 sends 11, ButtonLabelBtnCoupon 17 and ButtonLabelBtnMail 16. All go with
    ''' -1, like the configurable buttons.
    ''' </summary>
    Private Sub ButtonLabelBtnFixedCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabelBtn10000.Click _
                                                                                                          , ButtonLabelBtnCoupon.Click _
                                                                                                          , ButtonLabelBtnMail.Click
        Dim tagname As String
        Dim number As Integer

        SyncLock syncObject
            PlayPi()

            '末尾のテキストを取得する
            tagname = CType(sender, Control).Name.Substring(14)

            '末尾のテキストに合わせて番号を変換する
            number = Config.GetButtonType(11)
            Select Case tagname
                Case "10000"
                    number = 11
                Case "Coupon"
                    number = 17
                Case "Mail"
                    number = 16
            End Select
            r.OnUserTouch(-1, number.ToString)
        End SyncLock
    End Sub

#End Region

#Region "Sound"
    ''' <summary>
    ''' Every touch handler calls this inside the lock before it acts, except that the tab switch
    ''' stays silent when the active tab is pressed.
    ''' </summary>
    Private Sub PlayPi()
        r.PlayPi()
    End Sub
#End Region

#End Region

End Class
