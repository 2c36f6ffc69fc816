' Shows one modal dialog in which an operator switches the current user by entering an ID and a
' numeric password. ShowBox creates the shared instance, centres it at a fixed size over the
' owner, and blocks in ShowForm until the dialog closes. It then maps the shared _buttonFlag to OK
' or Cancel. The dialog closes only through CloseForm, which F2, Escape or a password match in
' CheckPassword reach; while _finishFlag is False, FormClosing cancels other user closes. The key
' handlers limit input to digits and edit keys, make Enter and Tab move on to the next step, and
' reset the screen's non-touch time on interaction.
Imports System.Security.Permissions
Imports System.ComponentModel
Imports Utility

Partial Public Class InputUserForm0

    Public Enum ButtonType
        Cancel
        OK
    End Enum

    ''' <summary>
    ''' The one live dialog; ShowBox builds a new one only while this is Nothing, and CloseForm sets
    ''' it back to Nothing.
    ''' </summary>
    Private Shared _form As InputUserForm0 = Nothing
    ''' <summary>
    ''' Set in FormClosing and read in FormClosed to write the debug log line.
    ''' </summary>
    Private Shared _closeReason As String = Nothing
    ''' <summary>
    ''' False while the dialog is showing; until CloseForm sets it True, FormClosing cancels any
    ''' user close.
    ''' </summary>
    Private Shared _finishFlag As Boolean
    ''' <summary>
    ''' Set to 1 after a successful password check, which ShowBox reads as OK; any other value gives
    ''' Cancel.
    ''' </summary>
    Private Shared _buttonFlag As Integer
    ''' <summary>
    ''' Set by KeyDown for a key outside the allowed set, so that the form's KeyPress for the same
    ''' keystroke swallows its character.
    ''' </summary>
    Private keyCheck As Boolean = False

    Private Shared _currentUser As User.UserInfo
    Private Shared _newUser As User.UserInfo

    Public Shared ReadOnly Property Form() As InputUserForm0
        Get
            Return _form
        End Get
    End Property

    Public Shared Function ShowBox(ByVal owner As System.Windows.Forms.Form) As ButtonType
        ' If a dialog is already open, or User.IsUserControl() is False, nothing is shown and the
        ' result comes from whatever _buttonFlag already holds.
        If _form Is Nothing AndAlso User.IsUserControl() Then
            _form = New InputUserForm0
            _form.Size = New Size(292, 343)
            _form.Owner = owner
            If owner IsNot Nothing AndAlso owner.TopMost Then
                _form.TopMost = True
            End If
            If _form.Owner IsNot Nothing Then
                AddHandler owner.Activated, AddressOf _owner_Activated
                _form.StartPosition = FormStartPosition.Manual
                ' Integer division centres the 292x343 dialog over the owner: an owner at Left 100
                ' with Width 800 gives 100 + (800 - 292) \ 2 = 354.
                _form.Left = _form.Owner.Left + (_form.Owner.Width - _form.Width) \ 2
                _form.Top = _form.Owner.Top + (_form.Owner.Height - _form.Height) \ 2
            Else
                _form.StartPosition = FormStartPosition.CenterScreen
            End If
            _form.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
            ' Setting the minimum and maximum to the same size stops the user from resizing the
            ' dialog.
            _form.MinimumSize = _form.Size
            _form.MaximumSize = _form.Size
            ShowForm(owner)
        End If
        Select Case _buttonFlag
            Case 1
                Return ButtonType.OK
            Case Else
                Return ButtonType.Cancel
        End Select
    End Function

    Private Delegate Sub ShowFormCallback(ByVal owner As System.Windows.Forms.Form)
    Private Shared Sub ShowForm(ByVal owner As System.Windows.Forms.Form)
        ' Cleared before showing, so FormClosing blocks user closes for this session.
        _finishFlag = False
        ' Calls itself again on the form's or the owner's thread so that ShowDialog runs there;
        ' ShowDialog blocks until the dialog closes, so ShowBox reads _buttonFlag only afterwards.
        If _form.InvokeRequired Then
            _form.Invoke(New ShowFormCallback(AddressOf ShowForm), owner)
        Else
            If owner IsNot Nothing AndAlso owner.InvokeRequired Then
                owner.Invoke(New ShowFormCallback(AddressOf ShowForm), owner)
            Else
                _form.ShowDialog(owner)
            End If
        End If
    End Sub

    ''' <summary>
    ''' While the dialog is open, activating its owner brings the dialog back to the front.
    ''' </summary>
    Private Shared Sub _owner_Activated(ByVal sender As Object, ByVal e As EventArgs)
        If _form IsNot Nothing Then
            _form.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Closes the dialog past the FormClosing guard and frees the shared instance, so the next
    ''' ShowBox opens a new one.
    ''' </summary>
    Private Sub CloseForm()
        _finishFlag = True
        If Owner IsNot Nothing Then
            ' Matches the AddHandler in ShowBox, so a closed dialog's handler does not stay
            ' attached to the owner.
            RemoveHandler Owner.Activated, AddressOf _owner_Activated
        End If
        Close()
        _form = Nothing
    End Sub

    Private Sub InputUserForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CurrentUserLabel.Text = "現係員　番号　" & User.GetCurrentUserId()
        CurrentUserNameLabel.Text = "名前　" & User.GetCurrentUserName()
        NewUserIdTextBox.Text = ""
        NewUserNameLabel.Text = "名前　" & User.GetUserName(NewUserIdTextBox.Text)
        NewUserPasswordTextBox.Text = ""
    End Sub

    Private Sub InputUserForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            Case CloseReason.ApplicationExitCall  ' [アプリケーション終了が呼ばれた]
                _closeReason = "終了[Application.Exit]"
            Case CloseReason.FormOwnerClosing  ' [所有側のフォームが閉じられようとしている]
                _closeReason = "終了[所有側のフォームが閉じられようとしている]"
            Case CloseReason.MdiFormClosing  ' [MDIの親フォームが閉じられようとしている]
                _closeReason = "終了[MDIの親フォームが閉じられようとしている]"
            Case CloseReason.TaskManagerClosing  ' [タスクマネージャによるシャットダウン]
                _closeReason = "終了[タスクマネージャ]"
            Case CloseReason.UserClosing  ' [ユーザーインターフェイスによるシャットダウン]
                ' A user close, such as the title-bar button or Alt+F4, is cancelled unless
                ' CloseForm has set _finishFlag.
                If Not _finishFlag Then
                    _closeReason = "終了[ユーザーインターフェイス]"
                    e.Cancel = True
                Else
                    _closeReason = "終了"
                End If
            Case CloseReason.WindowsShutDown ' [Windowsシャットダウン]
                _closeReason = "終了[OSシャットダウン]"
            Case CloseReason.None  ' [未知の理由]
                _closeReason = "終了[未知の理由]"
            Case Else   ' [それ以外]
                _closeReason = "終了[それ以外]"
        End Select
    End Sub

    Private Sub InputUserForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The sender is this form, so the log line is the form's name followed by the reason that
        ' FormClosing stored.
        WriteLog(CType(sender, Control).Name & ":" & _closeReason, LogType.Debug)
    End Sub

    ' ウィンドウの移動を禁止する
    <SecurityPermissionAttribute(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        Const SC_MOVE As Integer = &HF010
        Const WM_SYSCOMMAND As Integer = &H112
        If m.Msg = WM_SYSCOMMAND Then
            ' Any system command counts as interaction for the non-touch timer.
            ScreenControl.SetNonTouchTime(0)
            ' Windows uses the low four bits of wParam internally, so they are masked before
            ' comparing with SC_MOVE; a move request is consumed and never reaches the base
            ' handler.
            If (m.WParam.ToInt64() And &HFFF0) = SC_MOVE Then
                m.Result = IntPtr.Zero
                Return
            End If
        End If

        MyBase.WndProc(m)
    End Sub

    Private Sub F1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        If NewUserIdTextBox.Text <> "" Then
            ' An empty ID stays empty; any other ID goes through User.PadLeftZero with width 8
            ' before the check, as Validating also does.
            NewUserIdTextBox.Text = User.PadLeftZero(NewUserIdTextBox.Text, 8)
        End If
        CheckPassword(NewUserIdTextBox.Text, NewUserPasswordTextBox.Text)
    End Sub

    Private Sub F2Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
        CloseForm()
    End Sub

    Private Sub InputUserForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub InputUserForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles Me.MouseMove, NewUserNameLabel.MouseMove, CurrentUserLabel.MouseMove, NewUserIdLabel.MouseMove, NewUserPasswordLabel.MouseMove, CurrentUserNameLabel.MouseMove, TitleLabel.MouseMove, NewUserIdTextBox.MouseMove, NewUserPasswordTextBox.MouseMove
        ' Mouse movement counts as interaction only while this dialog is the active form.
        If Object.Equals(System.Windows.Forms.Form.ActiveForm, _form) Then
            ScreenControl.SetNonTouchTime(0)
        End If
    End Sub

    Private Sub InputUserForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ScreenControl.SetNonTouchTime(0)
        Select Case keyData And Keys.KeyCode
            Case Keys.Tab
                ' Tab acts like Enter in the ID and password boxes; base ProcessDialogKey is not
                ' called for Tab, so the default focus move does not happen.
                If NewUserIdTextBox.Focused Then
                    UserIdTextBox_KeyPress(Me, New Windows.Forms.KeyPressEventArgs(ChrW(Windows.Forms.Keys.Enter)))
                ElseIf NewUserPasswordTextBox.Focused Then
                    NewUserPasswordTextBox_KeyPress(Me, New Windows.Forms.KeyPressEventArgs(ChrW(Windows.Forms.Keys.Enter)))
                End If
            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
    End Function

    Private Sub InputUserForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ScreenControl.SetNonTouchTime(0)
        keyCheck = False
        ' F1 tries the login, and F2 or Escape cancels; allowed keys leave keyCheck False, and any
        ' other key sets it.
        If e.KeyCode = Keys.F1 Then
            F1Button_Click(sender, e)
        ElseIf e.KeyCode = Keys.F2 OrElse e.KeyCode = Keys.Escape Then
            F2Button_Click(sender, e)
        ElseIf e.Control AndAlso (e.KeyCode = Keys.A OrElse e.KeyCode = Keys.C OrElse e.KeyCode = Keys.X OrElse e.KeyCode = Keys.V) Then
            ' Cntrl+A,C,X,V なら処理を続ける
        ElseIf e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 Then
            ' 数字キーなら処理を続ける
        ElseIf e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9 Then
            ' テンキーなら処理を続ける
        ElseIf e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Delete _
            OrElse e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right Then
            ' Back, Return, Delete, Left, Right キーならば処理を続ける
        Else
            keyCheck = True
        End If
    End Sub

    Private Sub InputUserForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If keyCheck Then
            e.Handled = True
        End If
    End Sub

    Private Sub UserIdTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NewUserIdTextBox.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Dim id As String = NewUserIdTextBox.Text
            ' An entry of 12 or 13 characters is split into an 8-character ID and a 4-character
            ' password. For example, 0000123456781 gives ID 00001234 and password 5678, and the
            ' 13th character is dropped.
            If id.Length = 12 Or id.Length = 13 Then
                ' 番号とパスワードが続けて入力された場合を処理する
                NewUserIdTextBox.Text = id.Substring(0, 8)
                NewUserNameLabel.Text = "名前　" & User.GetUserName(NewUserIdTextBox.Text)
                NewUserPasswordTextBox.Text = id.Substring(8, 4)
                ' Passes the same Enter event on, so the password handler runs CheckPassword at
                ' once.
                NewUserPasswordTextBox_KeyPress(sender, e)
            ElseIf 1 <= id.Length AndAlso id.Length <= 8 Then
                ' パスワードテキストボックスへ移動する
                NewUserPasswordTextBox.Focus()
                ' Runs the check with whatever the password box holds; an empty box fails and is
                ' left empty.
                NewUserPasswordTextBox_KeyPress(sender, e)
            End If
            ' Enter is consumed for every length, including 0 and 9 to 11, which do nothing else.
            e.Handled = True
        End If
    End Sub

    Private Sub NewUserIdTextBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles NewUserIdTextBox.Validating
        If NewUserIdTextBox.Text <> "" Then
            NewUserIdTextBox.Text = User.PadLeftZero(NewUserIdTextBox.Text, 8)
        End If
        ' The name is shown only for an ID that exists; otherwise the label keeps just its prefix.
        If User.IsExistUserId(NewUserIdTextBox.Text) Then
            NewUserNameLabel.Text = "名前　" & User.GetUserName(NewUserIdTextBox.Text)
        Else
            NewUserNameLabel.Text = "名前　"
        End If
    End Sub

    Private Sub NewUserPasswordTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NewUserPasswordTextBox.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            CheckPassword(NewUserIdTextBox.Text, NewUserPasswordTextBox.Text)
            e.Handled = True
        End If
    End Sub

    Private Function CheckPassword(ByVal id As String, ByVal password As String) As Boolean
        Dim pin As Integer
        ' Passwords compare as integers, so leading zeros do not matter: typing 0123 gives pin
        ' 123, which matches a stored 123. Empty or non-numeric input fails before GetUserPassword
        ' is called.
        If User.IsExistUserId(id) AndAlso password <> "" AndAlso Integer.TryParse(password, pin) AndAlso pin = CInt(User.GetUserPassword(id)) Then
            User.SetCurrentUser(id)
            _buttonFlag = 1
            CloseForm()
        Else
            ' A failed check clears only the password, so the ID stays for the next try.
            NewUserPasswordTextBox.Text = ""
        End If
    End Function

    Private Sub ButtonLabel3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabel3.Click, TitleLabel.Click
        ' Raising MinimumSize above the current 292x343 makes the form grow to 595x365; clicking
        ' TitleLabel does the same.
        Dim size As New Size(595, 365)
        _form.MinimumSize = size
        _form.MaximumSize = size
        _form.Size = Me.Size
    End Sub
End Class
