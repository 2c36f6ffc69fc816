''' <summary>
''' Shows a read-only text report for the three days before today, oldest first. Form_Load calls
''' GetUsedTable once per day and joins the results with CRLF. Each block is a date heading followed
''' by the text the helper layer returned for that day.
''' </summary>
Public Class OrderCheckedForm

    ' フォームの読み込み
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TextBox1.Text = Nothing
        Me.TextBox1.Text &= GetUsedTable((Now.AddDays(-3)).Date) & vbCrLf
        Me.TextBox1.Text &= GetUsedTable((Now.AddDays(-2)).Date) & vbCrLf
        Me.TextBox1.Text &= GetUsedTable((Now.AddDays(-1)).Date)
        ' Puts the caret at the start so the box opens on the oldest day.
        Me.TextBox1.SelectionStart = 0
    End Sub
    Public Overloads Sub Show()
        Try
            MyBase.Show()
            If ActiveForm Is Nothing OrElse ActiveForm.Equals(Me) = False Then
                Me.Activate() ' アクティブ化
                If Me.WindowState = FormWindowState.Minimized Then
                    Me.WindowState = FormWindowState.Normal ' 最小化されている時の処理
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The heading uses month, day and the abbreviated weekday name of the current culture. The
    ''' request carries the day as yyyy/MM/dd. Only the second tab field of an "OK" reply is
    ''' appended; any other reply, or an exception, leaves just the heading.
    ''' </summary>
    Private Function GetUsedTable(ByVal day As Date) As String
        Dim ret As String = day.ToString("M月d日(ddd)") & vbCrLf
        Try
            Dim cmd As String = "GET_USEDTABLE" & vbTab & day.ToString("yyyy/MM/dd")
            Dim recvDoc As String = Nothing
            CMD_GET_USEDTABLE(cmd.Split(vbTab), recvDoc)
            If Not recvDoc Is Nothing AndAlso recvDoc <> "" Then
                Dim param() As String = recvDoc.Split(vbTab)
                If param.Length > 1 AndAlso param(0) = "OK" Then
                    ret &= param(1)
                End If
            End If
        Catch ex As Exception
        Finally
        End Try
        GetUsedTable = ret
    End Function
End Class
