' Shows a modal member list built from four parallel arrays and returns the confirmed entry
' through the ByRef arguments. ShowForm fills the shared default instance, blocks in ShowDialog,
' then checks the shared okFlag, which only OKButton sets, to tell a confirmation from a cancel.
Partial Public Class SelectMemberForm
    Inherits BaseSmallForm1

    Public Const ERROR_NONE As Integer = 0
    Public Const ERROR_CANCEL As Integer = 1

    Private Shared okFlag As Integer = 0
    Public Shared Function ShowForm(ByVal owner As Form, ByVal searchMemberCode As Double(), ByVal searchMemberName As String(), ByVal searchMemberPoint As Double(), ByVal searchMemberDisenabled As Boolean(), ByRef memberCode As Double, ByRef memberName As String, ByRef memberPoint As Double, ByRef memberDisenabled As Boolean) As Integer
        ShowForm = ERROR_CANCEL
        ' The flag is shared, so it is cleared on every call so that a confirmation from an
        ' earlier showing is not reused.
        okFlag = 0

        With SelectMemberForm
            .ListBox1.Items.Clear()
            ' Rows are added only when all four arrays are non-empty and equal in length, so each
            ' list index matches the same index in every array.
            If searchMemberCode.Length > 0 And searchMemberCode.Length = searchMemberName.Length And searchMemberCode.Length = searchMemberPoint.Length And searchMemberCode.Length = searchMemberDisenabled.Length Then
                Dim i As Integer
                For i = 0 To searchMemberCode.Length - 1
                    ' Fields are padded to widths 13, 20 and 10, and disabled members get the 消
                    ' mark.
                    .ListBox1.Items.Add(MyString.PadLeft(searchMemberCode(i).ToString, 13) & "|" + MyString.PadLeft(searchMemberName(i), 20) & "|" & MyString.PadLeft(searchMemberPoint(i).ToString, 10) & "|" & IIf(searchMemberDisenabled(i), "消", "  "))
                Next
            End If
            .ListBox1.Focus()
            .ListBox1.Select()

            .ShowDialog(owner)

            If okFlag = 1 Then
                ' With no row selected, ERROR_NONE is still returned, but the ByRef values keep
                ' whatever the caller passed in.
                If .ListBox1.SelectedIndex >= 0 Then
                    memberCode = searchMemberCode(.ListBox1.SelectedIndex)
                    memberName = searchMemberName(.ListBox1.SelectedIndex)
                    memberPoint = searchMemberPoint(.ListBox1.SelectedIndex)
                    memberDisenabled = searchMemberDisenabled(.ListBox1.SelectedIndex)
                End If
                ShowForm = ERROR_NONE
            End If
        End With
    End Function

    ' F1キーが押された場合
    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    Private Sub OKButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    ' F12キーが押された場合
    Protected Overrides Sub F12Button_Click()
        CloseButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        CloseButton()
    End Sub

    ' Esc キーが押された場合
    Protected Overrides Sub EscapeKeyPress()
        CloseButton()
    End Sub

    Private Sub OKButton()
        ' The flag is set before Close so that ShowForm sees it once ShowDialog returns.
        okFlag = 1
        Me.Close()
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub CloseButton()
        Me.Close()
        ScreenControl.SetNonTouchTime(0)
    End Sub

    ' リストボックスでキーが押された場合
    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        ' Enter confirms like F1, and Escape cancels like F12.
        If e.KeyChar = Chr(Keys.Return) Then
            OKButton()
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            CloseButton()
        End If
    End Sub

End Class
