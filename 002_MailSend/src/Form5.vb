''' <summary>
''' Memo dialog (メモ): a free text kept in ..\data\mailSend\memo.txt in Shift_JIS, beside the
''' body template and the failure logs.
''' </summary>
Public Class Form5
    Private memoPath As String = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "..\data\mailSend\memo.txt")

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Computer.FileSystem.FileExists(memoPath) Then
            TextBox1.Text = System.IO.File.ReadAllText(memoPath, System.Text.Encoding.GetEncoding("shift_jis"))
        End If
    End Sub

    '登録
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If MsgBox("登録しますか？", vbYesNoCancel) = vbYes Then
            If Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(memoPath)) Then
                My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.GetParentPath(memoPath))
            End If
            System.IO.File.WriteAllText(memoPath, TextBox1.Text, System.Text.Encoding.GetEncoding("shift_jis"))
            Me.Close()
        End If
    End Sub
End Class
