''' <summary>
''' Sends store-code and register-code edit requests to the host at Config.GetConnectAddress and
''' GetConnectPort, and turns the text reply into an integer status. Each call opens its own
''' ClientCom, sends one tab-separated command, parses the reply and closes the connection in
''' Finally, so nothing is kept between calls. The "on" request also hands back the host's store and
''' register codes through ByRef arguments.
''' </summary>
Public Class SendComEditStoreCodeRegCode

    ''' <summary>
    ''' 店コード・端末コード設定
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function SetEditOnStoreCodeRegCode(ByVal type As Integer, ByVal version As Double, ByVal storeCode As Integer, ByVal regCode As Integer, ByRef editStoreCode As Integer, ByRef editRegCode As Integer) As Integer
        ' Possible results: 0 when the first reply field is OK, 1 for any other first field, -2
        ' when the connection does not open, -3 for an empty reply, and -4 when the reply does not
        ' split into exactly three fields.
        Dim ret As Integer = -1 'NG

        Dim client As ClientCom = Nothing

        Try
            client = New ClientCom(Config.GetConnectAddress(), Config.GetConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 10000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '送信内容をホストに投げる
                Dim sendString As String = "SET_EDITON_STORECODEREGCODE" & vbTab & CStr(type) & vbTab & CStr(version) & vbTab & CStr(storeCode) & vbTab & CStr(regCode)
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 Then

                    Dim vals As String() = receiveString.Split(vbTab.ToCharArray)
                    If vals IsNot Nothing AndAlso vals.Length = 3 Then
                        ' A reply of OK<tab>12<tab>3 sets editStoreCode to 12 and editRegCode to 3
                        ' and returns 0. Both codes are written before the status is checked, so
                        ' they are filled even when the result is 1. A non-numeric field makes
                        ' CInt throw, and Finally still closes the client.
                        editStoreCode = CInt(vals(1))

                        editRegCode = CInt(vals(2))
                        If vals(0) = "OK" Then
                            ret = 0
                        Else
                            ret = 1
                        End If
                    Else
                        ret = -4 '妥当ではない値
                    End If
                Else
                    ret = -3 '値を取得できない
                End If
                ''''''''''''''''''''''''''''''''''''''''''''''''
            Else
                ret = -2 'Connectできない
            End If
        Finally
            ' This runs on every path, including an exception, so the connection is released
            ' whether or not the reply parsed.
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret
    End Function
    Public Shared Function SetEditOffStoreCodeRegCode(ByVal type As Integer, ByVal storeCode As Integer, ByVal regCode As Integer) As Integer
        ' Unlike the "on" call, this has only two outcomes: 0 when the whole reply is exactly OK,
        ' and -1 for everything else, including a failed connection or an empty reply.
        Dim ret As Integer = -1 'NG

        Dim client As ClientCom = Nothing

        Try
            client = New ClientCom(Config.GetConnectAddress(), Config.GetConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 10000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '送信内容をホストに投げる
                Dim sendString As String = "SET_EDITOFF_STORECODEREGCODE" & vbTab & CStr(type) & vbTab & CStr(storeCode) & vbTab & CStr(regCode)
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 Then

                    If receiveString = "OK" Then
                        ret = 0
                    End If
                End If
                ''''''''''''''''''''''''''''''''''''''''''''''''
            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret
    End Function
End Class
