''' <summary>
''' Asks a remote server for an out-slip's customer name and amount, and sends it a new amount for
''' an out-slip, over a ClientCom connection. Each function takes the address and port from Config,
''' opens a client with a 3000 timeout, sends one tab-separated command and waits up to 10000 for
''' the reply. It closes the client in Finally, returns 0 on success and 1 otherwise, and keeps no
''' state between calls.
''' </summary>
Public Class SendComOutStore
    Public Shared Function GetOutSlipInput(ByVal storeCode As Integer, ByVal slipCode As Double, ByVal trainingMode As Boolean, ByRef amount As Double, ByRef customerName As String) As Integer
        ' Starts at 1, so a missing address, a zero port, a closed client or a bad reply all
        ' return 1; exceptions are not caught and pass to the caller after cleanup.
        Dim result As Integer = 1
        Dim client As ClientCom = Nothing
        Try
            If Config.GetConnectAddress() IsNot Nothing AndAlso Config.GetConnectAddress().Length > 0 AndAlso Config.GetConnectPort() > 0 Then
                client = New ClientCom(Config.GetConnectAddress(), Config.GetConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
                If client IsNot Nothing AndAlso client.IsOpen Then
                    ' True sends 0 and False sends -1; for example store 12, slip 345, not
                    ' training gives GET_OUTSLIP_TOTAL, 12, 345, -1 joined by tabs.
                    Dim sendcommand As String = "GET_OUTSLIP_TOTAL" & vbTab & storeCode & vbTab & slipCode & vbTab & CInt(IIf(trainingMode, "0", "-1"))
                    Dim readcommand As String = Nothing

                    Call client.GetResponse(sendcommand, readcommand, 10000)
                    If readcommand IsNot Nothing AndAlso readcommand.Length > 0 AndAlso readcommand <> "NG" Then
                        Dim cols As String() = readcommand.Split(vbTab.ToCharArray())
                        ' The reply must have at least two tab-separated columns, name then
                        ' amount; extra columns are ignored.
                        If cols IsNot Nothing AndAlso cols.Length >= 2 Then
                            customerName = cols(0)
                            ' Implicit string-to-Double conversion; a non-numeric column throws
                            ' after customerName is already set.
                            amount = cols(1)
                            result = 0
                        End If
                    End If
                End If
            End If

        Finally

            ' ComExit is called only on an open client, so a failed connect skips it.
            If client IsNot Nothing AndAlso client.IsOpen Then
                client.ComExit(0)
            End If
            client = Nothing

        End Try

        Return result
    End Function

    Public Shared Function PutOutSlipInput(ByVal storeCode As Integer, ByVal slipCode As Double, ByVal trainingMode As Boolean, ByVal amount As Double) As Integer
        Dim result As Integer = 1
        Dim client As ClientCom = Nothing
        Try
            If Config.GetConnectAddress() IsNot Nothing AndAlso Config.GetConnectAddress().Length > 0 AndAlso Config.GetConnectPort() > 0 Then
                client = New ClientCom(Config.GetConnectAddress(), Config.GetConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
                If client IsNot Nothing AndAlso client.IsOpen Then
                    Dim sendcommand As String = "PUT_OUTSLIP_INPUT" & vbTab & storeCode & vbTab & slipCode & vbTab & CInt(IIf(trainingMode, "0", "-1")) & vbTab & amount
                    Dim readcommand As String = Nothing

                    Call client.GetResponse(sendcommand, readcommand, 10000)
                    ' Only an exact OK reply counts as success; any other text leaves result at 1.
                    If readcommand IsNot Nothing AndAlso readcommand.Length > 0 AndAlso readcommand = "OK" Then
                        result = 0
                    End If
                End If
            End If

        Finally

            If client IsNot Nothing AndAlso client.IsOpen Then
                client.ComExit(0)
            End If
            client = Nothing

        End Try

        Return result
    End Function
End Class
