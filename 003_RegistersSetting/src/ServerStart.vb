''' <summary>
''' Accepts TCP connections on the address and port from Config, hands each one to a MyServer, and
''' keeps a count of connected clients. Start builds an instance whose constructor resolves the
''' host, starts the listener and arms an asynchronous accept. AcceptCallback finishes each accept
''' and re-arms in Finally, so listening goes on after every connection. The listener, password,
''' count and pause flag are shared fields, and syncObject guards the count and flag against
''' callback threads.
''' </summary>
Public Class ServerStart
    Private Shared ReadOnly syncObject As New Object
    Private Shared listener As System.Net.Sockets.TcpListener = Nothing
    Private Shared comPassword As String = Nothing
    ''' <summary>
    ''' 0 after a successful start, 1 after a failure; the constructor's Finally reads it to decide
    ''' whether to log the endpoint.
    ''' </summary>
    Private Shared state As Integer = 0

    Private Shared connectClientLength As Integer = 0
    Private Shared pauseFlag As Boolean = False

    Public Shared Function GetConnectLength() As Integer
        Dim result As Integer
        Try
            ' Read without the lock, so the value can lag a connect or disconnect in progress.
            result = connectClientLength
        Catch ex As Exception
        End Try
        Return result
    End Function

    Public Shared Sub SetPause(ByVal value As Boolean)
        SyncLock syncObject
            Try
                pauseFlag = value
            Catch ex As Exception
            End Try
        End SyncLock
    End Sub

    Public Shared Sub Start(ByVal host As String, ByVal port As Integer, ByVal key As String)
        Try
            ' The address and port come from Config, and any failure here is swallowed.
            Dim server As New ServerStart(Config.GetWaitAddress(), Config.GetWaitPort(), "YOUR_COM_PASSWORD")
        Catch ex As Exception
        End Try
    End Sub


    Public Sub New(ByVal host As String, ByVal port As Integer, ByVal key As String)
        Dim idx As Integer = 1
        Dim endPoint As System.Net.IPEndPoint = Nothing

        Try
            comPassword = key

            ' Only the first resolved address is used; an empty result makes addrArray(0) throw,
            ' which is logged and sets state to 1.
            Dim addrArray As System.Net.IPAddress() = System.Net.Dns.GetHostAddresses(host)
            endPoint = New System.Net.IPEndPoint(addrArray(0), port)

            comPassword = key
            listener = New System.Net.Sockets.TcpListener(endPoint)
            listener.Start()

            ' The listener goes in as AsyncState so AcceptCallback can get it back.
            listener.BeginAcceptTcpClient(AddressOf Me.AcceptCallback, listener)

            state = 0
        Catch ex As Exception
            state = 1
            MyLog.WriteLog("待受開始エラー:" & idx & "(" & ex.Message & ")", MyLog.LogType.ComUp)

        Finally
            If state = 0 Then
                MyLog.WriteLog("待受開始:" & endPoint.ToString(), MyLog.LogType.ComUp)
            End If

        End Try

    End Sub

    Protected Overrides Sub Finalize()
        If listener IsNot Nothing Then
            listener.Stop()
        End If
        listener = Nothing
    End Sub

    Private Sub AcceptCallback(ByVal ar As System.IAsyncResult)
        Dim idx As String = ""

        Try
            listener = CType(ar.AsyncState, System.Net.Sockets.TcpListener)

            Dim client As System.Net.Sockets.TcpClient = listener.EndAcceptTcpClient(ar)
            SyncLock syncObject
                ' While paused, accepted connections are closed at once, but accepting itself
                ' keeps running.
                If pauseFlag = False Then
                    Try
                        ' RemoteEndPoint can throw on a socket that has already dropped; the inner
                        ' catch keeps that from stopping the handoff.
                        MyLog.WriteLog("受入:" & client.Client.RemoteEndPoint.ToString(), MyLog.LogType.ComUp)
                        DebugForm.AddTextLine("MyServer0:" & client.Client.RemoteEndPoint.ToString())
                    Catch ex As Exception
                        MyLog.WriteLog("受入:ER", MyLog.LogType.ComUp)
                    End Try

                    ' The same thread already holds syncObject, and SyncLock is reentrant, so this
                    ' does not block.
                    SyncLock syncObject
                        connectClientLength = connectClientLength + 1
                    End SyncLock

                    Dim server As New MyServer(client, comPassword)
                    ' Pairs with the increment above: each accepted client later lowers the count
                    ' by one when it disconnects.
                    AddHandler server.DisconnectedClient, AddressOf server_DisconnectedClient
                    server.Start()
                Else
                    client.Close()
                    MyLog.WriteLog("受入:拒否", MyLog.LogType.ComUp)
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog("受入:エラー", MyLog.LogType.ComUp)
        Finally
            ' Re-arms whether or not this accept worked; if the listener was stopped, the new call
            ' fails too and is logged there.
            BeginAcceptListener()
        End Try
    End Sub

    Private Sub BeginAcceptListener()
        Try
            listener.BeginAcceptTcpClient(AddressOf Me.AcceptCallback, listener)
        Catch ex As Exception
            ' A failed re-arm is logged and not retried; the listener is stopped or gone.
            MyLog.WriteLog("受入:エラー", MyLog.LogType.ComUp)
        End Try
    End Sub

    Private Sub server_DisconnectedClient(sender As Object, e As ServerEventArgs)
        SyncLock syncObject
            Try
                ' For example, three accepted clients and one disconnect leave the count at 2.
                connectClientLength = connectClientLength - 1

                DebugForm.AddTextLine("MyServer-1:" & e.Message)
            Catch ex As Exception
            End Try
        End SyncLock
    End Sub

End Class
