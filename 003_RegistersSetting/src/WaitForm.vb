''' <summary>
''' Keeps one shared, modeless wait dialog and a shared cancel flag for long operations. ShowForm
''' resets the flag, rebuilds the instance if it was disposed, and shows it owned by the parent if
''' it is hidden. The F12 override and the close label only set the flag, which the running code
''' polls through GetCancelFlag; CloseForm closes the dialog, and the next ShowForm creates a new
''' one.
''' </summary>
Public NotInheritable Class WaitForm

    '**********************************************************************
    '*//// インスタンス変数に変更する場合はコメントすること
    Private Shared _instance As WaitForm = New WaitForm()

    'キャンセルフラグ
    Private Shared cancelFlag As Integer = 0

    '**********************************************************************
    '*//// コンストラクタ
    Private Sub New()
        InitializeComponent()
    End Sub

    '**********************************************************************
    '*//// 画面呼び出し
    Public Shared Function ShowForm(ByVal parent As Form) As Integer

        Dim result As Integer = 1
        cancelFlag = 0

        ' Closing a modeless form disposes it, so the form is recreated after CloseForm.
        If _instance.IsDisposed Then _instance = New WaitForm()

        With _instance

            If Not .Visible Then
                '起動していなければ起動する
                .Show(parent)
            End If

        End With

        ' Returns 0 unless the flag is nonzero at this check.
        If cancelFlag = 0 Then
            result = 0
        End If

        Return result

    End Function

    'キャンセルボタン押下を取得します。
    Public Shared Function GetCancelFlag() As Boolean

        Dim result As Boolean = False

        If cancelFlag <> 0 Then
            result = True
        End If

        Return result

    End Function

    '**********************************************************************
    '*//// 画面終了
    Public Shared Sub CloseForm()

        _instance.Close()

    End Sub

    '**********************************************************************
    '' 中断ボタン
    Protected Overrides Sub F12Button_Click()

        ' The form stays open; the caller sees the request through GetCancelFlag and must call
        ' CloseForm itself.
        cancelFlag = 1

    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click

        cancelFlag = 1

    End Sub

    '**********************************************************************
    '' 入力ボックスでのキーイベント
    '' [in] type : 処理種別
    '' [ref] e : キーイベント
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' キーが押されたイベント
        If e.KeyChar = Chr(Keys.Return) OrElse e.KeyChar = Chr(Keys.Escape) OrElse e.KeyChar = Chr(Keys.Tab) Then

            ' イベント処理を完結させる
            e.Handled = True

            ' Return and Tab confirm the input, while Escape is only swallowed.
            If e.KeyChar = Chr(Keys.Return) OrElse e.KeyChar = Chr(Keys.Tab) Then
                '決定操作
                InputBox_KeyPress(type)
            End If

        End If

    End Sub

    '' 入力ボックスでのキーイベント
    '' [in] type : 処理種別
    Private Sub InputBox_KeyPress(ByVal type As Integer)

    End Sub

End Class
