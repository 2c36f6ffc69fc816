Partial Module MyServerSub1
#Region "COMMON"
    Public Sub CMD_GET_NOW(ByVal cmd As String(), ByRef snd As String)
        snd = Now.ToString("yyyyMMddHHmmss")
    End Sub

    ''' <summary>
    ''' Maps DB.OpenTimecard's result to the reply: 0 gives "OK" and any other code gives "NG".
    ''' </summary>
    Public Sub CMD_REOPEN_TIMECARD(ByVal cmd As String(), ByRef snd As String)
        If DB.OpenTimecard = 0 Then
            snd = "OK"
        Else
            snd = "NG"
        End If
    End Sub

#End Region

#Region "TIMECARD"
    ''' <summary>
    ''' Stores a time-card entry from cmd(1) and cmd(2) through DB.SetTimecard. On result 0 it
    ''' replies "OK" followed by each returned RecordTime as a tab-prefixed yyyyMMddHHmm value, so
    ''' an 08:30 stamp ends in "0830". On any non-zero result snd is never assigned, so the caller
    ''' gets back whatever it passed in.
    ''' </summary>
    Public Sub CMD_PUT_GET_USERTIME(ByVal cmd As String(), ByRef snd As String)
        Dim record() As DataRow = Nothing

        If DB.SetTimecard(cmd(1), cmd(2), record) = 0 Then
            snd = "OK"

            ' A Nothing array from SetTimecard means there are no rows to list, so the reply is
            ' the bare "OK".
            If record IsNot Nothing Then
                For i As Integer = 0 To record.Length - 1
                    snd = snd & vbTab & CDate(record(i).Item("RecordTime")).ToString("yyyyMMddHHmm")
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes a time-card entry through DB.DeleteTimecard. Only result codes 3 and 4 count as
    ''' success; they are told apart as "OK1" and "OK2", and each is followed by the remaining
    ''' RecordTime values. Every other code, including 0, gives "NG".
    ''' </summary>
    Public Sub CMD_DELETE_GET_USERTIME(ByVal cmd As String(), ByRef snd As String)
        Dim record() As DataRow = Nothing

        Dim ret As Integer = DB.DeleteTimecard(cmd(1), cmd(2), record)
        If ret = 3 OrElse ret = 4 Then
            If ret = 3 Then
                snd = "OK1"
            Else
                snd = "OK2"
            End If

            ' Uses the same tab-prefixed yyyyMMddHHmm list as the other time-card replies, so one
            ' client parser fits all three.
            If record IsNot Nothing Then
                For i As Integer = 0 To record.Length - 1
                    snd = snd & vbTab & CDate(record(i).Item("RecordTime")).ToString("yyyyMMddHHmm")
                Next
            End If
        Else
            snd = "NG"
        End If
    End Sub

    ''' <summary>
    ''' Read-only counterpart: on result 0 it replies "OK" plus the RecordTime list, and on failure
    ''' snd is left unassigned.
    ''' </summary>
    Public Sub CMD_GET_USERTIME(ByVal cmd As String(), ByRef snd As String)
        Dim record() As DataRow = Nothing

        If DB.GetTimecard(cmd(1), cmd(2), record) = 0 Then
            snd = "OK"
            If record IsNot Nothing AndAlso record.Length > 0 Then
                For i As Integer = 0 To record.Length - 1
                    snd = snd & vbTab & CDate(record(i).Item("RecordTime")).ToString("yyyyMMddHHmm")
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds today's attendance for cmd(1) as three lines: "OK", then users still clocked in, then
    ''' completed in/out pairs, with each list tab-separated.
    ''' </summary>
    Public Sub CMD_GET_NOWUSER(ByVal cmd As String(), ByRef snd As String)
        Dim record() As DataRow = Nothing

        If DB.GetTodayUser(cmd(1), record) = 0 Then
            snd = "OK"
            Dim csv1 As String = Nothing
            Dim csv2 As String = Nothing
            If record IsNot Nothing Then
                Dim i As Integer
                ' Pairing relies on one user's rows being adjacent and in time order. A row whose
                ' next row has the same user is an in/out pair; otherwise it is an open clock-in.
                ' Bumping i inside the loop makes Next skip the consumed out row. Trace: rows A
                ' 09:00, A 12:00 and A 13:00 give the pair A(09:00-12:00) at i=0; i=2 is then the
                ' last row, so A(13:00-) goes to csv1.
                For i = 0 To record.Length - 1
                    ' OrElse short-circuits, so record(i + 1) is never read on the last row.
                    If i = record.Length - 1 OrElse record(i).Item("UserCode").ToString <> record(i + 1).Item("UserCode").ToString Then
                        'in
                        csv1 = csv1 & record(i).Item("UserCode").ToString & "(" & record(i).Item("RecordTime").ToString & "-)" & vbTab
                    Else
                        'out
                        i += 1
                        ' The user code comes from the out row, which shares it with the in row by
                        ' the condition above. RecordTime uses the default DateTime ToString here,
                        ' not the fixed yyyyMMddHHmm format of the other replies.
                        csv2 = csv2 & record(i).Item("UserCode").ToString & "(" & record(i - 1).Item("RecordTime").ToString & "-" & record(i).Item("RecordTime").ToString & ")" & vbTab
                    End If
                Next

                ' Each entry ends with a tab, so the last one is trimmed. An empty list stays
                ' Nothing and concatenates below as an empty line.
                If csv1 IsNot Nothing Then
                    'delete
                    csv1 = csv1.Substring(0, csv1.Length - 1)
                End If

                If csv2 IsNot Nothing Then
                    'delete
                    csv2 = csv2.Substring(0, csv2.Length - 1)
                End If
            End If

            ' With no rows the reply is "OK" plus two empty lines, so the client always finds
            ' three lines.
            snd &= vbNewLine & csv1 & vbNewLine & csv2
        End If
    End Sub

    ''' <summary>
    ''' Replies with code, name, PasswordText and Rank, tab-separated, or "No" when no row came
    ''' back. Success is judged only by the returned row, not by GetUserInfo's result code.
    ''' </summary>
    Public Sub CMD_GET_USERINFO(ByVal cmd As String(), ByRef snd As String)
        Dim record As DataRow = Nothing

        Call DB.GetUserInfo(cmd(1), record)

        If record IsNot Nothing Then
            snd = record.Item("UserCode").ToString & vbTab & record.Item("UserName").ToString & vbTab & record.Item("PasswordText").ToString & vbTab & record.Item("Rank").ToString
        Else
            snd = "No"
        End If
    End Sub

    ''' <summary>
    ''' Lists the users whose registration window, widened to whole months, covers the cmd(1) day in
    ''' yyyyMMdd form; ParseExact throws a FormatException for any other format. The reply is "OK",
    ''' a newline, then "0007_Name(NameReceipt)" entries each followed by a tab. With no users or a
    ''' failed query it is "OK" alone.
    ''' </summary>
    Public Sub CMD_GET_USERLIST(ByVal cmd As String(), ByRef snd As String)
        snd = "OK"
        Dim record() As DataRow = Nothing
        Dim selectDay As DateTime = DateTime.ParseExact(cmd(1), "yyyyMMdd", New System.Globalization.DateTimeFormatInfo)

        If DB.GetUserInfo(record) = 0 Then
            If record IsNot Nothing AndAlso record.Length > 0 Then
                snd &= ControlChars.NewLine

                Dim registerYmd, deleteYmd As DateTime

                For i As Integer = 0 To record.Length - 1
                    If record(i).Item("RegisteredDay") IsNot DBNull.Value Then
                        'pattern 1
                        '開始日あり

                        registerYmd = record(i).Item("RegisteredDay")
                        ' Registration is widened back to the 1st of its month, so a user
                        ' registered on the 20th is already listed for the 1st of that month.
                        registerYmd = New DateTime(registerYmd.Year, registerYmd.Month, 1)

                        If record(i).Item("DeleteDay") IsNot DBNull.Value Then
                            'pattern 1-1
                            '終了日あり
                            deleteYmd = record(i).Item("DeleteDay")
                            ' Deletion is widened forward to the last day of its month;
                            ' DaysInMonth handles 28 to 31 days, including leap Februaries.
                            ' Comparing with < deleteYmd.AddDays(1) keeps that whole last day
                            ' inclusive, since selectDay has no time part. Example: a user deleted
                            ' on the 10th of a 30-day month is listed through the 30th and dropped
                            ' from the 1st of the next month.
                            deleteYmd = New DateTime(deleteYmd.Year, deleteYmd.Month, DateTime.DaysInMonth(deleteYmd.Year, deleteYmd.Month))

                            If selectDay >= registerYmd AndAlso selectDay < deleteYmd.AddDays(1) Then
                                ' ToString("0000") zero-pads the code to at least four digits, so
                                ' 7 becomes "0007". CInt throws on a non-numeric UserCode.
                                snd &= CInt(record(i).Item("UserCode")).ToString("0000") & "_" & record(i).Item("UserName").ToString & "(" & record(i).Item("NameReceipt").ToString & ")" & vbTab
                            End If
                        Else
                            'pattern 1-2
                            '終了日なし
                            If selectDay >= registerYmd Then
                                snd &= CInt(record(i).Item("UserCode")).ToString("0000") & "_" & record(i).Item("UserName").ToString & "(" & record(i).Item("NameReceipt").ToString & ")" & vbTab
                            End If
                        End If
                    ElseIf record(i).Item("DeleteDay") IsNot DBNull.Value Then
                        'pattern 2
                        '開始日なし、終了日あり

                        deleteYmd = record(i).Item("DeleteDay")
                        deleteYmd = New DateTime(deleteYmd.Year, deleteYmd.Month, DateTime.DaysInMonth(deleteYmd.Year, deleteYmd.Month))

                        ' With no registration date only the upper bound applies. With neither
                        ' date (pattern 3) the user is always listed.
                        If selectDay < deleteYmd.AddDays(1) Then
                            snd &= CInt(record(i).Item("UserCode")).ToString("0000") & "_" & record(i).Item("UserName").ToString & "(" & record(i).Item("NameReceipt").ToString & ")" & vbTab
                        End If
                    Else
                        'pattern 3
                        '開始日なし、終了日なし

                        snd &= CInt(record(i).Item("UserCode")).ToString("0000") & "_" & record(i).Item("UserName").ToString & "(" & record(i).Item("NameReceipt").ToString & ")" & vbTab

                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' For every user, passes the code and the registration and deletion days to
    ''' DB.GetOutRangeUser, and reports only users that get records back. Each reported user gets
    ''' one line: code, name, then each record time in a 年月日 時分 format, all tab-separated after an
    ''' initial "OK".
    ''' </summary>
    Public Sub CMD_GET_OUTRANGE_USERLIST(ByVal cmd As String(), ByRef snd As String)
        snd = "OK"
        Dim record() As DataRow = Nothing
        Dim record2() As DataRow

        If DB.GetUserInfo(record) = 0 Then
            If record IsNot Nothing AndAlso record.Length > 0 Then
                For i As Integer = 0 To record.Length - 1
                    ' record2 is reset on each pass so rows from the previous user cannot leak
                    ' into this user's line.
                    record2 = Nothing
                    Dim usercode As String = Nothing
                    Dim registeredstr As String = Nothing
                    Dim deletestr As String = Nothing
                    If record(i).Item("UserCode") IsNot DBNull.Value Then
                        usercode = record(i).Item("UserCode").ToString
                    End If
                    ' Null dates are passed as Nothing rather than a string, and each date is
                    ' reduced to yyyyMMdd, dropping any time part.
                    If record(i).Item("RegisteredDay") IsNot DBNull.Value Then
                        registeredstr = CDate(record(i).Item("RegisteredDay")).ToString("yyyyMMdd")
                    End If
                    If record(i).Item("DeleteDay") IsNot DBNull.Value Then
                        deletestr = CDate(record(i).Item("DeleteDay")).ToString("yyyyMMdd")
                    End If
                    Dim selectstr As String = ""

                    If DB.GetOutRangeUser(usercode, registeredstr, deletestr, record2) = 0 Then
                        If record2 IsNot Nothing AndAlso record2.Length > 0 Then
                            For j As Integer = 0 To record2.Length - 1
                                selectstr &= vbTab & CDate(record2(j).Item("RecordTime")).ToString("yyyy年MM月dd日 HH時mm分")
                            Next
                        End If

                        ' selectstr starts as "" and gains a leading tab per time, so a non-empty
                        ' value means at least one record. Users without any record are left out
                        ' entirely.
                        If selectstr IsNot Nothing AndAlso selectstr.Length > 0 Then
                            Dim username As String = ""
                            If record(i).Item("UserName") IsNot DBNull.Value Then
                                username = record(i).Item("UserName").ToString
                            End If
                            ' A null UserName becomes an empty field so the column count stays
                            ' fixed.
                            snd &= vbNewLine & usercode & vbTab & username & selectstr
                        End If
                    End If
                Next
            End If
        End If
    End Sub
#End Region

#Region "Member"
    ''' <summary>
    ''' Replies with name, email, point balance, a stop flag, phone and a T/F Pro flag,
    ''' tab-separated. Both the member lookup and the point lookup must return 0, otherwise the
    ''' reply is "NG". A non-numeric or non-positive cmd(1) parses to 0 and is rejected.
    ''' </summary>
    Public Sub CMD_GET_MEMBERINFO_BY_MEMBERCODE(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim memberCode As Double = 0
        Double.TryParse(cmd(1), memberCode)
        Dim record As DataRow = Nothing
        Dim point As Double = 0
        Dim state As Integer = 0
        Dim phone As String = ""
        Dim ismall As String = ""
        Dim iall As Integer = -1
        ' The length check runs first, so cmd(2) is read only when it is present.
        If cmd.Length < 3 OrElse Not Integer.TryParse(cmd(2), iall) Then
            iall = -1
        End If

        If memberCode > 0 Then
            If DB.GetMemberInfoByMemberCode(memberCode, record) = 0 AndAlso record IsNot Nothing Then
                If DB.GetMemberPoint(memberCode, point) = 0 Then
                    ' state is 1 only for a non-null Disenabled that converts to True.
                    If record.Item("Disenabled") IsNot DBNull.Value AndAlso CBool(record.Item("Disenabled").ToString) Then
                        state = 1
                    End If

                    If record.Item("PhoneNumber") IsNot DBNull.Value Then
                        phone = record.Item("PhoneNumber").ToString
                    End If
                    If record.Item("Pro") IsNot DBNull.Value Then
                        ' A null Pro leaves the last field empty rather than "F".
                        ismall = IIf(CBool(record.Item("Pro").ToString), "T", "F").ToString
                    End If

                    snd = record.Item("MemberName").ToString & vbTab & record.Item("Email").ToString() & vbTab & point.ToString & vbTab & state.ToString & vbTab & phone & vbTab & ismall
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replies with the member's last purchase time as yyyyMMddHHmmss plus the zan and num values
    ''' from DB.GetMemberLastBuy. cmd(2) must parse to a year of 0 or more, and a cmd(3) of 0 passes
    ''' True to the query.
    ''' </summary>
    Public Sub CMD_GET_MEMBERINFOLAST_BY_MEMBERCODE(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim memberCode As Double = 0
        Double.TryParse(cmd(1), memberCode)
        Dim year As Integer = -1
        If Not Integer.TryParse(cmd(2), year) Then
            year = -1
        End If
        Dim nittei As Integer = -1
        ' A non-numeric cmd(3) also sets year to -1, which skips the query and leaves "NG".
        If Not Integer.TryParse(cmd(3), nittei) Then
            year = -1
        End If

        Dim lastdt As DateTime = Nothing
        Dim zan As Double = 0
        Dim num As Integer = 0
        If memberCode > 0 Then
            If year >= 0 Then
                If DB.GetMemberLastBuy(memberCode, year, IIf(nittei = 0, True, False), lastdt, zan, num) = 0 Then
                    ' Nothing for a DateTime is its default value, so a query that leaves lastdt
                    ' unset still gives "NG".
                    If lastdt <> Nothing Then
                        snd = lastdt.ToString("yyyyMMddHHmmss") & vbTab & zan & vbTab & num
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the same arguments as the last-purchase command but replies with the first and last
    ''' sales values and zan, tab-separated.
    ''' </summary>
    Public Sub CMD_GET_MEMBER_SALESDATA(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim memberCode As Double = 0
        Double.TryParse(cmd(1), memberCode)
        Dim year As Integer = -1
        If Not Integer.TryParse(cmd(2), year) Then
            year = -1
        End If
        Dim nittei As Integer = -1
        If Not Integer.TryParse(cmd(3), nittei) Then
            year = -1
        End If

        Dim firstdt As String = ""
        Dim lastdt As String = ""
        Dim zan As Double = 0
        If memberCode > 0 Then
            ' A negative year short-circuits the query yet still succeeds, replying the defaults
            ' "", "" and 0: two tabs followed by 0. Only a positive member code is required.
            If year < 0 OrElse DB.GetMemberSalesData(memberCode, year, IIf(nittei = 0, True, False), firstdt, lastdt, zan) = 0 Then
                snd = firstdt & vbTab & lastdt & vbTab & zan
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates a member from the positional fields listed below. It replies "OK" only when
    ''' membercode is positive and PutMemberInfo returns 0.
    ''' </summary>
    Public Sub CMD_PUT_MEMBERINFO_DETAIL(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        'cmd(1):membercode
        'cmd(2):name
        'cmd(3):nouse
        'cmd(4):address1
        'cmd(5):address2
        'cmd(6):birthday
        'cmd(7):phonenumber
        'cmd(8):post
        'cmd(9):sex
        'cmd(10):seibetu
        'cmd(11):email
        'cmd(12):pro
        'cmd(13):memo1
        'cmd(14):oldmembercode
        'cmd(15):oldcardmembercode
        'cmd(16):zengetu
        'cmd(17):konnetu
        'cmd(18):itiran

        Dim membercode As Double = 0
        Double.TryParse(cmd(1), membercode)

        ' The birthday is parsed before the member code is checked, so a malformed date throws
        ' even for code 0.
        Dim birthday As DateTime = DateTime.ParseExact(cmd(6), "yyyyMMdd", New System.Globalization.DateTimeFormatInfo)

        ' cmd(3) equal to 1 and cmd(12) equal to "T" become Booleans. CInt and CDbl throw on
        ' non-numeric text in cmd(3), cmd(10) and cmd(16) to cmd(18). The call is skipped for a
        ' non-positive code because AndAlso short-circuits.
        If membercode > 0 AndAlso DB.PutMemberInfo(membercode, cmd(2), IIf(CInt(cmd(3)) = 1, True, False), cmd(4), cmd(5), birthday, cmd(7), cmd(8), cmd(9), CInt(cmd(10)), cmd(11), IIf(cmd(12) = "T", True, False), cmd(13), cmd(14), cmd(15), CDbl(cmd(16)), CDbl(cmd(17)), CDbl(cmd(18))) = 0 Then
            snd = "OK"
        End If
    End Sub

    ''' <summary>
    ''' Returns the full member record as the 15 tab-separated fields listed below. Both the member
    ''' lookup and the point lookup must return 0.
    ''' </summary>
    Public Sub CMD_GET_MEMBERINFO_DETAIL_BY_MEMBERCODE(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim record As DataRow = Nothing
        Dim memberCode As Double = 0
        Double.TryParse(cmd(1), memberCode)
        Dim point As Double = 0
        If memberCode > 0 Then
            If DB.GetMemberInfoByMemberCode(memberCode, record) = 0 Then
                If DB.GetMemberPoint(memberCode, point) = 0 Then
                    Dim state As String = "0"
                    ' After the null check, the Disenabled value is converted to Boolean
                    ' implicitly.
                    If record.Item("Disenabled") IsNot DBNull.Value AndAlso record.Item("Disenabled") Then
                        state = "1"
                    End If

                    'Name	point	停止状況	電話number1	電話number2	生年月日	郵便番号	住所1	住所2	性別	email	pro	memo1	oldmembercode   oldcardmembercode
                    '0      1       2           3           4           5       6       7       8       9   10      11  12      13              14
                    snd = record.Item("MemberName").ToString & vbTab & point.ToString & vbTab & state & vbTab & record.Item("PhoneNumber").ToString & vbTab & record.Item("PhoneNumber2").ToString & vbTab & record.Item("BirthDay").ToString & vbTab & record.Item("Post").ToString & vbTab & record.Item("Address1").ToString & vbTab & record.Item("Address2").ToString & vbTab & record.Item("Sex").ToString & vbTab & record.Item("Email").ToString & vbTab & IIf(record.Item("Pro") IsNot DBNull.Value AndAlso CBool(record.Item("Pro")), "T", "F").ToString & vbTab & record.Item("Memo1").ToString & vbTab & record.Item("OldMemberCode").ToString & vbTab & record.Item("OldCardMemberCode").ToString
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' cmd(2) selects the source: 0 reads the old member table, and 1 reads the current member plus
    ''' its access log and points. Any other value, a non-numeric field or a non-positive code
    ''' replies "NG".
    ''' </summary>
    Public Sub CMD_GET_OLD_MEMBERINFO_DETAIL_BY_MEMBERCODE(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim record As DataRow = Nothing
        Dim memberCode As Double = 0
        Dim index As Integer = 0
        If Double.TryParse(cmd(1), memberCode) AndAlso memberCode > 0 AndAlso Integer.TryParse(cmd(2), index) Then
            Dim state As String = "0"
            If index = 0 Then
                If DB.GetOldMemberInfo(memberCode, record) = 0 Then
                    ' Fax, memo and stop-status positions are filled with empty strings or "0" so
                    ' the 13-field layout matches the other branch.
                    Dim fax1 As String = ""
                    Dim fax2 As String = ""
                    Dim mamo1 As String = ""
                    Dim mamo2 As String = ""

                    snd = record.Item("MemberName").ToString & vbTab & record.Item("PhoneNumber").ToString & vbTab & fax1 & vbTab & record.Item("BirthDay").ToString & vbTab & record.Item("Post").ToString & vbTab & record.Item("Address1").ToString & vbTab & record.Item("Address2").ToString & vbTab & record.Item("Sex").ToString & vbTab & fax2 & vbTab & state & vbTab & mamo1 & vbTab & mamo2 & vbTab & record.Item("Point").ToString
                End If
            ElseIf index = 1 Then
                If DB.GetMemberInfoByMemberCode(memberCode, record) = 0 Then
                    ' In this branch the stop-status column carries 1 when Pro is true; the
                    ' Disenabled flag is not read here.
                    If record.Item("Pro") IsNot DBNull.Value AndAlso CBool(record.Item("Pro").ToString) Then
                        state = "1"
                    End If

                    Dim records() As DataRow = Nothing
                    Dim lastTime As DateTime = Nothing
                    Dim point As Double = 0
                    ' The log is requested over the widest range, from DateTime.MinValue to one
                    ' minute below DateTime.MaxValue. The last row's AccessDateTime is taken as
                    ' the latest visit, which needs the log in ascending order. If either call
                    ' fails or the log is empty, lastTime stays the default DateTime and that
                    ' value's ToString is sent.
                    If DB.GetMemberAccessLog(memberCode, DateTime.MinValue, DateTime.MaxValue.AddMinutes(-1), records) = 0 AndAlso DB.GetMemberPoint(memberCode, point) = 0 Then
                        If records IsNot Nothing AndAlso records.Length > 0 Then
                            If records(records.Length - 1).Item("AccessDateTime") IsNot DBNull.Value Then
                                lastTime = records(records.Length - 1).Item("AccessDateTime")
                            End If
                        End If
                    End If

                    'おなまえ      	携帯電話番号  	TEL2    		生年月日	郵便番号	住所1	住所2	性別	メールも   	停止状況    	MEMO2    	latestDate   	point
                    '0             1             2               3   4       5       6       7       8           9               10          11              12
                    snd = record.Item("MemberName").ToString & vbTab & record.Item("PhoneNumber").ToString & vbTab & record.Item("PhoneNumber2").ToString & vbTab & record.Item("BirthDay").ToString & vbTab & record.Item("Post").ToString & vbTab & record.Item("Address1").ToString & vbTab & record.Item("Address2").ToString & vbTab & record.Item("Sex").ToString & vbTab & record.Item("Email").ToString & vbTab & state & vbTab & record.Item("Memo1").ToString & vbTab & lastTime.ToString & vbTab & point.ToString
                End If
            End If
        End If
    End Sub
#End Region

#Region "member"
    ''' <summary>
    ''' Looks up all members matching the phone number in cmd(1) and replies "OK" followed by one
    ''' line per member: code, name, email, Pro flag (1/0), point balance and disabled flag (1/0).
    ''' </summary>
    Public Sub CMD_GET_MEMBERINFO_BY_PHONENUMBER(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim record() As DataRow = Nothing
        Dim membercode As Double
        Dim point As Double

        If DB.GetMemberInfoByPhoneNumber(cmd(1), record) = 0 Then
            If record IsNot Nothing AndAlso record.Length > 0 Then
                snd = "OK"
                membercode = 0
                point = 0
                Dim disabled As String = "0"
                Dim isPro As String = "0"

                For i As Integer = 0 To record.Length - 1

                    ' TryParse writes 0 on failure, so a row with an unreadable MemberCode fails
                    ' the > 0 test below and is skipped. It never reuses the previous row's code.
                    Double.TryParse(record(i).Item("MemberCode").ToString, membercode)
                    If record(i).Item("Disenabled") IsNot DBNull.Value AndAlso CBool(record(i).Item("Disenabled")) Then
                        disabled = "1"
                    Else
                        disabled = "0"
                    End If

                    If record(i).Item("Pro") IsNot DBNull.Value AndAlso CBool(record(i).Item("Pro")) Then
                        isPro = "1"
                    Else
                        isPro = "0"
                    End If

                    ' Rows whose point lookup fails are dropped, so the reply can hold fewer lines
                    ' than rows found, or just "OK".
                    If membercode > 0 AndAlso DB.GetMemberPoint(membercode, point) = 0 Then
                        snd &= vbNewLine & membercode & vbTab & record(i).Item("MemberName").ToString & vbTab & record(i).Item("Email").ToString & vbTab & isPro & vbTab & point.ToString & vbTab & disabled
                    End If
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Uses the same reply layout as the phone-number search but matches on the member name in
    ''' cmd(1).
    ''' </summary>
    Public Sub CMD_GET_MEMBERINFO_BY_MEMBERNAME(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim record() As DataRow = Nothing
        Dim membercode As Double
        Dim point As Double

        If DB.GetMemberInfoByMemberName(cmd(1), record) = 0 Then
            If record IsNot Nothing AndAlso record.Length > 0 Then
                snd = "OK"
                membercode = 0
                point = 0
                Dim disabled As String = "0"
                Dim isPro As String = "0"

                For i As Integer = 0 To record.Length - 1

                    Double.TryParse(record(i).Item("MemberCode").ToString, membercode)
                    If record(i).Item("Disenabled") IsNot DBNull.Value AndAlso CBool(record(i).Item("Disenabled")) Then
                        disabled = "1"
                    Else
                        disabled = "0"
                    End If

                    If record(i).Item("Pro") IsNot DBNull.Value AndAlso CBool(record(i).Item("pro")) Then
                        isPro = "1"
                    Else
                        isPro = "0"
                    End If

                    If membercode > 0 AndAlso DB.GetMemberPoint(membercode, point) = 0 Then
                        snd &= vbNewLine & membercode & vbTab & record(i).Item("MemberName").ToString & vbTab & record(i).Item("Email").ToString & vbTab & isPro & vbTab & point.ToString & vbTab & disabled
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replies with the member's current point balance as plain text, or "NG" for a non-positive
    ''' code or a failed lookup.
    ''' </summary>
    Public Sub CMD_GET_MEMBERPOINT(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim membercode As Double = 0
        Dim point As Double = 0
        Double.TryParse(cmd(1), membercode)

        If membercode > 0 AndAlso DB.GetMemberPoint(membercode, point) = 0 Then
            snd = point.ToString
        End If
    End Sub

    ''' <summary>
    ''' Adds addPoint (negative to subtract) to the member's balance, passes cmd(2) as the user
    ''' code, and replies with the resulting balance. A zero change is refused with "NG". cmd(4) and
    ''' cmd(5) go through CInt and throw on non-numeric text, but only once the earlier checks pass.
    ''' </summary>
    Public Sub CMD_EDIT_MEMBERPOINT(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim membercode As Double = 0
        Dim usercode As String = cmd(2)
        Dim addPoint As Double = 0
        Dim resultPoint As Double = 0

        Double.TryParse(cmd(1), membercode)
        Double.TryParse(cmd(3), addPoint)

        If membercode > 0 AndAlso addPoint <> 0 AndAlso DB.EditMemberPoint(membercode, usercode, addPoint, CInt(cmd(4)), resultPoint, CInt(cmd(5))) = 0 Then
            snd = resultPoint.ToString
        End If
    End Sub

    ''' <summary>
    ''' Disables a member and zeroes its points. Replies are "OK" on success, "2" when PutMemberInfo
    ''' returns 2 and "1" for any other non-zero code. "3" means disabling succeeded but clearing
    ''' points failed. A balance of 150 is cleared by adding -150; a zero balance needs no edit.
    ''' </summary>
    Public Sub CMD_PUT_DISENABLED_CLEAR_POINT(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim membercode As Double = 0
        If Double.TryParse(cmd(1), membercode) AndAlso membercode > 0 Then
            ' This call takes three arguments, unlike the full update in
            ' CMD_PUT_MEMBERINFO_DETAIL.
            Dim ret As Integer = DB.PutMemberInfo(membercode, True, 0)
            If ret = 0 Then
                Dim point As Double
                Dim usercode As String = cmd(2)
                point = 0
                Dim resultPoint As Double = 0
                DB.GetMemberPoint(membercode, point)
                If point = 0 OrElse DB.EditMemberPoint(membercode, usercode, -point, 0, resultPoint, 1) = 0 Then
                    snd = "OK"
                Else
                    snd = "3"
                End If
            ElseIf ret = 2 Then
                snd = "2"
            Else
                snd = "1"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both cmd(1) and cmd(2) must be positive numbers. GetMailByAccessNumber's Boolean result
    ''' decides success, and the reply is "OK", newdoubler and the mail address, tab-separated.
    ''' </summary>
    Public Sub CMD_GET_MAILBYACCEPTNUMBER(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim accessNumber As Double = 0
        Dim membercode As Double = 0
        Dim newdoubler As String = ""
        Dim mailadress As String = ""
        If Double.TryParse(cmd(1), accessNumber) AndAlso accessNumber > 0 AndAlso Double.TryParse(cmd(2), membercode) AndAlso membercode > 0 AndAlso DB.GetMailByAccessNumber(accessNumber, membercode, newdoubler, mailadress) Then
            snd = "OK" & vbTab & newdoubler & vbTab & mailadress
        End If
    End Sub

    ''' <summary>
    ''' Registers a mail address for the access number and member code. The reply echoes mailaddress
    ''' as it stands after the call.
    ''' </summary>
    Public Sub CMD_PUT_MAILMEMBERACCEPTNUMBER(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim accessNumber As Double = 0
        Dim membercode As Double = 0
        Dim mailaddress As String = ""
        If Double.TryParse(cmd(1), accessNumber) AndAlso accessNumber > 0 AndAlso Double.TryParse(cmd(2), membercode) AndAlso membercode > 0 AndAlso DB.AddMemberMailAddress(accessNumber, membercode, mailaddress) Then
            snd = "OK" & vbTab & mailaddress
        End If
    End Sub
#End Region

#Region "出荷マスター"
    ''' <summary>
    ''' Requires a positive come (cmd(1)) and slip (cmd(2)); missing or non-numeric fields fall back
    ''' to -1 and give "NG". The length checks run before indexing, so short commands get an answer
    ''' instead of failing. The reply is total and detail, tab-separated, and tip is always passed
    ''' as 0.
    ''' </summary>
    Public Sub CMD_GET_OUTSLIP_TOTAL(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim come As Integer = -1
        If cmd.Length < 2 OrElse Not Integer.TryParse(cmd(1), come) Then
            come = -1
        End If
        Dim slip As Double = -1
        If cmd.Length < 3 OrElse Not Double.TryParse(cmd(2), slip) Then
            slip = -1
        End If
        Dim isDetail As Boolean = False
        If cmd.Length < 4 OrElse cmd(3) = "0" Then
            isDetail = True
        End If

        Dim tip As Integer = 0
        Dim total As String = ""
        Dim detail As String = ""
        If come > 0 AndAlso slip > 0 AndAlso DB.GetOutStoreSlipTotal(come, tip, slip, total, detail) = 0 Then
            snd = total & vbTab & detail
        End If
    End Sub

    ''' <summary>
    ''' Follows the same come and slip rules as the total query. cmd(4) supplies the price, which
    ''' defaults to 0 when absent or unreadable, and success replies "OK".
    ''' </summary>
    Public Sub CMD_PUT_OUTSLIP_INPUT(ByVal cmd As String(), ByRef snd As String)
        snd = "NG"
        Dim come As Integer = -1
        If cmd.Length < 2 OrElse Not Integer.TryParse(cmd(1), come) Then
            come = -1
        End If
        Dim slip As Double = -1
        If cmd.Length < 3 OrElse Not Double.TryParse(cmd(2), slip) Then
            slip = -1
        End If
        Dim isDetail As Boolean = False
        If cmd.Length < 4 OrElse cmd(3) = "0" Then
            isDetail = True
        End If
        Dim outstoreprice As Double = 0
        If cmd.Length < 5 OrElse Not Double.TryParse(cmd(4), outstoreprice) Then
            outstoreprice = 0
        End If


        Dim tip As Integer = 0
        If come > 0 AndAlso slip > 0 AndAlso DB.PutOutStoreSlipInput(come, tip, slip, outstoreprice) = 0 Then
            snd = "OK"
        End If
    End Sub

#End Region

End Module
