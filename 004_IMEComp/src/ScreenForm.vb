''' <summary>
''' Covers every open form of the application (except the ones named TouchForm and SubDisplayForm)
''' with one borderless-looking pause screen and keeps it there until it is dismissed. ShowScreen
''' builds the single shared instance, grows its bounds to the union of the covered forms, sizes and
''' positions it, draws the centred picture and then blocks in ShowDialog until CloseScreen runs.
''' While it is up, an Activated handler hooked onto each covered form records that form and pulls
''' the cover back to the front. When a password is set, keystrokes are collected into the shared
''' input, echoed as asterisks and compared on Enter; with no password any click or key closes it.
''' All shared state is static, and most entry points marshal themselves onto the owning UI thread
''' through Invoke, so they can be called from worker threads.
''' </summary>
Public Class ScreenForm

#Region "私有 変数"

    ''' <summary>
    ''' The single live cover; Nothing means no cover is shown, and ShowScreen only builds a new one
    ''' while it is Nothing.
    ''' </summary>
    Private Shared _form As ScreenForm = Nothing
    Private Shared _owner As Form = Nothing
    Private Shared _openForms As FormCollection = Nothing
    ''' <summary>
    ''' Form to raise again when the cover closes; set at ShowScreen and overwritten each time a
    ''' covered form is activated.
    ''' </summary>
    Private Shared _activeForm As Form = Nothing
    ''' <summary>
    ''' Only CloseScreen sets this True, right before Close, so FormClosing lets that close through
    ''' while cancelling other UserClosing attempts.
    ''' </summary>
    Private Shared _finishFlag As Boolean = False
    ''' <summary>
    ''' An empty password makes any click or key dismiss the cover; otherwise it must be typed and
    ''' confirmed with Enter.
    ''' </summary>
    Private Shared _password As String = Nothing
    ''' <summary>
    ''' Unmasked typed text, kept here so that later keys can append to it or trim it and Enter can
    ''' compare it; the labels only show asterisks.
    ''' </summary>
    Private Shared _input As String = Nothing
    ''' <summary>
    ''' Set to 1 just before the dialog is shown and back to 0 in CloseScreen; IsOpen reads only
    ''' this, not _form.
    ''' </summary>
    Private Shared _opened As Integer = 0

#End Region

#Region "Public プロパティ"

    Public Shared ReadOnly Property Form() As ScreenForm
        Get
            Return _form
        End Get
    End Property

    Public Shared ReadOnly Property IsAlive() As Boolean
        Get
            If _form IsNot Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property

#End Region

#Region "Public スレッド間安全な呼び出し デリゲート宣言"

    ''' <summary>
    ''' Each delegate matches the signature of the method that re-invokes itself through it, so
    ''' Invoke can replay the call on the UI thread.
    ''' </summary>
    Private Delegate Sub SetActiveCallback(ByVal f As Form)
    Private Delegate Sub SetFormOwnerSizePositionCallback(ByRef owner As Form, ByVal size As Size, ByVal startPosition As FormStartPosition, ByVal location As Point, ByVal state As String, ByVal imagePath As String)
    Private Delegate Sub ShowFormCallback()
    Private Delegate Sub ShowInputCallBack(ByVal strInput As String)
    Private Delegate Sub ShowMessageCallback(ByVal strMessage As String)

#End Region

#Region "Public 公開 プロシージャ"

    ''' <summary>
    ''' Detaches the cover from its owner, re-entering itself on the owner's thread when called from
    ''' elsewhere.
    ''' </summary>
    Private Shared Sub RemoveOwner()
        If _form.Owner IsNot Nothing Then
            If _form.Owner.InvokeRequired Then
                _form.Owner.Invoke(New MethodInvoker(AddressOf RemoveOwner))
            Else
                _form.Owner.RemoveOwnedForm(_form)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passing Nothing means "restore the form recorded in _activeForm", which CloseScreen relies
    ''' on.
    ''' </summary>
    Public Shared Sub SetActive(ByVal f As Form)
        If f IsNot Nothing Then
            If f.InvokeRequired Then
                f.Invoke(New SetActiveCallback(AddressOf SetActive), f)
            Else
                f.BringToFront()  '最前面へ
                f.Activate()      'アクティブにする
                '最小化されていれば元に戻す
                If f.WindowState = FormWindowState.Minimized Then
                    f.WindowState = FormWindowState.Normal
                End If
            End If
        Else
            If _activeForm IsNot Nothing AndAlso Not _activeForm.IsDisposed Then
                If _activeForm.InvokeRequired Then
                    ' The argument is wrapped in a one-element array so Invoke passes a single
                    ' Nothing argument to the one-parameter delegate instead of treating Nothing
                    ' as the whole argument list.
                    _activeForm.Invoke(New SetActiveCallback(AddressOf SetActive), New Object() {Nothing})
                Else
                    _activeForm.BringToFront()  '最前面へ
                    _activeForm.Activate()      'アクティブにする
                    '最小化されていれば元に戻す
                    If _activeForm.WindowState = FormWindowState.Minimized Then
                        _activeForm.WindowState = FormWindowState.Normal
                    End If
                End If
            End If
        End If
    End Sub

    Public Shared Sub ShowScreen(ByVal owner As Form, Optional ByVal state As String = "max", Optional ByVal password As String = "", Optional ByVal imgPath As String = ".\..\img\Screen.bmp")
        ' A call made while a cover already exists does nothing, so nested or repeated calls never
        ' stack covers.
        If _form Is Nothing Then
            _form = New ScreenForm()
            _owner = owner
            _openForms = Application.OpenForms()
            ' ActiveForm is Nothing when the application is not in the foreground, hence the
            ' fallback to the owner.
            _activeForm = System.Windows.Forms.Form.ActiveForm
            If _activeForm Is Nothing Then
                _activeForm = _owner
            End If
            'フォームの位置とサイズを計算する
            Dim location As Point = _activeForm.Location()
            Dim size As Size = _activeForm.Size()
            ' A minimized form's Location and Size do not describe its normal window, so
            ' RestoreBounds is used instead.
            If _activeForm.WindowState = FormWindowState.Minimized Then
                Dim rectangle As Rectangle = _activeForm.RestoreBounds()
                location = rectangle.Location()
                rectangle = _activeForm.RestoreBounds()
                size = rectangle.Size()
            End If
            ' Grows the rectangle to the union of all covered forms. E.g. active form at (100,100)
            ' 800x600 and another at (50,300) 400x500: the left edge moves to 50 (width 850), and
            ' the bottom grows to 800 (height 700), giving (50,100) 850x700.
            For Each f As Form In Application.OpenForms()
                If f.Name <> "TouchForm" AndAlso f.Name <> "SubDisplayForm" Then
                    ' Every covered form, including the active one, gets the handler, so
                    ' activating any of them brings the cover back on top.
                    AddHandler f.Activated, AddressOf _owner_Activated
                    Dim left As Integer = f.Left
                    Dim top As Integer = f.Top
                    Dim width As Integer = f.Width
                    Dim height As Integer = f.Height
                    If f.WindowState = FormWindowState.Minimized Then
                        f.ResumeLayout()
                        Dim rectangle As Rectangle = f.RestoreBounds()
                        left = rectangle.X
                        rectangle = f.RestoreBounds()
                        top = rectangle.Y
                        rectangle = f.RestoreBounds()
                        width = rectangle.Width
                        rectangle = f.RestoreBounds()
                        height = rectangle.Height
                    End If

                    If left < location.X Then
                        size.Width += location.X - left
                        location.X = left
                    End If

                    If top < location.Y Then
                        size.Height += location.Y - top
                        location.Y = top
                    End If

                    If left + width > location.X + size.Width Then
                        size.Width = left + width - location.X
                    End If

                    If top + height > location.Y + size.Height Then
                        size.Height = top + height - location.Y
                    End If
                End If
            Next
            ' Size and location must be applied before the picture is drawn, because SetPicture
            ' sizes its bitmap from ClientSize.
            SetFormOwnerSizePosition(_owner, size, FormStartPosition.Manual, location, state, imgPath)
            ' Password and input are set before ShowForm because ShowDialog blocks here, and the
            ' key and click handlers running during the dialog need them.
            _password = password
            ClearInput()
            ShowForm()
        End If
    End Sub

    ''' <summary>
    ''' Closes the cover from any thread and raises the form that was active under it.
    ''' </summary>
    Public Shared Sub CloseScreen()
        If _form Is Nothing Then Exit Sub
        If _form.InvokeRequired Then
            _form.Invoke(New MethodInvoker(AddressOf CloseScreen))
        Else
            ' Unhooks the Activated handler added in ShowScreen so closed-over forms stop pulling
            ' a dead cover forward.
            For Each f As Form In Application.OpenForms()
                RemoveHandler f.Activated, AddressOf _owner_Activated
            Next
            ' A programmatic Close is reported as UserClosing, so the flag must be set first or
            ' FormClosing would cancel it.
            _finishFlag = True
            _form.Close()
            ' Clearing the reference lets the next ShowScreen create a fresh cover; ShowDialog in
            ' ShowForm returns once the form closes.
            _form = Nothing
            _opened = 0
            SetActive(Nothing)
        End If
    End Sub

    Public Shared Function IsOpen() As Boolean
        If _opened = 0 Then
            Return False
        End If
        Return True
    End Function

    Public Shared Sub ActiveScreen()
        If _form IsNot Nothing AndAlso Not _form.IsDisposed Then
            If _form.InvokeRequired Then
                _form.Invoke(New MethodInvoker(AddressOf ActiveScreen))
            Else
                _form.Activate()
                _form.BringToFront()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the text, then centres the label horizontally and puts its top one label height below
    ''' five sixths of the form height; e.g. a 1200x900 form with a 200x30 label gives (500, 780).
    ''' Nothing is moved while minimized.
    ''' </summary>
    Public Shared Sub ShowMessage(ByVal strMessage As String)
        If _form IsNot Nothing Then
            If _form.MessageLabel.InvokeRequired Then
                _form.MessageLabel.Invoke(New ShowMessageCallback(AddressOf ShowMessage), strMessage)
            Else
                _form.MessageLabel.Text = strMessage
                Select Case _form.WindowState
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        ' The Double results are converted to Integer when the Point is built, so
                        ' half-pixel values are rounded.
                        _form.MessageLabel.Location = New Point(_form.Width / 2 - _form.MessageLabel.Width / 2, (_form.Height * 5) / 6 - (_form.MessageLabel.Height * -1))
                    Case FormWindowState.Normal
                        _form.MessageLabel.Location = New Point(_form.Width / 2 - _form.MessageLabel.Width / 2, (_form.Height * 5) / 6 - (_form.MessageLabel.Height * -1))
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows one asterisk per typed character in four labels, then places them at the top, left,
    ''' right and bottom of the form; all four use InputLabel0's size for positioning.
    ''' </summary>
    Public Shared Sub ShowInput(ByVal strInput As String)
        If _form IsNot Nothing Then
            If _form.InputLabel0.InvokeRequired Then
                _form.InputLabel0.Invoke(New ShowInputCallBack(AddressOf ShowInput), strInput)
                ' Returns right after the marshalled call so the layout below runs only on the UI
                ' thread.
                Exit Sub
            Else
                _input = strInput
                _form.InputLabel0.Text = ""
                If Len(_input) > 0 Then
                    For i As Integer = 0 To Len(_input) - 1
                        _form.InputLabel0.Text = _form.InputLabel0.Text & "*"
                    Next
                End If
                _form.InputLabel1.Text = _form.InputLabel0.Text
                _form.InputLabel2.Text = _form.InputLabel0.Text
                _form.InputLabel3.Text = _form.InputLabel0.Text
            End If
            Select Case _form.WindowState
                Case FormWindowState.Minimized
                Case FormWindowState.Maximized
                    ' For a 1200x900 form and a 120x40 label this gives top (540,110), left
                    ' (80,430), right (880,430) and bottom (540,710).
                    _form.InputLabel0.Location = New Point(_form.Width / 2 - _form.InputLabel0.Width / 2, (_form.Height * 1) / 6 - _form.InputLabel0.Height)
                    _form.InputLabel1.Location = New Point((_form.Width * 1) / 6 - _form.InputLabel0.Width, _form.Height / 2 - _form.InputLabel0.Height / 2)
                    _form.InputLabel2.Location = New Point((_form.Width * 5) / 6 - _form.InputLabel0.Width, _form.Height / 2 - _form.InputLabel0.Height / 2)
                    _form.InputLabel3.Location = New Point(_form.Width / 2 - _form.InputLabel0.Width / 2, (_form.Height * 5) / 6 - _form.InputLabel0.Height)
                Case FormWindowState.Normal
                    _form.InputLabel0.Location = New Point(_form.Width / 2 - _form.InputLabel0.Width / 2, (_form.Height * 1) / 6 - _form.InputLabel0.Height)
                    _form.InputLabel1.Location = New Point((_form.Width * 1) / 6 - _form.InputLabel0.Width, _form.Height / 2 - _form.InputLabel0.Height / 2)
                    _form.InputLabel2.Location = New Point((_form.Width * 5) / 6 - _form.InputLabel0.Width, _form.Height / 2 - _form.InputLabel0.Height / 2)
                    _form.InputLabel3.Location = New Point(_form.Width / 2 - _form.InputLabel0.Width / 2, (_form.Height * 5) / 6 - _form.InputLabel0.Height)
            End Select
        End If
    End Sub

#End Region

#Region "Private 公開 プロシージャ"

    Private Shared Sub SetFormOwnerSizePosition(ByRef owner As Form, ByVal size As Size, ByVal startPosition As FormStartPosition, ByVal location As Point, ByVal state As String, ByVal imagePath As String)
        If _form.InvokeRequired Then
            ' Re-enters on the cover's thread first, then on the owner's thread if that differs,
            ' and applies the settings only when neither needs marshalling.
            _form.Invoke(New SetFormOwnerSizePositionCallback(AddressOf SetFormOwnerSizePosition), owner, size, startPosition, location, state, imagePath)
        ElseIf _owner IsNot Nothing AndAlso _owner.InvokeRequired Then
            _owner.Invoke(New SetFormOwnerSizePositionCallback(AddressOf SetFormOwnerSizePosition), owner, size, startPosition, location, state, imagePath)
        Else
            _form.Owner = owner
            _form.Size = size
            ' Equal minimum, maximum and current sizes pin the cover to the computed rectangle.
            _form.MinimumSize = size
            _form.MaximumSize = size
            _form.StartPosition = startPosition
            _form.Location = location
            If _owner IsNot Nothing Then
                ' A top-most owner would otherwise sit above its own cover.
                If _owner.TopMost Then
                    _form.TopMost = True
                End If
            End If
            If state = "max" Then
            End If
            _form.SetPicture(imagePath)
        End If
    End Sub

    ''' <summary>
    ''' Draws the image file into a new bitmap the size of the client area and makes it the
    ''' background. The image is scaled to fit a box of at most 640x480 (smaller if the client is
    ''' smaller), keeping its aspect ratio, and centred.
    ''' </summary>
    Private Sub SetPicture(ByVal filePath As String)
        '表示に使用するImageを作成する
        Dim img As Bitmap = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height)
        'ImageオブジェクトのGraphicsオブジェクトを作成する
        Dim g As Graphics = Graphics.FromImage(img)
        ' Disposes the previous background bitmap before replacing it, so repeated calls release
        ' the old image.
        If Me.BackgroundImage IsNot Nothing Then
            'すでに使用されていればリソースを解放する
            Me.BackgroundImage.Dispose()
            Me.BackgroundImage = Nothing
        End If
        '画像ファイルを読み込む
        Dim fs As New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
        Dim img2 As System.Drawing.Image = Nothing
        Try
            img2 = System.Drawing.Image.FromStream(fs)
        Catch
            ' If the file is not a readable image, the stream is closed and the exception
            ' propagates to the caller; a missing file already throws when the stream is opened.
            fs.Close()
            Throw
        End Try
        Dim img_width As Integer = img2.Width  '幅取得
        Dim img_height As Integer = img2.Height 'Height取得

        Dim newWidth As Integer = 640
        Dim newHeight As Integer = 480

        If newWidth > img.Width Then
            newWidth = img.Width
        End If
        If newHeight > img.Height Then
            newHeight = img.Height
        End If

        If img_width = newWidth AndAlso img_height = newHeight Then
            newWidth = img_width
            newHeight = img_height
        Else
            ' E.g. client 1280x1024 and an 800x600 image: 0.625 > 0.586, so the height becomes
            ' 600*640/800 = 480 and the drawn size is 640x480. Images smaller than the box are
            ' enlarged the same way.
            If img_width / img.Width > img_height / img.Height Then
                '横が長い場合は、縦横比を保って高さを縮めます。
                newHeight = ((img_height * newWidth) / img_width)
            Else
                newWidth = ((img_width * newHeight) / img_height)
            End If
        End If

        ' Despite its name, topPos is the horizontal offset and leftPos the vertical one; the
        ' example above gives x = 320 and y = 272.
        Dim topPos As Integer = (img.Width - newWidth) / 2
        Dim leftPos As Integer = (img.Height - newHeight) / 2
        g.DrawImage(img2, topPos, leftPos, newWidth, newHeight)
        img2.Dispose()
        fs.Close()
        g.Dispose()
        Me.BackgroundImage = img
    End Sub

#End Region

#Region "Private プロシージャ"

    ''' <summary>
    ''' Marks the cover as open before any marshalling, then shows it modally over the owner on the
    ''' proper thread; the call does not return until the cover closes.
    ''' </summary>
    Private Shared Sub ShowForm()
        _opened = 1
        _finishFlag = False
        If _form.InvokeRequired Then
            _form.Invoke(New ShowFormCallback(AddressOf ShowForm))
        ElseIf _owner IsNot Nothing AndAlso _owner.InvokeRequired Then
            _owner.Invoke(New ShowFormCallback(AddressOf ShowForm))
        Else
            _form.ShowDialog(_owner)
        End If
    End Sub

    ''' <summary>
    ''' Type 0 clears the input entirely; any other value removes the last character, and does
    ''' nothing when the input is already empty.
    ''' </summary>
    Private Shared Sub ClearInput(Optional ByVal type As Integer = 0)
        If type = 0 Then
            ShowInput("")
        Else
            Dim strInput As String = _input
            If strInput.Length > 0 Then
                ShowInput(strInput.Substring(0, strInput.Length - 1))
            End If
        End If
    End Sub

    Private Shared Sub AddInput(ByVal strInput As String)
        If _form IsNot Nothing Then
            ShowInput(_input & strInput)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Blocks paste, window moves and the system close command (title-bar X and Alt+F4) at the
    ''' message level; everything else goes to the base handler.
    ''' </summary>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        'Alt+F4と「X」ボタンをキャンセル

        Const WM_PASTE As Integer = &H302
        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_MOVE As Integer = &HF010
        Const SC_CLOSE As Integer = &HF060

        '貼り付けを無視
        If (m.Msg = WM_PASTE) Then
            Return
        End If

        'システムコマンド処理
        If (m.Msg = WM_SYSCOMMAND) Then
            '移動を抑止
            If (m.WParam.ToInt64() And &HFFF0) = SC_MOVE Then
                m.Result = IntPtr.Zero
                Return
            End If

            '×ボタン・Alt+F4を抑止
            If (m.WParam.ToInt64() And &HFFF0) = SC_CLOSE Then
                Return
            End If
        End If

        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' Remembers the covered form the user just activated, so CloseScreen restores that one, and
    ''' immediately raises the cover over it.
    ''' </summary>
    Private Shared Sub _owner_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        _activeForm = CType(sender, Form)
        ActiveScreen()
    End Sub

    ''' <summary>
    ''' Keeps the cover from staying minimized once it is activated again.
    ''' </summary>
    Private Sub ScreenForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    ''' <summary>
    ''' After the message is set, the cover activates itself only if the application's active form
    ''' has the same Name as the recorded _activeForm.
    ''' </summary>
    Private Sub ScreenForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowMessage("休止中です…")

        Dim strWkName As String
        Dim f As Form = System.Windows.Forms.Form.ActiveForm
        If f IsNot Nothing Then
            strWkName = f.Name
            If _activeForm IsNot Nothing AndAlso _activeForm.Name.Length > 0 Then
                If _activeForm.Name = strWkName Then
                    ActiveScreen()
                End If
            End If
        End If


    End Sub

    Private Sub ScreenForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim strLog As String

        ' Only UserClosing can be cancelled here, and only while _finishFlag is False; closes
        ' caused by application exit, owner closing or shutdown always proceed.
        Select Case e.CloseReason
            Case CloseReason.ApplicationExitCall
                strLog = "終了[Application.Exit]"
            Case CloseReason.FormOwnerClosing
                strLog = "終了[所有側のフォームが閉じられようとしている]"
            Case CloseReason.MdiFormClosing
                strLog = "終了[MDIの親フォームが閉じられようとしている]"
            Case CloseReason.TaskManagerClosing
                strLog = "終了[タスクマネージャ]"
            Case CloseReason.UserClosing
                strLog = "終了[ユーザーインターフェイス]"
                If _finishFlag = False Then
                    e.Cancel = True
                End If
            Case CloseReason.WindowsShutDown
                strLog = "終了[OSシャットダウン]"
            Case CloseReason.None
                strLog = "終了[未知の理由]"
            Case Else
                strLog = "終了[それ以外]"
        End Select

    End Sub

    ''' <summary>
    ''' With a password, each click toggles the on-screen keypad label: the first click centres and
    ''' shows it (e.g. form width 1200 and keypad width 300 give Left 450), and the next click hides
    ''' it and clears the typed input.
    ''' </summary>
    Private Sub ScreenForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, InputLabel0.Click, MessageLabel.Click
        If _password = "" Then
            CloseScreen()
        Else
            If TenKeyButtonLabel1.Visible = False Then
                If Me.Width < TenKeyButtonLabel1.Width Then
                    TenKeyButtonLabel1.Left = 0
                Else
                    TenKeyButtonLabel1.Left = (Me.Width - TenKeyButtonLabel1.Width) / 2
                End If
                If Me.Height < TenKeyButtonLabel1.Height Then
                    TenKeyButtonLabel1.Top = 0
                Else
                    TenKeyButtonLabel1.Top = (Me.Height - TenKeyButtonLabel1.Height) / 2
                End If
                TenKeyButtonLabel1.Visible = True
            Else
                ClearInput()
                TenKeyButtonLabel1.Visible = False
            End If
        End If
    End Sub

    Private Sub ScreenForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If _password = "" Then
            CloseScreen()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Both sides are upper-cased and compared ignoring case; since typed letters always
            ' arrive as capitals, this makes the password case-insensitive.
            If String.Compare(_input.ToUpperInvariant(), _password.ToUpperInvariant(), True) = 0 Then
                CloseScreen()
            Else
                ClearInput()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ClearInput()
        ElseIf e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Delete Then
            ClearInput(1)
        Else
            ' Key codes 48 to 57 and 65 to 90 are the top-row digits and A to Z, whose codes equal
            ' their characters, so letters are always added upper case.
            If (e.KeyCode >= 48 AndAlso e.KeyCode <= 57) OrElse (e.KeyCode >= 65 AndAlso e.KeyCode <= 90) Then   '半角英数
                AddInput(Chr(e.KeyCode))
            ElseIf (e.KeyCode >= 96 AndAlso e.KeyCode <= 105) Then
                ' Numpad keys are 48 above the matching digit, e.g. NumPad7 = 103 becomes 55,
                ' which is "7"; all other keys are ignored.
                AddInput(Chr(e.KeyCode - 48))
            End If
        End If
    End Sub


End Class
