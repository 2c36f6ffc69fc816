' Runs one member-point edit with no operator input. ShowForm copies its arguments into shared
' fields and opens the default instance as a modal dialog. Its Load handler starts a background
' thread that calls SendComMember.EditMemberPoint. The worker sets okFlag only when that call
' returns 0, then closes the dialog, and ShowForm reads okFlag once ShowDialog returns. All state
' sits in Shared fields, so each call overwrites the previous call's values.
Imports System.Threading

Public Class MemberPointAutoEditForm

    Private Shared memberCode As Double = 0
    Private Shared editPoint As Double = 0
    Private Shared updatePoint As Double = 0
    Private Shared minusOKFlag As Integer = 0
    Private Shared moveFlag As Integer = 0
    Private Shared writeReceiptFlag As Integer = 0
    Private Shared okFlag As Integer = 0
    Private editThread As Thread = Nothing
    ''' <summary>
    ''' Returns 0 and sets updatePoint only when the edit succeeded; otherwise it returns 1 and
    ''' leaves the caller's updatePoint unchanged. okFlag is reset first so that a success from an
    ''' earlier call cannot carry into this one.
    ''' </summary>
    Public Shared Function ShowForm(ByVal owner As Form, ByVal memberCode As Double, ByVal editPoint As Double, ByRef updatePoint As Double, ByVal minusOKFlag As Integer, ByVal moveFlag As Integer) As Integer
        Dim ret As Integer = 1
        okFlag = 0
        MemberPointAutoEditForm.memberCode = memberCode
        MemberPointAutoEditForm.editPoint = editPoint
        MemberPointAutoEditForm.minusOKFlag = minusOKFlag
        MemberPointAutoEditForm.moveFlag = moveFlag
        With MemberPointAutoEditForm
            .ShowDialog(owner)
        End With
        ' The dialog closes only after the worker has set okFlag, so okFlag is final here.
        If (okFlag = 1) Then
            updatePoint = MemberPointAutoEditForm.updatePoint
            ret = 0
        End If
        Return (ret)
    End Function

    'ロードイベント
    Private Sub MemberPointAutoEditForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'ポイント編集開始
        EditMemberPointStart()
    End Sub

    Protected Overrides Sub F12Button_Click()
        'キャンセルボタン
        ' While the edit is being sent, the worker closes the dialog when it finishes.
        If (editThread IsNot Nothing AndAlso editThread.IsAlive) Then
            Return
        End If
        Me.Close()
    End Sub

    Private Sub CloseButtonLabel_Click(sender As System.Object, e As System.EventArgs) Handles CloseButtonLabel.Click
        If (editThread IsNot Nothing AndAlso editThread.IsAlive) Then
            Return
        End If
        Me.Close()
    End Sub
    Public Sub EditMemberPointStart()
        Dim thread As New Thread(AddressOf EditMemberPoint)
        thread.Name = "MemberPointAutoEditForm"
        thread.IsBackground = True
        editThread = thread
        thread.Start()
    End Sub

    ''' <summary>
    ''' This runs on the worker thread, so Close is marshalled with Invoke to the thread that owns
    ''' the form. Closing the form is what lets ShowDialog in ShowForm return.
    ''' </summary>
    Private Sub EditMemberPoint()
        Dim ret As Integer = 1
        ret = SendComMember.EditMemberPoint(memberCode, editPoint, updatePoint, minusOKFlag, moveFlag)
        If (ret = 0) Then
            okFlag = 1
        End If
        If InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf Me.Close))
        Else
            Me.Close()
        End If
    End Sub

End Class
