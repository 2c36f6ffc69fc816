''' <summary>
''' Gives a window for viewing and editing the whole text of one password-protected settings file.
''' The window has a path box, a password box and a data box. The path and password arrive from the
''' command line, ShowForm, SetPathPassword or a dropped file. ReadData and WriteData take both from
''' the text boxes, not from the shared fields, and hand them to FileIO. ShowForm reuses one
''' instance kept in the shared _form, and FormClosed clears that field.
''' </summary>
Public Class ConfigEditorForm


    Private Shared _path As String = Nothing
    Private Shared _password As String = Nothing
    Private Shared _form As Form = Nothing

    ''' <summary>
    ''' A new form is built only when none is held or the held one was disposed. A hidden form is
    ''' shown again and a visible one is brought to the front. When an existing form is reused, the
    ''' path and password passed here are ignored.
    ''' </summary>
    Public Shared Sub ShowForm(ByVal path As String, ByVal password As String)
        If _form Is Nothing OrElse (_form IsNot Nothing AndAlso _form.IsDisposed = True) Then
            _form = New ConfigEditorForm(path, password)
            _form.Show()
        Else
            If _form.Visible = False Then
                _form.Show()
            Else
                _form.Activate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Points an already open form at another file and reads it at once.
    ''' </summary>
    Public Sub SetPathPassword(ByVal path As String, ByVal password As String)
        _path = path
        PathText.Text = path
        _password = password
        Me.PasswordTextBox.Text = password
        ReadData()
        Me.DataText.Focus()
    End Sub

    ''' <summary>
    ''' Clearing _form here makes the next ShowForm build a fresh window instead of reusing a
    ''' closing one.
    ''' </summary>
    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If _form IsNot Nothing AndAlso _form.IsDisposed = False Then
            _form = Nothing
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        ' The first element is the program itself, so two elements mean a path only and three mean
        ' password then path. For example, app.exe pw conf.ini gives password pw and path
        ' conf.ini, and the file is read at once. With only a path the caret waits in the password
        ' box; any other count leaves the boxes empty.
        Dim cmdArgs As String() = System.Environment.GetCommandLineArgs()
        If cmdArgs.Length = 2 Then
            _path = cmdArgs(1)
            PathText.Text = _path
            PasswordTextBox.Focus()
        ElseIf cmdArgs.Length = 3 Then
            _path = cmdArgs(2)
            PathText.Text = _path
            _password = cmdArgs(1)
            Me.PasswordTextBox.Text = _password
            ReadData()
            Me.DataText.Focus()
        End If
    End Sub

    Public Sub New(ByVal path As String, ByVal password As String)
        InitializeComponent()
        _path = path
        PathText.Text = path
        _password = password
        Me.PasswordTextBox.Text = password
        ReadData()
        Me.DataText.Focus()
    End Sub


#Region "ボタンクリック"

    Private Sub RaadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RaadButton.Click
        ReadData()
    End Sub

    Private Sub WriteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteButton.Click
        WriteData()
    End Sub

    Private Sub ReadData()
        Dim path As String = PathText.Text
        Dim pw As String = PasswordTextBox.Text

        Dim data As String = Nothing
        ' An empty path reads nothing and leaves the data box and message unchanged.
        If path.Length > 0 Then
            FileIO.GetFromBinIniFileToString(data, path, pw)
            DataText.Text = data
            MessageLabel.Text = "読み込みました"
        End If
    End Sub

    Private Sub WriteData()
        Dim path As String = PathText.Text
        Dim pw As String = PasswordTextBox.Text
        Dim data As String = DataText.Text
        ' The data box text becomes the entire file content, using whatever path and password the
        ' boxes hold at this moment.
        FileIO.PutToIniFileBinFromString(data, path, pw)
        MessageLabel.Text = "書き込みました"
    End Sub

    Private Sub ConfigEditorForm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Only Normal and Maximized are handled, so a minimized window's shrunken client area does
        ' not feed the width and height sums below.
        If Me.WindowState = FormWindowState.Normal Or Me.WindowState = FormWindowState.Maximized Then
            If Me.Width < 308 Then
                Me.Width = 308
            End If
            ' Each box spans the client width with equal margins: client width 400 and Left 12
            ' give 376.
            PathText.Width = Me.ClientSize.Width - PathText.Left * 2
            PasswordTextBox.Width = PathText.Width
            DataText.Width = PathText.Width
            If Me.Height < 310 Then
                Me.Height = 310
            End If
            ' The data box reaches down to leave a bottom gap equal to its left margin.
            DataText.Height = Me.ClientSize.Height - (DataText.Top + DataText.Left)
        End If
    End Sub

#End Region

    Private Sub DataText_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataText.DragEnter

        'ドラッグされているデータがファイルかどうか調べる
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub DataText_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataText.DragDrop
        'ドラッグ＆ドロップされたファイルのパスをテキストボックスにセット
        Dim file() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        ' Only the first of several dropped files is used, and the read runs with the password
        ' already in the box.
        Me.PathText.Text = file(0)
        Me.PasswordTextBox.Focus()
        ReadData()
    End Sub

    Private Sub PathText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PathText.KeyPress
        ' Together with the password box handler, typing a path, Enter, a password and Enter reads
        ' the file.
        If e.KeyChar = vbCr Then
            Me.PasswordTextBox.Focus()
        End If
    End Sub

    Private Sub PasswordTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PasswordTextBox.KeyPress
        If e.KeyChar = vbCr Then
            Me.ReadData()
        End If
    End Sub
End Class
