''' <summary>
''' MessageBoxと振る舞いを同じにするメッセージボックス
''' </summary>
''' <remarks>
''' 基本的な仕様や使い方はMessageBoxとほとんど同じですが、
''' おかしな表示にならないよう、ボタンは最大3つになっています。
''' </remarks>
Public NotInheritable Class MsgBoxTimerForm

#Region "Form全体のデータ"

    ''' <summary>
    ''' The single shared dialog, created when the class is first used; since the constructor is
    ''' private, only this class makes instances, and ShowBox builds a new one when this one is
    ''' missing or disposed.
    ''' </summary>
    Private Shared _form As MsgBoxTimerForm = New MsgBoxTimerForm()
    ''' <summary>
    ''' Result code read by ShowBox once the dialog closes: 1 to 3 for the clicked button or its F
    ''' key, -1 when the countdown expires, and 0 when the form closes any other way.
    ''' </summary>
    Private Shared _buttonFlag As Integer = 0
    Private Shared _timerFlag As Boolean = False
    ''' <summary>
    ''' Seconds still left on the countdown. ShowBox sets it and Timer1_Tick lowers it by one on
    ''' each tick; it is shared, so it belongs to whichever dialog is showing.
    ''' </summary>
    Private Shared _timerSecond As Integer = 0
    Private Shared _timerElapsed As Integer = 0

    ''' <summary>
    ''' The values match the integers that the public ShowBox overloads return for each button.
    ''' </summary>
    Public Enum ButtonType
        button1 = 1
        button2 = 2
        button3 = 3
    End Enum

    ''' <summary>
    ''' 外部から参照用フラグ
    ''' </summary>
    Public Shared ReadOnly Property Form() As MsgBoxTimerForm
        Get
            ' Gives callers the current shared instance, for example to subscribe to its events or
            ' to check it before CloseBox.
            Return _form
        End Get
    End Property

#End Region

#Region "各フォームの初期設定"

    ''' <summary>
    ''' フォームの初期設定
    ''' </summary>
    Private Sub New()
        ' The constructor is private, so callers go through the shared ShowBox and CloseBox
        ' methods instead of creating dialogs.
        MyBase.New()
        'フォームの設定
        Me.InitializeComponent()
    End Sub

#End Region

#Region "フォーム"

    ''' <summary>
    ''' ユーザーイベント発生時に発生するイベントを定義する
    ''' </summary>
    Public Shared Event UserEvent()

    ''' <summary>
    ''' ユーザー操作が行われたときに、イベントを発生させる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnUserEvent()
        ' UserEventを呼んでいるクラスにイベントを発行する
        RaiseEvent UserEvent()
    End Sub

    ''' <summary>
    ''' MsgBoxの状態を返します。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Button() As Integer
        Get
            ' An instance property that returns the shared flag, so every instance reports the
            ' result of the last dialog closed.
            Return _buttonFlag
        End Get
    End Property

    ''' <summary>
    ''' MsgBoxのタイトルを設定します。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Title() As String
        Get
            ' The title is the form caption itself, so no separate field has to stay in step with
            ' it.
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    ''' <summary>
    ''' MsgBoxのメッセージを設定します。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Message() As String
        Get
            ' ShowBox reads MessageLabel's Width and Height after setting this text, so the text
            ' drives the form's width and the button row's position.
            Return Me.MessageLabel.Text
        End Get
        Set(ByVal value As String)
            Me.MessageLabel.Text = value
        End Set
    End Property

#End Region

#Region "メソッド等"

    ''' <summary>
    ''' メッセージボックスを閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub CloseBox()
        ' Does nothing once the shared form is disposed. From another thread it calls back into
        ' itself through Invoke, and on the UI thread InvokeRequired is false, so the Close branch
        ' runs.
        If Form IsNot Nothing AndAlso Form.IsDisposed = False Then
            If _form.InvokeRequired Then
                _form.Invoke(New MethodInvoker(AddressOf CloseBox))
            Else
                ' Sets no button flag, so the ShowBox call waiting in ShowDialog returns and reads
                ' whatever value _buttonFlag holds at that moment.
                _form.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' 「button1」ボタンのみのメッセージボックスを表示します。
    ''' </summary>
    ''' <param name="owner">MessageBoxを表示するウインドウです。</param>
    ''' <param name="title">MessageBoxに表示するタイトル文字列です。</param>
    ''' <param name="message">MessageBoxに表示するメッセージ文字列です。</param>
    ''' <param name="button1">MessageBoxに表示する「ボタン1」のテキストです。</param>
    ''' <returns>
    ''' MessageBoxを閉じたボタンです。
    ''' 1なら「button1」のボタンがクリックされています。
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function ShowBox( _
        ByVal owner As System.Windows.Forms.Form, _
        ByVal title As String, _
        ByVal message As String, _
        ByVal button1 As String, _
        Optional ByVal picType As Integer = 0, Optional ByVal sec As Integer = 0 _
    ) As Integer
        ' Each public overload passes its button count first; the private ShowBox leaves the texts
        ' of unused buttons as they are and hides those buttons.
        Return ShowBox(1, owner, title, message, button1, Nothing, Nothing, picType, sec)
    End Function

    ''' <summary>
    ''' 「button1」「button2」ボタンのメッセージボックスを表示します。
    ''' </summary>
    ''' <param name="owner">MessageBoxを表示するウインドウです。</param>
    ''' <param name="Title">MessageBoxに表示するタイトル文字列です。</param>
    ''' <param name="Message">MessageBoxに表示するメッセージ文字列です。</param>
    ''' <param name="Button1">MessageBoxに表示する「ボタン1」のテキストです。</param>
    ''' <param name="Button2">MessageBoxに表示する「ボタン2」のテキストです。</param>
    ''' <returns>
    ''' MessageBoxを閉じたボタンです。
    ''' 1なら「button1」、2なら「button2」のボタンがクリックされています。
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function ShowBox(ByVal owner As System.Windows.Forms.Form _
            , ByVal Title As String, ByVal Message As String _
            , ByVal Button1 As String, ByVal Button2 As String _
            , Optional ByVal picType As Integer = 0, Optional ByVal sec As Integer = 0) As Integer
        Return ShowBox(2, owner, Title, Message, Button1, Button2, Nothing, picType, sec)
    End Function

    ''' <summary>
    ''' 「button1」「button2」「button3」ボタンのメッセージボックスを表示します。
    ''' </summary>
    ''' <param name="owner">MessageBoxを表示するウインドウです。</param>
    ''' <param name="Title">MessageBoxに表示するタイトル文字列です。</param>
    ''' <param name="Message">MessageBoxに表示するメッセージ文字列です。</param>
    ''' <param name="Button1">MessageBoxに表示する「ボタン1」のテキストです。</param>
    ''' <param name="Button2">MessageBoxに表示する「ボタン2」のテキストです。</param>
    ''' <param name="Button3">MessageBoxに表示する「ボタン3」のテキストです。</param>
    ''' <returns>
    ''' MessageBoxを閉じたボタンです。
    ''' 1なら「button1」、2なら「button2」、3なら「button3」のボタンがクリックされています。
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function ShowBox(ByVal owner As System.Windows.Forms.Form _
            , ByVal Title As String, ByVal Message As String _
            , ByVal Button1 As String, ByVal Button2 As String, ByVal Button3 As String _
            , Optional ByVal picType As Integer = 0, Optional ByVal sec As Integer = 0) As Integer
        Return ShowBox(3, owner, Title, Message, Button1, Button2, Button3, picType, sec)
    End Function

    ''' <summary>
    ''' メッセージボックスを表示します。
    ''' </summary>
    ''' <param name="buttonLength">表示するボタンの数です。</param>
    ''' <param name="owner">MessageBoxを表示するウインドウです。</param>
    ''' <param name="Title">MessageBoxに表示するタイトル文字列です。</param>
    ''' <param name="Message">MessageBoxに表示するメッセージ文字列です。</param>
    ''' <param name="Button1">MessageBoxに表示する「ボタン1」のテキストです。</param>
    ''' <param name="Button2">MessageBoxに表示する「ボタン2」のテキストです。</param>
    ''' <param name="Button3">MessageBoxに表示する「ボタン3」のテキストです。</param>
    ''' <returns>
    ''' MessageBoxを閉じたボタンです。
    ''' 1なら「button1」、2なら「button2」、3なら「button3」のボタンがクリックされています。
    ''' </returns>
    ''' <remarks></remarks>
    Private Shared Function ShowBox(ByVal buttonLength As Integer _
            , ByVal owner As System.Windows.Forms.Form _
            , ByVal Title As String, ByVal Message As String _
            , ByVal Button1 As String, ByVal Button2 As String, ByVal Button3 As String _
            , Optional ByVal picType As Integer = 0, Optional ByVal sec As Integer = 0) As Integer

        ' 0 is returned unchanged only if the With block never reaches its last assignment.
        Dim result As Integer = 0

        ' Replaces a disposed instance so that the shared field always points at a usable form
        ' before it is configured.
        If _form Is Nothing OrElse _form.IsDisposed Then
            _form = New MsgBoxTimerForm()
        End If

        With _form

            .Title = Title
            .Message = Message

            ' Places the countdown label directly under the message, whether or not it ends up
            ' with text.
            .Label1.Top = .MessageLabel.Top + .MessageLabel.Height
            ' With a countdown, Timer1 ticks once a second. For sec=3 the label shows 3, then 2, 1
            ' and 0 on successive ticks, and the fourth tick closes the form, about four seconds
            ' after the timer starts.
            If (sec > 0) Then
                .Timer1.Interval = 1000
                .Timer1.Enabled = True
                _timerSecond = sec
                .Label1.Text = vbCrLf & "あと" & sec & "秒" & vbCrLf & " "
            Else
                ' Without a countdown the timer is stopped and the label is emptied, which matters
                ' because the same instance may still hold settings from an earlier countdown
                ' call.
                .Timer1.Enabled = False
                .Label1.Text = ""
            End If


            ' AutoSize is switched on before the texts are set, so each button fits its new text
            ' before its width is read for layout. The buttons may still have fixed sizes from the
            ' previous call.
            .Button1.AutoSize = True
            .Button2.AutoSize = True
            .Button3.AutoSize = True

            If (buttonLength >= 1) Then
                ' For example "OK" becomes " OK(F1) ", which advertises the key that Form_KeyDown
                ' maps to this button.
                .Button1.Text = " " & Button1 & "(F1) "
            End If
            If (buttonLength >= 2) Then
                .Button2.Text = " " & Button2 & "(F2) "
            End If
            If (buttonLength >= 3) Then
                .Button3.Text = " " & Button3 & "(F3) "
            End If

            ' The first button gets the initial focus, so Enter or Space acts on it by default.
            .Button1.Select()
            .Button1.Focus()

            ' picType 1 shows the picture and moves both labels to its right, with a 24-pixel gap
            ' added to the picture's width.
            If (picType = 1) Then
                .PictureBox1.Visible = True
                .MessageLabel.Left = .PictureBox1.Width + 24
                .Label1.Left = .PictureBox1.Width + 24
            ElseIf (picType = 2) Then
            Else
                ' Values other than 1 and 2 hide the picture and use a 12-pixel left margin, which
                ' also serves as the right margin in the button layout.
                .PictureBox1.Visible = False
                .MessageLabel.Left = 12
                .Label1.Left = 12
            End If

            '-------------------------------------------------------------
            'フォームのWidth決定
            '※FormBorderStyleが構成された上での領域にする
            '-------------------------------------------------------------
            Dim minimumWidth As Integer = 0

            ' Sums the widths of the buttons in use with a 6-pixel gap between each pair; for
            ' widths 80 and 90 that is 80+6+90=176.
            minimumWidth = .Button1.Width
            If (buttonLength >= 2) Then minimumWidth = minimumWidth _
                                    + 6 + .Button2.Width
            If (buttonLength >= 3) Then minimumWidth = minimumWidth _
                                    + 6 + .Button3.Width

            ' The wider of the countdown label and the message sets the width. (.Width -
            ' .ClientSize.Width) adds the frame thickness, so the value set for Width leaves the
            ' needed client width inside the borders.
            If sec > 0 AndAlso .Label1.Width > .MessageLabel.Width Then
                If .Label1.Width > minimumWidth Then
                    .Width = .Label1.Width + .Label1.Left + 2 + (.Width - .ClientSize.Width)
                Else
                    .Width = minimumWidth + .Label1.Left * 2 + (.Width - .ClientSize.Width)
                End If
            Else
                ' For example, a 300-pixel message with left 12 gives a client width of 314. A
                ' 100-pixel message beside 176 pixels of buttons gives 176+24=200, an equal
                ' 12-pixel margin on each side of the buttons.
                If .MessageLabel.Width > minimumWidth Then
                    .Width = .MessageLabel.Width + .MessageLabel.Left + 2 + (.Width - .ClientSize.Width)
                Else
                    .Width = minimumWidth + .MessageLabel.Left * 2 + (.Width - .ClientSize.Width)
                End If
            End If

            '-------------------------------------------------------------
            'ボタンの位置・サイズ設定
            '-------------------------------------------------------------
            If (buttonLength = 1) Then
                ' The buttons sit below the message and countdown label and are right-aligned,
                ' with a right margin equal to MessageLabel.Left.
                .Button1.Visible = True
                .Button1.Top = .MessageLabel.Top + .MessageLabel.Height + .Label1.Height
                .Button1.Left = .ClientSize.Width - (.Button1.Width + .MessageLabel.Left)
                .Button2.Visible = False
                .Button3.Visible = False
            ElseIf (buttonLength = 2) Then
                .Button1.Visible = True
                .Button1.Top = .MessageLabel.Top + .MessageLabel.Height + .Label1.Height
                ' With client width 200, left 12 and widths 80 and 90, Button2.Left is 200-102=98
                ' and Button1.Left is 98-86=12, so the buttons sit 6 pixels apart.
                .Button1.Left = .ClientSize.Width - (.Button2.Width + .MessageLabel.Left) - (.Button1.Width + 6)
                .Button2.Visible = True
                .Button2.Top = .Button1.Top
                .Button2.Left = .ClientSize.Width - (.Button2.Width + .MessageLabel.Left)
                .Button3.Visible = False
            ElseIf (buttonLength = 3) Then
                .Button1.Visible = True
                .Button1.Top = .MessageLabel.Top + .MessageLabel.Height + .Label1.Height
                ' Subtracts from right to left: the third button with the margin, then each
                ' earlier button with its 6-pixel gap, so the first button lands furthest left.
                .Button1.Left = .ClientSize.Width - (.Button3.Width + .MessageLabel.Left) - (.Button2.Width + 6) - (.Button1.Width + 6)
                .Button2.Visible = True
                .Button2.Top = .Button1.Top
                .Button2.Left = .ClientSize.Width - (.Button3.Width + .MessageLabel.Left) - (.Button2.Width + 6)
                .Button3.Visible = True
                .Button3.Top = .Button1.Top
                .Button3.Left = .ClientSize.Width - (.Button3.Width + .MessageLabel.Left)
            End If

            '-------------------------------------------------------------
            '描画サイズ決定
            '-------------------------------------------------------------
            Dim tW As Integer = .Button1.Width
            Dim tW2 As Integer = .Button2.Width
            Dim tW3 As Integer = .Button3.Width
            Dim tH As Integer = .Button1.Height
            Dim tH2 As Integer = .Button2.Height
            Dim tH3 As Integer = .Button3.Height

            ' The widths and heights were saved while AutoSize was on. AutoSize is then turned off
            ' so that the explicit Size holds, which keeps each width and doubles each height (for
            ' example 23 becomes 46). The next call turns AutoSize back on.
            .Button1.AutoSize = False
            .Button2.AutoSize = False
            .Button3.AutoSize = False
            .Button1.Size = New Size(tW, tH * 2)
            .Button2.Size = New Size(tW2, tH2 * 2)
            .Button3.Size = New Size(tW3, tH3 * 2)

            '-------------------------------------------------------------
            'フォームのHeight決定
            '※ボタンからMessageLabelのもっとも長い位置まで一律にする
            '-------------------------------------------------------------
            Dim bottomLine As Integer = .Button1.Top + .Button1.Height + .MessageLabel.Top
            ' The space below the buttons equals MessageLabel.Top, so the bottom margin matches
            ' the top one. The frame height is then added in the same way as the width.
            .Height = bottomLine + (.Height - .ClientSize.Height)

            ' Blocks until a button, an F key, Escape, the countdown or CloseBox closes the
            ' dialog. The timer is then stopped so that no tick fires against the reused instance
            ' before the result is read.
            .ShowDialog(owner)
            .Timer1.Enabled = False
            result = .Button
        End With

        Return result
    End Function

#End Region

#Region "イベント"
    Private Sub MsgBoxForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        ' Clears the result when Load is raised, so closing by Escape, the title bar or CloseBox
        ' leaves 0 for ShowBox to return.
        _buttonFlag = 0
    End Sub

    Private Sub MsgBoxForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles MyBase.FormClosing
        Dim msg As String = Nothing
        ' Maps each CloseReason to a label; Case Else covers any reason not listed.
        Select Case e.CloseReason
            Case Windows.Forms.CloseReason.ApplicationExitCall
                msg = "終了[Application.Exit]"
            Case Windows.Forms.CloseReason.FormOwnerClosing
                msg = "終了[所有側のフォームが閉じられようとしている]"
            Case Windows.Forms.CloseReason.MdiFormClosing
                msg = "終了[MDIの親フォームが閉じられようとしている]"
            Case Windows.Forms.CloseReason.TaskManagerClosing
                msg = "終了[タスクマネージャ]"
            Case Windows.Forms.CloseReason.UserClosing
                msg = "終了[ユーザーインターフェイス]"
            Case Windows.Forms.CloseReason.WindowsShutDown
                msg = "終了[OSシャットダウン]"
            Case Windows.Forms.CloseReason.None
                msg = "終了[未知の理由]"
            Case Else
                msg = "終了[それ以外]"
        End Select
    End Sub

    Private Sub MsgBoxForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles MyBase.FormClosed
    End Sub

    ''' <summary>
    ''' Buttonクリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Button1.Click
        ' The flag is stored before Close, because ShowBox reads it as soon as ShowDialog returns.
        _buttonFlag = ButtonType.button1
        Me.Close()
    End Sub

    ''' <summary>
    ''' Buttonクリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Button2.Click
        ' Result 2 reaches the caller through the same shared flag.
        _buttonFlag = ButtonType.button2
        Me.Close()
    End Sub

    ''' <summary>
    ''' Buttonクリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Button3.Click
        ' Result 3 reaches the caller through the same shared flag.
        _buttonFlag = ButtonType.button3
        Me.Close()
    End Sub

    Private Sub Form_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown

        ' Any key press is reported as user activity before the key is checked. F1 to F3 run the
        ' matching click handlers, so the key has the same effect as clicking.
        OnUserEvent()

        If e.KeyCode = Keys.F1 Then
            Me.Button1_Click(sender, e)
        ElseIf e.KeyCode = Keys.F2 Then
            Me.Button2_Click(sender, e)
        ElseIf e.KeyCode = Keys.F3 Then
            Me.Button3_Click(sender, e)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape closes without setting a flag, so the result stays 0.
            Me.Close()
        End If
    End Sub

    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles Me.MouseMove
        ' Mouse movement over the form counts as user activity.
        OnUserEvent()
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Keys handled as dialog keys also count as user activity, and base processing still runs
        ' so that focus movement works.
        OnUserEvent()
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' マウスやキーのメッセージの時にイベントコールする。
    ''' </summary>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' マウスに関するイベントをコールする
        '   WM_MOUSEMOVE                  = 0x0200
        '   WM_LBUTTONDOWN                = 0x0201
        '   WM_LBUTTONUP                  = 0x0202
        '   WM_LBUTTONDBLCLK              = 0x0203
        '   WM_RBUTTONDOWN                = 0x0204
        '   WM_RBUTTONUP                  = 0x0205
        '   WM_RBUTTONDBLCLK              = 0x0206
        '   WM_MOUSEWHEEL                 = 0x020A
        ' キーに関するイベントをコールする
        '   WM_KEYDOWN                    = 0x0100
        '   WM_KEYUP                      = 0x0101
        '   WM_CHAR                       = 0x0102
        '   WM_DEADCHAR                   = 0x0103
        '   WM_SYSKEYDOWN                 = 0x0104
        '   WM_SYSKEYUP                   = 0x0105
        '   WM_SYSCHAR                    = 0x0106
        '   WM_SYSDEADCHAR                = 0x0107
        '   WM_UNICHAR                    = 0x0109

        If (m.Msg >= 512 AndAlso m.Msg <= 525) _
        OrElse m.Msg = 3 _
        OrElse m.Msg = 32 _
        OrElse m.Msg = 132 _
        OrElse m.Msg = 528 _
        OrElse (m.Msg >= 256 AndAlso m.Msg <= 265) _
        OrElse m.Msg = 289 Then

            ' 512 to 525 contains the mouse messages listed above (0x0200 to 0x020A), and 256 to
            ' 265 contains the key messages (0x0100 to 0x0109). A few other single message numbers
            ' are counted as well.
            Me.OnUserEvent()

        ElseIf m.Msg = 274 Then
            ' One more single message number raises the same event through its own branch.
            Me.OnUserEvent()
        End If

        ' Every message is still passed on to the base class, so raising UserEvent never stops
        ' normal window handling.
        MyBase.WndProc(m)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Counts down one second per tick and redraws the label with the new number; the label is
        ' written without the trailing space that ShowBox adds.
        If (_timerSecond > 0) Then

            _timerSecond -= 1
            Label1.Text = vbCrLf & "あと" & _timerSecond & "秒" & vbCrLf

        ElseIf (_timerSecond = 0) Then
            ' Once the count is already 0, the next tick shows 0, stops the timer and closes the
            ' dialog.
            Label1.Text = vbCrLf & "あと" & _timerSecond & "秒" & vbCrLf
            Timer1.Enabled = False
            ' -1 lets callers tell a timeout apart from a button result (1 to 3) and from a plain
            ' close (0).
            _buttonFlag = -1
            Me.Close()
        End If
    End Sub

#End Region

End Class
