' Lets the operator add, use or move points for one member. ShowForm fills the member label, sizes
' the buttons for touch or keyboard use and shows the default instance modally. Each action parses
' the input, sets shared point and flag fields and starts a worker thread. That thread sends the
' edit through SendComMember.EditMemberPoint, or in training mode only shows a notice. After a
' success, or always in training mode, the worker prints a receipt for point use and closes the
' form; a failed send leaves the form open.
Imports System.Threading

Public Class MemberPointEditForm

    Private Shared f As Form = Nothing
    Private Shared trainingMode As Boolean = False
    Private Shared memberCode As Double = 0
    Private Shared memberName As String = Nothing
    Private Shared usePoint As Double = 0
    Private Shared updatePoint As Double = 0
    Private Shared minusOKFlag As Integer = 0
    Private Shared moveFlag As Integer = 0
    Private Shared writeReceiptFlag As Integer = 0
    Private Shared putRunning As Boolean = False
    ''' <summary>
    ''' Always returns 0, so the outcome of the edit is not reported to the caller. memberPoint is
    ''' only shown in the label and is not stored.
    ''' </summary>
    Public Shared Function ShowForm(ByVal owner As Form, ByVal trainingMode As Boolean, ByVal memberCode As Double, ByVal memberName As String, ByVal memberPoint As Double, Optional ByVal touchKey As Boolean = False) As Integer
        Dim ret As Integer = 0
        f = Nothing
        MemberPointEditForm.trainingMode = trainingMode
        MemberPointEditForm.memberCode = memberCode
        MemberPointEditForm.memberName = memberName
        With MemberPointEditForm
            .MemberLabel.Text = "会員番号：" & memberCode & vbCrLf & "会 員 名：" & memberName & vbCrLf & "ポイント：" & memberPoint.ToString & "ポイント"
            .InputTextBox.Value = ""
            .InputTextBox.Select()
            ' Touch layout stacks Move 6 pixels below the taller Add button; for example, Add at
            ' top 200 with height 59 puts Move at 265. Close sits beside Move, the window is
            ' enlarged and the on-screen ten-key is shown.
            If touchKey Then
                .AddButtonLabel.Height = 59
                .UseButtonLabel.Height = 59
                .MoveButtonLabel.Height = 59
                .CloseButtonLabel.Height = 59
                .MoveButtonLabel.Top = .AddButtonLabel.Top + .AddButtonLabel.Height + 6
                .CloseButtonLabel.Top = .MoveButtonLabel.Top
                .ClientSize = New System.Drawing.Size(759, 394)
                .TenKeyButtonLabel1.Visible = True
            Else
                .AddButtonLabel.Height = 29
                .UseButtonLabel.Height = 29
                .MoveButtonLabel.Height = 29
                .CloseButtonLabel.Height = 29
                .MoveButtonLabel.Top = 253
                .CloseButtonLabel.Top = 253
                .ClientSize = New System.Drawing.Size(468, 292)
                .TenKeyButtonLabel1.Visible = False
            End If
            .ShowDialog(owner)
        End With
        Return (ret)
    End Function

    'ロードイベント
    Private Sub MemberPointEditForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' f is cleared in ShowForm and set here, so the training-mode notice gets the instance
        ' being shown as its owner.
        f = Me
    End Sub

    Protected Overrides Sub F1Button_Click()
        AddMemberPoint()
    End Sub
    Protected Overrides Sub F5Button_Click()
        UseMemberPoint()
    End Sub
    Protected Overrides Sub F8Button_Click()
        MoveMemberPoint()
    End Sub
    Protected Overrides Sub F12Button_Click()
        'キャンセルボタン
        Me.Close()
    End Sub

    Private Sub AddButtonLabel_Click(sender As System.Object, e As System.EventArgs) Handles AddButtonLabel.Click
        AddMemberPoint()
    End Sub

    Private Sub UseButtonLabel_Click(sender As System.Object, e As System.EventArgs) Handles UseButtonLabel.Click
        UseMemberPoint()
    End Sub

    Private Sub MoveButtonLabel_Click(sender As System.Object, e As System.EventArgs) Handles MoveButtonLabel.Click
        MoveMemberPoint()
    End Sub

    Private Sub CloseButtonLabel_Click(sender As System.Object, e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub

    Private Sub AddMemberPoint()
        If putRunning Then Return
        ' Input that does not parse as a number, including an empty box, is silently ignored. Add
        ' sends the amount as entered, with moveFlag 4 and no receipt.
        If (Double.TryParse(InputTextBox.Value, usePoint) = True) Then
            updatePoint = 0
            minusOKFlag = 0
            moveFlag = 4
            writeReceiptFlag = 0
            PutMemberPointStart()
        End If
    End Sub

    Private Sub UseMemberPoint()
        If putRunning Then Return
        If (Double.TryParse(InputTextBox.Value, usePoint) = True) Then
            ' Use sends a negative amount with minusOKFlag 1 and moveFlag 5, and it is the only
            ' action that prints a receipt; entering 100 sends -100.
            usePoint = usePoint * (-1)
            updatePoint = 0
            minusOKFlag = 1
            moveFlag = 5
            writeReceiptFlag = 1
            PutMemberPointStart()
        End If
    End Sub

    ''' <summary>
    ''' Callers pass -usePoint, so a use of 100 points, stored as -100, prints as 100. The header
    ''' gains a fourth line only in training mode. A printer failure is shown to the operator but
    ''' does not undo the edit.
    ''' </summary>
    Private Sub WriteReceiptPoint(ByVal usePoint As Double)
        Dim HeaderLines(2) As String
        HeaderLines(0) = Now.ToString("yyyy/MM/dd HH:mm") & "  " & Config.GetStoreNo() & "-" & Config.GetTerminalNo()
        HeaderLines(1) = "担当：" & User.GetCurrentUserNameForReceipt() & "（" & User.GetCurrentUserId() & "）"
        HeaderLines(2) = "===============ポイント使用==============="
        If trainingMode Then
            ReDim Preserve HeaderLines(3)
            HeaderLines(3) = "============トレーニングモード============"
        End If
        Dim DetailLines(2) As String
        DetailLines(0) = MyString.PadRight(memberCode.ToString(""), 42)
        DetailLines(1) = MyString.PadRight(memberName, 42)
        DetailLines(2) = MyString.PadLeft(usePoint.ToString("0"), 42)
        Dim errMsg As String = Nothing
        If OposIF.WriteReceiptDetail(1, HeaderLines, DetailLines, Nothing, Nothing, Nothing, errMsg) <> 0 Then
            MsgBoxForm.ShowBox(Me, "レシートプリンタエラー", errMsg, "了解", 1, 0)
        End If
    End Sub

    Private Sub MoveMemberPoint()
        If putRunning Then Return
        If (Double.TryParse(InputTextBox.Value, usePoint) = True) Then
            updatePoint = 0
            minusOKFlag = 0
            moveFlag = 1
            writeReceiptFlag = 0
            PutMemberPointStart()
        End If
    End Sub
    Public Sub PutMemberPointStart()
        Dim thread As New Thread(AddressOf PutMemberPoint)
        thread.Name = "PutMemberPoint"
        thread.IsBackground = True
        ' putRunning is set before the thread starts, so a second click that arrives at once is
        ' already rejected by the putRunning checks.
        putRunning = True
        thread.Start()
    End Sub
    Private Sub PutMemberPoint()
        If trainingMode Then
            MsgBoxForm.ShowBox(f, "ポイント編集", "トレーニングモードなのでポイントは反映されません！", "了解", 0, 0)
            If writeReceiptFlag Then
                Me.WriteReceiptPoint(-usePoint)
            End If
            MeClose()
        Else
            ' A nonzero result shows the failure and keeps the form open. putRunning is then
            ' cleared below so that another action can be tried.
            If (SendComMember.EditMemberPoint(memberCode, usePoint, updatePoint, minusOKFlag, moveFlag) = 0) Then
                If writeReceiptFlag Then
                    Me.WriteReceiptPoint(-usePoint)
                End If
                MeClose()
            Else
                MsgBoxForm.ShowBox(Me, Me.Text, "失敗しました", "了解", 1, 0)
            End If
        End If
        putRunning = False
    End Sub
    Private Sub MeClose()
        ' When called from the worker, Invoke re-enters this method on the UI thread, where
        ' InvokeRequired is False and the form is closed. Invoke waits for that close to finish.
        If InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf Me.MeClose))
        Else
            Me.Close()
        End If
    End Sub

End Class
