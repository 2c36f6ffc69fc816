' A single shared popup note that shows a title and caption at a given point, then hides instead
' of closing so it can be reused. ShowPopup sizes the form to the text, positions it, hooks the
' owner's Activated event and shows it. A key down, a user close or the owner being activated
' calls HideForm, which unhooks the owner and hides. Most input handlers reset the non-touch time,
' window moves are blocked in WndProc, and the reason is logged once the form really closes.
Partial Public NotInheritable Class ChipForm
    ''' <summary>
    ''' The constructor is private; the shared _instance is the only instance, and every ShowPopup
    ''' call reuses it.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
    End Sub

#Region "指定フォームでキーコントロールを無効化するための処理"
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ScreenControl.SetNonTouchTime(0)

        ' Returning False without calling the base keeps Tab from moving focus; every other key
        ' gets the normal dialog-key handling.
        If (keyData And Keys.KeyCode) = Keys.Tab Then
            Return False
        End If
        'それ以外の時は、基本クラスのメソッドを呼ぶ
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private keyCheck As Boolean = False

    Private Sub Form_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' While keyCheck is True, character key presses are swallowed.
        If keyCheck = True Then
            e.Handled = True
        End If
    End Sub
#End Region

    Protected shiftFlag As Boolean = False

    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ScreenControl.SetNonTouchTime(0)

        If shiftFlag = True AndAlso e.Shift = False Then
            shiftFlag = False
        End If

        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Any key down reaching the form hides the note rather than closing it.
        HideForm()
    End Sub


    Private Shared _instance As New ChipForm()
    Private Shared _finishFlag As Boolean = False
    Private Shared _closeReason As String = Nothing

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            Case CloseReason.ApplicationExitCall
                _closeReason = "終了[Application.Exit]"
            Case CloseReason.FormOwnerClosing
                _closeReason = "終了[所有側のフォームが閉じられようとしている]"
            Case CloseReason.MdiFormClosing
                _closeReason = "終了[MDIの親フォームが閉じられようとしている]"
            Case CloseReason.TaskManagerClosing
                _closeReason = "終了[タスクマネージャ]"
            Case CloseReason.UserClosing
                ' A user close is cancelled and turned into a hide unless _finishFlag is True, so
                ' the shared instance remains usable.
                If _finishFlag = False Then
                    _closeReason = "終了[ユーザーインターフェイス]"
                    e.Cancel = True
                    HideForm()
                Else
                    _closeReason = "終了"
                End If
            Case CloseReason.WindowsShutDown
                _closeReason = "終了[OSシャットダウン]"
            Case CloseReason.None
                _closeReason = "終了[未知の理由]"
            Case Else
                _closeReason = "終了[それ以外]"
        End Select
    End Sub

    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Writes the reason that FormClosing recorded just before.
        MyLog.WriteLog(_closeReason, MyLog.LogType.APPLICATION)
    End Sub


    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        'フォーム全体のマウス移動を設定
        For Each c As Control In Me.Controls
            '全てのコントロールにMouseMoveイベントハンドラを追加
            AddHandler c.MouseMove, AddressOf Form_MouseMove
        Next

        'オーナーが存在して、最前面属性をもっているのなら
        If Not (Owner Is Nothing) AndAlso Owner.TopMost = True Then
            TopMost = True
        End If
    End Sub

    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' &H112 is WM_SYSCOMMAND; the low four bits of WParam are masked off, so 0xF012 from a
        ' title-bar drag also matches SC_MOVE and the move is refused.
        If &H112 = m.Msg Then
            ScreenControl.SetNonTouchTime(0)

            'SC_MOVE 0xF010 の時は移動させない
            If (m.WParam.ToInt64() And &HFFF0) = &HF010 Then
                m.Result = IntPtr.Zero
                Exit Sub
            End If
        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub Form_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub Form_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        'マウスがが移動した時に, アクティブフォームなら
        If Equals(System.Windows.Forms.Form.ActiveForm, Me) Then
            ScreenControl.SetNonTouchTime(0)
        End If
    End Sub

    Private Sub Form_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>
    ''' Attached in ShowPopup, so activating the owner again hides the note.
    ''' </summary>
    Private Sub _owner_Activated(ByVal sender As Object, ByVal e As EventArgs)
        HideForm()
    End Sub

    ''' <summary>
    ''' Hides the note and drops the owner's Activated handler that ShowPopup added.
    ''' </summary>
    Private Sub HideForm()
        If Not Owner Is Nothing Then
            RemoveHandler Owner.Activated, AddressOf _owner_Activated
        End If
        Hide()
    End Sub

    Public Shared Sub ShowPopup(ByVal parent As Control, ByVal title As String, ByVal caption As String, ByVal location As Point, ByVal locType As Integer)
        Dim maxLine As Integer
        With _instance
            ' If both title and caption are empty or Nothing, the note is left exactly as it was,
            ' shown or hidden.
            If (Not title Is Nothing AndAlso title.Length > 0) OrElse (Not caption Is Nothing AndAlso caption.Length > 0) Then
                maxLine = 10
                .TitleLabel.Text = title
                .Width = .TitleLabel.Width
                .CaptionLabel.Text = caption
                .Panel1.Width = .ClientSize.Width
                .CaptionLabel.Width = .TitleLabel.Width
                ' Captions shorter than 13 * maxLine (130) size the form to title plus caption
                ' plus 6. Taller ones fix Panel1 at 130 and the form at 13 * 11 + 6 = 149.
                If .CaptionLabel.Height / 13 < maxLine Then
                    .Height = .TitleLabel.Height + .CaptionLabel.Height + 6
                Else
                    .Panel1.Height = 13 * maxLine
                    .Panel1.AutoSize = False
                    .Height = 13 * (maxLine + 1) + 6
                End If
                ' locType 0 treats location as the bottom-right corner: point (500, 400) with a
                ' 200x100 note places it at (300, 300); any other value uses it as the top-left.
                If locType = 0 Then
                    location.X = location.X - .Size.Width
                    location.Y = location.Y - .Size.Height
                End If
                .Location = location
                If Not parent Is Nothing Then
                    ' parent must be a Form for this cast; HideForm removes the handler added
                    ' here.
                    .Owner = CType(parent, Form)
                    AddHandler .Owner.Activated, AddressOf ._owner_Activated
                End If
                ' An already visible note is only resized and moved, not shown again.
                If Not .Visible Then
                    .Show(parent)
                End If
            End If
        End With
    End Sub

End Class
