' Runs the touch keyboard and product panel of TouchForm. A timer tracks the foreground window and
' attaches this form's input thread to that window's thread. Whenever the touch form itself comes
' to the front, the timer hands focus back to the tracked window, so the keys that SendKeys sends
' reach it. Key buttons turn their control names into SendKeys strings; while ScreenForm is open,
' digits are buffered in sfOpenInput and Enter checks them against the unlock password. Page and
' product buttons read touchPanelDR rows by Page and Num, and product and register buttons report
' codes through OnUserTouch.
Imports Utility
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Partial Public NotInheritable Class TouchForm
    Inherits BaseSmallForm2

    Private Delegate Sub SetLocationInvoker(ByVal location As Point)
    ''' <summary>
    ''' Its (number, text) shape matches the pairs this file passes to OnUserTouch, such as (1,
    ''' code) or (-1, button type).
    ''' </summary>
    Public Delegate Sub UserTouchEventHandler(ByVal val1 As Double, ByVal val2 As String)

    ' Timer1用

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Static locals are set once, on the first tick, and keep their values between ticks;
        ' myThread is the id of the thread that owns this form's window.
        Static myThread As Integer = GetWindowThreadProcessId( _
                                Me.Handle, _
                                0)
        Static targetLastWindowhandle As IntPtr = IntPtr.Zero ' ダミーのウィンドウハンドル
        Static attachedThread As Integer = 0
        Static firstFlag As Integer = 1

        ' The first tick only activates the parent and raises OnUserTouch(-10, Nothing);
        ' targetWindowHandle is not refreshed on that tick, so the check below uses whatever value
        ' the field already holds.
        If firstFlag = 1 Then
            PutParentActivate()
            OnUserTouch(-10, Nothing)
            firstFlag = 0
        Else

            targetWindowHandle = GetForegroundWindow()

        End If
        ' IntPtr.Zero means no other window has been tracked yet, and in that case focus is not
        ' handed back.
        If targetWindowHandle = Me.Handle AndAlso targetLastWindowhandle <> IntPtr.Zero Then
            ' 触ったよのウィンドウはアクティブにしないよう措置
            If SubDisplayForm.WindowHandle <> IntPtr.Zero AndAlso targetLastWindowhandle = SubDisplayForm.WindowHandle Then
                ' 2画面表示で1画面目の遷移の場合
                If _instance.Owner IsNot Nothing AndAlso _instance.Owner.Handle <> IntPtr.Zero Then
                    ' In the two-screen case the remembered handle is replaced by the owner form's
                    ' handle, and it stays replaced on later ticks because the variable is Static.
                    targetLastWindowhandle = _instance.Owner.Handle
                End If

            End If

            SetForegroundWindow(targetLastWindowhandle)
        Else

            ' Only a change of foreground window re-attaches input; an unchanged handle leaves the
            ' current attachment as it is.
            If targetWindowHandle <> targetLastWindowhandle Then

                ' アプリケーションごとに、
                ' スレッドを結び付ける（スイッチバック対策）
                If attachedThread <> 0 Then
                    ' The previous attachment is undone first, so this thread is joined to at most
                    ' one other thread's input at a time; 0 means nothing is attached yet.
                    AttachThreadInput(myThread, attachedThread, False)
                End If
                attachedThread = GetWindowThreadProcessId( _
                        targetWindowHandle, _
                        0)
                ' AttachThreadInput makes the two threads share keyboard and focus state.
                AttachThreadInput(myThread, _
                    attachedThread, _
                    True)
                targetLastWindowhandle = targetWindowHandle
            End If


        End If

        ' Bit 4 of showFlag marks the counter as running. SetCounter starts cnt at 1 and each tick
        ' adds one; the tick that finds cnt at 50 clears both the bit and cnt. That is, 49 ticks
        ' take cnt from 1 to 50, and the 50th resets it. While cnt is 0 or above 50, nothing
        ' happens here.
        If ((showFlag And 4) = 4) AndAlso cnt > 0 AndAlso cnt < 50 Then
            IncCounter()
        ElseIf ((showFlag And 4) = 4) AndAlso cnt = 50 Then
            ResetCounter()
        End If
    End Sub

    ''' <summary>
    ''' Can be called from any thread: off the UI thread it re-runs itself through Invoke, so
    ''' showFlag and cnt are only changed on the thread that owns the form.
    ''' </summary>
    Protected Shared Sub ResetCounter()
        If _instance.InvokeRequired Then
            _instance.Invoke(New MethodInvoker(AddressOf ResetCounter))
        Else

            ' The bit is tested before the Xor, so a second call leaves it cleared instead of
            ' setting it again.
            If (showFlag And 4) <> 0 Then showFlag = showFlag Xor 4
            _instance.cnt = 0

        End If
    End Sub

    ''' <summary>
    ''' Sets cnt to 1, the lowest value the timer tick will advance, and uses the same Invoke
    ''' pattern as ResetCounter.
    ''' </summary>
    Protected Shared Sub SetCounter()
        If _instance.InvokeRequired Then
            _instance.Invoke(New MethodInvoker(AddressOf SetCounter))
        Else

            showFlag = showFlag Or 4
            _instance.cnt = 1

        End If
    End Sub

    ' 件数セット
    Protected Shared Sub IncCounter()

        ' Unlike the tick, this checks neither bit 4 nor the limit of 50; once cnt is above 50,
        ' the tick neither increments nor resets it.
        If _instance.InvokeRequired Then
            _instance.Invoke(New MethodInvoker(AddressOf IncCounter))
        Else

            ' 件数セット
            _instance.cnt += 1

        End If

    End Sub


    ' キーイベント(ファンクション)
    Private Sub ButtonLabelFunc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabelF8.Click, ButtonLabelF7.Click, ButtonLabelF6.Click, ButtonLabelF5.Click, ButtonLabelF4.Click, ButtonLabelF3.Click, ButtonLabelF2.Click, ButtonLabelF1.Click, ButtonLabelF12.Click, ButtonLabelF11.Click, ButtonLabelF10.Click, ButtonLabelF9.Click, ButtonLabelESC.Click

        ' Substring(11) drops the 11-character prefix "ButtonLabel", so ButtonLabelF8 gives "F8"
        ' and ButtonLabelESC gives "ESC"; each is sent inside braces as a SendKeys key code.
        Dim key As String = DirectCast(sender, Control).Name.Substring(11)

        ' "/" divides as Double and CInt rounds the result, so a screen 1920 pixels wide gives x =
        ' 960.
        Cursor.Position = New Point(CInt(Screen.PrimaryScreen.Bounds.Right / 2), _
                                    CInt(Screen.PrimaryScreen.Bounds.Bottom / 2))
        My.Computer.Keyboard.SendKeys("{" & key & "}")

    End Sub

    ' キーイベント(0～9,.)
    Private Sub ButtonLabel10key1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabelD1.Click, ButtonLabelD2.Click, ButtonLabelD3.Click, ButtonLabelD4.Click, ButtonLabelD5.Click, ButtonLabelD6.Click, ButtonLabelD7.Click, ButtonLabelD8.Click, ButtonLabelD9.Click, ButtonLabelD0.Click, ButtonLabelD00.Click

        ' Substring(12) drops "ButtonLabelD", leaving "0" to "9" or "00".
        Dim key As String = DirectCast(sender, Control).Name.Substring(12)
        If ScreenForm.IsOpen Then
            ScreenForm.ActiveScreen()
            ' While ScreenForm is open, the digit is only added to sfOpenInput. ESC is sent and
            ' then the whole buffer is retyped, so after pressing 1, 2 and 3 the screen receives
            ' "123" again, not just "3".
            sfOpenInput &= key
            My.Computer.Keyboard.SendKeys("{ESC}")
            My.Computer.Keyboard.SendKeys(sfOpenInput)
        Else
            Select Case key
                Case "00"
                    ' "0" typed twice, bare: Mono's SendKeys refuses a repeat count in braces.
                    My.Computer.Keyboard.SendKeys("00")
                Case Else
                    ' Digits have no special meaning in SendKeys, so they are sent bare.
                    My.Computer.Keyboard.SendKeys(key)
            End Select
        End If


    End Sub

    ' キーイベント
    Private Sub ButtonLabel10key2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabelSlash.Click, ButtonLabelPlus.Click, ButtonLabelEnter.Click, ButtonLabelDEL.Click, ButtonLabelBS.Click, ButtonLabelDecimal.Click, ButtonLabelPGUP.Click, ButtonLabelPGDN.Click, ButtonLabelMinus.Click, ButtonLabelAsterisk.Click, ButtonLabelLEFT.Click, ButtonLabelRIGHT.Click, ButtonLabelDOWN.Click, ButtonLabelUP.Click


        ' Substring(11) leaves the key name after "ButtonLabel", such as "Enter", "BS", "PGUP" or
        ' "Asterisk".
        Dim key As String = DirectCast(sender, Control).Name.Substring(11)
        If ScreenForm.IsOpen Then
            If key = "Enter" Then
                ' Enter checks the buffered digits against the unlock password and empties the
                ' buffer whether or not they matched. Keys other than Enter and BS are ignored
                ' while the screen is open.
                If Config.GetUnlockPassword() = sfOpenInput Then
                    ScreenForm.CloseScreen()
                End If
                sfOpenInput = ""
            ElseIf key = "BS" Then
                ' BS on an empty buffer does nothing; otherwise it drops the last digit and
                ' retypes the shorter buffer after ESC, as the digit handler does.
                If sfOpenInput.Length > 0 Then
                    sfOpenInput = sfOpenInput.Substring(0, sfOpenInput.Length - 1)
                    ScreenForm.ActiveScreen()
                    My.Computer.Keyboard.SendKeys("{ESC}")
                    My.Computer.Keyboard.SendKeys(sfOpenInput)
                End If

            End If
        Else
            Select Case key
                Case "Decimal"
                    ' The symbols are sent in braces because some signs are SendKeys modifiers; a
                    ' bare "+" would mean Shift.
                    My.Computer.Keyboard.SendKeys("{.}")
                Case "Plus"
                    My.Computer.Keyboard.SendKeys("{+}")
                Case "Minus"
                    My.Computer.Keyboard.SendKeys("{-}")
                Case "Slash"
                    My.Computer.Keyboard.SendKeys("{/}")
                Case "Asterisk"
                    ' Here "+" is the Shift modifier, so this sends Shift with ':'. False sends
                    ' without waiting, and DoEvents then lets queued messages run.
                    My.Computer.Keyboard.SendKeys("+:", False)
                    Application.DoEvents()
                Case Else
                    ' The remaining names (Enter, DEL, BS, PGUP, PGDN, LEFT, RIGHT, UP, DOWN) are
                    ' used directly as SendKeys codes in braces.
                    My.Computer.Keyboard.SendKeys("{" & DirectCast(sender, Control).Name.Substring(11) & "}")
            End Select

        End If


    End Sub

    ' PGUPページ送り
    Private Sub ButtonLabelRad1112_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabelRad11.Click, ButtonLabelRad12.Click
        ' Switching tab moves page by 10, so with ten page labels the same slot stays selected.
        ' For example, page 3 on tab 1 becomes page 13 on tab 2, and the label at index 13 - 10 -
        ' 1 = 2 is checked. Clicking the tab that is already active changes nothing.
        If CType(sender, ButtonLabel).Name = "ButtonLabelRad11" Then
            If pageTab <> 1 Then
                pageTab = 1
                page -= 10
                UpdatePageButton()
                UpdateButton()
                ButtonLabelRad11.RadioButtonState = True
                ButtonLabelRad12.RadioButtonState = False

                ' ページの表示変更
                pageLabel((page - (pageTab - 1) * Me.pageLabel.Length) - 1).RadioButtonState = True
            End If
        ElseIf CType(sender, ButtonLabel).Name = "ButtonLabelRad12" Then
            If pageTab <> 2 Then
                pageTab = 2
                page += 10
                UpdatePageButton()
                UpdateButton()
                ButtonLabelRad11.RadioButtonState = False
                ButtonLabelRad12.RadioButtonState = True

                ' ページの表示変更
                pageLabel((page - (pageTab - 1) * Me.pageLabel.Length) - 1).RadioButtonState = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Rows with Page = 0 describe the page labels themselves: their Num is an absolute page
    ''' number, and only those on the current tab are shown. RText numbers the labels absolutely, so
    ''' with ten labels tab 2 shows 11 to 20, and a row with Num 14 lands at index 14 - 10 - 1 = 3.
    ''' </summary>
    Private Sub UpdatePageButton()

        For i As Integer = 1 To pageLabel.Length
            pageLabel(i - 1).LText = ""
            pageLabel(i - 1).ButtonBackColor = 0
            pageLabel(i - 1).RText = ((pageTab - 1) * Me.pageLabel.Length + i).ToString()
        Next

        If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
            For Each dr As DataRow In touchPanelDR
                If CType(dr("Page"), Integer) = 0 AndAlso CType(dr("Num"), Integer) > (pageTab - 1) * Me.pageLabel.Length AndAlso CType(dr("Num"), Integer) <= pageTab * Me.pageLabel.Length Then
                    If dr("Name") IsNot DBNull.Value Then
                        pageLabel(CType(dr("Num"), Integer) - ((pageTab - 1) * Me.pageLabel.Length) - 1).LText = dr("Name").ToString()
                    End If
                    If dr("Color") IsNot DBNull.Value AndAlso CType(dr("Color"), Integer) <> 0 Then
                        pageLabel(CType(dr("Num"), Integer) - ((pageTab - 1) * Me.pageLabel.Length) - 1).ButtonBackColor = CType(dr("Color"), Integer)
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Rows whose Page equals the current page fill the product buttons by Num; a Num outside 1 to
    ''' buttonLabels.Length is skipped. A null or zero Color leaves the cleared colour 0.
    ''' </summary>
    Private Sub UpdateButton()

        For i As Integer = 1 To buttonLabels.Length
            buttonLabels(i - 1).LText = ""
            buttonLabels(i - 1).ButtonBackColor = 0
        Next
        ' Clearing touchDR drops any product row chosen on the previous page.
        touchDR = Nothing

        If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
            For Each dr As DataRow In touchPanelDR
                If CType(dr("Page"), Integer) = page AndAlso _
                        CType(dr("Num"), Integer) >= 1 AndAlso _
                        CType(dr("Num"), Integer) <= buttonLabels.Length Then

                    ' ButtonLabelの文字をセット
                    If dr("Name") IsNot DBNull.Value Then
                        buttonLabels(CType(dr("Num"), Integer) - 1).LText = dr("Name").ToString()
                    End If

                    If dr("Color") IsNot DBNull.Value AndAlso CType(dr("Color"), Integer) <> 0 Then
                        buttonLabels(CType(dr("Num"), Integer) - 1).ButtonBackColor = CType(dr("Color"), Integer)
                    End If

                End If
            Next
        End If

    End Sub

    ' PGページ
    Private Sub ButtonLabelRad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabelRad2.Click, ButtonLabelRad1.Click, ButtonLabelRad3.Click, ButtonLabelRad4.Click, ButtonLabelRad5.Click, ButtonLabelRad6.Click, ButtonLabelRad7.Click, ButtonLabelRad8.Click, ButtonLabelRad9.Click, ButtonLabelRad10.Click
        ' Substring(14) drops "ButtonLabelRad", giving a slot from 1 to 10 within the current tab,
        ' while page holds the absolute number. For example, slot 4 on tab 2 with ten labels is
        ' page 14.
        Dim val As Integer = CInt(DirectCast(sender, Control).Name.Substring(14))
        Dim pageSize As Integer = Me.pageLabel.Length
        ' Clicking the slot already selected does nothing. Otherwise the old label is reset before
        ' page changes, because its index is computed from page.
        If val <> page - (pageTab - 1) * pageSize Then

            pageLabel((page - ((pageTab - 1) * pageSize)) - 1).ButtonBorderStyle = ButtonLabel.ButtonBorderStyles.Raised
            pageLabel((page - ((pageTab - 1) * pageSize)) - 1).RadioButtonState = False

            page = val + (pageTab - 1) * pageSize

            pageLabel((page - ((pageTab - 1) * pageSize)) - 1).ButtonBorderStyle = ButtonLabel.ButtonBorderStyles.Sunken

            ' The product buttons are refilled for the new page before its label is checked.
            UpdateButton()
            pageLabel((page - ((pageTab - 1) * pageSize)) - 1).RadioButtonState = True

        End If
    End Sub

    Private Sub ButtonLabel1168_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        ButtonLabel18.Click, ButtonLabel17.Click, ButtonLabel16.Click, ButtonLabel15.Click, _
        ButtonLabel14.Click, ButtonLabel13.Click, ButtonLabel12.Click, ButtonLabel11.Click, _
        ButtonLabel21.Click, ButtonLabel27.Click, ButtonLabel26.Click, ButtonLabel25.Click, _
        ButtonLabel24.Click, ButtonLabel23.Click, ButtonLabel22.Click, ButtonLabel28.Click, _
        ButtonLabel31.Click, ButtonLabel37.Click, ButtonLabel36.Click, ButtonLabel35.Click, _
        ButtonLabel34.Click, ButtonLabel33.Click, ButtonLabel32.Click, ButtonLabel38.Click, _
        ButtonLabel41.Click, ButtonLabel47.Click, ButtonLabel46.Click, ButtonLabel45.Click, _
        ButtonLabel44.Click, ButtonLabel43.Click, ButtonLabel42.Click, ButtonLabel48.Click, _
        ButtonLabel51.Click, ButtonLabel57.Click, ButtonLabel56.Click, ButtonLabel55.Click, _
        ButtonLabel54.Click, ButtonLabel53.Click, ButtonLabel52.Click, ButtonLabel58.Click, _
        ButtonLabel61.Click, ButtonLabel62.Click, ButtonLabel63.Click, ButtonLabel64.Click, ButtonLabel65.Click, _
        ButtonLabel66.Click, ButtonLabel67.Click, ButtonLabel68.Click

        ' The name ends in a row digit and a column digit, and num = (row - 1) * 8 + column.
        ' ButtonLabel35 gives (3 - 1) * 8 + 5 = 21, so the 48 buttons map to 1 to 48.
        Dim s1 As String = DirectCast(sender, Control).Name.Substring(11, 1)
        Dim s2 As String = DirectCast(sender, Control).Name.Substring(12, 1)
        Dim num As Integer = (CInt(s1) - 1) * 8 + CInt(s2)
        touchDR = Nothing
        If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
            For Each dr As DataRow In touchPanelDR
                ' Every row matching page and num is visited, so with duplicate rows touchDR ends
                ' on the last one, and each row raises its own OnUserTouch.
                If CType(dr("Page"), Integer) = page AndAlso _
                        CType(dr("Num"), Integer) = num Then
                    touchDR = dr

                    Dim cd As Double = 0
                    ' A row reports only when Code parses as a Double, CodeType parses as an
                    ' Integer and the register screen is open; types other than 1 and 2 are
                    ' ignored. The code is re-formatted from the Double, so "0012" is sent as
                    ' "12".
                    If dr("Code") IsNot DBNull.Value AndAlso Double.TryParse(dr("Code").ToString(), cd) Then
                        Dim cdType As Integer = 0
                        If dr("CodeType") IsNot DBNull.Value AndAlso Integer.TryParse(dr("CodeType").ToString(), cdType) AndAlso POSMenuForm.IsRegisterOpen Then
                            Select Case cdType
                                Case 1
                                    OnUserTouch(1, cd.ToString())
                                Case 2
                                    OnUserTouch(2, cd.ToString())
                            End Select
                        End If
                    End If


                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Labels the twenty register buttons, using each button's number as the key for
    ''' Config.GetButtonText.
    ''' </summary>
    Private Sub UpdateRegiButton()
        Me.ButtonLabelBtn1.LText = Config.GetButtonText(1)
        Me.ButtonLabelBtn2.LText = Config.GetButtonText(2)
        Me.ButtonLabelBtn3.LText = Config.GetButtonText(3)
        Me.ButtonLabelBtn4.LText = Config.GetButtonText(4)
        Me.ButtonLabelBtn5.LText = Config.GetButtonText(5)
        Me.ButtonLabelBtn6.LText = Config.GetButtonText(6)
        Me.ButtonLabelBtn7.LText = Config.GetButtonText(7)
        Me.ButtonLabelBtn8.LText = Config.GetButtonText(8)
        Me.ButtonLabelBtn9.LText = Config.GetButtonText(9)
        Me.ButtonLabelBtn10.LText = Config.GetButtonText(10)
        Me.ButtonLabelBtn11.LText = Config.GetButtonText(11)
        Me.ButtonLabelBtn12.LText = Config.GetButtonText(12)
        Me.ButtonLabelBtn13.LText = Config.GetButtonText(13)
        Me.ButtonLabelBtn14.LText = Config.GetButtonText(14)
        Me.ButtonLabelBtn15.LText = Config.GetButtonText(15)
        Me.ButtonLabelBtn16.LText = Config.GetButtonText(16)
        Me.ButtonLabelBtn17.LText = Config.GetButtonText(17)
        Me.ButtonLabelBtn18.LText = Config.GetButtonText(18)
        Me.ButtonLabelBtn19.LText = Config.GetButtonText(19)
        Me.ButtonLabelBtn20.LText = Config.GetButtonText(20)
    End Sub

    Private Sub ButtonLabelBtn8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabelBtn7.Click, ButtonLabelBtn6.Click, ButtonLabelBtn5.Click, ButtonLabelBtn4.Click, _
     ButtonLabelBtn3.Click, ButtonLabelBtn2.Click, ButtonLabelBtn1.Click, ButtonLabelBtn8.Click, _
     ButtonLabelBtn9.Click, ButtonLabelBtn10.Click, ButtonLabelBtn11.Click, ButtonLabelBtn12.Click, _
     ButtonLabelBtn13.Click, ButtonLabelBtn14.Click, ButtonLabelBtn15.Click, ButtonLabelBtn16.Click, _
     ButtonLabelBtn17.Click, ButtonLabelBtn18.Click, ButtonLabelBtn19.Click, ButtonLabelBtn20.Click

        ' Substring(14) drops "ButtonLabelBtn", giving 1 to 20. Types below 19 go to OnUserTouch
        ' as (-1, type) only while the register screen is open. Types 19 and 20 call WindowsOpe
        ' whether or not it is open, and higher types do nothing.
        Dim num As Integer = CInt(DirectCast(sender, Control).Name.Substring(14))
        Dim btnType As Integer = Config.GetButtonType(num)
        If btnType < 19 Then

            If POSMenuForm.IsRegisterOpen Then
                ' レジ登録が開いている時は
                OnUserTouch(-1, btnType.ToString())
            End If

        ElseIf btnType = 19 Then


            WindowsOpe.SendKeyInputCtrlU()

        ElseIf btnType = 20 Then

            WindowsOpe.SendKeyInputPause()

        End If

    End Sub

End Class
