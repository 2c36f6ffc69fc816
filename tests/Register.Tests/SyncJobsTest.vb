Imports IMEComp

''' <summary>
''' The store server (J56) answering a terminal's sync commands (J55) while another thread writes
''' the debug log, as ReceiptCom does on every pass: the log is written one thread at a time, so no
''' command is answered with an exception.
''' </summary>
Public Class SyncJobsTest
    <Fact>
    Public Sub ServerAnswersWhileAnotherThreadWritesDebugLog()
        Dim server As New ServerStart("127.0.0.1", 11174, "YOUR_COM_PASSWORD")
        Dim done As Boolean = False
        Dim writer As New Threading.Thread(Sub()
                                               Do Until done
                                                   Try
                                                       DebugForm.AddTextLine("rc:send checked")
                                                   Catch ex As Exception
                                                   End Try
                                               Loop
                                           End Sub)
        writer.Start()
        Dim client As New ClientCom("127.0.0.1", 11174, "YOUR_COM_PASSWORD", "97", "97", 3000)
        Dim replies As New List(Of String)
        For i As Integer = 1 To 3
            Dim reply As String = Nothing
            client.GetResponse("GET_NOW", reply, 3000)
            replies.Add(reply)
        Next
        done = True
        writer.Join(10000)
        client.ComExit(0)
        Assert.All(replies, Sub(reply) Assert.Matches("^[0-9]{14}$", reply))
    End Sub
End Class
