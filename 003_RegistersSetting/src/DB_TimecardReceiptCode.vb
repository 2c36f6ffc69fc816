' Reads timecard and receipt-slip rows from in-memory DataSets held by the shared DB class and
' filters them with DataTable.Select expressions. Every method follows one contract: the ByRef
' output is reset first, -1 is returned when objFlg is not Enable or a required DataSet is
' Nothing, 0 is returned when the query runs, and a method-specific code is returned and written
' to MyLog when an exception is thrown. The timecard queries filter the TimecardMaster table by
' user and by date windows built from yyyyMM or yyyyMMdd prefixes. The receipt queries pick
' checked, unchecked, training or summed DataSets and hold syncObject while they read. Several
' methods leave their output Nothing when no rows match, even though they return 0.
Partial Public Class DB

	''' <summary>
	''' タイムカード情報を取得する
	''' </summary>
	Public Shared Function GetTimecard(ByVal userCode As String, ByVal time As String, _
			ByRef dataRow As DataRow()) As Integer
        ' Stays -1 when memory objects are not accessible or the DataSet is missing, so callers
        ' can tell that apart from 0 (query ran) and 13575 (exception).
        Dim ret As Integer = -1

		' Reset first so a caller never keeps an old array when the method returns early or fails.
		dataRow = Nothing

        'メモリオブジェクトがアクセス可能か
        If (objFlg = ObjectAccess.Enable) Then
            If (_timecardDataSet IsNot Nothing) Then
                Try
                    ' Only the first six characters are read, as year and month, giving midnight
                    ' on the first of that month; a shorter or non-numeric string throws and ends
                    ' in the Catch.
                    Dim startDay As DateTime = DateTime.ParseExact(time.Substring(0, 6), "yyyyMM", New System.Globalization.DateTimeFormatInfo())
                    ' Half-open window from the first of the month up to, but not including, the
                    ' first of the next month; AddMonths(1) also rolls the twelfth month into the
                    ' next year. Doubling single quotes keeps userCode inside the filter's string
                    ' literal, rows with DelDT set are excluded, and the oldest record comes
                    ' first.
                    Dim targetDataRow() As DataRow = _timecardDataSet.Tables("TimecardMaster").Select("UserCode='" & Replace(userCode, "'", "''") & "' AND RecordTime>='" & startDay & "' AND RecordTime<'" & startDay.AddMonths(1) & "' AND DelDT<>True", "RecordTime ASC")
                    If (targetDataRow IsNot Nothing AndAlso 0 <= targetDataRow.Length) Then
                        ' Select returns an array even when nothing matches, so on success dataRow
                        ' receives the matching rows, possibly an empty array.
                        dataRow = targetDataRow
                    End If
                    ret = 0
                Catch ex As Exception
                    ' Any parse or filter failure maps to this code and is logged with the
                    ' exception message; dataRow stays Nothing.
                    ret = 13575
                    MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
                End Try
            End If
        End If

		Return ret
	End Function

	''' <summary>
	''' 今日いる店員を取得
	''' </summary>
	Public Shared Function GetTodayUser(ByVal today As String, ByRef dataRow As DataRow()) As Integer
		Dim ret As Integer = -1

		' Reset first so early returns and failures leave no stale rows.
		dataRow = Nothing

        'メモリオブジェクトがアクセス可能か
        If (objFlg = ObjectAccess.Enable) Then
            If (_timecardDataSet IsNot Nothing) Then
                Try
                    ' The first eight characters are read as year, month and day; the window runs
                    ' from that midnight up to the next one.
                    Dim startDay As DateTime = DateTime.ParseExact(today.Substring(0, 8), "yyyyMMdd", New System.Globalization.DateTimeFormatInfo())
                    ' No user filter: every non-deleted record of the day is returned, sorted by
                    ' UserCode, so several records of one user sit next to each other.
                    Dim targetDataRow() As DataRow = _timecardDataSet.Tables("TimecardMaster").Select("RecordTime>='" & startDay & "' AND RecordTime<'" & startDay.AddDays(1) & "' AND DelDT<>True", "UserCode ASC")
                    ' An empty result leaves dataRow Nothing, so callers of this method test for
                    ' Nothing rather than a zero length.
                    If (targetDataRow IsNot Nothing AndAlso 0 < targetDataRow.Length) Then
                        dataRow = targetDataRow
                    End If
                    ret = 0
                Catch ex As Exception
                    ' Failures map to this code and are logged; dataRow stays Nothing.
                    ret = 13576
                    MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
                End Try
            End If
        End If

		Return ret
	End Function

	''' <summary>
	''' 範囲外の勤務を取得
	''' </summary>
	Public Shared Function GetOutRangeUser(ByVal userCode As String, ByVal day1 As String, _
			ByVal day2 As String, ByRef dataRow As DataRow()) As Integer
        Dim ret As Integer = -1

		dataRow = Nothing

        'メモリオブジェクトがアクセス可能か
        If (objFlg = ObjectAccess.Enable) Then
            ' A Nothing userCode skips the query and returns -1, the same as a missing DataSet.
            If (_timecardDataSet IsNot Nothing) AndAlso (userCode IsNot Nothing) Then
                Try
                    ' Assigning Nothing to a DateTime gives DateTime.MinValue, which later marks a
                    ' bound that was not supplied.
                    Dim startDay As DateTime = Nothing
                    Dim endDay As DateTime = Nothing
                    ' A missing or shorter-than-eight day1 leaves the lower bound open instead of
                    ' raising an error; longer strings are cut to the date part.
                    If (day1 IsNot Nothing) AndAlso (8 <= day1.Length) Then
                        startDay = DateTime.ParseExact(day1.Substring(0, 8), "yyyyMMdd", New System.Globalization.DateTimeFormatInfo())
                    End If
                    If (day2 IsNot Nothing) AndAlso (8 <= day2.Length) Then
                        endDay = DateTime.ParseExact(day2.Substring(0, 8), "yyyyMMdd", New System.Globalization.DateTimeFormatInfo())
                    End If

                    Dim outRangeDataRow() As DataRow = Nothing
                    ' With both bounds, rows before startDay or from the day after endDay onward
                    ' are returned, which is everything outside the inclusive day range; when day1
                    ' and day2 name the same day, every record not on that day matches.
                    If (startDay <> DateTime.MinValue) AndAlso (endDay <> DateTime.MinValue) Then
                        outRangeDataRow = _timecardDataSet.Tables("TimecardMaster").Select("UserCode='" & Replace(userCode, "'", "''") & "' AND (RecordTime<'" & startDay & "' OR RecordTime>='" & endDay.AddDays(1) & "') AND DelDT<>True", "UserCode ASC")
                    ElseIf (startDay <> DateTime.MinValue) Then
                        outRangeDataRow = _timecardDataSet.Tables("TimecardMaster").Select("UserCode='" & Replace(userCode, "'", "''") & "' AND RecordTime<'" & startDay & "' AND DelDT<>True", "UserCode ASC")
                    ElseIf (endDay <> DateTime.MinValue) Then
                        outRangeDataRow = _timecardDataSet.Tables("TimecardMaster").Select("UserCode='" & Replace(userCode, "'", "''") & "' AND RecordTime>='" & endDay.AddDays(1) & "' AND DelDT<>True", "UserCode ASC")
                    End If
                    ' When neither bound parses, no filter runs and the method still returns 0
                    ' with dataRow Nothing.
                    If (outRangeDataRow IsNot Nothing) AndAlso (0 < outRangeDataRow.Length) Then
                        dataRow = outRangeDataRow
                    End If
                    ret = 0
                Catch ex As Exception
                    ret = 13577
                    MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
                End Try
            End If
        End If

		Return ret
	End Function

    ''' <summary>
    ''' 領収書の最新のコードを返す
    ''' </summary>
    Public Shared Function GetReceiptSlipCode(ByVal trainingMode As Boolean, ByRef receiptSlipCode As Double) As Integer
        ' The whole read runs while syncObject is held, one at a time with any other code locking
        ' the same object.
        SyncLock (syncObject)
            Dim ret As Integer = (-1)
            ' 1 is the value handed back when no rows exist, and it is also what callers receive
            ' when ret stays -1.
            receiptSlipCode = 1
            If (objFlg = ObjectAccess.Enable) Then
                ' Normal mode needs all four checked and unchecked slip and item DataSets,
                ' training mode needs both T DataSets; the item DataSets are tested here but not
                ' read.
                If (((trainingMode = False) AndAlso _
                            ((_receiptSlipDataSet IsNot Nothing) AndAlso _
                            (_receiptSlipItemDataSet IsNot Nothing) AndAlso _
                            (_receiptSlipUncheckedDataSet IsNot Nothing) AndAlso _
                            (_receiptSlipItemUncheckedDataSet IsNot Nothing))) _
                            OrElse _
                            ((trainingMode = True) AndAlso _
                            ((_receiptSlipTDataSet IsNot Nothing) AndAlso _
                            (_receiptSlipItemTDataSet IsNot Nothing)))) Then

                    Try
                        Dim dataRow() As DataRow
                        ' The filter ReceiptSlipCode>='0' with a DESC sort puts the highest code
                        ' in row 0.
                        If (trainingMode = False) Then
                            'チェックデータから取得
                            dataRow = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode>='" & (0) & "'", "ReceiptSlipCode DESC")
                            'チェックしていないデータから取得
                            Dim dataRow2() As DataRow = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode>='" & (0) & "'", "ReceiptSlipCode DESC")
                            ' Unchecked data wins: when it has any row, its top code plus one is
                            ' the result and the checked data is ignored; an unchecked top of 57
                            ' with a checked top of 60 yields 58.
                            If ((dataRow2 IsNot Nothing) AndAlso (0 < dataRow2.Length)) Then
                                ' A parsed code of zero or below is returned unchanged, and an
                                ' unparsable one leaves 0, because the increment only runs for a
                                ' positive value.
                                If (Double.TryParse(dataRow2(0)("ReceiptSlipCode").ToString(), receiptSlipCode) AndAlso (0 < receiptSlipCode)) Then
                                    receiptSlipCode += 1
                                End If
                            ElseIf ((dataRow IsNot Nothing) AndAlso (0 < dataRow.Length)) Then
                                ' The checked branch increments without a positivity test, so a
                                ' failed parse gives 0 + 1 = 1.
                                Double.TryParse(dataRow(0)("ReceiptSlipCode").ToString(), receiptSlipCode)
                                receiptSlipCode += 1
                            End If
                        Else
                            ' Training mode reads only the T DataSet, so its codes follow their
                            ' own sequence.
                            dataRow = _receiptSlipTDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode>='" & (0) & "'", "ReceiptSlipCode DESC")
                            If ((dataRow IsNot Nothing) AndAlso (0 < dataRow.Length)) Then
                                Double.TryParse(dataRow(0)("ReceiptSlipCode").ToString(), receiptSlipCode)
                                receiptSlipCode += 1
                            End If
                        End If
                        ret = (0)
                    Catch ex As Exception
                        ' receiptSlipCode keeps whatever was assigned before the exception.
                        ret = (13825)
                        MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
                    End Try
                End If
            End If

            Return (ret)
        End SyncLock
    End Function

    ''' <summary>
    ''' 領収書の存在するコードを返す
    ''' </summary>
    Public Shared Function GetReceiptSlipCodeFromMemberCode(ByVal trainingMode As Boolean, ByVal memberCode As Double, ByRef code() As ReprintReceiptForm.CodeStructure) As Integer
        SyncLock (syncObject)
            Dim ret As Integer = (-1)
            ' Reset so an early return or failure hands back Nothing.
            code = Nothing
            If (objFlg = ObjectAccess.Enable) Then
                If (((trainingMode = False) AndAlso _
                        ((_receiptSlipDataSet IsNot Nothing) AndAlso _
                        (_receiptSlipItemDataSet IsNot Nothing) AndAlso _
                        (_receiptSlipUncheckedDataSet IsNot Nothing) AndAlso _
                        (_receiptSlipItemUncheckedDataSet IsNot Nothing))) _
                        OrElse _
                        ((trainingMode = True) AndAlso _
                        ((_receiptSlipTDataSet IsNot Nothing) AndAlso _
                        (_receiptSlipItemTDataSet IsNot Nothing)))) Then

                    Try
                        If (trainingMode = False) Then
                            'チェックしたデータから取得
                            Dim dataRow() As DataRow = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("MemberCode='" & (memberCode) & "'", "ReceiptSlipCode ASC")
                            'チェックしていないデータから取得
                            Dim dataRow2() As DataRow = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("MemberCode='" & (memberCode) & "'", "ReceiptSlipCode ASC")
                            ' Offset where unchecked entries begin in code; it stays 0 when no
                            ' checked rows exist, so unchecked entries fill from the start.
                            Dim dataRowStartIndex As Integer = 0
                            If ((dataRow IsNot Nothing) AndAlso (0 < dataRow.Length)) Then
                                ' ReDim creates zero-filled structures, so any field whose
                                ' TryParse fails stays 0.
                                ReDim code(dataRow.Length - 1)
                                For i As Integer = (0) To (dataRow.Length - 1)
                                    Integer.TryParse(dataRow(i)("StoreCode").ToString(), code(i).storeCode)
                                    Integer.TryParse(dataRow(i)("RegiCode").ToString(), code(i).regiCode)
                                    Double.TryParse(dataRow(i)("ReceiptSlipCode").ToString(), code(i).receiptSlipCode)
                                Next i
                                dataRowStartIndex = dataRow.Length
                            End If
                            If ((dataRow2 IsNot Nothing) AndAlso (0 < dataRow2.Length)) Then
                                ' ReDim Preserve keeps the checked entries and appends the
                                ' unchecked ones; with 3 checked and 2 unchecked rows the array
                                ' has 5 slots and unchecked data lands in indexes 3 and 4. Each
                                ' group is sorted by code, but the combined array is not.
                                ReDim Preserve code(dataRowStartIndex + dataRow2.Length - 1)
                                For i As Integer = (0) To (dataRow2.Length - 1)
                                    Integer.TryParse(dataRow2(i)("StoreCode").ToString(), code(dataRowStartIndex + i).storeCode)
                                    Integer.TryParse(dataRow2(i)("RegiCode").ToString(), code(dataRowStartIndex + i).regiCode)
                                    Double.TryParse(dataRow2(i)("ReceiptSlipCode").ToString(), code(dataRowStartIndex + i).receiptSlipCode)
                                Next i
                            End If
                            If (code IsNot Nothing) AndAlso (code.Length = 0) Then
                                code = Nothing
                            End If
                        Else
                            'ReceiptSlipMasterから件数を取得
                            Dim dataRow() As DataRow = _receiptSlipTDataSet.Tables("ReceiptSlipMaster").Select("MemberCode='" & (memberCode) & "'", "ReceiptSlipCode ASC")
                            ' The training branch reads only the T DataSet and never merges a
                            ' second source.
                            If (dataRow IsNot Nothing) AndAlso (0 < dataRow.Length) Then
                                ReDim code(dataRow.Length - 1)
                                For i As Integer = (0) To (dataRow.Length - 1)
                                    Integer.TryParse(dataRow(i)("StoreCode").ToString(), code(i).storeCode)
                                    Integer.TryParse(dataRow(i)("RegiCode").ToString(), code(i).regiCode)
                                    Double.TryParse(dataRow(i)("ReceiptSlipCode").ToString(), code(i).receiptSlipCode)
                                Next i
                            Else
                                ' No matching training rows leaves code Nothing.
                                code = Nothing
                            End If
                        End If
                        ' 0 is returned even when code is Nothing because no slip matched.
                        ret = (0)
                    Catch ex As Exception
                        ' Failures map to this code and are logged; code may hold partly filled
                        ' entries.
                        ret = (13826)
                        MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
                    End Try
                End If
            End If

            Return (ret)
        End SyncLock
    End Function

    ''' <summary>
    ''' 合算した領収書の存在するコードを返す
    ''' </summary>
    Public Shared Function GetReceiptSlipCodeSumFromMemberCode(ByVal memberCode As Double, ByRef code() As ReprintReceiptForm.CodeStructure) As Integer
        ' Held for the whole read, one at a time with other code locking syncObject.
        SyncLock (syncObject)
            Dim ret As Integer = (-1)
            code = Nothing
            ' There is no training mode here: only the checked and unchecked sum DataSets are
            ' required.
            If (objFlg = ObjectAccess.Enable) AndAlso _
                    ((_receiptSlipSumCheckedDataSet IsNot Nothing) AndAlso _
                    (_receiptSlipSumUncheckedDataSet IsNot Nothing)) Then
                Try

                    'False（編集できない＝完了済みの）領収書のコードを取得する
                    'チェックしたデータから取得
                    Dim dataRowStartIndex As Integer = 0
                    ' Sorted by ReceiptDateTime rather than by code, so entries within each group
                    ' follow issue time.
                    Dim dataRow() As DataRow = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipMaster").Select("MemberCode='" & (memberCode) & "'", "ReceiptDateTime ASC")
                    If ((dataRow IsNot Nothing) AndAlso (0 < dataRow.Length)) Then
                        ReDim code(dataRow.Length - 1)
                        For i As Integer = (0) To (dataRow.Length - 1)
                            Integer.TryParse(dataRow(i)("StoreCode").ToString(), code(i).storeCode)
                            Integer.TryParse(dataRow(i)("RegiCode").ToString(), code(i).regiCode)
                            Double.TryParse(dataRow(i)("ReceiptSlipCode").ToString(), code(i).receiptSlipCode)
                        Next i
                        ' Unchecked entries are appended after this many checked ones.
                        dataRowStartIndex = dataRow.Length
                    End If

                    'True（編集中）のデータから取得
                    Dim dataRow2() As DataRow = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipMaster").Select("MemberCode='" & (memberCode) & "'", "ReceiptDateTime ASC")
                    If ((dataRow2 IsNot Nothing) AndAlso (0 < dataRow2.Length)) Then
                        ' Preserve keeps the checked entries; when no checked rows exist, this
                        ' allocates code fresh from index 0.
                        ReDim Preserve code(dataRowStartIndex + dataRow2.Length - 1)
                        For i As Integer = (0) To (dataRow2.Length - 1)
                            Integer.TryParse(dataRow2(i)("StoreCode").ToString(), code(dataRowStartIndex + i).storeCode)
                            Integer.TryParse(dataRow2(i)("RegiCode").ToString(), code(dataRowStartIndex + i).regiCode)
                            Double.TryParse(dataRow2(i)("ReceiptSlipCode").ToString(), code(dataRowStartIndex + i).receiptSlipCode)
                        Next i
                    End If

                    ' 0 is returned even when neither DataSet has a row for the member and code is
                    ' Nothing.
                    ret = (0)
                Catch ex As Exception
                    ' Failures map to this code and are logged.
                    ret = (13827)
                    MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
                End Try
            End If

            Return (ret)
        End SyncLock
    End Function

End Class
