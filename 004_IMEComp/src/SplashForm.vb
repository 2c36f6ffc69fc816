''' <summary>
''' スプラッシュ画面
''' </summary>
Public Class SplashForm

    ''' <summary>
    ''' Matches the signature of ShowMessage, so ShowMessage can pass itself and its message to
    ''' Invoke when it is called from a thread that does not own the label.
    ''' </summary>
    Private Delegate Sub ShowMessageCallBack(ByVal strMessage As String)

    ''' <summary>
    ''' Holds the one splash instance. Nothing means no splash is showing: ShowSplash creates a form
    ''' only in that state, CloseSplash resets it, and IsAlive reports it.
    ''' </summary>
    Private Shared _form As SplashForm = Nothing '初期スプラッシュ画面フォーム
    ''' <summary>
    ''' Kept so that CloseSplash can detach the Activated handler that ShowSplash attached to this
    ''' owner.
    ''' </summary>
    Private Shared _owner As Form = Nothing '初期スプラッシュ画面の親フォーム
    ''' <summary>
    ''' Stays False while the splash is up, so FormClosing cancels user close attempts. CloseSplash
    ''' sets it True just before Close so its own close gets through.
    ''' </summary>
    Private Shared _finishFlag As Boolean = False '閉じていいフラグ

    ''' <summary>
    ''' Raised for key presses, mouse moves and the window messages listed in WndProc. While the
    ''' confirmation dialog is open, it is also raised for MsgBoxForm's UserEvent.
    ''' </summary>
    Public Shared Event UserEvent()

    Private Sub OnUserEvent()
        RaiseEvent UserEvent()
    End Sub

    '二重起動防止用(IsAliveが、受け渡しの指標となる)
    Public Shared ReadOnly Property Form() As SplashForm
        Get
            Return _form
        End Get
    End Property

    Public Shared ReadOnly Property IsAlive() As Boolean
        Get
            If _form IsNot Nothing Then Return True Else Return False
        End Get
    End Property

    ''' <summary>
    ''' Detaches the splash from its owner. If called off the owner's thread, it calls itself again
    ''' through Invoke on that thread. It returns at once when there is no owner.
    ''' </summary>
    Private Shared Sub RemoveOwner()
        If _form.Owner Is Nothing Then Exit Sub
        '所有者がコントロールにアクセスできないスレッドにある場合
        If _form.Owner.InvokeRequired = True Then
            _form.Owner.Invoke( _
                 New MethodInvoker(AddressOf RemoveOwner))
        Else
            '所有解除
            _form.Owner.RemoveOwnedForm(_form)
        End If

    End Sub

    ''' <summary>
    ''' Does nothing while a splash already exists. The owner link and its Activated handler are set
    ''' up before Show, so the splash opens already owned.
    ''' </summary>
    Public Shared Sub ShowSplash(ByVal owner As Form, ByVal imgPath As String)
        If _form Is Nothing Then
            _form = New SplashForm

            If owner Is Nothing = False Then
                _owner = owner
                'イベントをハンドルする
                AddHandler _owner.Activated, AddressOf _owner_Activated
                ' Makes the splash an owned form. The Activated handler above brings the splash to
                ' the front again whenever the owner is activated.
                _owner.AddOwnedForm(_form)
            End If

            AddHandler Application.Idle, AddressOf Application_Idle

            ' The background bitmap is sized from the client area as it is at this moment, before
            ' the next line sets the 640x480 size.
            _form.SetPicture(imgPath)

            _form.Size = New Size(640, 480)

            ' Must come after _form is assigned, because ShowMessage returns immediately while
            ' _form is Nothing.
            ShowMessage("起動中です…")

            _finishFlag = False
            _form._initializedComponentFlag = True

            _form.Show()
        End If
    End Sub


    ''' <summary>
    ''' Closes the splash from any thread; ShowSplash can then show a new one.
    ''' </summary>
    Public Shared Sub CloseSplash()
        If _form Is Nothing Then Exit Sub
        ' Runs the whole teardown on the form's thread by calling itself through Invoke.
        If _form.InvokeRequired = True Then
            _form.Invoke(New MethodInvoker(AddressOf CloseSplash))
        Else
            RemoveOwner()
            If _owner IsNot Nothing Then
                RemoveHandler _owner.Activated, AddressOf _owner_Activated
                _owner = Nothing
            End If
            RemoveHandler Application.Idle, AddressOf Application_Idle
            ' Form.Close raises FormClosing with CloseReason.UserClosing. Without this flag,
            ' SplashForm_FormClosing would cancel the close.
            _finishFlag = True
            _form.Close()
            ' Clearing the field makes IsAlive False and lets a later ShowSplash create a fresh
            ' splash.
            _form = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 背景画像をセット
    ''' </summary>
    Private Sub SetPicture(ByVal filePath As String)
        ' Scales the image to fit the client area while keeping its aspect ratio, then centres it.
        ' Example: a 640x480 client and an 800x400 image give 1.25 > 0.833, so the height becomes
        ' 400*640/800=320, the width stays 640, and top=(480-320)/2=80.
        With Me._form

            Dim bmp As New Bitmap(.ClientSize.Width, .ClientSize.Height)
            Dim g As Graphics = Graphics.FromImage(bmp)

            ' Disposes the previous background before replacing it, so its bitmap is not left
            ' waiting for finalization.
            If .BackgroundImage Is Nothing = False Then
                .BackgroundImage.Dispose()
                .BackgroundImage = Nothing
            End If

            '画像の幅と高さを取得する
            Dim fs As New IO.FileStream( _
                filePath, IO.FileMode.Open, IO.FileAccess.Read)
            ' GDI+ needs the stream to stay open for the image's lifetime. For that reason img is
            ' disposed before fs is closed further down.
            Dim img As Image = Image.FromStream(fs)
            Dim imgWidthOrg As Integer = img.Width '元の幅
            Dim imgHeightOrg As Integer = img.Height '元の高さ

            Dim imgHeight As Integer = bmp.Height
            Dim imgWidth As Integer = bmp.Width

            If imgWidthOrg <> imgWidth OrElse imgHeightOrg <> imgHeight Then
                If imgWidthOrg / imgWidth > imgHeightOrg / imgHeight Then
                    imgHeight = CType(imgHeightOrg * imgWidth / imgWidthOrg, Integer)
                Else
                    imgWidth = CType(imgWidthOrg * imgHeight / imgHeightOrg, Integer)
                End If
            End If

            ' CType rounds the Double to the nearest integer (ties go to even). An odd leftover
            ' therefore shifts the image by at most one pixel.
            Dim left As Integer = CType((bmp.Width - imgWidth) / 2, Integer)
            Dim top As Integer = CType((bmp.Height - imgHeight) / 2, Integer)

            g.DrawImage(img, left, top, imgWidth, imgHeight)

            img.Dispose()
            fs.Close()

            g.Dispose()

            .BackgroundImage = bmp
        End With


    End Sub

    ''' <summary>
    ''' Skips a missing or disposed splash and marshals to the form's thread. It is called from the
    ''' owner's Activated event, so the splash stays in front when the owner is clicked.
    ''' </summary>
    Public Shared Sub ActiveSplash()
        If _form Is Nothing Then Exit Sub
        If _form.IsDisposed = True Then Exit Sub

        If _form.InvokeRequired = True Then
            _form.Invoke( _
                  New MethodInvoker(AddressOf ActiveSplash))
        Else
            _form.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Off the UI thread, the first call only forwards the message through Invoke and returns. The
    ''' text and position are then set in the second call, on the label's thread.
    ''' </summary>
    Public Shared Sub ShowMessage(ByVal strMessage As String)
        If _form Is Nothing Then Exit Sub

        If _form.MessageLabel.InvokeRequired Then
            _form.MessageLabel.Invoke( _
                New ShowMessageCallBack(AddressOf SplashForm.ShowMessage), New Object() {strMessage})
            Exit Sub
        Else
            _form.MessageLabel.Text = strMessage
        End If

        With _form
            Select Case ._form.WindowState
                Case FormWindowState.Normal
                    ' Centres the label horizontally with its bottom edge at 5/6 of the form
                    ' height. Example: a 640x480 form and a 200x20 label give (220, 380). When
                    ' maximized, the screen bounds are used instead, and a minimized form keeps
                    ' the old position.
                    .MessageLabel.Location = New Point(CType((.Width / 2 - .MessageLabel.Width / 2), Integer), CType((.Height * 5 / 6 - .MessageLabel.Height), Integer))
                Case FormWindowState.Minimized
                Case FormWindowState.Maximized
                    .MessageLabel.Location = New Point(CType((Screen.GetBounds(._form).Width / 2 - .MessageLabel.Width / 2), Integer), CType((Screen.GetBounds(._form).Height * 5 / 6 - .MessageLabel.Height), Integer))
            End Select
        End With

    End Sub

    Private Shared Sub Application_Idle(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    '所有している子フォームが閉じに入ると制御が渡される
    Private Shared Sub _owner_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        ActiveSplash()
    End Sub

    ''' <summary>
    ''' Only a UserClosing close can be cancelled, and only while _finishFlag is False. Other
    ''' reasons, such as Application.Exit or Windows shutdown, always close the form.
    ''' </summary>
    Private Sub SplashForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            Case CloseReason.ApplicationExitCall
                Dim msg As String = "終了[" & "Application.Exit]"
            Case CloseReason.FormOwnerClosing
                Dim msg As String = "終了[" & "所有側のフォームが閉じられようとしている]"
            Case CloseReason.MdiFormClosing
                Dim msg As String = "終了[" & "MDIの親フォームが閉じられようとしている]"
            Case CloseReason.TaskManagerClosing
                Dim msg As String = "終了[" & "タスクマネージャ]"
            Case CloseReason.UserClosing
                Dim msg As String = "終了[" & "ユーザーインターフェイス]"
                If _finishFlag = False Then
                    e.Cancel = True
                End If
            Case CloseReason.WindowsShutDown
                Dim msg As String = "終了[" & "OSシャットダウン]"
            Case CloseReason.None
                Dim msg As String = "終了[" & "未知の理由]"

            Case Else
                Dim msg As String = "終了[" & "それ以外]"
        End Select
    End Sub

    ''' <summary>
    ''' Every key raises UserEvent and shows the wait message. Escape also opens the exit/close
    ''' confirmation dialog.
    ''' </summary>
    Private Sub SplashForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        OnUserEvent()
        ShowMessage("もう少しお待ちください…")
        If e.KeyCode = Keys.Escape Then
            ShowMsgBox()
            Return
        End If
    End Sub

    Private Sub SplashForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        OnUserEvent()
    End Sub


    Private Sub SplashForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ShowMessage("もう少しお待ちください…")
    End Sub

    Private Sub MessageLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MessageLabel.Click
        ShowMessage("もう少しお待ちください…")
    End Sub

    Private Sub MessageLabel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MessageLabel.DoubleClick
        ShowMsgBox()
    End Sub

    ''' <summary>
    ''' Forwards MsgBoxForm.UserEvent while the dialog is open, so activity inside it still counts
    ''' as user activity. Every branch removes the handler again, so repeated dialogs do not stack
    ''' handlers.
    ''' </summary>
    Private Sub ShowMsgBox()
        AddHandler MsgBoxForm.UserEvent, AddressOf OnUserEvent

        '本当に閉じるの？
        Select Case MsgBoxForm.ShowBox(Me, _
                        "POS", _
                        "POSソフトを終了しますか？" & vbCrLf & "起動画面を消去しますか？", _
                        "ソフトの終了", "起動画面の消去", "取り消し", 0, 0)
            Case MsgBoxForm.ButtonType.button1
                RemoveHandler MsgBoxForm.UserEvent, AddressOf OnUserEvent

                ' Closes with ApplicationExitCall, which FormClosing does not cancel.
                Application.Exit()
                Return
            Case MsgBoxForm.ButtonType.button2
                RemoveHandler MsgBoxForm.UserEvent, AddressOf OnUserEvent

                ' Closes only the splash. The application keeps running.
                CloseSplash()
            Case Else
                RemoveHandler MsgBoxForm.UserEvent, AddressOf OnUserEvent
                Return
        End Select
    End Sub

    ''' <summary>
    ''' Raises UserEvent for the mouse message range and the other listed message numbers. Every
    ''' message still reaches MyBase.WndProc afterwards, so normal handling is unchanged.
    ''' </summary>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case &H200 To &H20D                                 'Mouse関連
                OnUserEvent()
            Case &H3, &H20, &H84, &H210, &H100 To &H109, &H121
                OnUserEvent()
            Case &H112
                OnUserEvent()
        End Select

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Set True by ShowSplash just before Show. It is read only by OnResize.
    ''' </summary>
    Private _initializedComponentFlag As Boolean = False
    ''' <summary>
    ''' True between ResizeBegin and ResizeEnd, that is, while the user is dragging a border.
    ''' </summary>
    Private _resizingFlag As Boolean = False

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        If Me.WindowState = FormWindowState.Maximized Then Return

        If _initializedComponentFlag = False Then Return

        If Me.WindowState = FormWindowState.Normal Then
            If _resizingFlag = True Then Return
        End If

        Return

    End Sub

    Private Sub Form_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        _resizingFlag = True
    End Sub

    Private Sub Form_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        _resizingFlag = False

    End Sub

    ''' <summary>
    ''' A minimize is reverted to Normal right away, so the splash cannot stay minimized.
    ''' </summary>
    Private Sub SplashForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub
End Class
