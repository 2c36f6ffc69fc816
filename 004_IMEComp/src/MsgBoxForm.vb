''' <summary>
''' A modal message box with one to three buttons, built on one shared form that is reused across
''' calls. The public ShowBox overloads pass a button count to the private ShowBox, which fills the
''' texts, sizes the window around the widest of message, countdown and button row, and blocks in
''' ShowDialog. Button clicks, F1 to F3 and the countdown timer write the result into the shared
''' _buttonFlag, which ShowBox reads once the dialog has closed. Mouse, key and selected window
''' messages raise the shared UserEvent. CloseBox closes the current form from any thread, and all
''' calls share the same form, flag and countdown.
''' </summary>
Public NotInheritable Class MsgBoxForm
    ''' <summary>どのボタンが押されたか判定する列挙子を宣言します。</summary>
    Public Enum ButtonType
        ''' <summary>
        ''' Values the click handlers store in _buttonFlag and ShowBox returns; a timeout stores -1
        ''' instead.
        ''' </summary>
        button1 = 1
        button2 = 2
        button3 = 3
        Button12 = 12
    End Enum
    ''' <summary>ShowBoxの戻り値(押されたボタン)</summary>
    Public Enum ButtonNo
        No1 = 1
        No2 = 2
    End Enum
    ''' <summary>ShowBoxのpicType</summary>
    Public Enum Icons
        ''' <summary>
        ''' Matches the picType value 1 tested in ShowBox.
        ''' </summary>
        Information = 1
    End Enum

    ''' <summary>
    ''' This one instance is reused for every call and is only replaced by ShowBox once disposed. Text,
    ''' sizes and visibility left over from the previous call stay on it until ShowBox sets them
    ''' again.
    ''' </summary>
    Private Shared _form As New MsgBoxForm()

    ''' <summary>
    ''' Result of the current box: reset to 0 on Load, set to 1 to 3 by the buttons and -1 by the
    ''' timer, then read by ShowBox after ShowDialog returns.
    ''' </summary>
    Private Shared _buttonFlag As Integer = 0

    Private Shared _timerFlag As Boolean = False
    ''' <summary>
    ''' Seconds left on the countdown; ShowBox sets it and Timer1_Tick counts it down.
    ''' </summary>
    Private Shared _timerSecond As Integer = 0
    Private Shared _timerElapsed As Integer = 0
    ''' <summary>
    ''' Formオブジェクトを取得する
    ''' </summary>
    Public Shared ReadOnly Property Form() As MsgBoxForm
        Get
            Return _form
        End Get
    End Property
    ''' <summary>ユーザー操作を検出する</summary>
    Public Shared Event UserEvent()

    ''' <summary>
    ''' The event is Shared, so subscribers hear from whichever form instance is current without
    ''' rebinding when ShowBox replaces a disposed one.
    ''' </summary>
    Private Sub OnUserEvent()
        RaiseEvent UserEvent()
    End Sub
    ''' <summary>
    ''' ボタンの状態を取得します。
    ''' </summary>
    ReadOnly Property Button() As Integer
        Get
            ' Reads the shared flag, so every instance reports the same value.
            Return _buttonFlag
        End Get
    End Property
    ''' <summary>
    ''' タイトルを設定する
    ''' </summary>
    Property Title() As String
        Get
            Return MyClass.Text
        End Get
        Set(ByVal value As String)
            MyClass.Text = value
        End Set
    End Property
    ''' <summary>
    ''' メッセージを設定する
    ''' </summary>
    Property Message() As String
        Get
            Return MessageLabel.Text
        End Get
        Set(ByVal value As String)
            MessageLabel.Text = value
        End Set
    End Property

    ''' <summary>
    ''' フォームを閉じます
    ''' </summary>
    Public Shared Sub CloseBox()
        ' When called from another thread, Invoke runs CloseBox again on the form's thread, and
        ' that second pass takes the Close branch. Closing this way does not set _buttonFlag.
        If Form IsNot Nothing AndAlso _
            Not Form.IsDisposed Then
            If _form.InvokeRequired Then
                _form.Invoke(New MethodInvoker(AddressOf CloseBox))
            Else
                _form.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' MsgBoxForm　ボタン１つ
    ''' </summary>
    ''' <param name="owner">MDI親フォーム</param>
    ''' <param name="title">タイトル</param>
    ''' <param name="message">メッセージ</param>
    ''' <param name="button1">ボタン名</param>
    ''' <param name="picType">表示するアイコン(1:information, 2:warning)</param>
    ''' <param name="sec">自動で閉じるまでの秒数</param>
    ''' <returns>押されたボタンのインデックスを返す場合が１．２．３</returns>
    Public Shared Function ShowBox(ByVal owner As System.Windows.Forms.Form, ByVal title As String, ByVal message As String, ByVal button1 As String, Optional ByVal picType As Integer = 0, Optional ByVal sec As Integer = 0) As Integer
        ' Button2 and Button3 are Nothing here, but the buttonLength guards of the button texts keep
        ' them from being read.
        Return ShowBox(1, owner, title, message, button1, Nothing, Nothing, picType, sec)
    End Function
    ''' <summary>
    ''' MsgBoxForm ボタン２つ
    ''' </summary>
    ''' <param name="owner">MDI親フォーム</param>
    ''' <param name="Title">タイトル</param>
    ''' <param name="Message">メッセージ</param>
    ''' <param name="Button1">ボタン名</param>
    ''' <param name="Button2">ボタン名</param>
    ''' <param name="picType">表示するアイコン(1:information, 2:warning)</param>
    ''' <param name="sec">自動で閉じるまでの秒数</param>
    ''' <returns>押されたボタンのインデックスを返す場合が１．２．３</returns>
    Public Shared Function ShowBox(ByVal owner As System.Windows.Forms.Form, ByVal Title As String, ByVal Message As String, ByVal Button1 As String, ByVal Button2 As String, Optional ByVal picType As Integer = 0, Optional ByVal sec As Integer = 0) As Integer
        ' The count of 2 keeps Button3 hidden, but it keeps whatever text an earlier box gave it.
        Return ShowBox(2, owner, Title, Message, Button1, Button2, Nothing, picType, sec)
    End Function
    ''' <summary>
    ''' MsgBoxForm　ボタン３つ
    ''' </summary>
    ''' <param name="owner">MDI親フォーム</param>
    ''' <param name="Title">タイトル</param>
    ''' <param name="Message">メッセージ</param>
    ''' <param name="Button1">ボタン名</param>
    ''' <param name="Button2">ボタン名</param>
    ''' <param name="Button3">ボタン名</param>
    ''' <param name="picType">表示するアイコン(1:information, 2:warning)</param>
    ''' <param name="sec">自動で閉じるまでの秒数</param>
    ''' <returns>押されたボタンのインデックスを返す場合が１．２．３</returns>
    Public Shared Function ShowBox(ByVal owner As System.Windows.Forms.Form, ByVal Title As String, ByVal Message As String, ByVal Button1 As String, ByVal Button2 As String, ByVal Button3 As String, Optional ByVal picType As Integer = 0, Optional ByVal sec As Integer = 0) As Integer
        Return ShowBox(3, owner, Title, Message, Button1, Button2, Button3, picType, sec)
    End Function

    ''' <summary>
    ''' MsgBoxForm
    ''' </summary>
    ''' <param name="buttonLength">表示するボタン数</param>
    ''' <param name="owner">MDI親フォーム</param>
    ''' <param name="Title">タイトル</param>
    ''' <param name="Message">メッセージ</param>
    ''' <param name="Button1">ボタン名</param>
    ''' <param name="Button2">ボタン名</param>
    ''' <param name="Button3">ボタン名</param>
    ''' <param name="picType">表示するアイコン(1:information, 2:warning)</param>
    ''' <param name="sec">自動で閉じるまでの秒数</param>
    ''' <returns>押されたボタンのインデックスを返す場合が１．２．３</returns>
    Private Shared Function ShowBox(ByVal buttonLength As Integer, ByVal owner As System.Windows.Forms.Form, ByVal Title As String, ByVal Message As String, ByVal Button1 As String, ByVal Button2 As String, ByVal Button3 As String, Optional ByVal picType As Integer = 0, Optional ByVal sec As Integer = 0) As Integer

        Dim ret As Integer = 0

        If _form Is Nothing OrElse _
                _form.IsDisposed Then
            _form = New MsgBoxForm()
        End If

        ' Heights measured while AutoSize is on, used later to double each button's height.
        Dim h1 As Integer
        Dim h2 As Integer
        Dim h3 As Integer

        ' Width of the visible button row, gaps included.
        Dim w As Integer
        Dim w1 As Integer
        Dim w2 As Integer
        Dim w3 As Integer

        Dim f As MsgBoxForm = _form

        f.Title = Title
        f.Message = Message
        ' Label1 holds the countdown and sits directly under the message, so its height pushes the
        ' buttons down where their Top is set.
        f.Label1.Top = f.MessageLabel.Top + f.MessageLabel.Height

        ' Timer1 ticks once a second. The countdown text has line breaks around it, and that
        ' height is what the buttons are placed below. A sec of zero or less stops a timer left
        ' running and clears the countdown.
        If sec > 0 Then
            f.Timer1.Interval = 1000
            f.Timer1.Enabled = True
            _timerSecond = sec
            f.Label1.Text = vbCrLf & "あと" & sec & "秒" & vbCrLf & " "
        Else
            f.Timer1.Enabled = False
            f.Label1.Text = ""
        End If

        ' AutoSize is switched off after the buttons are sized, so it must be switched back on for each call. Otherwise
        ' widths from the previous message would be kept.
        f.Button1.AutoSize = True
        f.Button2.AutoSize = True
        f.Button3.AutoSize = True

        ' Only the buttons within the count get new text. For example, "OK" becomes " OK(F1) ",
        ' which names the key that Form_KeyDown maps to it.
        If buttonLength >= 1 Then f.Button1.Text = " " & Button1 & "(F1) "
        If buttonLength >= 2 Then f.Button2.Text = " " & Button2 & "(F2) "
        If buttonLength >= 3 Then f.Button3.Text = " " & Button3 & "(F3) "
        ' A button hidden by an earlier box is not resized by AutoSize under Mono, so each one
        ' takes the size of its new text here, before the row and the heights are measured.
        f.Button1.Size = f.Button1.PreferredSize
        f.Button2.Size = f.Button2.PreferredSize
        f.Button3.Size = f.Button3.PreferredSize

        ' Makes Button1 the active control, so the box opens with it focused.
        f.Button1.Select()
        f.Button1.Focus()

        ' Values 1 and 2 show the picture box, with no image for 1 and the system warning icon for
        ' 2. Both move the message and countdown 24 px past its width, so a 32 px box gives Left
        ' 56. Any other value hides the picture and uses a left margin of 12.
        If picType = 1 Then
            f.PictureBox1.Image = Nothing
            f.PictureBox1.Visible = True
            f.MessageLabel.Left = f.PictureBox1.Width + 24
            f.Label1.Left = f.PictureBox1.Width + 24
        ElseIf picType = 2 Then
            f.PictureBox1.Image = Drawing.SystemIcons.Warning.ToBitmap()
            f.PictureBox1.Visible = True
            f.MessageLabel.Left = f.PictureBox1.Width + 24
            f.Label1.Left = f.PictureBox1.Width + 24
        Else
            f.PictureBox1.Visible = False
            f.MessageLabel.Left = 12
            f.Label1.Left = 12
        End If

        ' Button widths plus 6 px between them. For 80, 70 and 90 this gives 80+6+70+6+90 = 252.
        w = f.Button1.Width
        If buttonLength >= 2 Then
            w += 6 + f.Button2.Width
        End If
        If buttonLength >= 3 Then
            w += 6 + f.Button3.Width
        End If
        ' (Width - ClientSize.Width) adds the window frame, so the client area gets the computed
        ' size. Text wider than the buttons gets its Left plus 2 px; otherwise the row gets the
        ' left margin on both sides. Example: a 200 px message at Left 12 with w 252 gives a
        ' client width of 252+24 = 276. Label1 is compared only when a countdown is shown.
        If sec > 0 Then
            If f.Label1.Width > f.MessageLabel.Width Then
                If f.Label1.Width > w Then
                    f.Width = f.Label1.Width + f.Label1.Left + 2 + (f.Width - f.ClientSize.Width)
                Else
                    f.Width = (w + f.Label1.Left * 2) + (f.Width - f.ClientSize.Width)
                End If
            Else
                If f.MessageLabel.Width > w Then
                    f.Width = f.MessageLabel.Width + f.MessageLabel.Left + 2 + (f.Width - f.ClientSize.Width)
                Else
                    f.Width = (w + f.MessageLabel.Left * 2) + (f.Width - f.ClientSize.Width)
                End If
            End If
        Else
            If f.MessageLabel.Width > w Then
                f.Width = f.MessageLabel.Width + f.MessageLabel.Left + 2 + (f.Width - f.ClientSize.Width)
            Else
                f.Width = (w + f.MessageLabel.Left * 2) + (f.Width - f.ClientSize.Width)
            End If
        End If


        ' Buttons are right-aligned: the last visible one ends MessageLabel.Left from the right
        ' edge, and each earlier one sits 6 px before the next. With client 276, margin 12 and
        ' widths 80, 70, 90, Button3 gets 174, Button2 98 and Button1 12. The row therefore starts
        ' at the same margin it was sized with. The Top puts the row under the message and
        ' countdown.
        If buttonLength = 1 Then
            f.Button1.Visible = True
            f.Button1.Top = f.MessageLabel.Top + f.MessageLabel.Height + f.Label1.Height
            f.Button1.Left = f.ClientSize.Width - (f.Button1.Width + f.MessageLabel.Left)
            f.Button2.Visible = False
            f.Button3.Visible = False
        ElseIf buttonLength = 2 Then
            f.Button1.Visible = True
            f.Button1.Top = f.MessageLabel.Top + f.MessageLabel.Height + f.Label1.Height
            f.Button1.Left = f.ClientSize.Width - (f.Button2.Width + f.MessageLabel.Left) - (f.Button1.Width + 6)
            f.Button2.Visible = True
            f.Button2.Top = f.Button1.Top
            f.Button2.Left = f.ClientSize.Width - (f.Button2.Width + f.MessageLabel.Left)
            f.Button3.Visible = False
        ElseIf buttonLength = 3 Then
            f.Button1.Visible = True
            f.Button1.Top = f.MessageLabel.Top + f.MessageLabel.Height + f.Label1.Height
            f.Button1.Left = f.ClientSize.Width - (f.Button3.Width + f.MessageLabel.Left) - (f.Button2.Width + 6) - (f.Button1.Width + 6)
            f.Button2.Visible = True
            f.Button2.Top = f.Button1.Top
            f.Button2.Left = f.ClientSize.Width - (f.Button3.Width + f.MessageLabel.Left) - (f.Button2.Width + 6)
            f.Button3.Visible = True
            f.Button3.Top = f.Button1.Top
            f.Button3.Left = f.ClientSize.Width - (f.Button3.Width + f.MessageLabel.Left)
        End If

        ' The autosized sizes are read before AutoSize is switched off. Each button then keeps its
        ' width and gets twice its height, which is why AutoSize must be restored at the start of
        ' the next call.
        w1 = f.Button1.Width
        w2 = f.Button2.Width
        w3 = f.Button3.Width
        h1 = f.Button1.Height
        h2 = f.Button2.Height
        h3 = f.Button3.Height
        f.Button1.AutoSize = False
        f.Button2.AutoSize = False
        f.Button3.AutoSize = False
        f.Button1.Size = New Drawing.Size(w1, h1 * 2)
        f.Button2.Size = New Drawing.Size(w2, h2 * 2)
        f.Button3.Size = New Drawing.Size(w3, h3 * 2)
        ' The bottom margin equals MessageLabel.Top, and the frame height is added as for the
        ' width. Example: Top 100, doubled height 46 and margin 12 give a client height of 158.
        f.Height = f.Button1.Top + f.Button1.Height + f.MessageLabel.Top + (f.Height - f.ClientSize.Height)

        ' ShowDialog blocks until a handler calls Close. The timer is stopped afterwards so a
        ' countdown cannot tick into the next call.
        f.ShowDialog(owner)
        f.Timer1.Enabled = False
        ret = f.Button

        ' Only the local reference is dropped; _form still holds the form for the next call.
        f = Nothing

        Return ret

    End Function


    ''' <summary>
    ''' The constructor is private, so instances come only from the shared field and from ShowBox.
    ''' </summary>
    Private Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub


    Private Sub MsgBoxForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Escape and CloseBox close the form without a button, and they leave this reset value in
        ' place.
        _buttonFlag = 0
    End Sub

    Private Sub MsgBoxForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim ret As String

        Select Case e.CloseReason
            Case CloseReason.ApplicationExitCall
                ret = "終了[Application.Exit]"
            Case CloseReason.FormOwnerClosing
                ret = "終了[所有側のフォームが閉じられようとしている]"
            Case CloseReason.MdiFormClosing
                ret = "終了[MDIの親フォームが閉じられようとしている]"
            Case CloseReason.TaskManagerClosing
                ret = "終了[タスクマネージャ]"
            Case CloseReason.UserClosing
                ret = "終了[ユーザーインターフェイス]"
            Case CloseReason.WindowsShutDown
                ret = "終了[OSシャットダウン]"
            Case CloseReason.None
                ret = "終了[未知の理由]"
            Case Else
                ret = "終了[それ以外]"

        End Select

    End Sub

    Private Sub MsgBoxForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closing ends ShowDialog in ShowBox, which then returns this value.
        _buttonFlag = ButtonType.button1
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        _buttonFlag = ButtonType.button2
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        _buttonFlag = ButtonType.button3
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any key counts as user activity. F1 to F3 go through the same handlers as the buttons, so
    ''' they give the same result. Escape closes without setting one.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        OnUserEvent()
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            Button1_Click(sender, e)
        ElseIf e.KeyCode = Windows.Forms.Keys.F2 Then
            Button2_Click(sender, e)
        ElseIf e.KeyCode = Windows.Forms.Keys.F3 Then
            Button3_Click(sender, e)
        ElseIf e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub



    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove

        OnUserEvent()
    End Sub

    ''' <summary>
    ''' ProcessDialogKey receives dialog keys such as Tab, arrows and Enter before the focused
    ''' button handles them, so these also count as activity. The base call keeps their normal
    ''' handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        OnUserEvent()
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' The listed messages only raise UserEvent. Every message, listed or not, is still passed to
    ''' the base WndProc, so the form behaves as usual.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_MOVE As Integer = &HF010

        Select Case m.Msg
            Case &H200 To &H20D
                OnUserEvent()

            Case 3, 32, 132, 528, 256 To 265, 289

                OnUserEvent()

            ' Same value as the WM_SYSCOMMAND constant above.
            Case &H112

                OnUserEvent()

        End Select

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' With sec 3, ShowBox shows 3 and ticks at 1, 2 and 3 seconds show 2, 1 and 0. The fourth tick
    ''' finds 0, stops the timer, stores -1 and closes, so the box stays open about one second after
    ''' showing 0.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If _timerSecond > 0 Then
            _timerSecond -= 1
            Label1.Text = vbCrLf & "あと" & _timerSecond & "秒" & vbCrLf
        ElseIf _timerSecond = 0 Then
            Label1.Text = vbCrLf & "あと" & _timerSecond & "秒" & vbCrLf
            Me.Timer1.Enabled = False
            _buttonFlag = -1
            Me.Close()
        End If
    End Sub

End Class
