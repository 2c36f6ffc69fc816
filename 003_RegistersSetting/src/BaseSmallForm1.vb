' Base for small owned dialogs. The form centres itself on its owner and comes back to the front
' whenever the owner is activated. It ignores the system Close command, and it sends F1–F12,
' Escape and Up/Down to empty Overridable hooks that derived forms fill in. For each key, KeyDown
' decides through keyCheck whether KeyPress should drop the character, so the two handlers work as
' a pair. FormClosing stores the close reason in Shared _closeReason, FormClosed writes it to
' MyLog, and the owner-activation handler reads it; because it is Shared, one value covers every
' instance. Each mouse, key, click and activation handler calls ScreenControl.SetNonTouchTime with
' zero.
Partial Public Class BaseSmallForm1

    Public Enum ButtonType
        OK = 0
        Cancel = 1
    End Enum

    Protected Shared _instance As New BaseSmallForm1
    ''' <summary>
    ''' Chooses which UserClosing text FormClosing stores; it is Shared, so one value covers every
    ''' instance.
    ''' </summary>
    Private Shared _finishFlag As Boolean = False
    Protected Shared _closeReason As String = Nothing
    Private Shared _buttonFlag As Integer = ButtonType.Cancel
    ''' <summary>
    ''' False by default; PutCloseNotify sets it so that FormClosed raises ClosedForm after logging.
    ''' </summary>
    Private _closeNotify As Boolean = False
    ''' <summary>
    ''' Form_KeyDown sets this for a key outside the allowed set, and Form_KeyPress reads it to drop
    ''' that key's character.
    ''' </summary>
    Protected keyCheck As Boolean = False
    Protected shiftFlag As Boolean = False
    Protected altFlag As Boolean = False

    Public Event ClosedForm(ByVal sender As Object, ByVal e As System.EventArgs)

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '/*----- Shift,Alt実装 -----
        For Each Ctl As Control In Me.Controls
            ' Only direct children in Me.Controls get the handler, so controls nested inside
            ' containers do not report mouse movement here.
            AddHandler Ctl.MouseMove, AddressOf Form_MouseMove
        Next
        '/*----- OwnerFormActive連動 -----
        If Me.Owner IsNot Nothing AndAlso Me.Owner.TopMost Then
            Me.TopMost = True
        End If
        ' Because the field is Shared, this clears a reason left by any earlier instance;
        ' _owner_Activated needs it to be Nothing to keep re-activating this form instead of
        ' disposing it.
        _closeReason = Nothing
        '/*----- OwnerClosed連動 -----
        If Me.Owner IsNot Nothing Then
            ' Every later activation of the owner runs _owner_Activated, which either pulls this
            ' form back to the front or disposes it.
            AddHandler Me.Owner.Activated, AddressOf _owner_Activated
        End If

        If Me.Owner IsNot Nothing Then
            ' Manual start position is needed for the Left and Top set below to be used instead of
            ' a default placement.
            Me.StartPosition = FormStartPosition.Manual
            ' Example: an owner at Left 100 and Width 800 with this form Width 300 gives 100 +
            ' (800 - 300) \ 2 = 350. A form wider than its owner gives a negative half, e.g. (200
            ' - 300) \ 2 = -50, so it overhangs the owner's left edge.
            Me.Left = Me.Owner.Left + (Me.Owner.Width - Me.Width) \ 2
            Me.Top = Me.Owner.Top + (Me.Owner.Height - Me.Height) \ 2
        Else
            Me.StartPosition = FormStartPosition.CenterScreen
        End If
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
    End Sub

    ''' <summary>
    ''' Maps each CloseReason to a Japanese log text in _closeReason. It never sets e.Cancel, so
    ''' every close that gets this far goes ahead.
    ''' </summary>
    Private Sub Form_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        '/*----- Closing理由を取得 -----
        Select Case e.CloseReason
            Case CloseReason.ApplicationExitCall
                _closeReason = "終了[Application.Exit]"
                Exit Select
            Case CloseReason.FormOwnerClosing
                _closeReason = "終了[所有側のフォームが閉じられようとしている]"
                Exit Select
            Case CloseReason.MdiFormClosing
                _closeReason = "終了[MDIの親フォームが閉じられようとしている]"
                Exit Select
            Case CloseReason.TaskManagerClosing
                _closeReason = "終了[タスクマネージャ]"
                Exit Select
            Case CloseReason.UserClosing
                ' WndProc swallows SC_CLOSE, but UserClosing still arrives from Close() calls;
                ' _finishFlag picks the plain text over the user-interface text.
                If Not _finishFlag Then
                    _closeReason = "終了[ユーザーインターフェイス]"
                Else
                    _closeReason = "終了"
                End If
                Exit Select
            Case CloseReason.WindowsShutDown
                _closeReason = "終了[OSシャットダウン]"
                Exit Select
            Case CloseReason.None
                _closeReason = "終了[未知の理由]"
                Exit Select
            Case Else
                _closeReason = "終了[それ以外]"
                Exit Select
        End Select

    End Sub

    ''' <summary>
    ''' Runs after FormClosing, so _closeReason already holds this close's text when it is logged
    ''' with the sender's Name.
    ''' </summary>
    Private Sub Form_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '/*----- Log書込み -----
        MyLog.WriteLog(DirectCast(sender, Control).Name & ":" & _closeReason, 3)
        '/*----- Event呼出し -----
        If _closeNotify Then OnClosedForm()
    End Sub

    ''' <summary>
    ''' Win32 uses the low four bits of a WM_SYSCOMMAND wParam internally, so the value is masked
    ''' with &amp;HFFF0 before it is compared. A match sets Result to zero and returns without
    ''' calling MyBase.WndProc, so the title-bar close button and Alt+F4 never start a close. Every
    ''' other system command and message goes to the base handler.
    ''' </summary>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Dim WM_SYSCOMMAND As Integer = &H112
        Dim SC_CLOSE As Long = &HF060L

        If m.Msg = WM_SYSCOMMAND Then
            Call ScreenControl.SetNonTouchTime(0)

            '/* CLOSEコマンドは無視する */
            If (m.WParam.ToInt64() And &HFFF0L) = SC_CLOSE Then
                m.Result = System.IntPtr.Zero
                Exit Sub
            End If
        End If

        '/* それ以外は普通に処理する */
        MyBase.WndProc(m)

    End Sub

    Private Sub Form_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Call ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Child-control MouseMove events wired in Form_Load also land here, so the check uses the
        ' active form rather than the sender.
        If Object.Equals(Form.ActiveForm, Me) Then
            Call ScreenControl.SetNonTouchTime(0)
        End If
    End Sub

    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Call ScreenControl.SetNonTouchTime(0L)
    End Sub

    ''' <summary>
    ''' While no close reason is stored, activating the owner hands activation straight back to this
    ''' form, marshalled through Invoke when called off the UI thread. Once _closeReason is set by
    ''' any instance, since it is Shared, the handler detaches from that owner and disposes this
    ''' form.
    ''' </summary>
    Private Sub _owner_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If _closeReason Is Nothing Then
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf Activate))
            Else
                Activate()
            End If
        Else
            RemoveHandler DirectCast(sender, Form).Activated, AddressOf _owner_Activated
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Returning False for Tab skips the base class's Tab focus navigation. Keys.KeyCode masks off
    ''' modifiers, so Shift+Tab is caught as well.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Call ScreenControl.SetNonTouchTime(0L)

        '/*----- タブキーの場合 -----
        If (keyData And Keys.KeyCode) = Keys.Tab Then
            Return False
        Else
            '/*----- 元処理 -----
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Call ScreenControl.SetNonTouchTime(0L)

        ' Cleared for each key so that a refusal from the previous key never carries into this
        ' one.
        keyCheck = False

        If e.KeyCode = Keys.F1 Then
            F1Button_Click()
        ElseIf e.KeyCode = Keys.F2 Then
            F2Button_Click()
        ElseIf e.KeyCode = Keys.F3 Then
            F3Button_Click()
        ElseIf e.KeyCode = Keys.F4 Then
            F4Button_Click()
        ElseIf e.KeyCode = Keys.F5 Then
            F5Button_Click()
        ElseIf e.KeyCode = Keys.F6 Then
            F6Button_Click()
        ElseIf e.KeyCode = Keys.F7 Then
            F7Button_Click()
        ElseIf e.KeyCode = Keys.F8 Then
            F8Button_Click()
        ElseIf e.KeyCode = Keys.F9 Then
            F9Button_Click()
        ElseIf e.KeyCode = Keys.F10 Then
            F10Button_Click()
        ElseIf e.KeyCode = Keys.F11 Then
            F11Button_Click()
        ElseIf e.KeyCode = Keys.F12 Then
            F12Button_Click()
        ElseIf e.Control AndAlso _
              (e.KeyCode = Keys.A OrElse _
              e.KeyCode = Keys.C OrElse _
              e.KeyCode = Keys.X OrElse _
              e.KeyCode = Keys.V) Then
            '/*----- コントロールキー -----
        ElseIf e.KeyCode = Keys.OemMinus OrElse _
            e.KeyCode = Keys.ProcessKey OrElse _
            e.KeyCode = Keys.Oemplus OrElse _
            e.KeyCode = Keys.Add Then
            '/*----- 符号入力不可 -----
        ElseIf e.KeyCode = Keys.Escape Then
            EscapeKeyPress()
        ElseIf e.KeyCode = Keys.ShiftKey Then
            shiftFlag = True
        ElseIf e.Alt Then
            altFlag = True
        ElseIf e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
            ' Overrides can set keyCheck to True through the ByRef argument to claim Up/Down;
            ' e.Handled then stops further handling of the arrow key.
            KeyUpDown(keyCheck)
            If keyCheck Then e.Handled = True
        ElseIf 48 <= e.KeyCode AndAlso 57 >= e.KeyCode Then
            '/*----- メインキーボード0-9 -----
        ElseIf 96 <= e.KeyCode AndAlso 105 >= e.KeyCode Then
            '/*----- テンキー0-9 -----
        ElseIf e.KeyCode <> Keys.Back AndAlso _
            e.KeyCode <> Keys.Return AndAlso _
            e.KeyCode <> Keys.Delete AndAlso _
            e.KeyCode <> Keys.Left AndAlso _
            e.KeyCode <> Keys.Right AndAlso _
            e.KeyCode <> Keys.Tab AndAlso _
            e.KeyCode <> Keys.OemPeriod AndAlso _
            e.KeyCode <> Keys.Decimal AndAlso _
            e.KeyCode <> Keys.Space Then
            ' Only keys that match no branch above and are not in this editing list reach here.
            ' For example, letter A (65) without Ctrl sets keyCheck, and KeyPress then drops its
            ' character. Digit 5 (53) stops at the 48–57 branch, so keyCheck stays False and it is
            ' typed.
            keyCheck = True
        End If

        Call ScreenControl.SetNonTouchTime(0L)
    End Sub

    ''' <summary>
    ''' A flag is cleared only once its modifier is no longer reported as held, so releasing another
    ''' key while Shift stays down keeps shiftFlag True.
    ''' </summary>
    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Call ScreenControl.SetNonTouchTime(0L)

        '/*----- ShiftKey ----- 
        If shiftFlag AndAlso e.Shift = False Then
            shiftFlag = False
        End If
        '/*----- AltKey -----
        If altFlag AndAlso e.Alt = False Then
            altFlag = False
        End If

        Call ScreenControl.SetNonTouchTime(0L)
    End Sub

    Protected Sub OnClosedForm()
        RaiseEvent ClosedForm(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' The optional argument defaults to True, so a bare call enables ClosedForm; passing False
    ''' turns it off again.
    ''' </summary>
    Protected Sub PutCloseNotify(Optional ByVal closeNotify As Boolean = True)
        _closeNotify = closeNotify
    End Sub

#Region "Button_Click()"
    ''' <summary>
    ''' Empty hooks called from Form_KeyDown; derived forms override only the ones they need, and
    ''' the rest do nothing.
    ''' </summary>
    Protected Overridable Sub EscapeKeyPress()
    End Sub

    Protected Overridable Sub F1Button_Click()
    End Sub

    Protected Overridable Sub F2Button_Click()
    End Sub

    Protected Overridable Sub F3Button_Click()
    End Sub

    Protected Overridable Sub F4Button_Click()
    End Sub

    Protected Overridable Sub F5Button_Click()
    End Sub

    Protected Overridable Sub F6Button_Click()
    End Sub

    Protected Overridable Sub F7Button_Click()
    End Sub

    Protected Overridable Sub F8Button_Click()
    End Sub

    Protected Overridable Sub F9Button_Click()
    End Sub

    Protected Overridable Sub F10Button_Click()
    End Sub

    Protected Overridable Sub F11Button_Click()
    End Sub

    Protected Overridable Sub F12Button_Click()
    End Sub

    Protected Overridable Sub KeyUpDown(ByRef keyCheck As Boolean)
    End Sub

#End Region

    Private Sub Form_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' KeyPress follows KeyDown for the same key, so keyCheck holds that key's decision.
        If keyCheck Then e.Handled = True
    End Sub

End Class
