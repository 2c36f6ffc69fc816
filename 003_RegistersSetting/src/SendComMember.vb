''' <summary>
''' Wraps member lookups and updates as single text exchanges with remote hosts. Each public method
''' opens a ClientCom, sends a command name followed by tab-separated arguments, reads one reply,
''' maps its fields onto ByRef outputs and closes the connection in Finally. Most calls go to the
''' point server from Config.GetPointConnectAddress, while GetMemberSalesData and the last-purchase
''' lookup use Config.GetConnectAddress. GetMemberInfoByMemberCode chains into
''' GetMemberInfoByMemberCodeSub, which asks the host or the local DB depending on configuration.
''' Methods return 0 on success and 1 otherwise, a few return 2 for specific replies, and no state
''' is shared between calls.
''' </summary>
Public Class SendComMember

    ''' <summary>
    ''' 会員コードから会員名称・メール・ポイントを取得する(商品券・積立券用)
    ''' </summary>
    ''' <param name="memberCode"></param>
    ''' <param name="storeCode"></param>
    ''' <returns></returns>
    Public Shared Function GetMemberInfoByMemberCode( _
                            ByVal memberCode As Double, _
                            ByVal storeCode As Integer, _
                            ByVal trainingMode As Boolean, _
                            ByRef name As String, _
                            ByRef email As String, _
                            ByRef point As Double, _
                            ByRef disenabled As Boolean, _
                            ByRef lastDay As Date, _
                            ByRef lastTotal As Double, _
                            ByRef lastRegi As Integer, _
                            ByRef phone As String, _
                            ByRef pro As Boolean _
                            ) As Integer

        ' The result stays 1, and the name, email, point and flag outputs keep the caller's
        ' values, unless the reply is non-empty, is not NG, and has at least four fields.
        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing

        Try
            ' The point server is used with 3000 passed to the constructor and 5000 as the reply
            ' wait, which is shorter than the 10000 the other lookups in this class use.
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '会員マスタ情報検索(会員コード)　送>>
                Dim sendString As String = "GET_MEMBERINFO_BY_MEMBERCODE" & vbTab & CStr(memberCode) & vbTab & CStr(storeCode) & vbTab & CStr(CInt(IIf(trainingMode, 0, -1)))
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 5000)
                '会員マスタ情報検索(会員コード)　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString <> "NG" Then

                    ' 会員マスタ情報検索(会員コード) 受信内容>>取得
                    Dim vals As String() = receiveString.Split(vbTab.ToCharArray)
                    ' Fields arrive in this order: name, email, point, disabled flag, then an
                    ' optional phone and an optional pro flag. For N<tab>E<tab>120<tab>0, point
                    ' becomes 120 and disenabled becomes False, while phone and pro keep the
                    ' values the caller passed. A non-numeric third field makes CDbl throw.
                    If vals IsNot Nothing AndAlso vals.Length >= 4 Then
                        name = vals(0)
                        email = vals(1)
                        point = CDbl(vals(2))
                        If vals(3) = "1" Then
                            disenabled = True
                        Else
                            disenabled = False
                        End If
                        If vals.Length >= 5 Then
                            phone = vals(4)
                        End If
                        'プロ会員
                        If vals.Length >= 6 Then
                            ' pro is only ever set to True here. Any sixth field other than T, or
                            ' no sixth field, leaves the caller's value.
                            If vals(5) = "T" Then
                                pro = True
                            End If
                        End If

                        ' The last-purchase lookup runs while the first connection is still open,
                        ' and its return value is ignored. Success therefore depends only on the
                        ' first reply. An exception thrown inside the lookup, such as a bad date,
                        ' escapes through this method.
                        GetMemberInfoByMemberCodeSub(memberCode, storeCode, trainingMode, lastDay, lastTotal, lastRegi)

                        ret = 0
                    End If
                End If
                '会員マスタ情報検索(会員コード)　<<受信内容を取得

            End If
        Finally
            ' The same close-in-Finally pattern ends every method in this class. ComExit is called
            ' only for a client that actually opened.
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function
    ''' <summary>
    ''' Fills the last purchase date, total and register either from the main host or, when no
    ''' connect address is set or GetOwnInfoSalesSearch is not 0, from DB.GetMemberLastBuy. It
    ''' returns 0 only when the host path parses a reply.
    ''' </summary>
    Private Shared Function GetMemberInfoByMemberCodeSub(ByVal memberCode As Double, _
                                    ByVal storeCode As Integer, _
                                    ByVal trainingMode As Boolean, _
                                    ByRef lastDay As Date, _
                                    ByRef lastTotal As Double, _
                                    ByRef lastRegi As Integer) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing


        Try
            ' The outputs are cleared first, so every early exit below hands back Nothing, 0 and 0
            ' rather than the caller's values.
            lastDay = Nothing
            lastTotal = 0
            lastRegi = 0
            If Config.GetConnectAddress IsNot Nothing AndAlso Config.GetConnectAddress.Length > 0 AndAlso _
                    Config.GetOwnInfoSalesSearch() = 0 Then

                client = New ClientCom(Config.GetConnectAddress(), Config.GetConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
                If client Is Nothing OrElse client.IsOpen = False Then
                    ' Returning inside Try still runs Finally, which finds the client not open and
                    ' skips ComExit.
                    Return ret
                End If
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '会員マスタ情報検索(会員コード)　送>>
                Dim sendString As String = "GET_MEMBERINFOLAST_BY_MEMBERCODE" & vbTab & CStr(memberCode) & vbTab & CStr(storeCode) & vbTab & CStr(CInt(IIf(trainingMode, 0, -1)))
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '会員マスタ情報検索(会員コード)　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString <> "NG" Then

                    ' 会員マスタ情報検索(会員コード) 受信内容>>取得
                    Dim vals As String() = receiveString.Split(vbTab.ToCharArray)
                    ' Extra fields beyond three are ignored. Fewer than three, or an NG reply,
                    ' leaves the cleared defaults and a result of 1.
                    If vals IsNot Nothing AndAlso vals.Length >= 3 Then
                        ' The date field must be exactly 14 digits in yyyyMMddHHmmss form,
                        ' otherwise ParseExact throws. The total and register use TryParse, so
                        ' unparseable text there becomes 0 without failing.
                        lastDay = DateTime.ParseExact(vals(0), "yyyyMMddHHmmss", New System.Globalization.DateTimeFormatInfo())
                        Double.TryParse(vals(1), lastTotal)
                        Integer.TryParse(vals(2), lastRegi)
                        ret = 0
                    End If
                End If
                '会員マスタ情報検索(会員コード)　<<受信内容を取得
            Else
                ' This branch passes 0 as the second argument and leaves ret at 1 whatever the DB
                ' call returns. Its only caller does not read ret.
                DB.GetMemberLastBuy(memberCode, 0, trainingMode, lastDay, lastTotal, lastRegi)
            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 会員マスタ情報検索(会員コード)
    ''' </summary>
    ''' <param name="memberCode"></param>
    ''' <returns></returns>
    Public Shared Function GetMemberSalesData(ByVal memberCode As Double, _
                                    ByVal storeCode As Integer, _
                                    ByVal trainingMode As Boolean, _
                                    ByRef data1 As String, _
                                    ByRef data2 As String, _
                                    ByRef total As Double) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing

        Try
            ' Unlike the other member lookups, this one goes to the main host rather than the
            ' point server.
            client = New ClientCom(Config.GetConnectAddress(), Config.GetConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '会員マスタ情報検索(会員コード)　送>>
                Dim sendString As String = "GET_MEMBER_SALESDATA" & vbTab & CStr(memberCode) & vbTab & CStr(storeCode) & vbTab & CStr(CInt(IIf(trainingMode, 0, -1)))
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '会員マスタ情報検索(会員コード)　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString <> "NG" Then

                    ' 会員マスタ情報検索(会員コード) 受信内容>>取得
                    Dim vals As String() = receiveString.Split(vbTab.ToCharArray)
                    ' At least three fields are needed and only the first three are read. data1
                    ' and data2 are copied as text, and total must be numeric for CDbl.
                    If vals IsNot Nothing AndAlso vals.Length >= 3 Then
                        data1 = vals(0)
                        data2 = vals(1)
                        total = CDbl(vals(2))
                        ret = 0
                    End If
                End If
                '会員マスタ情報検索(会員コード)　<<受信内容を取得

            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 電話番号から会員情報を取得する
    ''' </summary>
    ''' <param name="phoneNumber"></param>
    ''' <returns></returns>
    Public Shared Function GetMemberInfoByPhoneCode(ByVal phoneNumber As String, _
                    ByRef memberCode As Double(), _
                    ByRef name As String(), _
                    ByRef email As String(), _
                    ByRef pro As Boolean(), _
                    ByRef point As Double(), _
                    ByRef disenabled As Boolean()) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing


        Try
            ' No NG check follows for this search. The reply's first line must be OK instead.
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '会員マスタ情報検索(電話番号)　送>>
                Dim sendString As String = "GET_MEMBERINFO_BY_PHONENUMBER" & vbTab & phoneNumber
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '会員マスタ情報検索(電話番号)　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 Then

                    ' 会員マスタ情報検索(電話番号) 受信内容>>取得
                    Dim vals As String() = receiveString.Replace(vbCrLf, vbLf).Split(vbLf.ToCharArray)
                    ' At least one row after the status line is required. A reply of just OK
                    ' returns 1 and leaves the arrays as the caller passed them.
                    If vals IsNot Nothing AndAlso vals.Length > 1 Then
                        If vals(0) = "OK" Then
                            Dim val As String() = Nothing
                            ' ReDim takes an upper bound, so Length - 2 gives one slot per data
                            ' line. For example, OK\nrowA\nrowB gives vals.Length 3 and arrays of
                            ' two elements, filled from vals(1) and vals(2).
                            ReDim memberCode(vals.Length - 2)
                            ReDim name(vals.Length - 2)
                            ReDim email(vals.Length - 2)
                            'プロ会員
                            ReDim pro(vals.Length - 2)
                            ReDim point(vals.Length - 2)
                            ReDim disenabled(vals.Length - 2)
                            For i As Integer = 0 To vals.Length - 2
                                val = vals(i + 1).Split(vbTab.ToCharArray)
                                ' A row without exactly six fields keeps its slot but stays 0,
                                ' Nothing or False. An empty final line left by a trailing newline
                                ' produces such a slot too.
                                If val.Length = 6 Then

                                    memberCode(i) = CDbl(val(0))
                                    name(i) = val(1)
                                    email(i) = val(2)
                                    'プロ会員か
                                    pro(i) = IIf(val(3) = "0", False, True)
                                    point(i) = CDbl(val(4))

                                    '　無効な会員かどうか
                                    disenabled(i) = IIf(val(5) = "0", False, True)

                                End If
                            Next
                            ' Success is reported as soon as the status line is OK, even if no row
                            ' had six fields.
                            ret = 0
                        End If
                    End If
                    '会員マスタ情報検索(電話番号)　<<受信内容を取得
                End If
            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 会員名称から会員情報を取得する
    ''' </summary>
    ''' <param name="memberName"></param>
    ''' <returns></returns>
    Public Shared Function GetMemberInfoByMemberName(ByVal memberName As String, _
                    ByRef memberCode As Double(), _
                    ByRef name As String(), _
                    ByRef email As String(), _
                    ByRef pro As Boolean(), _
                    ByRef point As Double(), _
                    ByRef disenabled As Boolean()) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing

        Try
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '会員マスタ情報検索(会員名前)　送>>
                Dim sendString As String = "GET_MEMBERINFO_BY_MEMBERNAME" & vbTab & memberName
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '会員マスタ情報検索(会員名前)　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 Then

                    ' 会員マスタ情報検索(会員名前) 受信内容>>取得
                    Dim vals As String() = receiveString.Replace(vbCrLf, vbLf).Split(vbLf.ToCharArray)
                    If vals IsNot Nothing AndAlso vals.Length > 1 Then
                        If vals(0) = "OK" Then
                            Dim val As String() = Nothing
                            ReDim memberCode(vals.Length - 2)
                            ReDim name(vals.Length - 2)
                            ReDim email(vals.Length - 2)
                            'プロ会員
                            ReDim pro(vals.Length - 2)
                            ReDim point(vals.Length - 2)
                            ReDim disenabled(vals.Length - 2)
                            For i As Integer = 0 To vals.Length - 2
                                val = vals(i + 1).Split(vbTab.ToCharArray)
                                ' Each row must have exactly six fields, in the order code, name,
                                ' email, pro flag, point, disabled flag.
                                If val.Length = 6 Then

                                    memberCode(i) = CDbl(val(0))
                                    name(i) = val(1)
                                    email(i) = val(2)
                                    'プロ会員か
                                    pro(i) = IIf(val(3) = "0", False, True)
                                    point(i) = CDbl(val(4))

                                    '　無効な会員かどうか
                                    disenabled(i) = IIf(val(5) = "0", False, True)

                                End If
                            Next
                            ' As with the phone search, a status line of OK with at least one
                            ' following line returns 0 regardless of how many rows parsed.
                            ret = 0
                        End If
                    End If
                    '会員マスタ情報検索(会員名前)　<<受信内容を取得

                End If
            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 会員コードからポイントを取得する
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetMemberPoint(ByVal memberCode As Double, _
                    ByRef point As Double) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing


        Try
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '会員ポイント情報検索(会員コード)　送>>
                Dim sendString As String = "GET_MEMBERPOINT" & vbTab & CStr(memberCode)
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '会員ポイント情報検索(会員コード)　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString <> "NG" Then

                    ' 会員ポイント情報検索(会員コード) 受信内容>>取得
                    point = CDbl(receiveString)
                    ret = 0
                End If
                '会員ポイント情報検索(会員コード)　<<受信内容を取得

            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 会員ポイント情報更新
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function EditMemberPoint(ByVal memberCode As Double, ByVal usePoint As Double, _
                                           ByRef updatePoint As Double, ByVal minusOKFlag As Integer, _
                                           ByVal moveFlag As Integer) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing


        Try
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '会員ポイント情報更新　送>>
                Dim sendString As String = "EDIT_MEMBERPOINT" & vbTab & CStr(memberCode) & vbTab & _
                                           Config.GetPointConnectCode() & vbTab & _
                                           CStr(usePoint) & vbTab & CStr(minusOKFlag) & _
                                           vbTab & CStr(moveFlag)

                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '会員ポイント情報更新　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString <> "NG" Then

                    ' 会員ポイント情報更新 受信内容>>取得
                    updatePoint = CDbl(receiveString)
                    ret = 0
                End If
                '会員ポイント情報更新　<<受信内容を取得

            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 会員コードから会員情報を取得する
    ''' </summary>
    ''' <param name="memberCode">会員コード</param>
    ''' <param name="name">会員名称</param>
    ''' <param name="disenabled">無効会員かどうか？</param>
    ''' <param name="point">ポイント</param>
    ''' <param name="phoneNumber1">電話番号1</param>
    ''' <param name="phoneNumber2">電話番号2</param>
    ''' <param name="birthDay">生年月日</param>
    ''' <param name="postNumber">郵便番号</param>
    ''' <param name="address1">住所1</param>
    ''' <param name="address2">住所2</param>
    ''' <param name="sex">性別</param>
    ''' <param name="email">メールアドレス</param>
    ''' <param name="pro">プロ会員かどうか？</param>
    ''' <param name="memo1">備考1</param>
    ''' <returns></returns>
    Public Shared Function GetMemberInfoDetailByMemberCode( _
                    ByVal memberCode As Double, _
                    ByRef name As String, _
                    ByRef disenabled As Boolean, _
                    ByRef point As Double, _
                    ByRef phoneNumber1 As String, _
                    ByRef phoneNumber2 As String, _
                    ByRef birthDay As Date, _
                    ByRef postNumber As String, _
                    ByRef address1 As String, _
                    ByRef address2 As String, _
                    ByRef sex As Integer, _
                    ByRef email As String, _
                    ByRef pro As Boolean, _
                    ByRef memo1 As String, _
                    ByRef oldMemberCode As Double, _
                    ByRef oldCardMemberCode As Double) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing


        Try
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '会員情報１件取得　送>>
                Dim sendString As String = "GET_MEMBERINFO_DETAIL_BY_MEMBERCODE" & vbTab & CStr(memberCode)
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '会員情報1件取得　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString <> "NG" Then

                    ' 会員情報1件取得 受信内容>>取得
                    Dim vals As String() = receiveString.Split(vbTab.ToCharArray)
                    ' Exactly 15 fields are required, in this order: name, point, disabled flag,
                    ' two phones, birthday, postcode, two address lines, sex, email, pro flag,
                    ' memo, and two old codes. Any other count returns 1 with nothing assigned.
                    If vals IsNot Nothing AndAlso vals.Length = 15 Then

                        name = vals(0)
                        point = CDbl(vals(1))
                        disenabled = IIf(vals(2) = "0", False, True)
                        phoneNumber1 = vals(3).ToString()
                        phoneNumber2 = vals(4).ToString()
                        ' IIf evaluates both branches and returns Object. A non-empty field is
                        ' therefore turned into a Date by VB's implicit string conversion under
                        ' the current culture and throws if it cannot be read. An empty field
                        ' gives Date.MinValue.
                        birthDay = IIf(vals(5) = "", Date.MinValue, vals(5))
                        postNumber = vals(6).ToString()
                        address1 = vals(7).ToString()
                        address2 = vals(8).ToString()
                        ' TryParse makes sex 0 when its field is not an integer, rather than
                        ' failing the call. The two old codes below behave the same way.
                        Integer.TryParse(vals(9), sex)
                        email = vals(10).ToString()
                        ' In this reply the pro flag is T for true, while the old-member lookup
                        ' reads 1 for true.
                        pro = IIf(vals(11).ToString() = "T", True, False)
                        memo1 = vals(12).ToString()
                        Double.TryParse(vals(13), oldMemberCode)
                        Double.TryParse(vals(14), oldCardMemberCode)
                        ret = 0
                    End If
                End If
                '会員情報１件取得　<<受信内容を取得

            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 旧会員コードから会員情報を取得する
    ''' </summary>
    ''' <param name="oldMemberCode">会員コード</param>
    ''' <param name="name">会員名称</param>
    ''' <param name="phoneNumber1">電話番号1</param>
    ''' <param name="phoneNumber2">電話番号2</param>
    ''' <param name="birthDay">生年月日</param>
    ''' <param name="postNumber">郵便番号</param>
    ''' <param name="address1">住所1</param>
    ''' <param name="address2">住所2</param>
    ''' <param name="sex">性別</param>
    ''' <param name="email">メールアドレス</param>
    ''' <param name="pro">プロ会員かどうか？</param>
    ''' <param name="memo1">備考1</param>
    ''' <param name="lastAvailDay">最終利用日</param>
    ''' <param name="point">ポイント</param>
    ''' <returns></returns>
    Public Shared Function GetOldMemberInfoByMemberCode( _
                    ByVal oldMemberCode As Double, _
                    ByVal oldtype As Integer, _
                    ByRef name As String, _
                    ByRef phoneNumber1 As String, _
                    ByRef phoneNumber2 As String, _
                    ByRef birthDay As Date, _
                    ByRef postNumber As String, _
                    ByRef address1 As String, _
                    ByRef address2 As String, _
                    ByRef sex As Integer, _
                    ByRef email As String, _
                    ByRef pro As Boolean, _
                    ByRef memo1 As String, _
                    ByRef point As Double, _
                    ByRef lastAvailDay As Date) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing


        Try
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '旧会員情報１件取得　送>>
                Dim sendString As String = "GET_OLD_MEMBERINFO_DETAIL_BY_MEMBERCODE" & vbTab & CStr(oldMemberCode) & vbTab & CStr(oldtype)
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '旧会員情報1件取得　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString <> "NG" Then

                    ' 旧会員情報1件取得 受信内容>>取得
                    Dim vals As String() = receiveString.Split(vbTab.ToCharArray)
                    ' Exactly 13 fields are required. Compared with the current-member detail
                    ' there is no disabled flag and no old codes, and a last-used date and the
                    ' point value come at the end.
                    If vals IsNot Nothing AndAlso vals.Length = 13 Then
                        name = vals(0)
                        phoneNumber1 = vals(1).ToString()
                        phoneNumber2 = vals(2).ToString()
                        birthDay = IIf(vals(3) = "", Date.MinValue, vals(3))
                        postNumber = vals(4).ToString()
                        address1 = vals(5).ToString()
                        address2 = vals(6).ToString()
                        Integer.TryParse(vals(7), sex)
                        email = vals(8).ToString()
                        pro = IIf(vals(9).ToString() = "1", True, False)
                        memo1 = vals(10).ToString()
                        ' Uses the same empty-to-MinValue rule and implicit conversion as
                        ' birthDay.
                        lastAvailDay = IIf(vals(11) = "", Date.MinValue, vals(11))
                        ' A non-numeric point field makes CDbl throw, even though every other
                        ' field has already been assigned.
                        point = CDbl(vals(12))

                        ret = 0
                    End If
                End If
                '旧会員情報１件取得　<<受信内容を取得

            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 会員情報更新
    ''' </summary>
    ''' <param name="memberCode"></param>
    ''' <param name="name"></param>
    ''' <param name="disenabled"></param>
    ''' <param name="phoneNumber1"></param>
    ''' <param name="phoneNumber2"></param>
    ''' <param name="birthDay"></param>
    ''' <param name="postNumber"></param>
    ''' <param name="address1"></param>
    ''' <param name="address2"></param>
    ''' <param name="sex"></param>
    ''' <param name="email"></param>
    ''' <param name="pro"></param>
    ''' <param name="memo1"></param>
    ''' <param name="oldMemberCode"></param>
    ''' <param name="oldCardMemberCode"></param>
    ''' <returns></returns>
    Public Shared Function PutMemberInfoDetail( _
                    ByVal memberCode As Double, _
                    ByVal name As String, _
                    ByVal disenabled As Boolean, _
                    ByVal phoneNumber1 As String, _
                    ByVal phoneNumber2 As String, _
                    ByVal birthDay As Date, _
                    ByVal postNumber As String, _
                    ByVal address1 As String, _
                    ByVal address2 As String, _
                    ByVal sex As Integer, _
                    ByVal email As String, _
                    ByVal pro As Boolean, _
                    ByVal memo1 As String, _
                    ByVal searchPhoneNumber1 As String, _
                    ByVal searchPhoneNumber2 As String, _
                    ByVal oldMemberCode As Double, _
                    ByVal oldMemberPoint As Double, _
                    ByVal oldCardMemberCode As Double) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing


        Try
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '会員情報更新　送>>
                Dim sendString As String = "PUT_MEMBERINFO_DETAIL" & vbTab & CStr(memberCode) & vbTab & name & vbTab & CStr(IIf(disenabled, "1", "0")) & vbTab & phoneNumber1 & vbTab & phoneNumber2 & vbTab & birthDay.ToString("yyyyMMdd") & vbTab & _
                                        postNumber & vbTab & address1 & vbTab & address2 & vbTab & CStr(sex) & vbTab & email & vbTab & _
                                        IIf(pro, "T", "F").ToString() & vbTab & _
                                        memo1 & vbTab & searchPhoneNumber1 & vbTab & searchPhoneNumber2 & vbTab & _
                                        CStr(oldMemberCode) & vbTab & CStr(oldMemberPoint) & vbTab & CStr(oldCardMemberCode)
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '会員情報更新　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString = "OK" Then

                    ret = 0
                End If
                '会員情報更新　<<受信内容を取得

            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 旧会員コードデータを無効にする
    ''' </summary>
    ''' <param name="oldMemberCode"></param>
    ''' <returns></returns>
    Public Shared Function PutDisenabled_ClearPoint( _
                    ByVal oldMemberCode As Double) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing


        Try
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '旧会員コードデータを無効にする　送>>
                Dim sendString As String = "PUT_DISENABLED_CLEAR_POINT" & vbTab & CStr(oldMemberCode) & vbTab & Config.GetPointConnectCode()
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '旧会員コードデータを無効にする　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString = "OK" Then

                    ret = 0
                ElseIf receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString = "2" Then
                    '既に無効な会員
                    ret = 2
                End If
                '旧会員コードデータを無効にする　<<受信内容を取得

            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function


    ''' <summary>
    ''' 受付番号からメールアドレスを取得する
    ''' </summary>
    ''' <param name="memberCode"></param>
    ''' <param name="mailAcceptNumber"></param>
    ''' <param name="email"></param>
    ''' <param name="oldEmail"></param>
    ''' <returns></returns>
    Public Shared Function GetMailByAccetpNumber( _
                    ByVal memberCode As Double, _
                    ByVal mailAcceptNumber As Double, _
                    ByRef email As String, _
                    ByRef oldEmail As String) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing


        Try
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                'メールアドレス取得　送>>
                Dim sendString As String = "GET_MAILBYACCEPTNUMBER" & vbTab & CStr(memberCode) & vbTab & CStr(mailAcceptNumber)
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                'メールアドレス取得　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString <> "NG" Then

                    ' A successful reply has three fields. The first is not read, the second
                    ' becomes email, and the third becomes oldEmail. Any other field count returns
                    ' 1.
                    Dim vals As String() = receiveString.Split(vbTab.ToCharArray)
                    If vals IsNot Nothing AndAlso vals.Length = 3 Then
                        email = vals(1)
                        oldEmail = vals(2)

                        ret = 0
                    End If
                ElseIf receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString = "NG" Then
                    ' 新メールアドレスが受信専用
                    ret = 2
                End If
                'メールアドレス取得　<<受信内容を取得

            End If
        Finally
            If client IsNot Nothing AndAlso client.IsOpen = True Then
                client.ComExit(0)
            End If
            client = Nothing
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 受付番号から会員コードを指定して会員マスタのメールを取得
    ''' </summary>
    ''' <param name="memberCode"></param>
    ''' <param name="mailAcceptNumber"></param>
    ''' <param name="email"></param>
    ''' <returns></returns>
    Public Shared Function PutMailMemberAcceptNumber( _
                        ByVal memberCode As Double, _
                        ByVal mailAcceptNumber As Double, _
                        ByRef email As String) As Integer

        Dim ret As Integer = 1 'プロクラムエラー

        Dim client As ClientCom = Nothing


        Try
            client = New ClientCom(Config.GetPointConnectAddress(), Config.GetPointConnectPort(), "YOUR_COM_PASSWORD", "99", "99", 3000)
            If Not client Is Nothing AndAlso client.IsOpen = True Then

                ''''''''''''''''''''''''''''''''''''''''''''''''
                '受付番号から会員コードを指定して会員マスタのメールを取得　送>>
                Dim sendString As String = "PUT_MAILMEMBERACCEPTNUMBER" & vbTab & CStr(memberCode) & vbTab & CStr(mailAcceptNumber)
                Dim receiveString As String = Nothing
                client.GetResponse(sendString, receiveString, 10000)
                '受付番号から会員コードを指定して会員マスタのメールを取得　<<受
                ''''''''''''''''''''''''''''''''''''''''''''''''
                '戻り内容を取得
                If receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString <> "NG" Then

                    ' 受付番号から会員コードを指定して会員マスタのメール 受信内容>>取得
                    Dim vals As String() = receiveString.Split(vbTab.ToCharArray)
                    ' Exactly two fields are expected, and only the second is taken as email. As
                    ' in GetMailByAccetpNumber, NG returns 2 and other shapes return 1.
                    If vals IsNot Nothing AndAlso vals.Length = 2 Then
                        email = vals(1)

                        ret = 0
                    End If
                ElseIf receiveString IsNot Nothing AndAlso receiveString.Length > 0 AndAlso receiveString = "NG" Then
                    ' 新メールアドレスが受信専用
                    ret = 2
                End If
                '受付番号から会員コードを指定して会員マスタのメールを取得　<<受信内容を取得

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
