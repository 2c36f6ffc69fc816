Imports System.Net.Sockets
Imports System.Threading

Public Class ClientCom

#Region "Member"
    ''' <summary>
    ''' Host and port stored by the constructor and used only by DeviceCheckIn when it opens the
    ''' connection.
    ''' </summary>
    Private hostAddress As String = Nothing
    Private hostPort As Integer = 0

    ''' <summary>
    ''' Sent in the logon line as "LOGON id password". The server echoes the id back, and
    ''' DeviceCheckIn accepts the login only if that echo parses as an integer from 0 to 999.
    ''' </summary>
    Private userID As String = Nothing
    Private userPassword As String = Nothing

    ''' <summary>
    ''' Current connection and its stream. connect replaces them, and Close disposes them and sets
    ''' both to Nothing. After that, Send returns 5 and Receive returns 3.
    ''' </summary>
    Private comClient As TcpClient = Nothing
    Private comStream As NetworkStream = Nothing
    ''' <summary>
    ''' Lock for the socket. IsAlive and GetResponse hold it around a whole send/receive pair so
    ''' that replies to concurrent callers cannot be swapped. connect and Close hold it while they
    ''' replace or release the connection.
    ''' </summary>
    Private ReadOnly syncSocketObject As New Object

    ''' <summary>
    ''' When True, outgoing data is compressed before encryption and incoming data is decompressed
    ''' after decryption. comPassword is the key handed to Encrypt in both directions, so it must
    ''' equal the key given to the server side.
    ''' </summary>
    Private compressFlag As Boolean = False
    Private comPassword As String = Nothing

    ''' <summary>
    ''' Result code of the logon handshake run by the constructor. 0 means connected and logged in;
    ''' any other value is the failing DeviceCheckIn code.
    ''' </summary>
    Private state As Integer = 0

#End Region

#Region "Public"

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Dim ret As Boolean = False
            ' Reports only the stored handshake result and does not probe the socket. IsAlive is
            ' the call that checks whether the server still answers.
            If state = 0 Then
                ret = True
            End If
            Return ret
        End Get
    End Property
#End Region

#Region "Public Method"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="host">ホスト名</param>
    ''' <param name="port">ポート番号</param>
    ''' <param name="key">暗号キー</param>
    ''' <param name="id">サーバー側に送信するID</param>
    ''' <param name="password">サーバー側に送信するパスワード</param>
    ''' <remarks>パスワードは呼び出し元にて入力してもらう</remarks>
    Sub New(ByVal host As String, ByVal port As Integer, ByVal key As String, ByVal id As String, ByVal password As String, Optional ByVal timeout As Integer = 0)
        hostAddress = host
        hostPort = port
        comPassword = key
        userID = id
        userPassword = password
        ' The handshake runs synchronously inside the constructor, so an instance is connected and
        ' logged in as soon as IsOpen is True. The timeout applies to the logon's send and
        ' receive.
        state = DeviceCheckIn(timeout)
        If state <> 0 Then
            Me.Finalize()
        End If
    End Sub

    ''' <summary>
    ''' サーバー側に終了コマンドを送信後、Finalizeを呼び出す
    ''' </summary>
    ''' <param name="timeout">Send待ちのタイムアウト(msec)</param>
    Public Sub ComExit(Optional ByVal timeout As Integer = 0)
        ' No reply is read, because the server ends its command loop and closes the connection on
        ' EXIT without answering.
        SendString("EXIT", timeout)
        Me.Finalize()
    End Sub

    ''' <summary>
    ''' サーバー側の生存確認
    ''' </summary>
    ''' <param name="timeout">Send待ちのタイムアウト(msec)</param>
    ''' <returns>サーバーからOKが返った場合True</returns>
    Public Function IsAlive(Optional ByVal timeout As Integer = 0) As Boolean
        Dim err As String
        Dim res As String = Nothing
        err = Nothing
        SyncLock Me.syncSocketObject
            ' True only when the send and the receive both return 0 and the reply is exactly "OK",
            ' which the server sends for ISALIVE by itself. Any failure or any other reply gives
            ' False.
            If SendString("ISALIVE", timeout) = 0 AndAlso ReceiveString(res, err, timeout) = 0 AndAlso res = "OK" Then
                Return True
            End If
        End SyncLock
        Return False
    End Function

    ''' <summary>
    ''' サーバー側にコマンドを送信
    ''' </summary>
    ''' <param name="msg">送信コマンド文字列</param>
    ''' <param name="res">res:サーバーからの返答 res Is Nothing の場合は何も返ってこない</param>
    ''' <param name="timeout">Send待ちのタイムアウト(msec)</param>
    ''' <returns>0以外の場合は失敗 [1]初期化NG [2]送信NG [3]受信NG</returns>
    Public Function GetResponse(ByVal msg As String, ByRef res As String, Optional ByVal timeout As Integer = 0) As Integer
        Dim err As String = Nothing
        ' Starts at 1, becomes 3 for any send failure, and otherwise takes the ReceiveString code,
        ' where 0 means res holds the decoded reply.
        GetResponse = 1
        SyncLock Me.syncSocketObject
            Try
                GetResponse = SendString(msg, timeout)
                If GetResponse = 0 Then
                    GetResponse = ReceiveString(res, err, timeout)
                Else
                    GetResponse = 3
                End If
            Catch ex As Exception

            End Try
        End SyncLock
    End Function

#End Region

#Region "Private Method"
    ''' <summary>
    ''' 接続
    ''' </summary>
    ''' <param name="timeout">Send待ちのタイムアウト(msec)</param>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function DeviceCheckIn(Optional ByVal timeout As Integer = 0) As Integer
        Dim err As String = Nothing
        Dim res As String = Nothing
        Dim msg As String
        ' Codes: 1 or 2 come from connect; 3 means the logon could not be sent; 4 means the reply
        ' is not "OK" followed by a word; 5 means the echoed id is outside 0 to 999; 2 means any
        ' exception; 0 means success.
        DeviceCheckIn = 1
        Dim result() As String
        Try
            DeviceCheckIn = connect(hostAddress, hostPort)
            If DeviceCheckIn = 0 Then
                ' The server splits this line on spaces into at most three parts. The password
                ' part therefore keeps the trailing vbNewLine and may contain spaces, while a
                ' space inside userID would change which word the server echoes.
                msg = ComCommands.Logon & " " & userID & " " & userPassword & vbNewLine
                res = Nothing
                DeviceCheckIn = SendString(msg, timeout)

                If DeviceCheckIn = 0 Then
                    ' The receive code is not kept here. If the receive fails, res stays Nothing,
                    ' Split throws, and the catch turns the result into 2.
                    DeviceCheckIn = ReceiveString(res, err, timeout)
                    ' Example: the reply "OK 12" splits into "OK" and "12", and CInt gives 12,
                    ' which is in range, so the result is 0. A non-numeric second word makes CInt
                    ' throw and yields 2.
                    result = res.Split(CChar(" "))
                    If result(0) = ComCommands.ResOK AndAlso result.Length > 1 Then
                        Dim id As Integer = CInt(result(1))
                        If (0 <= id And id < 1000) Then
                            DeviceCheckIn = 0
                        Else
                            DeviceCheckIn = 5
                        End If
                    Else
                        DeviceCheckIn = 4
                    End If
                Else
                    DeviceCheckIn = 3  'NG
                End If
            End If


        Catch ex As Exception
            DeviceCheckIn = 2  '初期化NG
        Finally
        End Try
    End Function

    ''' <summary>
    ''' サーバーにコネクト
    ''' </summary>
    ''' <param name="host">[I ]</param>
    ''' <param name="port">[I ]</param>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function connect(ByVal host As String, ByVal port As Integer) As Integer
        connect = 1
        Try
            ' Returns 1 without touching the socket when host is Nothing or port is 0. A failed
            ' Connect or GetStream throws, which maps to 2.
            If host IsNot Nothing AndAlso port <> 0 Then
                SyncLock syncSocketObject
                    ' Any earlier connection is torn down first, so its socket and stream are
                    ' released before the fields are replaced.
                    If (comClient IsNot Nothing OrElse comStream IsNot Nothing) Then
                        Close()
                    End If
                    comClient = New TcpClient
                    comClient.Connect(host, port)
                    comStream = comClient.GetStream         'NetworkStream取得
                    connect = 0
                End SyncLock
            End If
        Catch ex As Exception
            connect = 2
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 暗号化後文字列送信
    ''' </summary>
    ''' <param name="data"></param>
    ''' <param name="timeout">Send待ちのタイムアウト(msec)</param>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function SendString(ByVal data As String, Optional ByVal timeout As Integer = 0) As Integer
        SendString = 1
        Try
            Dim byteMsg() As Byte = Nothing
            If data IsNot Nothing Then
                ' Encoding.Unicode is UTF-16 little-endian, two bytes per character, and both
                ' receive paths decode with the same encoding. A Nothing string is passed on as a
                ' Nothing array.
                byteMsg = System.Text.Encoding.Unicode.GetBytes(data)
            End If
            SendString = Send(byteMsg, timeout)
        Catch ex As Exception
            SendString = 2
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 暗号化後送信
    ''' </summary>
    ''' <param name="data"></param>
    ''' <param name="timeout">Send待ちのタイムアウト(msec)</param>
    ''' <returns>成功:0 失敗:0以外</returns>
    Private Function Send(ByVal data() As Byte, Optional ByVal timeout As Integer = 0) As Integer
        ' Codes: 0 sent, 5 no stream, 6 stream not writable, 4 an exception from compression,
        ' encryption or Write.
        Send = 3
        Try
            If (comStream IsNot Nothing) Then

                ' A timeout of 0 or less leaves WriteTimeout unchanged, so a value set by an
                ' earlier call stays in force.
                If timeout > 0 Then
                    comStream.WriteTimeout = timeout
                End If

                If comStream.CanWrite = True Then

                    If compressFlag Then
                        Dim compressResult() As Byte = Compress.Compress(data)
                        ' Each message goes out as one encrypted block, flushed, with no length
                        ' prefix. The receiver finds the end of a message by reading until no data
                        ' is pending and the bytes gathered so far decrypt.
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
    Private Function ReceiveString(ByRef data As String, ByRef err As String, Optional ByVal timeout As Integer = 0) As Integer
        ReceiveString = 1
        Try
            Dim ret As Integer
            Dim buffer(-1) As Byte

            ret = Receive(buffer, err, timeout)
            If ret = 0 Then
                ReceiveString = 0
                ' On success the decrypted bytes are decoded as UTF-16 to mirror SendString. On
                ' failure data is left untouched and err carries the Receive code with its text.
                data = System.Text.Encoding.Unicode.GetString(buffer, 0, buffer.Length)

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
    Private Function Receive(ByRef data() As Byte, ByRef err As String, Optional ByVal timeout As Integer = 0) As Integer
        ' Codes: 0 decrypted; 2 a Read failed, including an expired ReadTimeout; 3 no stream,
        ' stream not readable, or nothing decrypted; 4 other exceptions such as a failed
        ' decompression.
        Receive = 3
        Try
            If (comStream IsNot Nothing) Then

                If timeout > 0 Then
                    ' With 0 the stream keeps its earlier ReadTimeout, which is infinite for a new
                    ' NetworkStream, so Read can block until the server sends.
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

                        ' The whole 1024-byte buffer is appended and its unread tail is then
                        ' removed. Example: a 300-byte read grows the list from 0 to 1024, then
                        ' 724 bytes are removed starting at index 1024 - 1024 + 300 = 300, leaving
                        ' 300. A full read removes nothing.
                        streamData.AddRange(readBuffer)
                        '今回読み込んだbyte以外を指定された長さ内から消す
                        streamData.RemoveRange(streamData.Count - readBuffer.Length + numberOfBytesRead, readBuffer.Length - numberOfBytesRead)

                        ' Up to ten tries per read. Whenever no more data is pending, the bytes so
                        ' far are decrypted. A failed decrypt is taken as an incomplete message
                        ' and followed by a 500 ms wait, so this takes about five seconds at most
                        ' before the outer loop checks for more data.
                        For idx As Integer = 1 To 10
                            'Streamにまだデータがある場合は次へ
                            If (comStream.DataAvailable = False) Then
                                Try
                                    byteDecrypt = Encrypt.DecryptBuffer(streamData.ToArray, comPassword)
                                    Receive = 0
                                Catch ex As Exception
                                    Thread.Sleep(500)
                                End Try
                            End If
                        Next

                    Loop While (comStream.DataAvailable = True)

                    ' Receive still being 3 here means no attempt decrypted, which is reported as
                    ' a decryption error. A 2 keeps the read error text already set.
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
        ' SyncLock uses Monitor, which is re-entrant, so Close can be called from connect while
        ' connect already holds this lock.
        SyncLock syncSocketObject
            Try
                If (comStream IsNot Nothing) Then
                    Try
                        comStream.Close()
                        comStream.Dispose()
                    Finally
                        comStream = Nothing
                    End Try
                End If

                ' Shutdown errors are ignored, and the Finally still closes the socket and clears
                ' it. The outer Finally closes the TcpClient even when an earlier step throws, so
                ' both fields end as Nothing.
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
        End SyncLock
    End Function

#End Region

End Class
