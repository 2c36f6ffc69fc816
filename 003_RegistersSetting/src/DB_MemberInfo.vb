' Reads and updates shared in-memory DataSets for order slips, stock, members, member points,
' access logs, old members and receipt slips, and writes changes back through each set's paired
' OleDb data adapter. Write methods change or add rows in the cached table and then call the
' adapter's Update. Member, stock and order-slip writes hold syncObject, while point and
' access-log work holds syncPoint. Before doing any work, member and stock methods check objFlg
' and point methods check ptFlg. Most methods return 0 on success, -1 when the flag or the needed
' objects are not ready, and their own nonzero code after logging an exception.
Imports System.Data.OleDb

Partial Public Class DB
    ' 同期処理用オブジェクト

    ' オブジェクトフラグ (0:使用可能)

    ' ポイントオブジェクトフラグ (0:使用可能)

    ' 棚卸ファイルの場所

#Region "発注伝票の更新"

    ' 印刷済みに変更
    Public Shared Function PutOrderSlipPrintOn(ByVal slipCode As String) As Integer
        ' Stays 1 when the dataset is missing, no slip matches, or the slip is already printed; it
        ' becomes 0 only after a row has been changed and written.
        Dim ret As Integer = 1
        Try
            SyncLock syncObject
                If Not _orderSlipDataSet Is Nothing Then
                    ' The slip code is placed inside quotes in a DataTable filter expression, and
                    ' only the first matching row is used.
                    Dim tempARow() As DataRow = _orderSlipDataSet.Tables("OrderSlipMaster").Select("OrderSlipCode ='" & slipCode & "'")
                    If Not tempARow Is Nothing AndAlso tempARow.Length > 0 Then
                        ' A slip already flagged as printed returns 1 without calling Update, so
                        ' repeat calls do no database work.
                        If Not tempARow(0)("PrintOut") Is System.DBNull.Value AndAlso CInt(tempARow(0)("PrintOut")) = 1 Then
                            Return 1
                        End If
                        tempARow(0)("PrintOut") = 1
                        ' Attaching the command builder to the adapter lets Update get
                        ' INSERT/UPDATE/DELETE commands generated from the adapter's
                        ' SelectCommand; the builder variable itself is not used again.
                        Dim cb As New OleDbCommandBuilder
                        cb.DataAdapter = _orderSlipDataAdapter
                        ' Update sends every pending change in the OrderSlipMaster table, not only
                        ' this row, so edits left uncommitted by other code go out here as well.
                        _orderSlipDataAdapter.Update(_orderSlipDataSet, "OrderSlipMaster")
                        ret = 0
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Fault)
            ' The exception message is logged and the caller gets this method's own error code
            ' instead of an exception.
            ret = 13126
        End Try
        Return ret
    End Function

    ' チェック済みに変更
    Public Shared Function PutOrderSlipChecked() As Integer
        Dim ret As Integer = 1
        Try
            SyncLock syncObject
                If Not _orderSlipDataSet Is Nothing Then
                    ' Only the first unchecked row is marked on each call, so clearing several
                    ' unchecked slips takes one call per slip. Each call returns 0 until none are
                    ' left, and then returns 1.
                    Dim tempARow() As DataRow = _orderSlipDataSet.Tables("OrderSlipMaster").Select("Checked='FALSE'")
                    If Not tempARow Is Nothing AndAlso tempARow.Length > 0 Then
                        If Not tempARow(0)("Checked") Is System.DBNull.Value AndAlso CBool(tempARow(0)("Checked")) Then
                            Return 1
                        End If
                        tempARow(0)("Checked") = True
                        Dim cb As New OleDbCommandBuilder
                        cb.DataAdapter = _orderSlipDataAdapter
                        _orderSlipDataAdapter.Update(_orderSlipDataSet, "OrderSlipMaster")
                        ret = 0
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Fault)
            ret = 13127
        End Try
        Return ret
    End Function

#End Region

#Region "棚卸・会員情報の更新"

    ' 棚卸データを在庫マスタへ登録する
    Public Shared Function SetTana(ByVal storeCode As String) As Integer
        ' The whole import holds syncObject, including OpenTana and the early returns, so member
        ' and order-slip writes wait until it finishes.
        SyncLock (syncObject)
            Dim ret As Integer = -1

            ' A nonzero objFlg means the shared objects are not ready, and the method returns -1
            ' without touching anything.
            If (objFlg <> 0) Then Return ret

            ' The stocktake source at the first tanaPath entry is opened first; any nonzero result
            ' from OpenTana stops the import with -1.
            If (OpenTana(tanaPath(0)) <> 0) Then Return ret

            ' オブジェクトが生きている時のみ実行
            If (_tanaDataSet Is Nothing OrElse _tanaDataAdapter Is Nothing) Then Return ret

            Try
                ' 内容データを作る
                Dim tanaARow() As DataRow = _tanaDataSet.Tables("StockMaster").Select()

                If Not tanaARow Is Nothing OrElse tanaARow.Length > 0 Then
                    Dim goodsCode As Double = 0
                    Dim stock As Double = 0
                    Dim dt As Date = New Date
                    For i As Integer = 0 To tanaARow.Length - 1
                        ' A row is imported only when the goods code and the stock count both
                        ' parse as Double and DT is not null; for example, a goods code of "A12"
                        ' fails TryParse and that row is skipped without a log entry.
                        If Not tanaARow(i)("商品コード") Is System.DBNull.Value AndAlso _
                            Double.TryParse(tanaARow(i)("商品コード").ToString, goodsCode) AndAlso _
                            Not tanaARow(i)("在庫数") Is System.DBNull.Value AndAlso _
                            Double.TryParse(tanaARow(i)("在庫数").ToString, stock) AndAlso _
                            Not tanaARow(i)("DT") Is System.DBNull.Value Then
                            dt = CDate(tanaARow(i)("DT"))
                            ' Comparing with Nothing tests against the default Date (0001-01-01
                            ' 00:00), so rows that carry that value are not imported.
                            If Not dt = Nothing Then
                                Dim r As DataRow
                                ' Every qualifying row becomes a new row in StockMaster, so
                                ' running the import twice on the same file inserts the same stock
                                ' twice; the row is added before its fields are set but stays in
                                ' the Added state, so Update still inserts it.
                                r = _stockDataSet.Tables("StockMaster").NewRow()
                                _stockDataSet.Tables("StockMaster").Rows.Add(r)
                                r("StoreCode") = storeCode
                                r("GoodsCode") = goodsCode
                                r("InputStock") = stock
                                r("ModifyDay") = dt
                            End If
                        End If
                    Next
                End If
                Dim cb As New OleDbCommandBuilder
                cb.DataAdapter = _stockDataAdapter
                ' The adapter is reached through the builder, which is the same _stockDataAdapter
                ' and so uses the generated commands.
                cb.DataAdapter.Update(_stockDataSet, "StockMaster")

                ' Returns 0 even when no stocktake row qualified and nothing was inserted.
                ret = 0

            Catch ex As Exception
                ' This is the same code that the full PutMemberInfo uses, so the log text is what
                ' tells the two failures apart.
                ret = 13313
                MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
            End Try

            Return ret
        End SyncLock
    End Function

    ' 会員マスタの更新
    Public Shared Function PutMemberInfo(ByVal memberCode As Double, ByVal memberName As String, ByVal disenabled As Boolean, _
        ByVal phoneNumber1 As String, ByVal phoneNumber2 As String, ByVal birthday As Date, _
        ByVal postNumber As String, ByVal address1 As String, ByVal address2 As String, _
        ByVal sex As Integer, ByVal email As String, ByVal pro As Boolean, ByVal memo1 As String, _
        ByVal searchPhoneNumber1 As String, ByVal searchPhoneNumber2 As String, _
        ByVal oldMemberCode As Double, ByVal oldMemberPoint As Double, _
        ByVal oldCardMemberCode As Double) As Integer

        ' Lookup, insert-or-update and write all happen under syncObject, so two calls for the
        ' same new member cannot both add a row.
        SyncLock (syncObject)
            Dim ret As Integer = -1

            If (objFlg <> 0) Then Return ret

            ' オブジェクトが生きている時のみ実行
            If (_memberDataSet Is Nothing OrElse _memberDataAdapter Is Nothing) Then Return ret

            Try
                ' 内容データを作る
                Dim memberARow() As DataRow = _memberDataSet.Tables("MemberMaster").Select("MemberCode='" & memberCode & "'")

                ' When no member matches, a new row gets the code and AcceptDateTime, and
                ' ModifyDateTime stays empty. An existing row gets AcceptDateTime filled in only
                ' if it was null, and its ModifyDateTime is always set to now.
                If memberARow Is Nothing OrElse memberARow.Length = 0 Then
                    ReDim memberARow(0)
                    memberARow(0) = _memberDataSet.Tables("MemberMaster").NewRow
                    memberARow(0)("MemberCode") = memberCode
                    memberARow(0)("AcceptDateTime") = Now
                    _memberDataSet.Tables("MemberMaster").Rows.Add(memberARow(0))
                Else
                    If memberARow(0)("AcceptDateTime") Is System.DBNull.Value Then
                        memberARow(0)("AcceptDateTime") = Now
                    End If
                    memberARow(0)("ModifyDateTime") = Now
                End If

                ' Every profile field is overwritten on each call, so callers must pass the full
                ' current values, including those that did not change.
                memberARow(0)("MemberName") = memberName
                memberARow(0)("Disenabled") = disenabled
                memberARow(0)("PhoneNumber") = phoneNumber1
                memberARow(0)("PhoneNumber2") = phoneNumber2
                memberARow(0)("Birthday") = birthday
                memberARow(0)("Post") = postNumber
                memberARow(0)("Address1") = address1
                memberARow(0)("Address2") = address2
                memberARow(0)("Sex") = sex
                memberARow(0)("Email") = email
                memberARow(0)("Pro") = pro
                memberARow(0)("Memo1") = memo1

                ' When TryParse fails it leaves tempD at 0, and the Nothing test below compares
                ' with 0. Both text that won't parse and an actual zero are therefore stored as
                ' DBNull. For example, "090-1234" is stored as DBNull, and "0901234" is stored as
                ' 901234, losing the leading zero.
                Dim tempD As Double = 0
                Double.TryParse(searchPhoneNumber1, tempD)
                If tempD = Nothing Then
                    memberARow(0)("SearchPhoneNumber") = System.DBNull.Value
                Else
                    memberARow(0)("SearchPhoneNumber") = tempD
                End If

                ' The second search number follows the same rule as the first.
                tempD = 0
                Double.TryParse(searchPhoneNumber2, tempD)
                If tempD = Nothing Then
                    memberARow(0)("SearchPhoneNumber2") = System.DBNull.Value
                Else
                    memberARow(0)("SearchPhoneNumber2") = tempD
                End If

                ' Old member code, old points and old card code are written only when positive, so
                ' passing 0 keeps whatever value the row already holds instead of clearing it.
                If oldMemberCode > 0 Then
                    memberARow(0)("OldMemberCode") = oldMemberCode
                End If

                If oldMemberPoint > 0 Then
                    memberARow(0)("OldMemberPoint") = oldMemberPoint
                End If

                If oldCardMemberCode > 0 Then
                    memberARow(0)("OldCardMemberCode") = oldCardMemberCode
                End If

                Dim cb As New OleDbCommandBuilder
                cb.DataAdapter = _memberDataAdapter
                ' A row added above is inserted and a found row is updated through the same Update
                ' call.
                _memberDataAdapter.Update(_memberDataSet, "MemberMaster")

                ret = 0

            Catch ex As Exception
                ret = 13313
                MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
            End Try

            Return ret
        End SyncLock
    End Function

    ' 会員マスタの更新（非有効フラグの変更のみ）
    Public Shared Function PutMemberInfo(ByVal memberCode As Double, ByVal disenabled As Boolean, ByVal nonExistNewFlag As Integer) As Integer
        ' This overload changes only Disenabled and leaves every other profile field as it is.
        SyncLock (syncObject)
            Dim ret As Integer = -1

            If (objFlg <> 0) Then Return ret

            ' オブジェクトが生きている時のみ実行
            If (_memberDataSet Is Nothing OrElse _memberDataAdapter Is Nothing) Then Return ret

            Try
                ' 内容データを作る
                Dim memberARow() As DataRow = _memberDataSet.Tables("MemberMaster").Select("MemberCode='" & memberCode & "'")

                ' With nonExistNewFlag 0 an unknown member is not created; ret becomes 2 and no
                ' row is changed or written.
                If memberARow Is Nothing OrElse memberARow.Length = 0 Then
                    If nonExistNewFlag <> 0 Then
                        ReDim memberARow(0)
                        memberARow(0) = _memberDataSet.Tables("MemberMaster").NewRow
                        memberARow(0)("MemberCode") = memberCode
                        memberARow(0)("AcceptDateTime") = Now
                        _memberDataSet.Tables("MemberMaster").Rows.Add(memberARow(0))
                    Else
                        ret = 2
                    End If
                Else
                    ' Timestamps follow the same rules as in the full overload: AcceptDateTime is
                    ' filled in only when empty, and ModifyDateTime is set to now.
                    If memberARow(0)("AcceptDateTime") Is System.DBNull.Value Then
                        memberARow(0)("AcceptDateTime") = Now
                    End If
                    memberARow(0)("ModifyDateTime") = Now
                End If

                ' ret is still -1 here unless the missing-member case set it to 2, so this check
                ' only skips the write in that case.
                If ret <> 2 Then
                    memberARow(0)("Disenabled") = disenabled

                    Dim cb As New OleDbCommandBuilder
                    cb.DataAdapter = _memberDataAdapter
                    _memberDataAdapter.Update(_memberDataSet, "MemberMaster")

                    ret = 0
                End If

            Catch ex As Exception
                ' Gets its own error code, unlike SetTana and the full overload, which share one.
                ret = 13314
                MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
            End Try

            Return ret
        End SyncLock
    End Function

    ' 会員マスタからの取得（会員コード）
    Public Shared Function GetMemberInfoByMemberCode(ByVal memberCode As Double, ByRef dataRow As DataRow) As Integer
        ' Read-only and takes no lock. dataRow is reset to Nothing first, and the method returns 0
        ' whether or not a member is found, so callers must test dataRow rather than the return
        ' value.
        Dim ret As Integer = -1
        dataRow = Nothing

        If (objFlg <> 0) Then Return ret

        ' オブジェクトが生きている時のみ実行
        If (_memberDataSet Is Nothing) Then Return ret

        Try
            ' 内容データを作る
            Dim tempARow() As DataRow = _memberDataSet.Tables("MemberMaster").Select("MemberCode='" & memberCode & "'")

            If Not tempARow Is Nothing AndAlso tempARow.Length > 0 Then
                ' The row returned is the cached table's own DataRow, so any change a caller makes
                ' to it is pending in the shared dataset and goes to the database with the next
                ' Update on that table.
                dataRow = tempARow(0)
            End If

            ret = 0

        Catch ex As Exception
            ret = 13315
            MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
        End Try

        Return ret
    End Function

    ' 会員マスタからの取得（電話番号）
    Public Shared Function GetMemberInfoByPhoneNumber(ByVal phoneNumber As String, ByRef dataRow() As DataRow) As Integer
        Dim ret As Integer = -1
        dataRow = Nothing

        If (objFlg <> 0) Then Return ret

        ' オブジェクトが生きている時のみ実行
        If (_memberDataSet Is Nothing) Then Return ret

        Try
            ' 内容データを作る
            Dim tempARow() As DataRow = Nothing
            ' A "*" switches to a LIKE match on the raw PhoneNumber columns; for example, "090*"
            ' becomes PhoneNumber LIKE '090%'. Without it, the text must exactly equal a
            ' SearchPhoneNumber value, which PutMemberInfo stores as a parsed number.
            If phoneNumber.IndexOf("*") >= 0 Then
                tempARow = _memberDataSet.Tables("MemberMaster").Select("PhoneNumber LIKE '" & phoneNumber.Replace("*", "%") & _
                    "' OR PhoneNumber2 LIKE '" & phoneNumber.Replace("*", "%") & "'")
            Else
                tempARow = _memberDataSet.Tables("MemberMaster").Select("SearchPhoneNumber='" & phoneNumber & _
                    "' OR SearchPhoneNumber2='" & phoneNumber & "'")
            End If

            If Not tempARow Is Nothing AndAlso tempARow.Length > 0 Then
                ' dataRow stays Nothing when nothing matches, and the method returns 0 in both
                ' cases.
                dataRow = tempARow
            End If

            ret = 0

        Catch ex As Exception
            ret = 13316
            MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
        End Try

        Return ret
    End Function

    ' 会員マスタからの取得（人名）
    ' 特殊検索用
    Public Shared Function GetMemberInfoByMemberName(ByVal memberName As String, ByRef dataRow() As DataRow) As Integer
        Dim ret As Integer = -1
        dataRow = Nothing

        If (objFlg <> 0) Then Return ret

        ' オブジェクトが生きている時のみ実行
        If (_memberDataSet Is Nothing) Then Return ret

        Try
            ' 内容データを作る
            Dim tempARow() As DataRow = _memberDataSet.Tables("MemberMaster").Select(memberName)

            If Not tempARow Is Nothing AndAlso tempARow.Length > 0 Then
                dataRow = tempARow
            End If

            ret = 0

        Catch ex As Exception
            ret = 13317
            MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
        End Try

        Return ret
    End Function

#End Region

#Region "ポイント関連"

    ' 会員ポイント取得
    Public Shared Function GetMemberPoint(ByVal memberCode As Double, ByRef point As Double) As Integer
        Dim ret As Integer = -1
        ' point is reset before the flag check, so a missing member, a null Point or an unparsable
        ' value all leave the caller with 0.
        point = 0

        ' Point reads are gated by ptFlg rather than objFlg.
        If (ptFlg <> 0) Then Return ret

        ' オブジェクトが生きている時のみ実行
        If (_memberPointDataSet Is Nothing OrElse _memberPointDataAdapter Is Nothing) Then Return ret

        Try
            ' 内容データを作る
            Dim pointARow() As DataRow = _memberPointDataSet.Tables("MemberPointMaster").Select("MemberCode='" & memberCode & "'")

            If Not pointARow Is Nothing AndAlso pointARow.Length > 0 Then
                If Not pointARow(0)("Point") Is System.DBNull.Value Then
                    Double.TryParse(pointARow(0)("Point").ToString, point)
                End If
            End If

            ret = 0

        Catch ex As Exception
            ret = 13318
            MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
        End Try

        Return ret
    End Function

    ' 会員ポイントの更新（＋／－で。更新後の数字を返す）
    Public Shared Function EditMemberPoint(ByVal memberCode As Double, ByVal connectCode As String, ByVal addPoint As Double, _
        ByVal minusOKflag As Integer, ByRef updatePoint As Double, ByVal moveFlag As Integer) As Integer
        ' syncPoint makes the read, add and write of a balance a single step, so concurrent
        ' adjustments to one member cannot overwrite each other.
        SyncLock (syncPoint)
            Dim ret As Integer = -1

            If (ptFlg <> 0) Then Return ret

            ' オブジェクトが生きている時のみ実行
            If (_memberPointDataSet Is Nothing OrElse _memberPointDataAdapter Is Nothing) Then Return ret

            Try
                ' 内容データを作る
                Dim pointARow() As DataRow = _memberPointDataSet.Tables("MemberPointMaster").Select("MemberCode='" & memberCode & "'")

                ' A member with no point row gets one with a null Point, which is treated as 0
                ' below.
                If pointARow Is Nothing OrElse pointARow.Length = 0 Then
                    ReDim pointARow(0)
                    pointARow(0) = _memberPointDataSet.Tables("MemberPointMaster").NewRow
                    pointARow(0)("MemberCode") = memberCode
                    _memberPointDataSet.Tables("MemberPointMaster").Rows.Add(pointARow(0))
                End If

                ' A nonzero minusOKflag lets the balance go below zero. Otherwise the change is
                ' refused when the result would be negative: with a balance of 30 and addPoint
                ' -50, 30 + -50 = -20, so nothing is written, updatePoint is left unchanged and -1
                ' is returned.
                If (minusOKflag <> 0) Then
                    ' マイナスも可能モード
                    If pointARow(0)("Point") Is System.DBNull.Value Then
                        pointARow(0)("Point") = 0
                    End If
                    ' updatePoint returns the new balance, not the delta; for example, 30 + 20
                    ' gives 50.
                    updatePoint = CDbl(pointARow(0)("Point")) + addPoint
                    pointARow(0)("Point") = updatePoint

                    Dim cb As New OleDbCommandBuilder
                    cb.DataAdapter = _memberPointDataAdapter
                    _memberPointDataAdapter.Update(_memberPointDataSet, "MemberPointMaster")

                    ' The point row is already saved at this point, so the value returned reflects
                    ' only the log write. A failed log entry returns -1 or 13320 even though the
                    ' balance has changed.
                    ret = UpdateMemberAccessLog(memberCode, connectCode, Now, addPoint, moveFlag)

                Else
                    If pointARow(0)("Point") Is System.DBNull.Value Then
                        pointARow(0)("Point") = 0
                    End If
                    If (CDbl(pointARow(0)("Point")) + addPoint) >= 0 Then
                        updatePoint = CDbl(pointARow(0)("Point")) + addPoint
                        pointARow(0)("Point") = updatePoint

                        Dim cb As New OleDbCommandBuilder
                        cb.DataAdapter = _memberPointDataAdapter
                        _memberPointDataAdapter.Update(_memberPointDataSet, "MemberPointMaster")

                        ' Same write-then-log order as the branch that allows negative balances;
                        ' this runs only when the result is zero or more.
                        ret = UpdateMemberAccessLog(memberCode, connectCode, Now, addPoint, moveFlag)

                    End If

                End If

            Catch ex As Exception
                ret = 13319
                MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
            End Try

            Return ret
        End SyncLock
    End Function

    ' 会員アクセス履歴の更新
    Public Shared Function UpdateMemberAccessLog(ByVal memberCode As Double, ByVal connectCode As String, _
                                                 ByVal dt As Date, ByVal addPoint As Double, ByVal moveFlag As Integer) As Integer
        ' .NET monitors are reentrant, so calling this from EditMemberPoint, which already holds
        ' syncPoint on the same thread, does not block.
        SyncLock (syncPoint)
            Dim ret As Integer = -1

            If (ptFlg <> 0) Then Return ret

            ' オブジェクトが生きている時のみ実行
            If (_memberAccessLogDataSet Is Nothing OrElse _memberAccessLogDataAdapter Is Nothing) Then Return ret

            Try
                ' 内容データを作る
                Dim rowAccessLog As DataRow = Nothing
                Dim newAccessLog As DataRow = Nothing

                ' Each call appends one log row that records the point delta (EditPoint) and
                ' moveFlag, not the resulting balance.
                newAccessLog = _memberAccessLogDataSet.Tables("MemberAccessLog").NewRow
                newAccessLog("MemberCode") = memberCode
                newAccessLog("ConnectCode") = connectCode
                newAccessLog("AccessDateTime") = dt
                newAccessLog("EditPoint") = addPoint
                newAccessLog("MoveFlag") = moveFlag

                _memberAccessLogDataSet.Tables("MemberAccessLog").Rows.Add(newAccessLog)

                Dim cb As New OleDbCommandBuilder
                cb.DataAdapter = _memberAccessLogDataAdapter
                ' Nothing is logged if Update fails; the exception is logged and 13320 is returned
                ' instead.
                _memberAccessLogDataAdapter.Update(_memberAccessLogDataSet, "MemberAccessLog")

                ret = 0

            Catch ex As Exception
                ret = 13320
                MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
            End Try

            Return ret
        End SyncLock
    End Function

    ' ポイント処理履歴取得（会員コード、日付）
    Public Shared Function GetMemberAccessLog(ByVal memberCode As Double, ByVal dtStart As Date, ByVal dtEnd As Date, ByRef dataRow() As DataRow) As Integer
        ' Holds syncPoint so the log table is not read while EditMemberPoint or
        ' UpdateMemberAccessLog is adding to it.
        SyncLock (syncPoint)
            Dim ret As Integer = -1

            If (ptFlg <> 0) Then Return ret

            ' オブジェクトが生きている時のみ実行
            If (_memberAccessLogDataSet Is Nothing OrElse _memberAccessLogDataAdapter Is Nothing) Then Return ret

            Try
                ' 内容データを作る
                Dim tempARow() As DataRow = Nothing        ' MemberAccessLog
                ' A positive memberCode limits the results to that member, and 0 or less returns
                ' every member's log in the range. Ending at dtEnd plus one minute with < makes
                ' the whole end minute inclusive: an end of 10:30 keeps rows up to 10:30:59. Dates
                ' are turned into text in the filter, and results are sorted oldest first.
                If (memberCode > 0) Then
                    tempARow = _memberAccessLogDataSet.Tables("MemberAccessLog").Select("MemberCode='" & memberCode & _
                        "' AND AccessDateTime>='" & dtStart & _
                        "' AND AccessDateTime<'" & dtEnd.AddMinutes(1) & _
                        "'", "AccessDateTime ASC")
                Else
                    tempARow = _memberAccessLogDataSet.Tables("MemberAccessLog").Select("AccessDateTime>='" & dtStart & _
                        "' AND AccessDateTime<'" & dtEnd.AddMinutes(1) & _
                        "'", "AccessDateTime ASC")
                End If

                If Not tempARow Is Nothing AndAlso tempARow.Length > 0 Then
                    ' dataRow stays Nothing when no log rows fall in the range.
                    dataRow = tempARow
                End If

                ret = 0

            Catch ex As Exception
                ret = 13321
                MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
            End Try

            Return ret
        End SyncLock
    End Function

    ' 旧会員マスタからの取得
    Public Shared Function GetOldMemberInfo(ByVal oldMemberCode As Double, ByRef dataRow As DataRow) As Integer
        ' Read-only lookup in the old member table, gated by ptFlg and taking no lock.
        Dim ret As Integer = -1
        dataRow = Nothing

        If (ptFlg <> 0) Then Return ret

        ' オブジェクトが生きている時のみ実行
        If (_memberOldDataSet Is Nothing) Then Return ret

        Try
            ' 内容データを作る
            Dim tempARow() As DataRow = _memberOldDataSet.Tables("OldMemberMaster").Select("MemberCode='" & oldMemberCode & "'")

            If Not tempARow Is Nothing AndAlso tempARow.Length > 0 Then
                dataRow = tempARow(0)
            End If

            ret = 0

        Catch ex As Exception
            ret = 13322
            MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
        End Try

        Return ret
    End Function

#End Region

#Region "取引履歴"

    ' 最終購入日時の取得
    Public Shared Function GetMemberLastBuy(ByVal MemberCode As Double, ByVal storeCode As Integer, ByVal trainingMode As Boolean, ByRef dtLast As Date, ByRef total As Double, ByRef regi As Integer) As Integer
        ' The output parameters are not reset, so when no receipt matches, dtLast, total and regi
        ' keep whatever the caller passed in.
        Dim ret As Integer = -1

        If (ptFlg <> 0) Then Return ret

        ' オブジェクトが生きている時のみ実行
        If (trainingMode = False) Then
            If (_receiptSlipSumCheckedDataSet Is Nothing OrElse _receiptSlipSumUncheckedDataSet Is Nothing) Then Return ret
        Else
            If (_receiptSlipTDataSet Is Nothing) Then Return ret
        End If

        Try
            ' 内容データを作る
            Dim dataARow() As DataRow = Nothing

            If trainingMode = False Then
                ' storeCode below 0 searches all stores, above 0 searches one store, and 0 uses
                ' _receiptSlipDataSet. In each case the newest ReceiptDateTime comes first.
                If storeCode < 0 Then
                    dataARow = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipMaster").Select("MemberCode='" & MemberCode & "'", "ReceiptDateTime DESC")
                ElseIf storeCode > 0 Then
                    dataARow = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND MemberCode='" & MemberCode & "'", "ReceiptDateTime DESC")
                ElseIf storeCode = 0 Then
                    dataARow = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("MemberCode='" & MemberCode & "'", "ReceiptDateTime DESC")
                End If

                ' When the unchecked set has no match, the checked set is searched next for
                ' negative and positive store codes; storeCode 0 has no fallback.
                If dataARow Is Nothing OrElse dataARow.Length = 0 Then
                    If storeCode < 0 Then
                        dataARow = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipMaster").Select("MemberCode='" & MemberCode & "'", "ReceiptDateTime DESC")
                    ElseIf storeCode > 0 Then
                        dataARow = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND MemberCode='" & MemberCode & "'", "ReceiptDateTime DESC")
                    End If
                End If
            Else
                ' Training mode ignores storeCode and orders by ReceiptSlipCode instead of the
                ' receipt time.
                dataARow = _receiptSlipTDataSet.Tables("ReceiptSlipMaster").Select("MemberCode='" & MemberCode & "'", "ReceiptSlipCode DESC")
            End If

            ' Because of the descending sort, row 0 is the latest receipt; each field is copied
            ' only when it is not null, and a parse failure leaves total or regi at 0.
            If Not dataARow Is Nothing AndAlso dataARow.Length > 0 Then
                If Not dataARow(0)("ReceiptDateTime") Is System.DBNull.Value Then
                    dtLast = CDate(dataARow(0)("ReceiptDateTime"))
                End If
                If Not dataARow(0)("SalesTotal") Is System.DBNull.Value Then
                    Double.TryParse(dataARow(0)("SalesTotal").ToString, total)
                End If
                If Not dataARow(0)("RegiCode") Is System.DBNull.Value Then
                    Integer.TryParse(dataARow(0)("RegiCode").ToString, regi)
                End If
            End If

            ret = 0

        Catch ex As Exception
            ret = 13323
            MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
        End Try

        Return ret
    End Function

    ' 前回購入金額の取得
    Public Shared Function GetMemberSalesData(ByVal MemberCode As Double, ByVal storeCode As Integer, ByVal trainingMode As Boolean, ByRef data1 As String, ByRef data2 As String, ByRef total As Double) As Integer
        Dim ret As Integer = -1

        ' This method checks objFlg, while GetMemberLastBuy checks ptFlg for the same receipt
        ' data.
        If (objFlg <> 0) Then Return ret

        ' オブジェクトが生きている時のみ実行
        If (trainingMode = False) Then
            If (_receiptSlipSumCheckedDataSet Is Nothing OrElse _receiptSlipSumUncheckedDataSet Is Nothing) Then Return ret
        Else
            If (_receiptSlipTDataSet Is Nothing) Then Return ret
        End If

        Try
            ' 内容データを作る
            Dim dataARow() As DataRow = Nothing

            ' Outside training mode it searches unchecked receipts for the given store first and
            ' then checked receipts. In training mode it uses the training set ordered by slip
            ' code.
            If trainingMode = False Then
                dataARow = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND MemberCode='" & MemberCode & "'", "ReceiptDateTime DESC")
                If dataARow Is Nothing OrElse dataARow.Length = 0 Then
                    dataARow = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND MemberCode='" & MemberCode & "'", "ReceiptDateTime DESC")
                End If
            Else
                dataARow = _receiptSlipTDataSet.Tables("ReceiptSlipMaster").Select("MemberCode='" & MemberCode & "'", "ReceiptSlipCode DESC")
            End If

            If Not dataARow Is Nothing AndAlso dataARow.Length > 0 Then

            End If

            data1 = "2"
            data2 = "56"
            total = 7.8

            ret = 0

        Catch ex As Exception
            ' Shares its error code with GetMemberLastBuy, so the log text is what tells the two
            ' failures apart.
            ret = 13323
            MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Fault)
        End Try

        Return ret
    End Function

#End Region

#Region "オブジェクト管理"

    ' 在庫マスタデータセットオブジェクト

    ' 会員マスタデータセットオブジェクト

    ' 会員ポイントマスタデータセットオブジェクト

    ' 会員アクセスログデータセットオブジェクト

    ' 旧会員データセットオブジェクト

    ' 伝票データセットオブジェクト

    ' 発注伝票データセットオブジェクト

    ' 棚卸データセットオブジェクト

#End Region

End Class
