''' <summary>
''' A modal dialog takes a typed number, looks up the matching mail address on a background thread,
''' asks the user to confirm, and registers it. ShowForm resets the shared fields, sizes the default
''' form instance for the touch or standard layout, then blocks in ShowDialog. The worker thread
''' sets okFlag to 1 just before closing the form, and only after the user confirms and registration
''' succeeds. ShowForm then returns 0 and the address, and otherwise returns 1. searchFlag stops a
''' second search from starting while one is still running.
''' </summary>
Public Class MailAddressConnectForm
    Inherits BaseSmallForm1


    ''' <summary>
    ''' Read by ShowForm after the dialog closes; only SearchOK sets it to 1.
    ''' </summary>
    Private Shared okFlag As Integer = 0
    Private Shared searchMemberCode As Double = 0
    Private Shared searchMemberEmail As String = Nothing
    Private Shared searchFlag As Boolean = False



    Public Shared Function ShowForm(ByVal owner As Form, ByVal memberCode As Double, ByRef memberEmail As String, Optional ByVal touchKey As Boolean = False) As Integer
        ' Stays 1 when the user closes, escapes or presses OK before a successful registration.
        ShowForm = 1

        ' These fields are Shared, so values from an earlier call would leak into this one without
        ' the reset.
        okFlag = 0
        searchMemberCode = memberCode
        searchMemberEmail = Nothing
        searchFlag = False


        With MailAddressConnectForm

            .Label2.Visible = False
            .NumBox.Focus()
            .NumBox.Select()

            If (touchKey = True) Then
                ' タッチパネル式(フルサイズ)
                .ClientSize = New System.Drawing.Size(545, 394)
                .TenKeyButtonLabel1.Visible = True
            Else
                ' 従来のサイズ
                .ClientSize = New System.Drawing.Size(243, 118)
                .TenKeyButtonLabel1.Visible = False
            End If

            ' Returns once any path calls Close: the OK, close or Escape handlers, or SearchOK on
            ' the worker's success path.
            .ShowDialog(owner)

            If okFlag = 1 Then
                memberEmail = searchMemberEmail
                ShowForm = 0
            End If
        End With

    End Function


    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub


    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    Protected Overrides Sub F12Button_Click()
        CloseButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        CloseButton()
    End Sub

    Protected Overrides Sub EscapeKeyPress()
        CloseButton()
    End Sub


    ''' <summary>
    ''' OKButton itself does not set okFlag, so pressing OK directly makes ShowForm return 1.
    ''' </summary>
    Private Sub OKButton()

        Me.Close()
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub CloseButton()
        Me.Close()
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub NumBox_PressEnter() Handles NumBox.PressPeriod, NumBox.PressEnter
        ' Ignores Enter or period while a search thread is still running.
        If (searchFlag = True) Then
            Exit Sub
        End If

        searchFlag = True

        MySound.PlayPi()

        Label2.Visible = False
        Label2.Text = ""

        Dim memberNum As String = NumBox.Value.TrimStart.TrimEnd

        ' Blank or all-space input releases the flag at once, with no search.
        If (0 < memberNum.Length) Then
            SearchStart()
        Else
            searchFlag = False
        End If

    End Sub

    Public Sub SearchStart()

        Dim th As New System.Threading.Thread(AddressOf Search)
        th.Name = "SearchMailNumber"
        ' As a background thread, it does not keep the process alive if the application exits
        ' mid-search.
        th.IsBackground = True

        th.Start()

    End Sub

    Private Sub SearchOn()

        ' The worker thread calls these helpers, so Invoke reruns them on the form's UI thread
        ' before they touch any control.
        If Me.InvokeRequired Then
            ' 該当控件位于非创建线程调用的话，使用Invoke
            Me.Invoke(New MethodInvoker(AddressOf SearchOn))
        Else
            ' 该控件位于创建线程中，可以直接调用
            Label2.Visible = True
            Label2.Text = "検索中"
        End If

    End Sub

    Private Sub SearchOK()

        If Me.InvokeRequired Then
            ' 該当控件位于非创建线程调用的话，使用Invoke
            Me.Invoke(New MethodInvoker(AddressOf SearchOK))
        Else
            ' 该控件位于创建线程中，可以直接调用
            NumBox.Enabled = True
            NumBox.Select()
            NumBox.Focus()

            Label2.Text = "検索完了" & vbCrLf & searchMemberEmail

            ' This must be set before OKButton closes the form, or ShowForm would see 0 and return
            ' 1.
            okFlag = 1
            OKButton()
        End If
    End Sub

    Private Sub SearchNG()

        If Me.InvokeRequired Then
            ' 該当控件位于非创建线程调用的话，使用Invoke
            Me.Invoke(New MethodInvoker(AddressOf SearchNG))
        Else
            ' 该控件位于创建线程中，可以直接调用

            NumBox.Enabled = True
            NumBox.Select()
            NumBox.Focus()

            Label2.Text = "検索失敗"
        End If
    End Sub

    Private Sub Search()

        SearchOn()

        Dim memberNum As String = NumBox.Value.TrimStart.TrimEnd
        Dim memberAcceptNum As Double = 0
        Dim prevEmail As String = ""
        If (0 < memberNum.Length) Then
            If (Double.TryParse(memberNum, memberAcceptNum)) Then
                ' A return of 0 counts as found. The confirmation box then shows
                ' searchMemberEmail, plus prevEmail as the old address only when it is non-empty.
                Dim ret As Integer = SendComMember.GetMailByAccetpNumber(searchMemberCode, memberAcceptNum, searchMemberEmail, prevEmail)
                If (ret = 0) Then
                    ' 見つかった
                    If (MsgBoxForm.ShowBox(Nothing, "メール会員登録", "登録しますか？" & vbCrLf & vbCrLf & _
                                        "番号：" & memberNum & vbCrLf & _
                                        "メール：" & searchMemberEmail & _
                                        IIf((0 < prevEmail.Length), vbCrLf & "(旧登録メール：" & prevEmail & ")", "").ToString, _
                                        "登録", _
                                        "取消", 1, 30) = 1) Then
                        ' Registration happens only when the confirmation returns 1, the 登録
                        ' choice. Any nonzero result from PutMailMemberAcceptNumber is reported as
                        ' failure.
                        If (memberNum.Length > 0 AndAlso SendComMember.PutMailMemberAcceptNumber(searchMemberCode, memberAcceptNum, searchMemberEmail) = 0) Then
                            SearchOK()
                        Else
                            SearchNG()
                        End If
                    Else
                        SearchNG()
                    End If
                Else
                    SearchNG()
                End If
            Else
                SearchNG()
            End If
        Else
            SearchNG()
        End If

        ' Released on every path. After a failure the dialog stays open showing 検索失敗, so another
        ' number can be tried.
        searchFlag = False

        ScreenControl.SetNonTouchTime(0)
    End Sub
End Class
