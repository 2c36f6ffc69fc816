' Stores and reads out-store slips and looks up customers through DataSets and OLE DB adapters
' shared by the partial DB class. Each public method holds the shared syncObject lock, returns -1
' when objFlg is nonzero or the needed DataSet is missing, returns 0 on success, and returns its
' own code on an exception, which it also logs. Slip headers live in OutStoreSlipMaster and lines
' in OutStoreSlipItemMaster, both keyed by store and slip code. PutOutStoreSlip replaces both,
' GetOutStoreSlip reads them back, and the print methods read and bump a reprint counter on the
' header. Edited rows reach the database only through the adapters' Update calls.
Imports System.Data.OleDb

Imports FileIO
Imports MyLog

Partial Public Class DB


    ''' <summary>
    ''' Reads the file named by the first supplierPath entry into buf. On any exception buf keeps
    ''' whatever it held, the call returns 14107 and the message is logged.
    ''' </summary>
    Public Shared Function GetSupplierFile(ByRef buf() As Byte) As Integer
        ' Every method here takes this same lock, so only one caller at a time uses the shared
        ' DataSets and adapters through these methods.
        SyncLock syncObject
            GetSupplierFile = -1
            ' The status stays -1 here, so callers must treat any nonzero result as failure, not
            ' only the positive error codes.
            If objFlg <> 0 Then Exit Function

            Try
                buf = ReadFile(supplierPath(0), False)
                GetSupplierFile = 0
            Catch ex As Exception
                GetSupplierFile = 14107
                WriteLog(GetSupplierFile & ":" & ex.Message, LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function


    ''' <summary>
    ''' ?÷??????????????????????
    ''' </summary>
    ''' <param name="slipCode"></param>
    Public Shared Function GetEmptyMinOutStoreSlipCode(ByRef slipCode As Double) As Integer
        SyncLock syncObject
            GetEmptyMinOutStoreSlipCode = -1
            ' The code starts at 1, so an empty table or a DBNull top code yields slip code 1. The
            ' -1 exit just below also leaves it at 1.
            slipCode = 1

            If objFlg <> 0 OrElse _outstoreSlipDataSet Is Nothing Then Exit Function

            Try
                Dim dataRowList() As DataRow
                ' The search covers all stores and sorts descending, so row 0 holds the highest
                ' code. The result is one above that maximum, not the lowest unused gap: codes 3,
                ' 5 and 7 give 8.
                dataRowList = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("OutStoreSlipCode>='" & 0 & "'", "OutStoreSlipCode DESC")
                If dataRowList IsNot Nothing AndAlso dataRowList.Length > 0 AndAlso dataRowList(0)("OutStoreSlipCode") IsNot System.DBNull.Value Then
                    ' If the value does not parse, TryParse sets slipCode to 0 and the increment
                    ' below makes it 1.
                    Double.TryParse(dataRowList(0)("OutStoreSlipCode").ToString(), slipCode)
                    slipCode += 1
                End If

                ' Success is reported even when the table was empty and slipCode stayed at 1.
                GetEmptyMinOutStoreSlipCode = 0
            Catch ex As Exception
                GetEmptyMinOutStoreSlipCode = 14337
                WriteLog(GetEmptyMinOutStoreSlipCode & ":" & ex.Message, LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' ?g??????
    ''' </summary>
    ''' <param name="storeCode">?X??????</param>
    ''' <param name="regiCode">???W??????</param>
    ''' <param name="outstoreSlipCode">?o?????????</param>
    ''' <param name="header">
    ''' header(0) ???t??
    ''' header(1) ?÷???????
    ''' header(2) ?`?[?`??
    ''' header(3) ???W?S?????[?U??
    ''' header(4) ?`?[???v?Y??
    ''' header(5) ?`?[???l
    ''' header(6) ?`?[???l?????t???O
    ''' </param>
    ''' <param name="item">
    ''' item(n)(0) ???i?R?[?h
    ''' item(n)(1) JIS?R?[?h
    ''' item(n)(2) ???i????
    ''' item(n)(3) ???i??
    ''' item(n)(4) ????
    ''' item(n)(5) ?P?[?X????
    ''' item(n)(6) ???z
    ''' </param>
    Public Shared Function PutOutStoreSlip(ByVal storeCode As Integer, ByVal regiCode As Integer, _
                                            ByRef outstoreSlipCode As Double, ByVal header() As String, ByVal item()() As String) As Integer
        ' Replaces a whole slip. Any existing header and line rows for the store and code are
        ' deleted, fresh ones are added from header and item, and the customer is adjusted by the
        ' change in slip total. Passing Nothing for both header and item deletes an existing slip.
        SyncLock syncObject
            PutOutStoreSlip = -1

            If objFlg <> 0 OrElse _outstoreSlipDataSet Is Nothing Then Exit Function

            Try
                Dim dataRowList() As DataRow
                ' These are the rows of this exact slip. More than one match is tolerated; all of
                ' them are summed and deleted below.
                dataRowList = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND OutStoreSlipCode='" & outstoreSlipCode & "'")

                Dim dataRowIndexList() As DataRow
                ' All slips of the store, highest code first. The list is used only to pick the
                ' next code when no existing slip is being replaced.
                dataRowIndexList = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND OutSToreSlipCode>='" & 0 & "'", "OutStoreSlipCode DESC")

                Dim updateFlg As Integer = 0
                Dim salesTotal As Double = 0
                Dim slipDate As Date
                ' Header strings go through Visual Basic's implicit conversion to Date and Double
                ' here. A string that cannot be converted throws, and the method returns 14338
                ' before any row has been touched.
                If Not header Is Nothing Then slipDate = header(0)
                Dim customerCode As Double = 0
                If Not header Is Nothing Then customerCode = header(1)
                Dim outstoreSlipPrice As Double = 0
                If Not header Is Nothing Then outstoreSlipPrice = header(4)
                ' When an existing slip is replaced, the stored date and customer override the
                ' header values for the customer adjustment below. The old totals are summed so
                ' that only the difference is passed on.
                If outstoreSlipCode > 0 AndAlso dataRowList IsNot Nothing AndAlso dataRowList.Length > 0 Then
                    If dataRowList(0)("SlipDateTime") IsNot System.DBNull.Value Then
                        slipDate = dataRowList(0)("SlipDateTime")
                    End If
                    If dataRowList(0)("CustomerCode") IsNot System.DBNull.Value Then
                        Double.TryParse(dataRowList(0)("CustomerCode").ToString(), customerCode)
                    End If
                    Dim dSalesTotal As Double = 0
                    For i As Integer = 0 To dataRowList.Length - 1
                        If dataRowList(i)("SalesTotal") IsNot System.DBNull.Value Then
                            If Double.TryParse(dataRowList(i)("SalesTotal").ToString(), dSalesTotal) Then
                                salesTotal += dSalesTotal
                            End If
                        End If
                        ' Delete only marks the row; the Update further down removes it from the
                        ' database.
                        dataRowList(i).Delete()
                    Next
                    updateFlg = 1
                ElseIf Not dataRowIndexList Is Nothing AndAlso dataRowIndexList.Length > 0 Then
                    ' For a new slip, the caller's code is replaced with one above the store's
                    ' highest: codes 4 and 9 with a passed 0 give 10. The same happens to a
                    ' positive code that matches no slip. When the store has no rows, the passed
                    ' code is kept.
                    outstoreSlipCode = CInt(dataRowIndexList(0)("OutStoreSlipCode")) + 1
                End If

                ' Receives the new total minus the old one. An old 5000 re-entered as 6200 passes
                ' 1200, and a delete with header Nothing passes -5000. For a brand-new slip
                ' salesTotal is 0, so the full price is passed.
                ModifyCustomerPreReport(storeCode, customerCode, slipDate, outstoreSlipPrice - salesTotal)

                '?`?[?w?b?_?[???
                Dim dataRow As DataRow = Nothing
                If Not header Is Nothing Then
                    dataRow = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").NewRow
                    dataRow("StoreCode") = storeCode
                    dataRow("RegiCode") = regiCode
                    dataRow("OutStoreSlipCode") = outstoreSlipCode
                    dataRow("RegisterDateTime") = Now
                    ' The row stores the caller's header(0) and header(1) even when an existing
                    ' slip's date and customer were used for the adjustment above.
                    dataRow("SlipDateTime") = header(0)
                    dataRow("CustomerCode") = header(1)
                    dataRow("Type") = header(2)
                    dataRow("UserName") = header(3)
                    dataRow("SalesTotal") = header(4)
                    dataRow("Notes") = header(5)
                    ' Only the exact string "0" clears the flag; an empty or Nothing header(6)
                    ' turns it on.
                    If header(6) = "0" Then
                        dataRow("NotesPrint") = False
                    Else
                        dataRow("NotesPrint") = True
                    End If
                    ' Adding the row only stages it in the DataSet; the Update below inserts it.
                    _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Rows.Add(dataRow)
                    updateFlg = 1
                End If

                Dim builder As New OleDbCommandBuilder()
                ' The command builder derives insert, delete and update commands from the
                ' adapter's select. The deletions and the new header row therefore go to the
                ' database in this one Update.
                If updateFlg = 1 Then
                    builder.DataAdapter = _outstoreSlipDataAdapter
                    builder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipMaster")
                End If

                '?o?????????ó???
                Dim dataRowItemList() As DataRow
                ' Line rows are matched by store and the final slip code, which for a new slip is
                ' the code just assigned.
                dataRowItemList = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & storeCode & "' AND OutStoreSlipCode='" & outstoreSlipCode & "'")

                ' updateFlg may already be 1 from the header step, so the item Update below also
                ' runs when only the header changed.
                If outstoreSlipCode > 0 AndAlso dataRowItemList IsNot Nothing AndAlso dataRowItemList.Length > 0 Then
                    For i As Integer = 0 To dataRowItemList.Length - 1
                        dataRowItemList(i).Delete()
                    Next
                    updateFlg = 1
                End If

                '??????󐬂???
                If Not item Is Nothing AndAlso item.Length > 0 Then
                    ' Each item array is read up to index 20, so it must hold at least 21 entries.
                    ' A shorter one throws and returns 14338 after the header Update has already
                    ' been sent.
                    For i As Integer = 0 To item.Length - 1
                        dataRow = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").NewRow
                        'v1.8.2 ???t?????????l
                        dataRow("NonDiscount") = False
                        dataRow("NonPoint") = False
                        dataRow("StoreCode") = storeCode
                        dataRow("RegiCode") = regiCode
                        dataRow("OutStoreSlipCode") = outstoreSlipCode
                        ' SlipIndex numbers the lines from 1 in array order, and GetOutStoreSlip
                        ' sorts on it to return them in the same order.
                        dataRow("SlipIndex") = i + 1
                        dataRow("GoodsCode") = item(i)(0)
                        dataRow("GoodsName") = item(i)(2)
                        dataRow("GoodsPrice") = item(i)(3)
                        dataRow("GoodsQuantity") = item(i)(4)
                        ' Optional columns are set only from non-empty strings, so an empty entry
                        ' leaves the new row's default value in place. Entry 1 is never stored.
                        If Not item(i)(5) Is Nothing AndAlso item(i)(5) <> "" Then dataRow("GoodsCaseQuantity") = item(i)(5)
                        dataRow("GoodsAmount") = item(i)(6)
                        '???o?????ó????K?????????l
                        If Not item(i)(7) Is Nothing AndAlso item(i)(7) <> "" Then dataRow("SectionCode") = item(i)(7)
                        If Not item(i)(8) Is Nothing AndAlso item(i)(8) <> "" Then dataRow("SectionName") = item(i)(8)
                        If Not item(i)(9) Is Nothing AndAlso item(i)(9) <> "" Then dataRow("UnitAmount") = item(i)(9)
                        If Not item(i)(10) Is Nothing AndAlso item(i)(10) <> "" Then dataRow("TaxConfig") = item(i)(10)
                        If Not item(i)(11) Is Nothing AndAlso item(i)(11) <> "" Then dataRow("Tax") = item(i)(11)
                        If Not item(i)(12) Is Nothing AndAlso item(i)(12) <> "" Then dataRow("NetGoodsPrice") = item(i)(12)
                        If Not item(i)(13) Is Nothing AndAlso item(i)(13) <> "" Then dataRow("NetCostPrice") = item(i)(13)
                        If Not item(i)(15) Is Nothing AndAlso item(i)(15) <> "" Then dataRow("NetCostPriceTaxConfig") = item(i)(15)
                        ' A value of "-1" in entry 16 skips both second cost columns.
                        ' GetOutStoreSlip produces that "-1" when NetCostPrice2TaxConfig is
                        ' DBNull, so a slip that is read and saved back keeps them empty.
                        If item(i)(16) <> "-1" Then
                            If Not item(i)(14) Is Nothing AndAlso item(i)(14) <> "" Then dataRow("NetCostPrice2") = item(i)(14)
                            If Not item(i)(16) Is Nothing AndAlso item(i)(16) <> "" Then dataRow("NetCostPrice2TaxConfig") = item(i)(16)
                        End If
                        If Not item(i)(17) Is Nothing AndAlso item(i)(17) <> "" Then dataRow("GoodsType") = item(i)(17)
                        If Not item(i)(18) Is Nothing AndAlso item(i)(18) <> "" Then dataRow("Tegata") = item(i)(18)
                        '2011.03.02 ?e?? ????
                        If Not item(i)(19) Is Nothing AndAlso item(i)(19) <> "" Then dataRow("Capacity") = item(i)(19)
                        If Not item(i)(20) Is Nothing AndAlso item(i)(20) <> "" Then dataRow("CaseAmount") = item(i)(20)
                        '2011.03.02 ?e?? ????
                        _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Rows.Add(dataRow)
                    Next
                    updateFlg = 1
                End If

                If updateFlg = 1 Then
                    builder.DataAdapter = _outstoreSlipItemDataAdapter
                    ' The same builder is pointed at the item adapter, so commands are generated
                    ' for OutStoreSlipItemMaster.
                    builder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipItemMaster")
                End If

                ' A result of 0 also covers the case where nothing changed, such as header and
                ' item both Nothing for a code with no stored slip.
                PutOutStoreSlip = 0
            Catch ex As Exception
                PutOutStoreSlip = 14338
                WriteLog(PutOutStoreSlip & ":" & ex.Message, LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' ?o?????????
    ''' </summary>
    ''' <param name="storeCode">?X??????</param>
    ''' <param name="regiCode">???W??????</param>
    ''' <param name="outstoreSlipCode">?o?????????</param>
    ''' <param name="printCount">?o?????...</param>
    Public Shared Function GetOutStoreSlipPrint(ByVal storeCode As Integer, ByVal regiCode As Integer, _
                                                ByVal outstoreSlipCode As Double, ByRef printCount As Integer) As Integer
        SyncLock syncObject
            GetOutStoreSlipPrint = -1

            If objFlg <> 0 OrElse _outstoreSlipDataSet Is Nothing Then Exit Function
            Try
                Dim dataRowList() As DataRow
                dataRowList = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND OutStoreSlipCode='" & outstoreSlipCode & "'")

                ' When the code is 0 or less or no header row matches, the status stays -1 and
                ' printCount is left untouched.
                If outstoreSlipCode > 0 AndAlso dataRowList IsNot Nothing AndAlso dataRowList.Length > 0 Then
                    Dim repTimes As Double = -1
                    ' A DBNull counter is handled the same as a stored -1.
                    If dataRowList(0)("ReprintTimes") IsNot System.DBNull.Value Then
                        Double.TryParse(dataRowList(0)("ReprintTimes").ToString(), repTimes)
                    End If
                    '1.8.4?@????????????1.8.3????maxLine??value2???o??
                    printCount = CInt(repTimes)
                    ' Clamps the result: any negative value gives -1 and anything above 1000 gives
                    ' 1001. For example, 3 stays 3 and 2500 becomes 1001.
                    If repTimes < 0 Then
                        printCount = -1
                    ElseIf repTimes > 1000 Then
                        printCount = 1001
                    Else
                        printCount = CInt(repTimes)
                    End If
                    GetOutStoreSlipPrint = 0
                End If
            Catch ex As Exception
                GetOutStoreSlipPrint = 14340
                WriteLog(GetOutStoreSlipPrint & ":" & ex.Message, LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' ?o?????????o??
    ''' </summary>
    ''' <param name="storeCode">?X??????</param>
    ''' <param name="regiCode">???W??????</param>
    ''' <param name="outstoreSlipCode">?o?????????</param>
    Public Shared Function PutOutStoreSlipPrint(ByVal storeCode As Integer, ByVal regiCode As Integer, _
                                                ByVal outstoreSlipCode As Double) As Integer
        SyncLock syncObject
            PutOutStoreSlipPrint = -1

            If objFlg <> 0 OrElse _outstoreSlipDataSet Is Nothing Then Exit Function
            Try
                Dim dataRowList() As DataRow
                dataRowList = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND OutStoreSlipCode='" & outstoreSlipCode & "'")

                ' Nothing is written when the code is 0 or less or no header matches, and the
                ' status then stays -1.
                If outstoreSlipCode > 0 AndAlso dataRowList IsNot Nothing AndAlso dataRowList.Length > 0 Then
                    Dim repTimes As Double = -1
                    If dataRowList(0)("ReprintTimes") IsNot System.DBNull.Value Then
                        Double.TryParse(dataRowList(0)("ReprintTimes").ToString(), repTimes)
                    End If
                    ' The first print turns -1 or DBNull into 0, and each later print adds 1, so
                    ' after three prints the counter reads 2. Negative values other than -1 are
                    ' left as they are.
                    If repTimes = -1 Then
                        repTimes = 0
                    ElseIf repTimes >= 0 Then
                        repTimes += 1
                    End If
                    ' Only row 0 is changed, even when several header rows match.
                    dataRowList(0)("ReprintTimes") = repTimes

                    ' A fresh builder generates the update command for the header adapter. The new
                    ' count is not stored until this Update succeeds.
                    Dim builder As New OleDbCommandBuilder()
                    builder.DataAdapter = _outstoreSlipDataAdapter
                    builder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipMaster")

                    PutOutStoreSlipPrint = 0
                End If
            Catch ex As Exception
                PutOutStoreSlipPrint = 14339
                WriteLog(PutOutStoreSlipPrint & ":" & ex.Message, LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' ?o???????擾
    ''' </summary>
    ''' <param name="storeCode">?X??????</param>
    ''' <param name="regiCode">???W??????</param>
    ''' <param name="outStoreSlipCode">?o?????????</param>
    ''' <param name="header">
    ''' header(0)????
    ''' header(1)???t
    ''' header(2)?`?[?`??
    ''' header(3)??????????
    ''' header(4)?`?[???v?i
    ''' header(5)???l
    ''' header(9)???l?L?薳???t???O
    ''' </param>
    ''' <param name="item">
    ''' item(n)(0)???i?R?[?h
    ''' item(n)(1)JIS?R?[?h
    ''' item(n)(2)???i??
    ''' item(n)(3)???i??
    ''' item(n)(4)????
    ''' item(n)(5)?P?[?X????
    ''' item(n)(6)???z
    ''' </param>
    Public Shared Function GetOutStoreSlip(ByVal storeCode As Double, ByVal regiCode As Integer, _
                                            ByRef outStoreSlipCode As Double, ByRef header As String(), _
                                            ByRef item As String()()) As Integer
        SyncLock syncObject
            GetOutStoreSlip = -1

            If objFlg <> 0 OrElse _outstoreSlipDataSet Is Nothing Then Exit Function

            Try
                Dim dataRowList() As DataRow
                ' Unlike PutOutStoreSlip, this lookup also filters on regiCode, so a slip saved
                ' with another register code is not found.
                dataRowList = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND OutStoreSlipCode='" & outStoreSlipCode & "'", "OutStoreSlipCode DESC")
                If dataRowList IsNot Nothing AndAlso dataRowList.Length > 0 Then
                    '?w?b?_?[?擾
                    header = New String(9) {} '1.8.2+4 ??+4 2012/05/09
                    header(0) = dataRowList(0)("OutStoreSlipCode").ToString
                    ' CDate throws on a DBNull register time, which makes the call return 14341.
                    header(1) = CDate(dataRowList(0)("RegisterDateTime")).ToString("yyyy/MM/dd HH:mm")
                    header(2) = dataRowList(0)("SlipDateTime").ToString
                    header(3) = dataRowList(0)("CustomerCode").ToString
                    header(4) = dataRowList(0)("Type").ToString
                    header(5) = dataRowList(0)("UserName").ToString
                    header(6) = dataRowList(0)("SalesTotal").ToString
                    header(7) = dataRowList(0)("SalesDateTime").ToString
                    ' Left as Nothing when the notes are DBNull.
                    If dataRowList(0)("Notes") IsNot DBNull.Value Then header(8) = dataRowList(0)("Notes").ToString
                    '??L?薳???t???O
                    If dataRowList(0)("NotesPrint") IsNot DBNull.Value Then
                        If CBool(dataRowList(0)("NotesPrint")) Then
                            header(9) = "1"
                        Else
                            header(9) = "0"
                        End If
                    Else
                        header(9) = "0"
                    End If
                    '?A?????̖?
                    Dim itemList() As DataRow
                    ' Lines are sorted by SlipIndex ascending, which restores the order in which
                    ' they were saved.
                    itemList = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND OutStoreSlipCode='" & outStoreSlipCode.ToString & "'", "SlipIndex ASC")
                    ' When the slip has no lines, item keeps whatever the caller passed in and the
                    ' call still returns 0.
                    If Not itemList Is Nothing AndAlso itemList.Length > 0 Then
                        item = New String(itemList.Length - 1)() {}
                        For i As Integer = 0 To itemList.Length - 1
                            'v1.8.2+5 ??+1 ????F?[?^???͐? 2012/05/09
                            item(i) = New String(20) {}
                            '2011.03.02 ?e?? ????
                            item(i)(0) = itemList(i)("GoodsCode").ToString
                            item(i)(1) = ""
                            '2011.03.02 ?e?? ????
                            item(i)(2) = itemList(i)("GoodsName").ToString
                            item(i)(3) = itemList(i)("GoodsPrice").ToString
                            ' CInt rounds quantities to whole numbers with halves to even, so 2.5
                            ' is returned as "2". Amounts are returned as stored.
                            item(i)(4) = CInt(itemList(i)("GoodsQuantity")).ToString
                            ' A DBNull case quantity is returned as "0"; a present one is rounded
                            ' by CInt like the quantity.
                            If itemList(i)("GoodsCaseQuantity") IsNot DBNull.Value Then item(i)(5) = CInt(itemList(i)("GoodsCaseQuantity")).ToString Else item(i)(5) = "0"
                            item(i)(6) = itemList(i)("GoodsAmount").ToString
                            'v1.8.2?@+8
                            item(i)(7) = itemList(i)("SectionCode").ToString
                            item(i)(8) = itemList(i)("SectionName").ToString
                            item(i)(9) = itemList(i)("UnitAmount").ToString
                            item(i)(10) = itemList(i)("TaxConfig").ToString
                            item(i)(11) = itemList(i)("Tax").ToString
                            '2010.04.10 ?l?????_????
                            item(i)(12) = itemList(i)("NetGoodsPrice").ToString
                            item(i)(13) = itemList(i)("NetCostPrice").ToString
                            item(i)(14) = itemList(i)("NetCostPrice2").ToString 'v1.8.2+2
                            item(i)(15) = itemList(i)("NetCostPriceTaxConfig").ToString
                            'v1.8.2+3/ v1.8.2+2?p?ϐ???????
                            If Not itemList(i)("NetCostPrice2TaxConfig") Is DBNull.Value Then
                                item(i)(16) = itemList(i)("NetCostPrice2TaxConfig").ToString
                            Else
                                ' The "-1" marker makes PutOutStoreSlip skip both second cost
                                ' columns when this line is saved again.
                                item(i)(16) = "-1"
                            End If
                            item(i)(17) = itemList(i)("GoodsType").ToString
                            item(i)(18) = itemList(i)("Tegata").ToString
                            '2011.03.02 ?e?? ????
                            item(i)(19) = itemList(i)("Capacity").ToString
                            item(i)(20) = itemList(i)("CaseAmount").ToString
                            '2011.03.02 ?e?? ????
                        Next
                    End If

                    ' Reached only when a header row matched. When none did, header and item are
                    ' not touched and the status stays -1.
                    GetOutStoreSlip = 0
                End If
            Catch ex As Exception
                GetOutStoreSlip = 14341
                WriteLog(GetOutStoreSlip & ":" & ex.Message, LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' ???????擾
    ''' </summary>
    ''' <param name="storeCode">?X??????</param>
    ''' <param name="dataRow">???????As DataRow()</param>
    Public Shared Function GetCustomerInfo(ByVal storeCode As Integer, ByRef dataRow As DataRow()) As Integer
        SyncLock syncObject
            GetCustomerInfo = -1
            ' dataRow is cleared first, so a -1 status and an empty result both leave it Nothing.
            dataRow = Nothing

            If objFlg <> 0 OrElse _customerDataSet Is Nothing Then Exit Function

            Try
                Dim dataRowList() As DataRow
                dataRowList = _customerDataSet.Tables("CustomerMaster").Select("StoreCode='" & storeCode & "'")

                ' No matching customers still returns 0, so callers must test dataRow for Nothing
                ' rather than rely on the status.
                If dataRowList IsNot Nothing AndAlso dataRowList.Length > 0 Then
                    dataRow = dataRowList
                End If

                GetCustomerInfo = 0
            Catch ex As Exception
                GetCustomerInfo = 14342
                WriteLog(GetCustomerInfo & ":" & ex.Message, LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' ???????擾
    ''' </summary>
    ''' <param name="storeCode">?X??????</param>
    ''' <param name="customerCode">???????</param>
    ''' <param name="dataRow">????????</param>
    Public Shared Function GetCustomerInfo(ByVal storeCode As Integer, ByVal customerCode As Double, ByRef dataRow As DataRow) As Integer
        SyncLock syncObject
            GetCustomerInfo = -1
            dataRow = Nothing

            If objFlg <> 0 OrElse _customerDataSet Is Nothing Then Exit Function

            Try
                Dim dataRowList() As DataRow
                ' Only the first match is returned; a duplicate code for the same store is
                ' ignored.
                dataRowList = _customerDataSet.Tables("CustomerMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "'")

                If dataRowList IsNot Nothing AndAlso dataRowList.Length > 0 Then
                    dataRow = dataRowList(0)
                End If

                GetCustomerInfo = 0
            Catch ex As Exception
                GetCustomerInfo = 14343
                WriteLog(GetCustomerInfo & ":" & ex.Message, LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' ???????擾
    ''' </summary>
    ''' <param name="storeCode">?X??????</param>
    ''' <param name="customerCode1">???????R?[?h?J?n</param>
    ''' <param name="customerCode2">???????R?[?h?I??</param>
    ''' <param name="payDayType">?x??????(1:?P??, 2?G??????))</param>
    ''' <param name="dataRow">???????(????)</param>
    Public Shared Function GetCustomerInfo(ByVal storeCode As Integer, ByVal customerCode1 As Double, ByVal customerCode2 As Double, ByVal payDayType As Integer, ByRef dataRow As DataRow()) As Integer
        SyncLock syncObject
            GetCustomerInfo = -1
            dataRow = Nothing

            If objFlg <> 0 OrElse _customerDataSet Is Nothing Then Exit Function

            Try
                Dim dataRowList() As DataRow
                ' Both range ends are inclusive. Only customers whose PayDay1 equals payDayType
                ' are kept, in ascending code order.
                dataRowList = _customerDataSet.Tables("CustomerMaster").Select("StoreCode='" & storeCode & _
                                                    "' AND CustomerCode>='" & customerCode1 & _
                                                    "' AND CustomerCode<='" & customerCode2 & _
                                                    "' AND PayDay1='" & payDayType & "'", "CustomerCode ASC")

                If Not dataRowList Is Nothing AndAlso dataRowList.Length > 0 Then
                    dataRow = dataRowList
                End If

                GetCustomerInfo = 0
            Catch ex As Exception
                GetCustomerInfo = 14344
                WriteLog(GetCustomerInfo & ":" & ex.Message, LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' ???????R?[?h???̎擾
    ''' </summary>
    ''' <param name="storeCode">?X??????</param>
    ''' <param name="minCode">???????R?[?h</param>
    Public Shared Function GetEmptyMinCustomerCode(ByVal storeCode As Integer, ByRef minCode As Double) As Integer
        SyncLock syncObject
            GetEmptyMinCustomerCode = -1

            If objFlg <> 0 OrElse _customerDataSet Is Nothing Then Exit Function

            Try
                Dim dataRowList() As DataRow
                ' minCode is both the start of the search and the result. Only codes at or above
                ' it are fetched, in ascending order.
                dataRowList = _customerDataSet.Tables("CustomerMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode>='" & minCode & "'", "CustomerCode ASC")
                '????7_1_2
                If dataRowList IsNot Nothing AndAlso dataRowList.Length > 0 Then
                    For i As Integer = 0 To dataRowList.Length - 1
                        ' Walks upward while codes are taken and stops at the first gap. Starting
                        ' at 1 with codes 1, 2, 3 and 5, minCode becomes 2, 3 and 4, then stops at
                        ' 5 and returns 4. A start below the lowest code is returned unchanged.
                        If minCode < CDbl(dataRowList(i)("CustomerCode")) Then Exit For
                        minCode = CDbl(dataRowList(i)("CustomerCode")) + 1
                    Next
                End If
                ' After a -1 exit minCode is as passed in; a 0 status means it now holds the first
                ' free code at or above the start.
                GetEmptyMinCustomerCode = 0
            Catch ex As Exception
                GetEmptyMinCustomerCode = 14345
                WriteLog(GetEmptyMinCustomerCode & ":" & ex.Message, LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

End Class
