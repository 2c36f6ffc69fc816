Imports IMEComp

''' <summary>
''' The store server of this program (J56) answering a terminal's sync connection (J55), both on
''' this machine, through the listener, the encrypted LOGON and a command, while another thread
''' writes the debug log as ReceiptCom does on every pass.
''' </summary>
Public Class ServiceJobsTest
    <Fact>
    Public Sub StoreServerAnswersTerminalWhileAnotherThreadWritesTheDebugLog()
        Dim server As New ServerStart("127.0.0.1", 11167, "YOUR_COM_PASSWORD")
        Assert.Equal(0, SendCom.Open("127.0.0.1", 11167))
        SendCom.Close()
        Dim done As Boolean = False
        Dim failure As Exception = Nothing
        Dim writer As New Threading.Thread(Sub()
                                               Try
                                                   Do Until done
                                                       DebugForm.AddTextLine("rc:send checked")
                                                       Threading.Thread.Yield()
                                                   Loop
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                           End Sub)
        writer.Start()
        Dim client As New ClientCom("127.0.0.1", 11167, "YOUR_COM_PASSWORD", "97", "97", 3000)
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
        Assert.Null(failure)
    End Sub
End Class
