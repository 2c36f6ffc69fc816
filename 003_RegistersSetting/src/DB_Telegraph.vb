' Keeps two masters cached in shared DataSets and writes their changes back to the database
' through OleDb data adapters: register services (gift and notice entries for a till) and the
' keyword master with its goods list. Every method takes the lock on syncObject for its whole body
' and does nothing unless objFlg is 0, so readers and writers in this class take turns on the same
' cached tables. The write methods find a row by code with DataTable.Select, overwrite it or add a
' new one, then attach an OleDbCommandBuilder to the adapter and call Update to push the pending
' changes. The two register-service lookups filter cached rows by store, period, time of day,
' weekday, customer target and purchase amount, and append their results to arrays the caller
' passes by reference. Exceptions are caught, logged through MyLog and turned into nonzero return
' codes instead of being rethrown.
Imports System.Data.OleDb
Imports Utility

Partial Public Class DB

    'キーワード関連
    '検索設定

    '検索週

    'レジスターサービスマスター

#Region "レジスターサービス"
    ''' <summary>
    ''' レジスターサービスマスターに指定コードのレジスターサービスがあるか判断
    ''' </summary>
    ''' <param name="registerServiceCode">判断するレジスターサービスコード</param>
    ''' <returns>True-指定されたレジスターサービスマスターあり</returns>
    Public Shared Function ExistsRegisterServiceInfo(ByVal registerServiceCode As Double) As Boolean

        ' The lock is the same syncObject used by the add and delete methods, so this lookup
        ' cannot read the table while one of them is changing it.
        SyncLock syncObject

            Dim msg As String

            Dim ret As Boolean = False

            ' When objFlg is not 0 the lookup is skipped entirely and the method answers False,
            ' the same as for a missing code.
            If objFlg = 0 Then
                ' A code of 0 or below is treated as absent without searching, and so is a DataSet
                ' that was never loaded.
                If _registerServiceDataSet IsNot Nothing AndAlso registerServiceCode > 0 Then
                    Try
                        ' The code is turned into text for the filter, e.g. 1234 gives
                        ' ServiceCode='1234'; any number of matches, one or several, counts as
                        ' present.
                        Dim foundRows() As DataRow
                        '指定されたレジスターサービスマスターが存在する場合、処理終了
                        foundRows = _registerServiceDataSet.Tables("RegisterServiceMaster").Select("ServiceCode='" & registerServiceCode.ToString & "'")
                        If (foundRows IsNot Nothing AndAlso foundRows.Length > 0) Then
                            ret = True
                        End If
                    Catch oleex As OleDbException
                        ' Both exception kinds are only logged, with the same numeric prefix; ret
                        ' stays False, so to the caller a failed search looks like an unknown
                        ' code.
                        msg = CStr(12854) & ":" & oleex.Message
                        MyLog.WriteLog(msg, MyLog.LogType.Error)
                    Catch ex As Exception
                        msg = CStr(12854) & ":" & ex.Message
                        MyLog.WriteLog(msg, MyLog.LogType.Error)
                    Finally

                    End Try
                End If
            End If

            Return ret

        End SyncLock

    End Function

    ''' <summary>
    ''' レジスターサービス情報を追加する
    ''' </summary>
    ''' <param name="registerServiceCode">レジスターサービスコード</param>
    ''' <param name="storeCode">店番</param>
    ''' <param name="startPeriod">開始期間</param>
    ''' <param name="endPeriod">終了期間</param>
    ''' <param name="dayOfWeek">対象曜日(Sun:1,Mon:2,Tue:4,Wen:8,Thu:16,Fri:32,Sat64)</param>
    ''' <param name="startTime">開始時刻(AM0:00～0:00)</param>
    ''' <param name="endTime">終了時刻</param>
    ''' <param name="registerServiceCaption">項目名称</param>
    ''' <param name="serviceType">サービス分類(1:ギフト、引換券、2:お知らせ)</param>
    ''' <param name="target">対象(会員:1,MG:2,非会員:4,他:8)</param>
    ''' <param name="taxTreat">課税区分(1:外税、2：内税）</param>
    ''' <param name="ptTreat">対象ポイント額扱い区分（1:集計対象額と同じ、2：ポイント集計外）</param>
    ''' <param name="baseAmount">基準金額</param>
    ''' <param name="amountType">金額種別(1:以上、2:毎)</param>
    ''' <param name="logo">ロゴ印字(True:する、False:しない)</param>
    ''' <param name="outputString1">出力文字列１</param>
    ''' <param name="outputString2">出力文字列２</param>
    ''' <returns>処理結果(0:登録・更新成功、他:エラー)</returns>
    Public Shared Function AddRegisterServiceInfo(ByVal registerServiceCode As Double _
                                                  , ByVal storeCode As Integer _
                                                  , ByVal startPeriod As DateTime _
                                                  , ByVal endPeriod As DateTime _
                                                  , ByVal dayOfWeek As Integer _
                                                  , ByVal startTime As DateTime _
                                                  , ByVal endTime As DateTime _
                                                  , ByVal registerServiceCaption As String _
                                                  , ByVal serviceType As Integer _
                                                  , ByVal target As Integer _
                                                  , ByVal taxTreat As Integer _
                                                  , ByVal ptTreat As Integer _
                                                  , ByVal baseAmount As Double _
                                                  , ByVal amountType As Integer _
                                                  , ByVal logo As Boolean _
                                                  , ByVal outputString1 As String _
                                                  , ByVal outputString2 As String) As Integer

        '20110628 マスタメンテナンス登録更新排他処理追加 start----------------------------------------
        SyncLock syncObject
            '20110628 マスタメンテナンス登録更新排他処理追加 end------------------------------------------
            Dim ret As Integer = -1
            ' ret stays -1 when objFlg is not 0, the DataSet is not loaded or the code is 0 or
            ' below; no row is touched in those cases.
            Dim msg As String

            If objFlg = 0 Then
                If _registerServiceDataSet IsNot Nothing AndAlso registerServiceCode > 0 Then

                    Try
                        Dim foundRows() As DataRow
                        Dim dr As DataRow

                        'レジスターサービスマスターが存在する場合、更新する
                        foundRows = _registerServiceDataSet.Tables("RegisterServiceMaster").Select("ServiceCode='" & registerServiceCode.ToString & "'")
                        ' An existing row with this code is overwritten in place; otherwise a new
                        ' row is added to the table before its columns are filled, which puts it
                        ' in the Added state so Update inserts it.
                        If (foundRows IsNot Nothing AndAlso foundRows.Length > 0) Then
                            dr = foundRows(0)
                        Else
                            dr = _registerServiceDataSet.Tables("RegisterServiceMaster").NewRow()
                            _registerServiceDataSet.Tables("RegisterServiceMaster").Rows.Add(dr)
                            dr("ServiceCode") = registerServiceCode
                        End If

                        ' Several arguments use sentinel values that become database nulls:
                        ' storeCode 0, dayOfWeek -1 and DateTime.MinValue for either time. A null
                        ' or non-positive StoreCode makes the lookup methods accept the row for
                        ' any store.
                        If (storeCode <> 0) Then
                            dr("StoreCode") = storeCode
                        Else
                            dr("StoreCode") = DBNull.Value
                        End If
                        ' Every save clears Disenabled, so storing a row also brings back one that
                        ' the lookups were skipping as disabled.
                        dr("Disenabled") = False
                        dr("StartPeriod") = startPeriod
                        dr("EndPeriod") = endPeriod
                        ' dayOfWeek is kept as the caller's bit mask (Sunday 1, doubling up to
                        ' Saturday 64), e.g. 62 for Monday to Friday; it is not checked here.
                        If (dayOfWeek <> -1) Then
                            dr("DayOfWeek") = dayOfWeek
                        Else
                            dr("DayOfWeek") = DBNull.Value
                        End If
                        ' Only the time of day of StartTime and EndTime is used by the lookups;
                        ' the date part of these values is ignored there.
                        If (startTime <> DateTime.MinValue) Then
                            dr("StartTime") = startTime
                        Else
                            dr("StartTime") = DBNull.Value
                        End If
                        If (endTime <> DateTime.MinValue) Then
                            dr("EndTime") = endTime
                        Else
                            dr("EndTime") = DBNull.Value
                        End If
                        ' The remaining values are stored without checks. The lookups read
                        ' TaxTreat 1 as tax-exclusive, PtTreat 1 as the point-inclusive amount and
                        ' AmountType 1 as a one-time threshold; any other value falls into the
                        ' opposite branch.
                        dr("Caption") = registerServiceCaption
                        dr("ServiceType") = serviceType
                        dr("Target") = target
                        dr("TaxTreat") = taxTreat
                        dr("PtTreat") = ptTreat
                        dr("BaseAmount") = baseAmount
                        dr("AmountType") = amountType
                        dr("Logo") = logo
                        dr("OutputString1") = outputString1
                        dr("OutputString2") = outputString2

                        ' The command builder, once attached, generates the INSERT, UPDATE and
                        ' DELETE commands from the adapter's select command; Update then sends
                        ' every pending change in RegisterServiceMaster, not only the row edited
                        ' here.
                        Dim cb As New OleDbCommandBuilder
                        cb.DataAdapter = _registerServiceDataAdapter
                        _registerServiceDataAdapter.Update(_registerServiceDataSet, "RegisterServiceMaster")

                        ' 0 is reached only after Update returns without an exception.
                        ret = 0

                    Catch oleex As OleDbException
                        ' Both exception kinds return 12855; the log text puts 1 for OleDb errors
                        ' and 2 for any other error directly after the code.
                        ret = 12855
                        msg = ret & "1:" & oleex.Message
                        MyLog.WriteLog(msg, MyLog.LogType.Error)
                    Catch ex As Exception
                        ret = 12855
                        msg = ret & "2:" & ex.Message
                        MyLog.WriteLog(msg, MyLog.LogType.Error)
                    Finally

                    End Try
                End If
            End If

            Return ret
            '20110628 マスタメンテナンス登録更新排他処理追加 start----------------------------------------
        End SyncLock
        '20110628 マスタメンテナンス登録更新排他処理追加 end------------------------------------------

    End Function
    ''' <summary>
    ''' 条件に一致するギフトサービス情報取得
    ''' </summary>
    ''' <returns>0-データあり -1-データなし 他-エラー</returns>
    Public Shared Function GetRegisterServiceGiftPresent(ByVal storeCode As Integer, _
                                                         ByVal targetType As Integer, _
                                                         ByVal targetAmountExclude As Double, _
                                                         ByVal targetAmountInclude As Double, _
                                                         ByVal targetAmountExcludePt As Double, _
                                                         ByVal targetAmountIncludePt As Double, _
                                                         ByRef giftPresentNum() As Integer, _
                                                         ByRef msg() As String) As Integer

        ' Returns 0 as soon as any gift row passes the store, period, time, weekday and target
        ' filters, even if its amount check then adds no entry; it stays -1 when no row gets that
        ' far, and becomes 12856 on an exception.
        SyncLock syncObject

            Dim ret As Integer = -1

            If objFlg = 0 Then
                If _registerServiceDataSet IsNot Nothing Then
                    Try
                        Dim foundRows() As DataRow
                        ' Only ServiceType 1 rows are read, sorted by ServiceCode descending, so a
                        ' higher code lands earlier in the output arrays.
                        foundRows = _registerServiceDataSet.Tables("RegisterServiceMaster").Select("ServiceType= '1'", "ServiceCode DESC")

                        '取得した順番でサービスを追加していくので、サービスコードで逆ソート（コード大が優先）する
                        If (foundRows IsNot Nothing AndAlso foundRows.Length > 0) Then

                            '日付を求める
                            Dim nowDate As DateTime = Now

                            ' Now is read once before the loop, so every row is judged against the
                            ' same instant.
                            Dim idx As Integer
                            ' Each filter below drops the row with Continue For. A null column
                            ' lifts that restriction for start, end and store, while a null
                            ' DayOfWeek or Target is read as 0.
                            For idx = 0 To foundRows.Length - 1

                                'Disenabled
                                If ((foundRows(idx)("Disenabled") IsNot DBNull.Value) _
                                    AndAlso CBool(foundRows(idx)("Disenabled"))) Then
                                    Continue For
                                End If

                                'StoreCodt
                                If (foundRows(idx)("StoreCode") IsNot DBNull.Value) Then
                                    ' A positive StoreCode limits the row to that store; 0 or a
                                    ' negative value behaves like null and matches every store.
                                    If CInt(foundRows(idx)("StoreCode")) > 0 Then
                                        If (CInt(foundRows(idx)("StoreCode")) <> storeCode) Then
                                            Continue For
                                        End If
                                    End If
                                End If

                                'StartPeriod
                                If (foundRows(idx)("StartPeriod") IsNot DBNull.Value) Then
                                    ' StartPeriod is compared with the full date and time, so the
                                    ' row becomes active at exactly that moment.
                                    If nowDate < CDate(foundRows(idx)("StartPeriod")) Then
                                        Continue For
                                    End If
                                End If

                                'EndPeriod
                                If (foundRows(idx)("EndPeriod") IsNot DBNull.Value) Then
                                    ' EndPeriod keeps the row for one extra minute: with an end of
                                    ' 18:00, a check at 18:00:30 tests 17:59:30 and keeps the row,
                                    ' while a check at 18:01 tests 18:00 and drops it.
                                    If nowDate.AddMinutes(-1) >= CDate(foundRows(idx)("EndPeriod")) Then
                                        Continue For
                                    End If
                                End If

                                'StartTime(時刻のみ比較)
                                If (foundRows(idx)("StartTime") IsNot DBNull.Value) Then
                                    ' Start and end times compare only the time of day, so they
                                    ' form a daily window inside the date period, e.g. 10:00 to
                                    ' 21:00 on every day of the period.
                                    If (nowDate.TimeOfDay < CDate(foundRows(idx)("StartTime")).TimeOfDay) Then
                                        Continue For
                                    End If
                                End If

                                'EndTime(時刻のみ比較)
                                If (foundRows(idx)("EndTime") IsNot DBNull.Value) Then
                                    ' Same one-minute allowance as EndPeriod: with EndTime 21:00,
                                    ' a check at 21:00:40 tests 20:59:40 and keeps the row, and a
                                    ' check at 21:01 tests 21:00 and drops it.
                                    If (nowDate.AddMinutes(-1).TimeOfDay >= CDate(foundRows(idx)("EndTime")).TimeOfDay) Then
                                        Continue For
                                    End If
                                End If

                                'DayOfWeek
                                Dim dayOfWeekBit As Integer = CInt(IIf(foundRows(idx)("DayOfWeek") Is DBNull.Value, 0, foundRows(idx)("DayOfWeek")))       'Mon:2,Tue:4,Wen:8,Thu:16,Fri:32,Sat64
                                ' Only the bit for today's weekday is tested: Sunday 1, Monday 2,
                                ' Tuesday 4, Wednesday 8, Thursday 16, Friday 32, Saturday 64.
                                If Not ((nowDate.DayOfWeek = DayOfWeek.Sunday) AndAlso ((dayOfWeekBit And 1) = 0) _
                                    OrElse ((nowDate.DayOfWeek = DayOfWeek.Monday) AndAlso ((dayOfWeekBit And 2) = 0) _
                                    OrElse ((nowDate.DayOfWeek = DayOfWeek.Tuesday) AndAlso ((dayOfWeekBit And 4) = 0) _
                                    OrElse ((nowDate.DayOfWeek = DayOfWeek.Wednesday) AndAlso ((dayOfWeekBit And 8) = 0) _
                                    OrElse ((nowDate.DayOfWeek = DayOfWeek.Thursday) AndAlso ((dayOfWeekBit And 16) = 0) _
                                    OrElse ((nowDate.DayOfWeek = DayOfWeek.Friday) AndAlso ((dayOfWeekBit And 32) = 0) _
                                    OrElse (nowDate.DayOfWeek = DayOfWeek.Saturday) AndAlso ((dayOfWeekBit And 64) = 0))))))) Then       'Mon:2,Tue:4,Wen:8,Thu:16,Fri:32,Sat64
                                    Continue For
                                End If

                                'Target(会員:1,MG:2,非会員:4,他:8)
                                Dim targetBit As Integer = 0
                                ' A null or non-numeric Target gives targetBit 0, and every
                                ' targetType case then drops the row.
                                If (foundRows(idx)("Target") IsNot DBNull.Value AndAlso Integer.TryParse(foundRows(idx)("target").ToString, targetBit) = True) Then
                                Else
                                    targetBit = 0
                                End If

                                ' targetType is not a bit value itself: 1, 2, 3 and 4 test bits 1,
                                ' 2, 4 and 8. For example, Target 5 (1+4) passes for targetType 1
                                ' or 3 and fails for 2 or 4; any other targetType drops every row.
                                Select Case targetType
                                    Case 1
                                        If ((targetBit And 1) = 0) Then
                                            Continue For
                                        End If
                                    Case 2
                                        If ((targetBit And 2) = 0) Then
                                            Continue For
                                        End If
                                    Case 3
                                        If ((targetBit And 4) = 0) Then
                                            Continue For
                                        End If
                                    Case 4
                                        If ((targetBit And 8) = 0) Then
                                            Continue For
                                        End If
                                    Case Else
                                        Continue For
                                End Select

                                Dim baseAmount As Double = 0
                                Dim amountType As Integer = 0
                                Dim taxTreat As Integer = 0        '1:外税、2:内税 印字要項の課税区分には3:非課税の場合０
                                Dim pttreat As Integer = 0         '1:上代と同じ扱い、2:ポイント集計外

                                ' Each amount setting falls back to 0 when it is null or does not
                                ' parse, so a missing TaxTreat chooses the tax-inclusive amounts
                                ' and a missing AmountType chooses the per-unit rule.
                                If (foundRows(idx)("BaseAmount") IsNot DBNull.Value AndAlso Double.TryParse(foundRows(idx)("BaseAmount").ToString, baseAmount) = True) Then
                                Else
                                    baseAmount = 0
                                End If

                                If (foundRows(idx)("AmountType") IsNot DBNull.Value AndAlso Integer.TryParse(foundRows(idx)("AmountType").ToString, amountType) = True) Then
                                Else
                                    amountType = 0
                                End If

                                If (foundRows(idx)("TaxTreat") IsNot DBNull.Value AndAlso Integer.TryParse(foundRows(idx)("TaxTreat").ToString, taxTreat) = True) Then
                                Else
                                    taxTreat = 0
                                End If

                                If (foundRows(idx)("PtTreat") IsNot DBNull.Value AndAlso Integer.TryParse(foundRows(idx)("PtTreat").ToString, pttreat) = True) Then
                                Else
                                    pttreat = 0
                                End If

                                '対象額の設定（課税区分/ポイント集計有無 を考慮）
                                Dim targetAmount As Double = 0
                                ' Picks one of the four caller totals: TaxTreat 1 chooses an
                                ' exclusive total and any other value an inclusive one; PtTreat 1
                                ' then chooses the Pt variant of that pair.
                                If (taxTreat = 1) Then     'レジスターサービスマスターの課税区分が外税の場合
                                    If (pttreat = 1) Then 'レジスターサービスマスターのPT処理が上代と同じ扱いの場合
                                        targetAmount = targetAmountExcludePt
                                    Else
                                        targetAmount = targetAmountExclude
                                    End If
                                Else                         'レジスターサービスマスターの課税区分が内税の場合
                                    If (pttreat = 1) Then 'レジスターサービスマスターのPT処理が上代と同じ扱いの場合
                                        targetAmount = targetAmountIncludePt
                                    Else
                                        targetAmount = targetAmountInclude
                                    End If
                                End If

                                ' checkFlg holds how many times the service applies; 0 means no
                                ' entry is added for this row.
                                Dim checkFlg As Integer = 0
                                'Amount
                                If (1 = amountType) Then
                                    If (targetAmount >= baseAmount) Then
                                        checkFlg = 1
                                    Else

                                    End If
                                Else
                                    ' For the per-unit rule, a total of 0 or less never qualifies,
                                    ' a base of 0 or less gives exactly one, and otherwise the
                                    ' count is the number of whole base amounts in the total.
                                    If (targetAmount > 0) Then
                                        If (targetAmount >= baseAmount) Then
                                            If (baseAmount <= 0) Then                  '20120109 金額チェックの条件（基準金額）が０の場合は１つ目をセット
                                                checkFlg = 1
                                            Else
                                                ' Fix truncates toward zero: a base of 3000 with a
                                                ' total of 7500 gives 2.5, truncated to 2.
                                                checkFlg = CInt(Fix(targetAmount / baseAmount))
                                            End If
                                        Else

                                        End If
                                    End If
                                End If
                                If (checkFlg > 0) Then
                                    ' One entry is appended per qualifying row, after anything the
                                    ' caller already passed in; msg grows in step and is indexed
                                    ' by giftPresentNum's length, so the two arrays must be passed
                                    ' with equal lengths.
                                    If (giftPresentNum Is Nothing OrElse giftPresentNum.Length = 0) Then
                                        ReDim giftPresentNum(0)
                                        ReDim msg(0)
                                    Else
                                        ReDim Preserve giftPresentNum(giftPresentNum.Length)
                                        ReDim Preserve msg(msg.Length)
                                    End If
                                    giftPresentNum(giftPresentNum.Length - 1) = checkFlg
                                    ' The message holds the caption, the base amount with its tax
                                    ' label and rule (以上 for AmountType 1, 毎 otherwise), and the
                                    ' compared total, each amount formatted with thousands
                                    ' separators, ending with a blank line.
                                    msg(giftPresentNum.Length - 1) = foundRows(idx)("Caption").ToString & vbCrLf & _
                                                                     "設定金額：" & baseAmount.ToString("#,0") & "円" & IIf(taxTreat = 1, "（税別）", "（税込）").ToString & IIf(amountType = 1, "以上", "毎").ToString & vbCrLf & _
                                                                     "対象金額：" & targetAmount.ToString("#,0") & "円" & IIf(taxTreat = 1, "（税別）", "（税込）").ToString & vbCrLf & vbCrLf
                                End If
                                ' Reached for every row that survived the filters, whether or not
                                ' checkFlg was positive.
                                ret = 0
                            Next
                        End If


                    Catch ex As Exception
                        ' Entries appended before the exception stay in the caller's arrays.
                        ret = 12856
                        MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
                    End Try
                End If
            End If

            Return ret

        End SyncLock

    End Function

    ''' <summary>
    ''' 条件に一致する案内サービス情報取得
    ''' </summary>
    ''' <returns>0-データあり -1-データなし 他-エラー</returns>
    Public Shared Function GetRegisterServiceNotice(ByVal storeCode As Integer, _
                                                    ByVal targetType As Integer, _
                                                    ByVal targetAmountExclude As Double, _
                                                    ByVal targetAmountInclude As Double, _
                                                    ByVal targetAmountExcludePt As Double, _
                                                    ByVal targetAmountIncludePt As Double, _
                                                    ByRef logo() As Boolean, _
                                                    ByRef outputString() As String) As Integer

        ' Unlike the gift lookup, ret becomes 0 after the loop whenever any ServiceType 2 row
        ' exists, even if none of them passes the filters; it becomes 12857 on an exception.
        SyncLock syncObject

            Dim ret As Integer = -1

            If objFlg = 0 Then
                If _registerServiceDataSet IsNot Nothing Then
                    Try

                        Dim foundRows() As DataRow
                        ' Notice rows are read in ascending ServiceCode order, so lower codes are
                        ' printed first.
                        foundRows = _registerServiceDataSet.Tables("RegisterServiceMaster").Select("ServiceType= '2'", "ServiceCode ASC")

                        If (foundRows IsNot Nothing AndAlso foundRows.Length > 0) Then

                            '日付を求める
                            Dim nowDate As DateTime = Now

                            Dim idx As Integer
                            ' The store, period, time, weekday, target and amount tests match the
                            ' gift lookup step for step; only the output differs.
                            For idx = 0 To foundRows.Length - 1

                                'Disenabled
                                If ((foundRows(idx)("Disenabled") IsNot DBNull.Value) _
                                    AndAlso CBool(foundRows(idx)("Disenabled"))) Then
                                    Continue For
                                End If

                                'StoreCodt
                                If (foundRows(idx)("StoreCode") IsNot DBNull.Value) Then
                                    If CInt(foundRows(idx)("StoreCode")) > 0 Then
                                        If (CInt(foundRows(idx)("StoreCode")) <> storeCode) Then
                                            Continue For
                                        End If
                                    End If
                                End If

                                'StartPeriod
                                If (foundRows(idx)("StartPeriod") IsNot DBNull.Value) Then
                                    If nowDate < CDate(foundRows(idx)("StartPeriod")) Then
                                        Continue For
                                    End If
                                End If

                                'EndPeriod
                                If (foundRows(idx)("EndPeriod") IsNot DBNull.Value) Then
                                    If nowDate.AddMinutes(-1) >= CDate(foundRows(idx)("EndPeriod")) Then
                                        Continue For
                                    End If
                                End If

                                'StartTime(時刻のみ比較)
                                If (foundRows(idx)("StartTime") IsNot DBNull.Value) Then
                                    If (nowDate.TimeOfDay < CDate(foundRows(idx)("StartTime")).TimeOfDay) Then
                                        Continue For
                                    End If
                                End If

                                'EndTime(時刻のみ比較)
                                If (foundRows(idx)("EndTime") IsNot DBNull.Value) Then
                                    If (nowDate.AddMinutes(-1).TimeOfDay >= CDate(foundRows(idx)("EndTime")).TimeOfDay) Then
                                        Continue For
                                    End If
                                End If

                                'DayOfWeek
                                Dim dayOfWeekBit As Integer = CInt(IIf(foundRows(idx)("DayOfWeek") Is DBNull.Value, 0, foundRows(idx)("DayOfWeek")))       'Mon:2,Tue:4,Wen:8,Thu:16,Fri:32,Sat64
                                ' Same weekday test as the gift lookup: only today's bit in the
                                ' mask is examined.
                                If Not ((nowDate.DayOfWeek = DayOfWeek.Sunday) AndAlso ((dayOfWeekBit And 1) = 0) _
                                    OrElse ((nowDate.DayOfWeek = DayOfWeek.Monday) AndAlso ((dayOfWeekBit And 2) = 0) _
                                    OrElse ((nowDate.DayOfWeek = DayOfWeek.Tuesday) AndAlso ((dayOfWeekBit And 4) = 0) _
                                    OrElse ((nowDate.DayOfWeek = DayOfWeek.Wednesday) AndAlso ((dayOfWeekBit And 8) = 0) _
                                    OrElse ((nowDate.DayOfWeek = DayOfWeek.Thursday) AndAlso ((dayOfWeekBit And 16) = 0) _
                                    OrElse ((nowDate.DayOfWeek = DayOfWeek.Friday) AndAlso ((dayOfWeekBit And 32) = 0) _
                                    OrElse (nowDate.DayOfWeek = DayOfWeek.Saturday) AndAlso ((dayOfWeekBit And 64) = 0))))))) Then       'Mon:2,Tue:4,Wen:8,Thu:16,Fri:32,Sat64

                                    Continue For
                                End If

                                'Target(会員:1,MG:2,非会員:4,他:8)
                                Dim targetBit As Integer = 0
                                If (foundRows(idx)("Target") IsNot DBNull.Value AndAlso Integer.TryParse(foundRows(idx)("target").ToString, targetBit) = True) Then
                                Else
                                    targetBit = 0
                                End If

                                ' Same mapping as the gift lookup: targetType 1 to 4 tests Target
                                ' bits 1, 2, 4 and 8, and any other value drops the row.
                                Select Case targetType
                                    Case 1
                                        If ((targetBit And 1) = 0) Then
                                            Continue For
                                        End If
                                    Case 2
                                        If ((targetBit And 2) = 0) Then
                                            Continue For
                                        End If
                                    Case 3
                                        If ((targetBit And 4) = 0) Then
                                            Continue For
                                        End If
                                    Case 4
                                        If ((targetBit And 8) = 0) Then
                                            Continue For
                                        End If
                                    Case Else
                                        Continue For
                                End Select

                                Dim baseAmount As Double = 0
                                Dim amountType As Integer = 0
                                Dim taxTreat As Integer = 0        '1:外税、2:内税 印字要項の課税区分には3:非課税の場合０
                                Dim pttreat As Integer = 0         '1:上代と同じ扱い、2:ポイント集計外

                                If (foundRows(idx)("BaseAmount") IsNot DBNull.Value AndAlso Double.TryParse(foundRows(idx)("BaseAmount").ToString, baseAmount) = True) Then
                                Else
                                    baseAmount = 0
                                End If

                                If (foundRows(idx)("AmountType") IsNot DBNull.Value AndAlso Integer.TryParse(foundRows(idx)("AmountType").ToString, amountType) = True) Then
                                Else
                                    amountType = 0
                                End If

                                If (foundRows(idx)("TaxTreat") IsNot DBNull.Value AndAlso Integer.TryParse(foundRows(idx)("TaxTreat").ToString, taxTreat) = True) Then
                                Else
                                    taxTreat = 0
                                End If

                                If (foundRows(idx)("PtTreat") IsNot DBNull.Value AndAlso Integer.TryParse(foundRows(idx)("PtTreat").ToString, pttreat) = True) Then
                                Else
                                    pttreat = 0
                                End If

                                '対象額の設定（課税区分/ポイント集計有無 を考慮）
                                Dim targetAmount As Double = 0
                                ' Same choice of caller total as the gift lookup, decided by
                                ' TaxTreat and PtTreat.
                                If (taxTreat = 1) Then     'レジスターサービスマスターの課税区分が外税の場合
                                    If (pttreat = 1) Then 'レジスターサービスマスターのPT処理が上代と同じ扱いの場合
                                        targetAmount = targetAmountExcludePt
                                    Else
                                        targetAmount = targetAmountExclude
                                    End If
                                Else                         'レジスターサービスマスターの課税区分が内税の場合
                                    If (pttreat = 1) Then 'レジスターサービスマスターのPT処理が上代と同じ扱いの場合
                                        targetAmount = targetAmountIncludePt
                                    Else
                                        targetAmount = targetAmountInclude
                                    End If
                                End If

                                ' Same count rule as the gift lookup; here the count sets how many
                                ' copies of the notice are appended.
                                Dim checkFlg As Integer = 0
                                'Amount
                                If (1 = amountType) Then
                                    If (targetAmount >= baseAmount) Then
                                        checkFlg = 1
                                    Else

                                    End If
                                Else
                                    If (targetAmount > 0) Then
                                        If (targetAmount >= baseAmount) Then
                                            If (baseAmount <= 0) Then                   '20120109 金額チェックの条件（基準金額）が０の場合は１つ目をセット
                                                checkFlg = 1
                                            Else
                                                checkFlg = CInt(Fix(targetAmount / baseAmount))
                                            End If
                                        Else

                                        End If
                                    End If
                                End If
                                ' The notice is appended checkFlg times: with base 5000,
                                ' AmountType 2 and a total of 12000, it is printed twice.
                                If (checkFlg > 0) Then
                                    Dim cnt As Integer
                                    For cnt = 0 To checkFlg - 1
                                        ' Both arrays grow by one per copy and keep what the
                                        ' caller passed; outputString is indexed by logo's length,
                                        ' so the two must come in with equal lengths.
                                        If (logo Is Nothing OrElse logo.Length = 0) Then
                                            ReDim logo(0)
                                            ReDim outputString(0)
                                        Else
                                            ReDim Preserve logo(logo.Length)
                                            ReDim Preserve outputString(outputString.Length)
                                        End If
                                        ' A new element starts as False, so the flag is True only
                                        ' when the row's Logo column is set.
                                        If (foundRows(idx)("Logo") IsNot DBNull.Value AndAlso CBool(foundRows(idx)("Logo"))) Then
                                            logo(logo.Length - 1) = True
                                        End If
                                        ' Each copy's text is OutputString1 followed directly by
                                        ' OutputString2 and a line break; a null column
                                        ' contributes an empty string.
                                        outputString(logo.Length - 1) = foundRows(idx)("OutputString1").ToString & foundRows(idx)("OutputString2").ToString & vbCrLf
                                    Next
                                End If
                            Next

                            ' Set after the loop, so it reports that notice rows exist rather than
                            ' that any were appended.
                            ret = 0
                        End If

                    Catch ex As Exception
                        ret = 12857
                        MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
                    End Try
                End If
            End If

            Return ret

        End SyncLock

    End Function

    ''' <summary>
    ''' レジスターサービスマスター情報を削除する
    ''' </summary>
    ''' <param name="registerServiceCode">削除するレジスターサービスコード</param>
    ''' <returns>削除結果(0:削除成功 他:失敗)</returns>
    Public Shared Function DeleteRegisterServiceInfo(ByVal registerServiceCode As Double) As Integer

        '20110628 マスタメンテナンス登録更新排他処理追加 start----------------------------------------
        SyncLock syncObject
            '20110628 マスタメンテナンス登録更新排他処理追加 end------------------------------------------

            Dim ret As Integer = -1
            ' ret stays -1 when objFlg is not 0, the DataSet is not loaded or the code is 0 or
            ' below.
            Dim msg As String

            If objFlg = 0 Then
                If _registerServiceDataSet IsNot Nothing AndAlso registerServiceCode > 0 Then

                    Try
                        Dim foundRows() As DataRow
                        Dim dr As DataRow = Nothing

                        'レジスターサービスマスターが存在する場合、削除する
                        foundRows = _registerServiceDataSet.Tables("RegisterServiceMaster").Select("ServiceCode='" & registerServiceCode.ToString & "'")
                        ' Delete marks the found row as Deleted, and Update sends it as a DELETE
                        ' to the database. When no row has the code, nothing is sent and the
                        ' method still returns 0.
                        If (foundRows IsNot Nothing AndAlso foundRows.Length > 0) Then
                            dr = foundRows(0)
                            foundRows(0).Delete()

                            Dim cb As New OleDbCommandBuilder
                            cb.DataAdapter = _registerServiceDataAdapter
                            _registerServiceDataAdapter.Update(_registerServiceDataSet, "RegisterServiceMaster")

                        End If

                        '正常終了
                        ret = 0

                    Catch oleex As OleDbException
                        ' Both exception kinds return 12858, with 1 or 2 written after the code in
                        ' the log text, as in the add method.
                        ret = 12858
                        msg = ret & "1:" & oleex.Message
                        MyLog.WriteLog(msg, MyLog.LogType.Error)
                    Catch ex As Exception
                        ret = 12858
                        msg = ret & "2:" & ex.Message
                        MyLog.WriteLog(msg, MyLog.LogType.Error)
                    Finally

                    End Try
                End If
            End If

            Return ret

            '20110628 マスタメンテナンス登録更新排他処理追加 start----------------------------------------
        End SyncLock
        '20110628 マスタメンテナンス登録更新排他処理追加 end------------------------------------------

    End Function

#End Region

#Region "キーワード検索"

    ''' <summary>
    ''' Reads the file at goodsPath(4) into buf as raw bytes while holding the shared lock; returns
    ''' 0 on success, 12871 after logging a failure, and -1 without touching buf when objFlg is not
    ''' 0.
    ''' </summary>
    Public Shared Function GetGoodsSubFile(ByRef buf() As Byte) As Integer

        SyncLock syncObject
            Dim ret As Integer = -1

            If objFlg = 0 Then
                Try
                    buf = FileIO.ReadFile(goodsPath(4), False)
                    ret = 0
                Catch ex As Exception
                    ret = 12871
                    MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
                End Try
            End If

            Return ret

        End SyncLock

    End Function

#End Region

#Region "キーワード検索"

    ''' <summary>
    ''' 指定されたコードの情報を取得する
    ''' </summary>
    ''' <param name="code">コード</param>
    ''' <param name="goodsSubDR">キーワード情報</param>
    ''' <param name="goodsSubItemDR">キーワード商品情報</param>
    ''' <returns>処理結果(0:取得成功、他:データなし・エラー)</returns>
    Public Shared Function GetGoodsSubInfo(ByVal code As Double _
                                                    , ByRef goodsSubDR As DataRow _
                                                    , ByRef goodsSubItemDR() As DataRow) As Integer

        SyncLock syncObject

            Dim ret As Integer = -1

            If objFlg = 0 Then
                ' Both the keyword DataSet and its goods DataSet must be loaded, or -1 is
                ' returned.
                If _goodsSubDataSet IsNot Nothing AndAlso _goodsSubItemDataSet IsNot Nothing Then
                    Try
                        Dim foundRows() As DataRow
                        foundRows = _goodsSubDataSet.Tables("GoodsSubMaster").Select("GoodsSubCode = '" & code.ToString & "'")
                        If foundRows IsNot Nothing AndAlso foundRows.Length > 0 Then
                            ' The ByRef outputs are set only when the keyword row exists;
                            ' otherwise they keep whatever the caller passed and -1 is returned.
                            goodsSubDR = foundRows(0)

                            Dim foundSubRows() As DataRow
                            ' Goods rows come back sorted by Idx, which the add method stores as
                            ' each item's array position, so the order matches the arrays last
                            ' saved; the array is empty when the keyword has no goods.
                            foundSubRows = _goodsSubItemDataSet.Tables("GoodsSubGoods").Select("GoodsSubCode='" & code.ToString & "'", "Idx ASC")
                            goodsSubItemDR = foundSubRows
                            ret = 0
                        End If

                    Catch ex As Exception
                        ret = 12872
                        MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
                    End Try
                End If
            End If

            Return ret

        End SyncLock

    End Function

    ''' <summary>
    ''' キーワード情報を追加する
    ''' </summary>
    ''' <param name="goodsSubCode">コード</param>
    ''' <param name="storeCode">店番</param>
    ''' <param name="caption">項目名称</param>
    ''' <param name="goodsCode">商品コード</param>
    ''' <param name="price">単品上代</param>
    ''' <param name="casePrice">ケース上代</param>
    ''' <param name="point">単品ポイント</param>
    ''' <param name="casePoint">ケースポイント</param>
    ''' <returns>処理結果(0:登録・更新成功、他:エラー)</returns>
    Public Shared Function AddGoodsSubInfo(ByVal goodsSubCode As Double _
                                             , ByVal storeCode As Integer _
                                             , ByVal caption As String _
                                             , ByVal goodsCode() As Double _
                                             , ByVal price() As Double _
                                             , ByVal casePrice() As Double _
                                             , ByVal point() As Integer _
                                             , ByVal casePoint() As Integer) As Integer

        '20110628 マスタメンテナンス登録更新排他処理追加 start----------------------------------------
        SyncLock syncObject
            '20110628 マスタメンテナンス登録更新排他処理追加 end------------------------------------------
            Dim ret As Integer = -1
            Dim msg As String

            If objFlg = 0 Then
                ' Nothing is written unless objFlg is 0, both DataSets are loaded and the code is
                ' positive; ret then stays -1.
                If _goodsSubDataSet IsNot Nothing AndAlso goodsSubCode > 0 AndAlso _goodsSubItemDataSet IsNot Nothing Then

                    Try
                        Dim foundRows() As DataRow
                        Dim dr As DataRow

                        'GoodsSubMasterが存在する場合、更新する
                        foundRows = _goodsSubDataSet.Tables("GoodsSubMaster").Select("GoodsSubCode='" & goodsSubCode.ToString & "'")
                        ' The keyword row is updated if present or added as a new row; only its
                        ' caption is written.
                        If (foundRows IsNot Nothing AndAlso foundRows.Length > 0) Then
                            dr = foundRows(0)
                        Else
                            dr = _goodsSubDataSet.Tables("GoodsSubMaster").NewRow()
                            _goodsSubDataSet.Tables("GoodsSubMaster").Rows.Add(dr)
                            dr("GoodsSubCode") = goodsSubCode
                        End If

                        dr("Caption") = caption

                        Dim SubFoundRows() As DataRow
                        SubFoundRows = _goodsSubItemDataSet.Tables("GoodsSubGoods").Select("GoodsSubCode='" & goodsSubCode & "'")
                        ' All current goods rows for this code are marked Deleted first, so a save
                        ' replaces the whole list rather than merging into it.
                        If (SubFoundRows IsNot Nothing AndAlso SubFoundRows.Length > 0) Then
                            Dim idx2 As Integer
                            For idx2 = 0 To SubFoundRows.Length - 1
                                SubFoundRows(idx2).Delete()
                            Next

                        End If

                        'キーワード商品情報更新
                        Dim idx As Integer
                        ' Goods are written only when goodsCode is non-empty and price has the
                        ' same length; otherwise the keyword ends up with no goods. casePrice,
                        ' point and casePoint are read at the same index, so each must be at least
                        ' as long as goodsCode, or the exception returns 12873.
                        If goodsCode IsNot Nothing AndAlso goodsCode.Length > 0 Then
                            If price IsNot Nothing AndAlso price.Length = goodsCode.Length Then
                                For idx = 0 To goodsCode.Length - 1
                                    ' Select returns only current rows, so the rows deleted above
                                    ' are not found and a fresh row is added; a code repeated in
                                    ' goodsCode finds the row added earlier in this loop and
                                    ' overwrites it.
                                    SubFoundRows = _goodsSubItemDataSet.Tables("GoodsSubGoods").Select("GoodsSubCode='" _
                                                                                                      & goodsSubCode & "' AND GoodsCode='" & goodsCode(idx) & "'")
                                    If (SubFoundRows IsNot Nothing AndAlso SubFoundRows.Length > 0) Then
                                        dr = SubFoundRows(0)
                                    Else
                                        dr = _goodsSubItemDataSet.Tables("GoodsSubGoods").NewRow()
                                        _goodsSubItemDataSet.Tables("GoodsSubGoods").Rows.Add(dr)
                                        dr("GoodsSubCode") = goodsSubCode
                                        dr("GoodsCode") = goodsCode(idx)
                                    End If
                                    dr("Price") = price(idx)
                                    dr("CasePrice") = casePrice(idx)
                                    ' Idx records the array position, which the read method sorts
                                    ' on.
                                    dr("Idx") = idx

                                    'キーワードポイント(単品・ケース)
                                    dr("Point") = point(idx)
                                    dr("CasePoint") = casePoint(idx)
                                Next
                            End If
                        End If

                        'ＤＢ更新
                        Dim cb As New OleDbCommandBuilder
                        ' The builder is attached to each adapter in turn: the keyword table is
                        ' saved first and then its goods. If the second Update fails, the first
                        ' has already been written.
                        cb.DataAdapter = _goodsSubDataAdapter
                        cb.DataAdapter.Update(_goodsSubDataSet, "GoodsSubMaster")
                        cb.DataAdapter = _goodsSubItemDataAdapter
                        cb.DataAdapter.Update(_goodsSubItemDataSet, "GoodsSubGoods")

                        ' 0 only after both updates succeed.
                        ret = 0

                    Catch oleex As OleDbException
                        ' OleDb errors return 12302 and any other exception returns 12873, each
                        ' logged with its message.
                        ret = 12302
                        msg = ret & ":" & oleex.Message
                        MyLog.WriteLog(msg, MyLog.LogType.Error)
                    Catch ex As Exception
                        ret = 12873
                        msg = ret & ":" & ex.Message
                        MyLog.WriteLog(msg, MyLog.LogType.Error)
                    Finally

                    End Try

                End If
            End If

            Return ret
            '20110628 マスタメンテナンス登録更新排他処理追加 start----------------------------------------
        End SyncLock
        '20110628 マスタメンテナンス登録更新排他処理追加 end------------------------------------------

    End Function

#End Region

End Class
