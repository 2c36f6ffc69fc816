Imports IMEComp

''' <summary>
''' The store server of this program (J56) answering a terminal's sync connection (J55), both on
''' this machine, through the listener, the encrypted LOGON and a command.
''' </summary>
Public Class ServiceJobsTest
    <Fact>
    Public Sub StoreServerAnswersTerminal()
        Dim server As New ServerStart("127.0.0.1", 11167, "YOUR_COM_PASSWORD")
        Assert.Equal(0, SendCom.Open("127.0.0.1", 11167))
        SendCom.Close()
        Dim client As New ClientCom("127.0.0.1", 11167, "YOUR_COM_PASSWORD", "97", "97", 3000)
        Dim reply As String = Nothing
        client.GetResponse("GET_NOW", reply, 3000)
        client.ComExit(0)
        Assert.Matches("^[0-9]{14}$", reply)
    End Sub
End Class
