''' <summary>
''' 係員認証画面（小）
''' </summary>
Public Class InputUserForm1
    ''' <summary>どのボタンが押されたか</summary>
    Private Shared _buttonFlag As Integer = 0

    ''' <summary>現在のログインユーザー情報</summary>
    Private Shared _currentUser As User.UserInfo

    ''' <summary>新規ユーザー情報</summary>
    Private Shared _newUser As User.UserInfo

    ''' <summary>
    ''' 係員認証画面を表示する
    ''' </summary>
    ''' <param name="owner">フォームのオーナーとなるフォーム</param>
    ''' <returns>ユーザーが押したボタンの種類</returns>
    Public Shared Function ShowBox(ByVal owner As Form) As BaseSmallForm1.ButtonType
        ' ShowForm returns only after the dialog closes, because it ends in ShowDialog and Invoke
        ' waits for the call it runs. So _buttonFlag, read below, already holds the value set by
        ' OKButton or CloseButton.
        ShowForm(owner)
        With InputUserForm1
            ' Only the value 1 written by OKButton maps to OK; 0 and any other value map to
            ' Cancel.
            Select Case _buttonFlag
                Case 1
                    '新規ユーザーIDとパスワードはOKButtonでセット済み

                    Return ButtonType.OK
                Case Else
                    Return ButtonType.Cancel
            End Select
        End With
    End Function
    Private Delegate Sub ShowFormCallback(ByVal owner As Form)
    Private Shared Sub ShowForm(ByVal owner As Form)
        With InputUserForm1
            '呼び出し元のスレッドが異なる場合、自分をInvokeする
            '異なるフォーム上のコントロールにアクセスする場合も、Invokeしなくてはならない
            If (.InvokeRequired) Then
                ' The form's default instance must be touched on its own thread, so ShowForm
                ' re-runs there with the same owner, and the caller still blocks until the dialog
                ' closes.
                .Invoke(New ShowFormCallback(AddressOf ShowForm), New Object() {owner})
            ElseIf Not owner Is Nothing AndAlso owner.InvokeRequired Then
                ' When only the owner is on another thread, ShowForm is re-run on the owner's
                ' thread so ShowDialog(owner) is called where the owner can be used.
                owner.Invoke(New ShowFormCallback(AddressOf ShowForm), New Object() {owner})
            Else
                '基本情報をセット
                SetLabel(.CurrentUserLabel, "現係員　番号　" & User.GetCurrentUserId)
                SetLabel(.CurrentUserNameLabel, "名前　" & User.GetCurrentUserName())

                SetTextBox(.NewUserIdTextBox, "")
                ' The id box was just emptied, so the label shows whatever User.GetUserName
                ' returns for an empty id.
                SetLabel(.NewUserNameLabel, "名前　" & User.GetUserName(.NewUserIdTextBox.Text))
                SetTextBox(.NewUserPasswordTextBox, "")

                ' Any location other than -1 gives the large 576x394 layout with the triangle
                ' button hidden. -1 gives the small 284x307 layout, where ButtonLabel3 stays
                ' visible so the user can expand to the large size.
                If Config.GetMainTouchDisplayLocation() <> -1 Then
                    SetClientSize(New Size(576, 394))
                    .ButtonLabel3.Visible = False
                Else
                    SetClientSize(New Size(284, 307))
                    .ButtonLabel3.Visible = True
                End If
                .FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
                ' Focus is placed before ShowDialog so the first keys typed go to the id box.
                .NewUserIdTextBox.Focus() : .NewUserIdTextBox.Select()

                ' The dialog is modal and returns after OKButton or CloseButton calls Close.
                .ShowDialog(owner)
            End If
        End With


    End Sub


    Private Delegate Sub SetLabelInvoker(ByRef lbl As Label, ByVal text As String)
    Private Shared Sub SetLabel(ByRef lbl As Label, ByVal text As String)
        If lbl.InvokeRequired = True Then
            ' Off the label's thread, SetLabel re-invokes itself on that thread with the same
            ' arguments.
            lbl.Invoke(New SetLabelInvoker(AddressOf SetLabel), lbl, text)
        Else
            lbl.Text = text
        End If
    End Sub
    Private Delegate Sub SetTextBoxInvoker(ByRef textBox As TextBox, ByVal text As String)
    Private Shared Sub SetTextBox(ByRef textBox As TextBox, ByVal text As String)
        If textBox.InvokeRequired = True Then
            ' This uses the same re-invoke pattern as SetLabel, applied to a text box.
            textBox.Invoke(New SetTextBoxInvoker(AddressOf SetTextBox), textBox, text)
        Else
            textBox.Text = text
        End If

    End Sub
    Private Delegate Sub SetClientSizeInvoker(ByVal size As Size)
    Private Shared Sub SetClientSize(ByVal size As Size)
        With InputUserForm1
            ' This checks the form itself, not a control, before changing its client size.
            If InputUserForm1.InvokeRequired = True Then
                .Invoke(New SetClientSizeInvoker(AddressOf SetClientSize), size)
            Else
                .ClientSize = size
            End If
        End With
    End Sub


    ''' <summary>
    ''' OKボタンを押した場合の処理
    ''' </summary>
    Private Sub OKButton()
        ' The flag must be set before Close so that ShowBox, which resumes when ShowDialog
        ' returns, sees 1.
        _buttonFlag = 1
        '新規ユーザーIDとパスワードをセットする
        _newUser.id = NewUserIdTextBox.Text
        _newUser.password = NewUserPasswordTextBox.Text
        MyBase.Close()
        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>
    ''' Closeボタンを押した場合の処理
    ''' </summary>
    Private Sub CloseButton()
        ' A flag of 0 makes ShowBox return Cancel.
        _buttonFlag = 0
        MyBase.Close()
        ScreenControl.SetNonTouchTime(0)
    End Sub

#Region "各種ボタンイベント"

    ''' <summary>
    ''' F1ボタンを押した場合の処理
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
        ' An empty id is not passed to User.PadLeftZero. Any other id goes through it with width
        ' 8, as in the Validating handler, so F1 checks the id in the same form that leaving the
        ' box produces.
        If NewUserIdTextBox.Text <> "" Then
            NewUserIdTextBox.Text = User.PadLeftZero(NewUserIdTextBox.Text, 8)
        End If

        CheckPassword(NewUserIdTextBox.Text, NewUserPasswordTextBox.Text)
    End Sub
    ''' <summary>
    ''' F1ボタンをクリックした時の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のコントロール</param>
    ''' <param name="e">イベントの内容</param>
    Private Sub F1ButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        ' Clicking the on-screen F1 label behaves exactly like the F1 key.
        F1Button_Click()
    End Sub

    ''' <summary>
    ''' F2ボタンを押した場合の処理
    ''' </summary>
    Protected Overrides Sub F2Button_Click()
        ' F2 only cancels; no entered value is stored.
        CloseButton()
    End Sub
    ''' <summary>
    ''' F2ボタンをクリックした時の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のコントロール</param>
    ''' <param name="e">イベントの内容</param>
    Private Sub F2ButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
        F2Button_Click()
    End Sub

    ''' <summary>
    ''' Escapeが押されたときの処理
    ''' </summary>
    Protected Overrides Sub EscapeKeyPress()
        ' Escape goes through F2, so both keys cancel the same way.
        F2Button_Click()
    End Sub
#End Region

#Region "各種テキストボックスイベント"
    ''' <summary>
    ''' ユーザーＩＤテキストボックスでキーを押した時の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のコントロール</param>
    ''' <param name="e">イベントの内容</param>
    Private Sub UserIdTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NewUserIdTextBox.KeyPress
        ' Only Enter (character 13) is handled; other keys pass through to the box.
        If e.KeyChar = Chr(13) Then
            Dim _tempText As String = NewUserIdTextBox.Text
            ' A 12- or 13-character entry is split into id and password and then checked at once.
            ' For example, "000001234567" gives id "00000123" and password "4567"; a 13th
            ' character is dropped.
            If _tempText.Length = 12 Or _tempText.Length = 13 Then
                NewUserIdTextBox.Text = _tempText.Substring(0, 8)
                NewUserNameLabel.Text = "名前　" + User.GetUserName(NewUserIdTextBox.Text)
                NewUserPasswordTextBox.Text = _tempText.Substring(8, 4)
                Me.NewUserPasswordTextBox_KeyPress(sender, e)
            ElseIf _tempText.Length >= 1 AndAlso _tempText.Length <= 8 Then
                NewUserPasswordTextBox.Focus()
                Me.NewUserPasswordTextBox_KeyPress(sender, e)
            End If

            ' Marking Enter handled for every length keeps the key from reaching the id box.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' 係員番号を入力中の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のコントロール</param>
    ''' <param name="e">イベントの内容</param>
    Private Sub NewUserIdTextBox_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NewUserIdTextBox.Validating
        ' Validating runs when focus leaves the id box; the id is padded the same way as in F1.
        If NewUserIdTextBox.Text <> "" Then
            NewUserIdTextBox.Text = User.PadLeftZero(NewUserIdTextBox.Text, 8)
        End If

        ' A name is shown only for an existing id; otherwise just the label prefix remains.
        If User.IsExistUserId(NewUserIdTextBox.Text) = True Then
            NewUserNameLabel.Text = "名前　" + User.GetUserName(NewUserIdTextBox.Text)
        Else
            NewUserNameLabel.Text = "名前　"
        End If
    End Sub
    ''' <summary>
    ''' パスワードを確定した時の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のコントロール</param>
    ''' <param name="e">イベントの内容</param>
    Private Sub NewUserPasswordTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NewUserPasswordTextBox.KeyPress
        If e.KeyChar = Chr(13) Then
            ' With shiftFlag False, Enter checks the id and password. Otherwise focus returns to
            ' the id box, and the key is not marked handled.
            If shiftFlag = False Then
                CheckPassword(NewUserIdTextBox.Text, NewUserPasswordTextBox.Text)
                e.Handled = True
            Else
                With NewUserIdTextBox
                    .Focus() : .Select()
                End With
                ActiveControl = NewUserIdTextBox
            End If
        End If
    End Sub
#End Region

#Region "その他のイベント"
    ''' <summary>
    ''' パスワードが正しいかどうかチェックする
    ''' </summary>
    ''' <param name="id">ユーザーID</param>
    ''' <param name="password">パスワード</param>
    Private Function CheckPassword(ByVal id As String, ByVal password As String) As Boolean
        'パスワードはパックしない
        Dim enteredPassword As Integer
        Dim storedPassword As Integer
        If User.IsExistUserId(id) = True AndAlso _
            password <> "" AndAlso _
            Integer.TryParse(password, enteredPassword) AndAlso _
            Integer.TryParse(User.GetUserPassword(id), storedPassword) AndAlso _
            enteredPassword = storedPassword Then

            ' Reached only when the id exists, the password is not empty, and both convert to
            ' equal integers, so "0123" matches a stored "123". The empty test comes first so the
            ' conversion never sees "". The current user is switched before the dialog closes.
            User.SetCurrentUser(id)
            ' OKButton copies both boxes into _newUser and closes the dialog, so ShowBox returns
            ' OK.
            OKButton()
        Else
            ' On any failure only the password is cleared, and the dialog stays open. The id is
            ' kept so the user can retype just the password.
            NewUserPasswordTextBox.Text = ""
        End If
    End Function
    ''' <summary>
    ''' 三角ボタンを押した時の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のコントロール</param>
    ''' <param name="e">イベントの内容</param>
    Private Sub ButtonLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel3.Click
        ' This only enlarges the form; the triangle button is not hidden here, unlike the large
        ' layout set in ShowForm.
        SetClientSize(New Size(576, 394))
    End Sub
    ''' <summary>
    ''' タイトル表示をクリックした時の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のコントロール</param>
    ''' <param name="e">イベントの内容</param>
    Private Sub TitleLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click, TitleLabel.Click, CurrentUserLabel.Click, CurrentUserNameLabel.Click, NewUserIdLabel.Click, NewUserNameLabel.Click, NewUserPasswordLabel.Click
        ' Clicking the form background, the title or any caption label sends input back to the id
        ' box.
        NewUserIdTextBox.Select()
        NewUserIdTextBox.Focus()
    End Sub
    ''' <summary>
    ''' タッチパネルをタッチした時の処理
    ''' </summary>
    ''' <param name="sender">イベント発生元のコントロール</param>
    ''' <param name="e">イベントの内容</param>
    Private Sub TenKeyButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenKeyButtonLabel1.Click
        ' A tap on the ten-key area keeps focus in the password box if it already has it, and
        ' otherwise sends it to the id box.
        If (NewUserPasswordTextBox.Focused) Then
            NewUserPasswordTextBox.Select()
            NewUserPasswordTextBox.Focus()
        Else
            NewUserIdTextBox.Select()
            NewUserIdTextBox.Focus()
        End If
    End Sub
#End Region

End Class
