Imports Microsoft.VisualBasic
Imports System.IO

Partial Public Class User
#Region "ファイルから読み出し"
    ''' <summary>
    ''' ファイルからユーザー情報読み込み
    ''' </summary>
    Public Shared Sub SetUserInfo(ByVal path As String, ByVal password As String)
        ' The parsed list replaces the shared cache only when ReadUserFile returns 0; on any other
        ' code the previously loaded users stay in effect. users starts as an empty array because
        ' ConcatUserInfo needs a non-null source array.
        Dim result As Integer = 1
        Dim users() As UserInfo = {}
        Dim count As Integer = 0
        result = ReadUserFile(path, password, users, count)
        If result = 0 Then
            _userInfo = users
            _userCount = count
        End If
    End Sub
#End Region

#Region "DBから読み込み"
    ''' <summary>
    ''' DBからユーザ情報を読み込み
    ''' </summary>
    Public Shared Sub SetUserInfo()
        Dim result As Integer = 1
        Dim users() As UserInfo = {}
        Dim count As Integer = 0
        Dim _drUser() As DataRow = Nothing
        ' The cache is replaced only when at least one row comes back. An empty or missing result
        ' leaves the earlier users in place.
        Call DB.GetUserInfo(_drUser)
        If _drUser IsNot Nothing AndAlso _drUser.Length > 0 Then
            For i As Integer = 0 To _drUser.Length - 1
                Dim _user As New UserInfo
                ' User codes are normalized the same way as file ids, so code A-12 and id 12 both
                ' become 00000012 and match in lookups.
                _user.id = PadLeftZero(_drUser(i).Item("UserCode").ToString, 8)
                _user.name = _drUser(i).Item("UserName").ToString
                _user.password = _drUser(i).Item("PasswordText").ToString
                _user.authority = _drUser(i).Item("Rank").ToString
                ' A null date stays DateTime.MinValue, which IsExistUserId treats as no limit on
                ' that side.
                If _drUser(i).Item("RegisteredDay") Is DBNull.Value Then
                    _user.registeredDay = Nothing
                Else
                    _user.registeredDay = CDate(_drUser(i).Item("RegisteredDay"))
                End If
                If _drUser(i).Item("DeleteDay") Is DBNull.Value Then
                    _user.deletedDay = Nothing
                Else
                    _user.deletedDay = CDate(_drUser(i).Item("DeleteDay"))
                End If
                ' Missing kana and receipt names fall back to the display name, so both fields
                ' always hold text.
                If _drUser(i).Item("NameKana") Is DBNull.Value Then
                    _user.nameKana = _user.name
                Else
                    _user.nameKana = _drUser(i).Item("NameKana").ToString
                End If
                If _drUser(i).Item("NameReceipt") Is DBNull.Value Then
                    _user.nameReceipt = _user.name
                Else
                    _user.nameReceipt = _drUser(i).Item("NameReceipt").ToString
                End If
                If _drUser(i).Item("Notes1") Is DBNull.Value Then
                    _user.notes1 = ""
                Else
                    _user.notes1 = _drUser(i).Item("Notes1").ToString
                End If
                users = ConcatUserInfo(users, _user)
                count += 1
                ' Bit 1 of _userControl marks that a rank "0" user exists. Bits are only ever
                ' added here, never cleared.
                If (_userControl And 1) <> 1 AndAlso _drUser(i).Item("Rank").ToString = "0" Then
                    _userControl = _userControl Or 1
                End If
            Next
            ' On this path, having a rank 0 user is enough to switch user management on. The file
            ' path instead needs an explicit user,true line to set bit 2.
            If (_userControl And 1) = 1 Then
                _userControl = _userControl Or 2
            End If
            result = 0
        End If
        If result = 0 Then
            _userInfo = users
            _userCount = count
        End If
    End Sub
#End Region

#Region "ファイルからユーザー情報読み込み"
    ''' <summary>
    ''' ファイルからユーザー情報読み込み
    ''' </summary>
    ''' <returns>ファイル読み込み結果(0:成功)</returns>
    Public Shared Function ReadUserFile(ByVal fileName As String, ByVal password As String, ByRef userInfo() As UserInfo, ByRef userCount As Integer) As Integer
        Dim result As Integer = 0
        Dim readData As String = ""
        Dim idx As Integer = 0
        Dim MAX_CSV_COUNT As Integer = 4 'id,name,passworkd,grant
        Try
            ' The count is reset before decoding so that, if decoding throws, the Finally block
            ' sees 0 and the caller receives Nothing rather than a partial list.
            userCount = 0

            ' The decoder's return code is passed through as this method's result, even though
            ' lines are parsed afterwards.
            result = IMEComp.FileIO.GetFromBinIniFileToString(readData, fileName, password)

            Dim sr() As String = readData.Replace(vbCrLf, vbLf).Split(vbLf.ToCharArray)
            For idx = 0 To UBound(sr)
                Dim one As String = sr(idx).Trim(vbCr.ToCharArray).Trim(vbLf.ToCharArray)
                If String.IsNullOrEmpty(one) OrElse one.Replace(" ", "") = "" Or one(0) = ";" Or one(0) = "#" Or one(0) = "=" Then
                    '空白行,コメント行は除く
                Else
                    ' Commas split the fields with no quote handling. A row needs at least four
                    ' fields (id, name, password, rank), and extra fields are ignored, so
                    ' 12,Taro,pw,1,x loads with rank 1.
                    Dim csv As String() = one.Split(",".ToCharArray) '"を閉じるのはCSV形式にしたとき
                    If csv.Length > MAX_CSV_COUNT - 1 Then

                        ' Rows with an empty first field are skipped and not counted.
                        If csv(0).Length > 0 Then
                            Dim element As New UserInfo
                            element.id = PadLeftZero(csv(0), 8)
                            element.name = csv(1)
                            element.password = csv(2)
                            element.authority = csv(3)
                            userInfo = ConcatUserInfo(userInfo, element)
                            userCount += 1
                            If (_userControl And 1) <> 1 AndAlso csv(3) = "0" Then
                                _userControl = _userControl Or 1
                            End If
                        End If
                    Else
                        ' A two-field line that is exactly user,true sets bit 2, which turns on
                        ' user management once a rank 0 user also exists.
                        If csv.Length = 2 AndAlso csv(0) = "user" AndAlso csv(1) = "true" Then
                            _userControl = _userControl Or 2
                        End If

                    End If
                End If
            Next
        Catch ex As Exception
            userCount = 0
            ' Finally still runs after this Return, so userInfo also becomes Nothing.
            Return 4098
        Finally
            If userCount = 0 Then
                userInfo = Nothing
            End If
        End Try

        Return result
    End Function
#End Region

#Region "構造体追加"
    ''' <summary>
    ''' 構造体is追加処理
    ''' </summary>
    Public Shared Function ConcatUserInfo(ByVal src As UserInfo(), ByVal add As UserInfo) As UserInfo()
        Try
            Dim buff As New List(Of UserInfo)
            ' Copies the existing elements into a new list and appends one, so the source array is
            ' left unchanged and each call returns a new array one element longer.
            buff.AddRange(src)
            buff.Add(add)
            Return buff.GetRange(0, src.Length + 1).ToArray
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Function
#End Region

#Region "ファイル読み込みメソッド"
    ''' <summary>
    ''' 数字を0で埋める処理
    ''' </summary>
    Public Shared Function PadLeftZero(ByVal str As String, ByVal len As Integer) As String
        Dim result As String = ""
        Dim i As Integer = 0
        Dim one As String = Nothing
        ' Every non-digit character is dropped before padding, so A-12 becomes 12.
        If str.Length > 0 Then
            For i = 0 To str.Length - 1
                one = str.Substring(i, 1)
                If one = "0" Or one = "1" Or one = "2" Or one = "3" Or one = "4" Or one = "5" Or one = "6" Or one = "7" Or one = "8" Or one = "9" Then
                    result &= one
                End If
            Next
        End If


        ' Pads on the left up to len: 12 with len 8 gives 00000012. A longer value is returned
        ' whole, len 0 or less disables padding, and an input with no digits becomes all zeros.
        If result.Length < len And len > 0 Then
            For i = 1 To len - result.Length
                result = "0" & result
            Next
        End If

        Return result
    End Function
#End Region


End Class
