' Base for small owned forms that hide instead of closing. A user close is cancelled in
' FormClosing and turned into HideForm, which re-enables other open forms after a modal hide and
' then calls the HidedForm hook. The monitor field picks the load path. Above zero, layout is
' skipped and LoadedForm runs; otherwise the form is centred on its owner or the screen with a
' Fixed3D border, each property set through a helper that marshals to the UI thread. KeyDown
' decides for each key whether KeyPress drops its character, and it routes Escape and F1–F12 to
' empty Overridable hooks, while ProcessDialogKey sends Tab to TabKeyPress.
Partial Public Class BaseSmallForm2
    ''' <summary>
    ''' Private here, so derived forms cannot read it; Form_KeyDown sets it and Form_KeyPress reads
    ''' it.
    ''' </summary>
    Dim keyCheck As Boolean = False
    Protected shiftFlag As Boolean = False
    Protected altFlag As Boolean = False
    ''' <summary>
    ''' At zero, the form keeps the centred owner-relative layout, and WndProc may swallow SC_CLOSE
    ''' for a modal owned form. Above zero, the layout is skipped, SC_CLOSE is never swallowed, and
    ''' LoadedForm is used on load.
    ''' </summary>
    Protected monitor As Integer = 0
    Private Shared _finishFlag As Boolean = False
    Private Shared _visibleFlag As Boolean = False
    ''' <summary>
    ''' Shared, so one close reason text covers every instance; FormClosing sets it and both closing
    ''' and closed logging read it.
    ''' </summary>
    Private Shared _closeReason As String = Nothing

#Region "コンストラクタ"
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナを使用する場合に必要です。
        InitializeComponent()

    End Sub
#End Region

#Region "ユーザー定義イベント"

    ''' <summary>
    ''' Hook run by HideForm after the form is hidden and, for a modal dialog, after the other open
    ''' forms are re-enabled.
    ''' </summary>
    Protected Overridable Sub HidedForm()
    End Sub

    ''' <summary>
    ''' Hides the dialog instead of closing it, then calls HidedForm. Hiding also ends ShowDialog.
    ''' </summary>
    Protected Sub HideForm()
        If Me.InvokeRequired Then
            ' Invoke is synchronous, so a caller on another thread waits until the hide and
            ' HidedForm have finished on the UI thread.
            Me.Invoke(New MethodInvoker(AddressOf HideForm))
        Else
            ' Modal is captured before Hide so that the check reflects how the dialog was shown.
            Dim wasModal As Boolean = Me.Modal
            Me.Hide()
            If wasModal Then
                ' Mono, unlike .NET, leaves the owner and every other open form disabled when a
                ' modal dialog ends by hiding.
                For Each f As Form In Application.OpenForms
                    If f IsNot Me Then f.Enabled = True
                Next
            End If
            Call HidedForm()
        End If
    End Sub

    Protected Overridable Sub LoadedForm()
    End Sub

    ''' <summary>
    ''' Each SetMe helper follows the same pattern. Off the UI thread, Invoke re-enters the helper
    ''' on the UI thread with the same arguments through a delegate of matching signature; on the UI
    ''' thread, the property is set directly.
    ''' </summary>
    Private Sub SetMeTopMost()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SetMeTopMost))
        Else
            Me.TopMost = True
        End If
    End Sub

    Private Sub SetMeLeftTop(ByVal newLeft As Integer, ByVal newTop As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New SetMeLeftTopInvoker(AddressOf SetMeLeftTop), newLeft, newTop)
        Else
            Me.Left = newLeft
            Me.Top = newTop
        End If
    End Sub

    Private Delegate Sub SetMeLeftTopInvoker(ByVal left As Integer, ByVal top As Integer)

    Private Sub SetMeStartPosition(ByVal position As FormStartPosition)
        If Me.InvokeRequired Then
            Me.Invoke(New SetMeStartPositionInvoker(AddressOf SetMeStartPosition), position)
        Else
            Me.StartPosition = position
        End If
    End Sub

    Private Delegate Sub SetMeStartPositionInvoker(ByVal position As FormStartPosition)

    Private Sub SetMeFormBorderStyle(ByVal borderStyle As System.Windows.Forms.FormBorderStyle)
        If Me.InvokeRequired Then
            Me.Invoke(New SetMeFormBorderStyleInvoker(AddressOf SetMeFormBorderStyle), borderStyle)
        Else
            Me.FormBorderStyle = borderStyle
        End If
    End Sub

    Private Delegate Sub SetMeFormBorderStyleInvoker(ByVal borderStyle As System.Windows.Forms.FormBorderStyle)

#End Region

#Region "イベント処理"

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '/*----- Shift,Alt実装 -----
        For Each Ctl As Control In Me.Controls
            ' Only direct children in Me.Controls get the handler; controls nested inside
            ' containers are not wired.
            AddHandler Ctl.MouseMove, AddressOf Form_MouseMove
        Next
        '/*----- OwnerFormActive連動 -----
        If Me.Owner IsNot Nothing AndAlso Me.Owner.TopMost Then
            ' Copies the owner's TopMost so that this form is not hidden behind a topmost owner.
            Call SetMeTopMost()
        End If
        '/*----- OwnerClosed連動 -----
        If Me.Owner IsNot Nothing Then
            ' Detached again in Form_FormClosed when the close is not cancelled.
            AddHandler Me.Owner.Activated, AddressOf _owner_Activated
        End If

        ' Monitor values 1 and 2 both call LoadedForm, values above 2 call nothing, and none of
        ' them set position or border.
        If monitor > 0 Then
            If monitor = 1 Then
                If Me.InvokeRequired Then
                    Me.Invoke(New MethodInvoker(AddressOf Me.LoadedForm))
                Else
                    Me.LoadedForm()
                End If
            ElseIf monitor = 2 Then
                If Me.InvokeRequired Then
                    Me.Invoke(New MethodInvoker(AddressOf Me.LoadedForm))
                Else
                    Me.LoadedForm()
                End If
            End If
        Else
            If Me.Owner IsNot Nothing Then
                Call SetMeStartPosition(System.Windows.Forms.FormStartPosition.Manual)
                ' Example: an owner at 0,0 sized 1024x768 and this form at 400x300 give Left (1024
                ' - 400) \ 2 = 312 and Top (768 - 300) \ 2 = 234.
                Call SetMeLeftTop(Me.Owner.Left + (Me.Owner.Width - Me.Width) \ 2, Me.Owner.Top + (Me.Owner.Height - Me.Height) \ 2)
            Else
                Call SetMeStartPosition(FormStartPosition.CenterScreen)
            End If
            Call SetMeFormBorderStyle(Windows.Forms.FormBorderStyle.Fixed3D)
        End If


    End Sub

    ''' <summary>
    ''' Logs twice with 1 as the second MyLog.WriteLog argument: first a "closing" line before the
    ''' reason is known, then the reason text chosen below.
    ''' </summary>
    Private Sub Form_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '/*----- Log書込み -----
        MyLog.WriteLog(DirectCast(sender, Control).Name & ":" & "closing", 1)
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
                If Not _finishFlag Then
                    _closeReason = "終了[ユーザーインターフェイス]"
                    ' Cancelling keeps the form and its controls alive and means Form_FormClosed
                    ' does not run for this close; HideForm hides the form instead.
                    e.Cancel = True
                    If Me.monitor > 0 Then
                        Call HideForm()
                    Else
                        Call HideForm()
                    End If
                Else
                    ' Only with _finishFlag set does a user close go ahead and dispose the form.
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
        '/*----- Log書込み -----
        MyLog.WriteLog(DirectCast(sender, Control).Name & ":" & _closeReason, 1)

    End Sub

    ''' <summary>
    ''' Detaching from the owner's Activated event stops later owner activations from calling into
    ''' this closed form.
    ''' </summary>
    Private Sub Form_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '/*----- Log書込み -----
        MyLog.WriteLog(DirectCast(sender, Control).Name & ":" & _closeReason, 3)
        '/*----- OwnerClosed連動解除 -----
        If Me.Owner IsNot Nothing Then
            RemoveHandler Me.Owner.Activated, AddressOf _owner_Activated
        End If
    End Sub

    ''' <summary>
    ''' The low four bits of wParam are masked off before the comparison with SC_CLOSE. The command
    ''' is swallowed only for a modal dialog with an owner while monitor is below 1. Otherwise it
    ''' goes to the base handler and reaches Form_FormClosing as UserClosing, where, unless
    ''' _finishFlag is set, it becomes a hide.
    ''' </summary>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_CLOSE As Long = &HF060&

        If (m.Msg = WM_SYSCOMMAND) Then
            Call ScreenControl.SetNonTouchTime(0)
            '/* CLOSEコマンドは無視する */
            If ((m.WParam.ToInt64 And &HFFF0L) = SC_CLOSE) Then
                If (monitor < 1 AndAlso Not Me.Owner Is Nothing AndAlso Me.Modal) Then
                    m.Result = IntPtr.Zero
                    Exit Sub
                End If
            End If
        End If

        '/* それ以外は普通に処理する */
        MyBase.WndProc(m)

    End Sub

    Private Sub Form_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Call ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Child-control MouseMove events also land here, so only movement while this form is
        ' active counts.
        If Object.Equals(Form.ActiveForm, Me) Then
            Call ScreenControl.SetNonTouchTime(0)
        End If
    End Sub

    Private Sub Form_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles MyBase.Scroll
        Call ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Call ScreenControl.SetNonTouchTime(0L)
    End Sub

    ''' <summary>
    ''' While the form is owned and shown modally, activating the owner hands activation back here,
    ''' through Invoke when off the UI thread; a modeless owned form does nothing. If the form no
    ''' longer has an owner, it is hidden.
    ''' </summary>
    Protected Sub _owner_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Me.Owner Is Nothing Then
            If Me.Modal Then
                If Me.InvokeRequired Then
                    Me.Invoke(New MethodInvoker(AddressOf Activate))
                Else
                    Activate()
                End If
            End If
        Else
            Call HideForm()
        End If
    End Sub

    ''' <summary>
    ''' Tab and Shift+Tab go to TabKeyPress, because Keys.KeyCode strips modifiers. The base Tab
    ''' navigation is skipped, and reaching End Function without a Return yields False.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Call ScreenControl.SetNonTouchTime(0L)

        '/*----- タブキーの場合 -----
        If (keyData And Keys.KeyCode) = Keys.Tab Then
            Call TabKeyPress()
        Else
            '/*----- 元処理 -----
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Call ScreenControl.SetNonTouchTime(0L)

        ' Cleared for each key so that a refusal from the previous key never carries over.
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
            Call EscapeKeyPress()
        ElseIf e.KeyCode = Keys.ShiftKey Then
            shiftFlag = True
        ElseIf e.Alt Then
            ' Any Alt combination not caught above sets altFlag, which Form_KeyUp clears once Alt
            ' is no longer held.
            altFlag = True
        ElseIf 65 <= e.KeyCode AndAlso 90 >= e.KeyCode Then
            '/*----- アルファベットのみ入力可 -----
        ElseIf e.KeyCode = Keys.Oemtilde OrElse _
        "@+-*/(){}[]<>\_;:`|^~='&%$#".IndexOf(ChrW(e.KeyCode)) > 0 Then
            '/*----- 記号入力不可 -----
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
            ' Only keys that match no branch above and are not in this editing list get here.
            ' Letters 65–90 and both digit ranges stop earlier and leave keyCheck False. The
            ' symbol test converts the numeric key code, not the typed character, with ChrW; for
            ' example, Keys.Home (36) becomes "$" at index 25 and also stops there.
            keyCheck = True
        End If

        Call ScreenControl.SetNonTouchTime(0L)
    End Sub

    ''' <summary>
    ''' A flag is cleared only once its modifier is no longer reported as held.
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

    ''' <summary>
    ''' Called from ProcessDialogKey for Tab; the default does nothing, and focus does not move
    ''' because the base navigation is skipped.
    ''' </summary>
    Protected Overridable Sub TabKeyPress()
    End Sub

    ''' <summary>
    ''' Empty hooks called from Form_KeyDown for Escape and F1–F12; derived forms override the ones
    ''' they use.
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

    Private Sub Form_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' KeyPress follows KeyDown for the same key, so keyCheck holds that key's decision.
        If keyCheck Then e.Handled = True
    End Sub

#End Region

#Region "API宣言"
    ''' <summary>
    ''' Win32 user32 imports. GetWindowThreadProcessId returns a window's thread id and writes its
    ''' process id through the ByRef argument. AttachThreadInput joins or separates two threads'
    ''' input processing according to fAttach.
    ''' </summary>
    Public Declare Function GetForegroundWindow Lib "User32.dll" () As IntPtr
    Public Declare Function GetWindowThreadProcessId Lib "User32.dll" (ByVal hwnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    Public Declare Function AttachThreadInput Lib "User32.dll" (ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Boolean) As Boolean
#End Region

End Class
