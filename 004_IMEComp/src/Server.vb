Option Explicit On
Option Strict On

Imports System.Net.Sockets
Imports System.Threading

Public Class Server

#Region "Member"
    ''' <summary>
    ''' Connection handed to the constructor. The stream is taken from it on the worker thread, and
    ''' Close disposes both and sets them to Nothing.
    ''' </summary>
    Private comClient As TcpClient = Nothing
    Private comStream As NetworkStream = Nothing

    ''' <summary>
    ''' When True, data is compressed before encryption and decompressed after decryption.
    ''' comPassword is the Encrypt key in both directions and must equal the client's key, or no
    ''' message will decrypt.
    ''' </summary>
    Private compressFlag As Boolean = False
    Private comPassword As String = Nothing

#End Region

#Region "Event"

    Public Delegate Sub ServerEventHandler(ByVal sender As Object, ByVal e As ServerEventArgs)

    ''' <summary>
    ''' Raised by Close with the client's remote endpoint text as the Message of ServerEventArgs,
    ''' once at the end of each session.
    ''' </summary>
    Public Event DisconnectedClient As ServerEventHandler

    ''' <summary>
    ''' Protected so that derived classes can raise the event too. Handlers run on the thread that
    ''' calls this, which for Close is the worker thread.
    ''' </summary>
    Protected Sub OnDisconnectedClient(ByVal e As ServerEventArgs)
        RaiseEvent DisconnectedClient(Me, e)
    End Sub
#End Region

#Region "Public Method"

    ''' <summary>
    ''' Only stores the client and the key; nothing is read until Start. The TcpClient is closed by
    ''' this class when the session ends.
    ''' </summary>
    Public Sub New(ByRef client As TcpClient, ByVal key As String)
        comClient = client
        comPassword = key
    End Sub

    ''' <summary>
    ''' スレッド起動
    ''' </summary>
    ''' <remarks>
    ''' PrototypeなスレッドでStartメソッド実行後にThreadオブジェクトの
    ''' StartメソッドでPrototypeなスレッドがActiveになります。
    ''' </remarks>
    Public Sub Start()
        Dim serverThread As New Thread(AddressOf StartThread)
        serverThread.Name = "ServerComStart"
        ' As a background thread it does not keep the process alive. Start returns at once and the
        ' whole session runs on that thread.
        serverThread.IsBackground = True
        serverThread.Start()
    End Sub
#End Region

#Region "Private Method"

    ''' <summary>
    ''' スレッド
    ''' </summary>
    Private Sub StartThread()
        Dim result As Integer = 1
        Try
            If (comClient IsNot Nothing) Then
                comStream = comClient.GetStream         'NetworkStream取得
            End If

            If (comStream IsNot Nothing) Then
                ' 600000 ms, which is ten minutes, is used as each read timeout and each write
                ' timeout. A client silent for ten minutes makes Read fail and ends the session.
                ReadMessage(600000)
                result = 0
            End If
        Catch
            result = 2
        Finally
            ' Close runs whether the session ends normally or by an exception, so
            ' DisconnectedClient is raised and the socket released in both cases.
            Close()
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' メッセージ読込
    ''' </summary>
    ''' <param name="timeout">ループタイムアウト(msec)</param>
    Private Sub ReadMessage(Optional ByVal timeout As Integer = 30000)
        Dim result As Integer = 1
        Try
            Dim ID As String = Nothing

            ' The logon must succeed before any command is handled. Each ResponseCommand call then
            ' handles one request and its reply, and the loop stops at the first nonzero code,
            ' such as EXIT or a failed receive or send.
            If (CheckDevice(ID, timeout) = 0) Then
                Do
                Loop While (ResponseCommand(ID, timeout) = 0)
            Else
                result = 3
            End If
            Exit Sub
        Catch ex As Exception
            result = 2
            MyLog.WriteLog("通信読込処理:例外エラー0(" + ex.Message + ")", MyLog.LogType.com)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' デバイスチェック
    ''' </summary>
    ''' <param name="id">デバイスID</param>
    ''' <param name="timeout">受信待ちタイムアウト</param>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function CheckDevice(ByRef id As String, ByVal timeout As Integer) As Integer
        ' Codes: 3 receive failed; 4 the message could not be split, because the 6 set in the
        ' catch becomes 4; 5 the reply could not be sent; 2 other exceptions; 0 success.
        CheckDevice = 1
        Dim err As String = Nothing
        Dim result() As String
        Dim strID As String
        Try
            Dim res As String = Nothing

            CheckDevice = ReceiveString(res, err, timeout)
            If CheckDevice = 0 Then
                Try
                    ' Split keeps at most three parts, so spaces in the last part survive.
                    ' Example: "LOGON 12 pw" plus a line end gives "LOGON", "12" and "pw" with the
                    ' line end; id becomes "12", and the reply "OK 12" is what the client parses
                    ' as an id from 0 to 999.
                    result = res.Split(New Char() {CChar(" ")}, 3)
                    If (result.Length > 2 AndAlso ComCommands.Logon = result(0)) Then
                        id = result(1).ToString
                        strID = result(2).ToString
                    End If
                Catch ex As Exception
                    CheckDevice = 6
                End Try
                If CheckDevice = 0 Then
                    ' The reply echoes id. A message that is not LOGON with three parts leaves id
                    ' as passed in, which is Nothing from ReadMessage, and still reaches this
                    ' send.
                    CheckDevice = SendString(ComCommands.ResOK & " " & id, err, timeout)
                    If CheckDevice = 0 Then
                    Else
                        CheckDevice = 5
                    End If
                Else
                    CheckDevice = 4
                End If
            Else
                CheckDevice = 3
            End If
        Catch ex As Exception
            CheckDevice = 2
            MyLog.WriteLog("通信読込処理:例外エラー1(" + ex.Message + ")", MyLog.LogType.com)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' コマンド受信
    ''' </summary>
    ''' <param name="timeout">受信待ちタイムアウト</param>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function ResponseCommand(ByRef id As String, ByVal timeout As Integer) As Integer
        ' Returns 0 to keep the session loop going, 1 on EXIT, a receive or send code on failure,
        ' or 7 after an exception.
        ResponseCommand = 0
        Dim err As String = Nothing
        Dim rcv As String = Nothing
        Dim snd As String
        Try
            ResponseCommand = ReceiveString(rcv, err, timeout)
            ' An empty message received without error is only logged and returns 0, so the loop
            ' waits for the next message without replying.
            If (ResponseCommand = 0 AndAlso rcv IsNot Nothing AndAlso rcv <> "") Then
                snd = Nothing
                If rcv = "ISALIVE" Then
                    ' ISALIVE is answered here without calling RcvCommand, which matches the
                    ' client's IsAlive check for "OK".
                    snd = "OK"      'ゲートウェイに応答させた方が適切！？
                ElseIf rcv = "EXIT" Then
                    ' EXIT gets no reply. The nonzero result ends the loop in ReadMessage, and
                    ' StartThread then closes the connection.
                    Return 1
                Else
                    RcvCommand(rcv, snd)
                End If
                ' Every other command is answered with whatever RcvCommand left in snd. With the
                ' base RcvCommand, snd stays Nothing.
                ResponseCommand = SendString(snd, err, timeout)
            Else
                MyLog.WriteLog("通信読込処理:エラー" & "(ID:" & id & ", " & err & ", " & rcv & ")", MyLog.LogType.com)
            End If
        Catch ex As Exception
            ' The log keeps at most the first 200 characters of the received text, or "nothing"
            ' when no text arrived.
            MyLog.WriteLog("通信読込処理:例外エラー2" & "(" + ex.Message + ")" & If(rcv IsNot Nothing, _
                If(rcv.Length > 200, rcv.Substring(0, 200), rcv).ToString, "nothing").ToString, MyLog.LogType.com)
            ResponseCommand = 7
            ' An empty reply is sent so that a client waiting on its receive gets an answer. The 7
            ' still ends the session loop.
            SendString("", err, timeout)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' コマンド処理
    ''' </summary>
    ''' <param name="rcv">受信データ</param>
    Protected Overridable Sub RcvCommand(ByVal rcv As String, ByRef snd As String)
    End Sub
#End Region

#Region "Private Sub"

    ''' <summary>
    ''' 暗号化後文字列送信
    ''' </summary>
    ''' <param name="data">[I ]送信データ</param>
    ''' <param name="err">[ O]エラー時にエラー内容を格納</param>
    ''' <param name="timeout">Send待ちのタイムアウト(msec)</param>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function SendString(ByVal data As String, ByRef err As String, Optional ByVal timeout As Integer = 60000) As Integer
        SendString = 1
        Try
            Dim byteMsg() As Byte = Nothing
            If data IsNot Nothing Then
                byteMsg = System.Text.Encoding.Unicode.GetBytes(data)
            End If
            SendString = Send(byteMsg, err, timeout)
        Catch ex As Exception
            SendString = 2
            err = "文字列送信エラー:" & SendString & "(" & ex.Message & ")"
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 暗号化後送信
    ''' </summary>
    ''' <param name="data">[I ]送信データ</param>
    ''' <param name="err">[ O]エラー時にエラー内容を格納</param>
    ''' <param name="timeout">Send待ちのタイムアウト(msec)</param>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function Send(ByVal data() As Byte, ByRef err As String, Optional ByVal timeout As Integer = 60000) As Integer
        ' Uses the same framing as the client: one encrypted block per message, flushed, with no
        ' length prefix. Codes are 0 sent, 5 no stream, 6 not writable, and 4 an exception, with
        ' err set.
        Send = 3
        Try
            If (comStream IsNot Nothing) Then

                ' The 60000 ms default applies only when no timeout is passed. Values of 0 or less
                ' leave the earlier WriteTimeout in place.
                If timeout > 0 Then
                    comStream.WriteTimeout = timeout
                End If

                If comStream.CanWrite = True Then

                    If compressFlag Then
                        Dim compressResult() As Byte = Compress.Compress(data)
                        Dim byteMsg() As Byte = Encrypt.EncryptBuffer(compressResult, comPassword)
                        comStream.Write(byteMsg, 0, byteMsg.Length)
                        comStream.Flush()
                    Else
                        Dim byteMsg() As Byte = Encrypt.EncryptBuffer(data, comPassword)
                        comStream.Write(byteMsg, 0, byteMsg.Length)
                        comStream.Flush()
                    End If

                    Send = 0
                Else
                    Send = 6
                End If
            Else
                Send = 5
            End If
        Catch ex As Exception
            Send = 4
            err = "送信エラー：" & Send & "(" & ex.Message & ")"
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 文字列受信(内部で文字列へ変換)
    ''' </summary>
    ''' <param name="data">[ O]返答データ</param>
    ''' <param name="err">[ O]エラー時にエラー内容を格納</param>
    ''' <param name="timeout">Send待ちのタイムアウト(msec)</param>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function ReceiveString(ByRef data As String, ByRef err As String, ByVal timeout As Integer) As Integer
        ReceiveString = 1
        Try
            Dim ret As Integer
            Dim buffer(-1) As Byte

            ret = Receive(buffer, err, timeout)
            If ret = 0 Then
                ReceiveString = 0
                ' Decodes the whole buffer as UTF-16 little-endian, matching the client's
                ' SendString.
                data = System.Text.Encoding.Unicode.GetString(buffer)
            Else
                err = "文字列受信エラー:" & ret & "(" & err & ")"
            End If
        Catch ex As Exception
            ReceiveString = 2
            err = "文字列受信エラー:" & ReceiveString & "(" & ex.Message & ")"
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 復号後受信
    ''' </summary>
    ''' <param name="data">[ O]返答データ</param>
    ''' <param name="err">[ O]エラー時にエラー内容を格納</param>
    ''' <param name="timeout">Send待ちのタイムアウト(msec)</param>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function Receive(ByRef data() As Byte, ByRef err As String, ByVal timeout As Integer) As Integer
        ' Codes: 0 decrypted; 2 a Read failed or timed out; 3 no stream, stream not readable, or
        ' nothing decrypted; 4 other exceptions.
        Receive = 3
        Try
            If (comStream IsNot Nothing) Then

                If timeout > 0 Then
                    comStream.ReadTimeout = timeout
                End If

                If comStream.CanRead = True Then

                    Dim readBuffer(1023) As Byte
                    Dim numberOfBytesRead As Integer = 0
                    Dim byteReceivedMsg(-1) As Byte
                    Dim byteDecrypt() As Byte = New Byte() {}

                    Dim streamData As New List(Of Byte)

                    Do
                        Try
                            numberOfBytesRead = comStream.Read(readBuffer, 0, readBuffer.Length)
                        Catch ex As Exception
                            Receive = 2
                            err = "受信エラー:" & Receive & "(" & ex.Message & ")"
                            Exit Do
                        End Try

                        ' Appends all 1024 bytes and then trims the unread tail. For a 300-byte
                        ' read, the last 724 are removed. A 0-byte read, returned when the peer
                        ' has closed, adds nothing in net.
                        streamData.AddRange(readBuffer)
                        '今回読み込んだbyte以外を指定された長さ内から消す
                        streamData.RemoveRange(streamData.Count - readBuffer.Length + numberOfBytesRead, readBuffer.Length - numberOfBytesRead)

                        ' Up to ten decrypt tries while no more data is pending, with a one-second
                        ' pause after each failure. An incomplete or undecryptable message
                        ' therefore waits about ten seconds before the outer loop checks for more
                        ' data.
                        For idx As Integer = 1 To 10
                            'Streamにまだデータがある場合は次へ
                            If (comStream.DataAvailable = False) Then
                                Try
                                    byteDecrypt = Encrypt.DecryptBuffer(streamData.ToArray, comPassword)
                                    Receive = 0
                                Catch ex As Exception
                                    Thread.Sleep(1000)
                                End Try
                            End If
                        Next
                    Loop While (comStream.DataAvailable = True)

                    If Receive = 0 Then

                        If compressFlag = True Then
                            data = Compress.Decompress(byteDecrypt)
                        Else
                            data = byteDecrypt
                        End If

                    ElseIf Receive <> 2 Then
                        err = "受信エラー:(復号)"
                    Else
                        'nop
                    End If

                Else
                End If
            Else
            End If
        Catch ex As Exception
            Receive = 4
            err = "受信エラー:" & Receive & "(" & ex.Message & ")"
        Finally
        End Try
    End Function

    ''' <summary>
    ''' クローズ
    ''' </summary>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function Close() As Integer
        Close = 1
        Try
            ' Raised before teardown because RemoteEndPoint needs the live socket. An exception
            ' here or in a handler is swallowed so that the cleanup below still runs.
            OnDisconnectedClient(New ServerEventArgs(comClient.Client.RemoteEndPoint.ToString))
        Catch ex As Exception

        End Try

        Try
            If (comStream IsNot Nothing) Then
                Try
                    comStream.Close()
                    comStream.Dispose()
                Finally
                    comStream = Nothing
                End Try
            End If

            ' Shutdown errors are ignored, the socket is closed and cleared in the Finally, and
            ' the outer Finally closes the TcpClient, so both fields end as Nothing. No lock is
            ' taken, since after Start these fields are used only by the worker thread.
            If comClient IsNot Nothing AndAlso _
                comClient.Client IsNot Nothing Then
                Try
                    If comClient.Client.Connected = True Then
                        comClient.Client.Shutdown(SocketShutdown.Both)  '2006.01.12 追加
                    End If
                Catch
                Finally
                    comClient.Client.Close()
                    comClient.Client = Nothing
                End Try
            End If

            Close = 0
        Catch ex As Exception
            Close = 2
        Finally
            If comClient IsNot Nothing Then
                comClient.Close()
                comClient = Nothing
            End If
        End Try
    End Function

#End Region

End Class

#Region "EventArgs"

''' <summary>
''' Carries data for DisconnectedClient. Each constructor fills only its own fields, so the message
''' constructor leaves both indexes at 0 and the index constructor leaves Message as Nothing.
''' </summary>
Public Class ServerEventArgs

#Region "Event Member"
    Private _nListIndex As Integer
    Private _nUserIndex As Integer
    Private _strMsg As String
#End Region

#Region "Event Property"

    Public ReadOnly Property ListIndex() As Integer
        Get
            Return _nListIndex
        End Get
    End Property

    Public ReadOnly Property UserIndex() As Integer
        Get
            Return _nUserIndex
        End Get
    End Property

    Public ReadOnly Property Message() As String
        Get
            Return _strMsg
        End Get
    End Property
#End Region

#Region "Constructor"

    Public Sub New(ByVal nListIndex As Integer, ByVal nUserIndex As Integer)
        _nListIndex = nListIndex
        _nUserIndex = nUserIndex
    End Sub

    Public Sub New(ByVal strMsg As String)
        _strMsg = strMsg
    End Sub
#End Region

End Class
#End Region
