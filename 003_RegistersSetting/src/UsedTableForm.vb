' Fills TextBox1 with the server's used-table report for the three days before today, oldest
' first, each under a date header; Escape closes the form and Show brings an already open window
' to the front.
Partial Public Class UsedTableForm

    Private Sub TimecardForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Load
        TextBox1.Text = Nothing
        TextBox1.Text = TextBox1.Text + GetUsedTable(Now.AddDays(-3).Date) + vbCrLf
        TextBox1.Text = TextBox1.Text + GetUsedTable(Now.AddDays(-2).Date) + vbCrLf
        TextBox1.Text = TextBox1.Text + GetUsedTable(Now.AddDays(-1).Date)
        TextBox1.SelectionStart = 0
    End Sub

    Public Sub Show()
        Try
            MyBase.Show()

            ' When no form of the application is active, ActiveForm is Nothing and this throws;
            ' the empty Catch discards that and any other error.
            If Form.ActiveForm.Equals(Me) = False Then

                Me.Activate()

                If Me.WindowState = FormWindowState.Minimized Then
                    Me.WindowState = FormWindowState.Normal
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TimecardForm_KeyDown( _
        ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Always returns at least the date header, so a failed request shows the day with nothing
    ''' under it.
    ''' </summary>
    Private Function GetUsedTable(ByVal day As DateTime) As String

        Dim retTable As String = day.ToString("M月d日(ddd)") + vbCrLf

        Try
            'サーバーからテーブル情報を取得
            Dim command As String = "GET_USEDTABLE" + vbTab + day.ToString("yyyy/MM/dd")
            Dim reply As String = Nothing

            MyServerSub2.CMD_GET_USEDTABLE(
                command.Split(vbTab.ToCharArray), reply)

            If reply IsNot Nothing AndAlso reply <> "" Then
                ' The reply is split on tabs; with "OK" first, only the second field is appended.
                Dim lines As String() = reply.Split(vbTab.ToCharArray)
                If lines.Length > 1 AndAlso lines(0) = "OK" Then

                    retTable = retTable + lines(1)

                End If
            End If

        Catch ex As Exception

        Finally

        End Try

        Return retTable

    End Function

End Class
