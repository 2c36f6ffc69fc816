''' <summary>
''' A modal dialog that shows a member's code, name and phone, then fetches that member's sales data
''' on a background thread while the dialog is open. ShowForm copies its arguments into shared
''' fields, fills the labels on the default form instance, starts the search and then blocks in
''' ShowDialog. Search reads those shared fields, has GetMemberSalesData fill data1, data2 and
''' total, and routes every label change back to the UI thread through Invoke. Only the OK path sets
''' okFlag, so ShowForm returns 0 for OK and 1 for any other close.
''' </summary>
Public Class MemberSalesDataForm

    '戻り値
    Private Shared okFlag As Integer = 0
    ''' <summary>
    ''' Shared, so the store number is read once when the class is first used, not on each call to
    ''' ShowForm.
    ''' </summary>
    Private Shared storeCode As Integer = CInt(Config.GetStoreNo())
    Private Shared trainingMode As Boolean = False
    Private Shared memberCode As Double = 0
    Private Shared memberName As String = Nothing
    Private Shared memberPhone As String = Nothing
    Private Shared data1 As String = "1"
    Private Shared data2 As String = "1"
    Private Shared total As Double = 0

    '呼び出し元フォームから使われる関数
    Public Shared Function ShowForm( _
                                    ByVal owner As System.Windows.Forms.Form, _
                                    ByVal trainingMode As Boolean, _
                                    ByVal memberCode As Double, _
                                    ByRef memberName As String, _
                                    ByRef memberPhone As String _
                                    ) As Integer
        Dim ret As Integer = 1

        ' Reset on each call so an OK from an earlier dialog cannot make this call return 0.
        okFlag = 0

        MemberSalesDataForm.trainingMode = trainingMode
        MemberSalesDataForm.memberCode = memberCode
        MemberSalesDataForm.memberName = memberName
        MemberSalesDataForm.memberPhone = memberPhone

        With My.Forms.MemberSalesDataForm

            .CommentLabel.Visible = False
            .CodeLabel.Text = memberCode.ToString()
            .PhoneLabel.Text = memberPhone
            .NameLabel.Text = memberName
            .Label3.Text = String.Empty
            .DetailLabel.Text = String.Empty
            ' The window handle is created here on the UI thread, so the search thread's
            ' InvokeRequired checks route label changes back to this thread.
            Dim formHandle As IntPtr = .Handle
            ' The search starts before the dialog is shown, so results can arrive before the
            ' window is visible.
            .SearchStart()

            .ShowDialog(owner)

            ' Close, F12, Esc and the window's own close never touch okFlag, so they all fall
            ' through to the default of 1.
            If okFlag = 1 Then
                ret = 0
            End If

        End With

        Return ret
    End Function

    'F1が押された時に呼ばれる
    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    'ボタンがクリックされた時に呼ばれる
    Private Sub OKButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    'F12キーが押された時に呼ばれる
    Protected Overrides Sub F12Button_Click()
        CloseButton()
    End Sub

    'ボタンがクリックされた時に呼ばれる
    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        CloseButton()
    End Sub

    'Escキーが押された時に呼ばれる
    Protected Overrides Sub EscapeKeyPress()
        CloseButton()
    End Sub

    'OKボタンが押されたときの処理
    Private Sub OKButton()
        okFlag = 1
        Me.Close()
        'タイムアウト抑止開始
        ScreenControl.SetNonTouchTime(0)
    End Sub

    'Closeボタンが押されたときの処理
    Private Sub CloseButton()
        Me.Close()
        'タイムアウト抑止開始
        ScreenControl.SetNonTouchTime(0)
    End Sub

    '検索処理
    Public Sub SearchStart()
        ' A background thread does not keep the process alive if the dialog and application exit
        ' while the lookup is still running.
        Dim t As New Threading.Thread(AddressOf Search)
        t.Name = "MemberSalesDataForm"
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub SearchOn()
        ' When called from the search thread, this re-enters itself on the UI thread, which then
        ' takes the Else branch.
        If Me.InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf SearchOn))
        Else
            Me.CommentLabel.Visible = True
            Me.CommentLabel.Text = "検索中"
        End If

    End Sub

    Private Sub SearchOK()
        If Me.InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf SearchOK))
        Else
            Me.CommentLabel.Visible = False
            ' Shows the values GetMemberSalesData left in the shared fields after it returned 0.
            Me.Label3.Text = data1
            Me.DetailLabel.Text = data2
        End If
    End Sub

    Private Sub SearchNG()
        If Me.InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf SearchNG))
        Else
            ' CommentLabel stays visible, and its searching text is replaced with the failure
            ' message.
            Me.CommentLabel.Text = "検索失敗"
        End If
    End Sub

    Private Sub Search()
        Dim ret As Integer

        SearchOn()

        ret = SendComMember.GetMemberSalesData(memberCode, storeCode, trainingMode, data1, data2, total)

        ' Only a return of 0 counts as success, and any other value shows the failure text.
        If ret = 0 Then
            SearchOK()
        Else
            SearchNG()
        End If

        'タイムアウト抑止開始
        ScreenControl.SetNonTouchTime(0)
    End Sub

End Class
