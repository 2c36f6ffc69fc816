' Fills derived columns on slip detail rows held in the shared DB datasets by copying section
' codes, capacities and case amounts from the goods master. It also scales out-store net costs by
' case size and sets a flat tax rate, then saves each changed table through its own OleDb data
' adapter. Each slip routine follows the same path under the shared syncObject lock: select rows
' from an in-memory table, edit them in place, then attach an OleDbCommandBuilder to that table's
' adapter and call Update. These routines start their result at 1, return 12290 after logging any
' exception, and two of them set 0 on success as noted below. AddTest6 and AddTest5 instead read a
' CSV file and write supplier-code and store-price entries through other DB methods, and none of
' the AddTest routines takes the lock.
Imports System.Data.OleDb
Imports Utility

Partial Public Class DB

    ''' <summary>
    ''' Copies each out-store slip line's SectionCode from the first GoodsMaster row with the same
    ''' goods code, then saves OutStoreSlipItemMaster. The result stays 1 whether or not rows were
    ''' changed or the datasets were loaded; only an exception turns it into 12290.
    ''' </summary>
    Public Shared Function 出荷明細_生産区分補完() As Integer

        出荷明細_生産区分補完 = 1

        Try

            ' Holding syncObject serializes this edit-and-save with every other block that locks
            ' the same object, so the datasets and adapter are not changed halfway through.
            SyncLock syncObject
                ' If either dataset has not been loaded, nothing is read or written and the result
                ' stays 1.
                If (Not _outstoreSlipDataSet Is Nothing) AndAlso (Not _goodsDataSet Is Nothing) Then

                    '出荷_商品
                    Dim outstoreSlipItemDataRows() As DataRow = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select()

                    ' Select() with no filter returns every row of the table; an empty table also
                    ' skips the save.
                    If (Not outstoreSlipItemDataRows Is Nothing) AndAlso (outstoreSlipItemDataRows.Length > 0) Then

                        Dim goodsDataRows() As DataRow = Nothing
                        Dim GoodsCode As Double = 0.0
                        Dim SectionCode As Integer = 0
                        For i = 0 To (outstoreSlipItemDataRows.Length - 1)

                            ' The later greater-than-zero checks rely on these being zero when a
                            ' row has no usable value.
                            GoodsCode = 0.0
                            SectionCode = 0

                            '商品コード
                            If outstoreSlipItemDataRows(i)("GoodsCode") IsNot System.DBNull.Value Then
                                ' The code text is parsed as a number, so "00123" and "123.0" both
                                ' become 123, and the filter below is built from that number's
                                ' text rather than from the original string.
                                If Double.TryParse(outstoreSlipItemDataRows(i)("GoodsCode").ToString, GoodsCode) Then
                                    ' Zero, negative or unparsable codes leave the slip row
                                    ' untouched.
                                    If GoodsCode > 0.0 Then
                                        ' Worked example: a slip code of 71000029 builds the
                                        ' filter GoodsCode='71000029'; if several goods rows
                                        ' match, only the first returned one is used.
                                        goodsDataRows = _goodsDataSet.Tables("GoodsMaster") _
                                            .Select("GoodsCode='" & GoodsCode & "'")

                                        If (Not goodsDataRows Is Nothing) AndAlso _
                                            goodsDataRows.Length > 0 Then

                                            '生産区分
                                            If goodsDataRows(0)("SectionCode") IsNot System.DBNull.Value Then
                                                ' A SectionCode of zero, a negative number or
                                                ' non-integer text counts as absent, so the slip row
                                                ' keeps whatever SectionCode it already had.
                                                If Integer.TryParse(goodsDataRows(0)("SectionCode").ToString, SectionCode) Then
                                                    If SectionCode > 0 Then
                                                        ' Assigning a column marks an unchanged row as
                                                        ' Modified, and that row state is what makes the
                                                        ' adapter send it in the Update below.
                                                        outstoreSlipItemDataRows(i)("SectionCode") =
                                                            SectionCode
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next

                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        ' The builder generates the insert, update and delete commands for
                        ' _outstoreSlipItemDataAdapter from its select command, so Update can save
                        ' the edited table without hand-written SQL.
                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _outstoreSlipItemDataAdapter

                        ' Update sends only rows whose state is Added, Modified or Deleted. A
                        ' failure here is caught below and returns 12290, and any unsaved edits
                        ' remain in the DataSet.
                        oleDbCommandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipItemMaster")

                    End If
                End If

            End SyncLock
        Catch ex As Exception
            ' Only the exception message is logged; the caller sees just the code 12290.
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR_LEVEL)
            Return 12290
        End Try
    End Function

    ''' <summary>
    ''' Performs the same section-code fill as 出荷明細_生産区分補完, applied to SupplySlipItemMaster rows and
    ''' saved through _supplySlipItemDataAdapter. It likewise returns 1 unless an exception gives
    ''' 12290.
    ''' </summary>
    Public Shared Function 仕入明細_生産区分補完() As Integer

        仕入明細_生産区分補完 = 1

        Try

            SyncLock syncObject
                If (Not _supplySlipDataSet Is Nothing) AndAlso (Not _goodsDataSet Is Nothing) Then

                    '仕入_商品
                    Dim outstoreSlipItemDataRows() As DataRow = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select()

                    If (Not outstoreSlipItemDataRows Is Nothing) AndAlso (outstoreSlipItemDataRows.Length > 0) Then

                        Dim goodsDataRows() As DataRow = Nothing
                        Dim GoodsCode As Double = 0.0
                        Dim SectionCode As Integer = 0
                        For i = 0 To (outstoreSlipItemDataRows.Length - 1)

                            GoodsCode = 0.0
                            SectionCode = 0

                            '商品コード
                            If outstoreSlipItemDataRows(i)("GoodsCode") IsNot System.DBNull.Value Then
                                If Double.TryParse(outstoreSlipItemDataRows(i)("GoodsCode").ToString, GoodsCode) Then
                                    If GoodsCode > 0.0 Then
                                        ' The lookup matches the out-store version: the parsed
                                        ' code text is placed in quotes, and only the first match
                                        ' is used.
                                        goodsDataRows = _goodsDataSet.Tables("GoodsMaster") _
                                            .Select("GoodsCode='" & GoodsCode & "'")

                                        If (Not goodsDataRows Is Nothing) AndAlso _
                                            goodsDataRows.Length > 0 Then

                                            '生産区分
                                            If goodsDataRows(0)("SectionCode") IsNot System.DBNull.Value Then
                                                If Integer.TryParse(goodsDataRows(0)("SectionCode").ToString, SectionCode) Then
                                                    If SectionCode > 0 Then
                                                        ' Only a positive master SectionCode overwrites the
                                                        ' supply row's value.
                                                        outstoreSlipItemDataRows(i)("SectionCode") = _
                                                            SectionCode
                                                    End If
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        Next

                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _supplySlipItemDataAdapter

                        ' Saves through the supply adapter; this method does not touch the
                        ' out-store table.
                        oleDbCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")

                    End If
                End If

            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR_LEVEL)
            Return 12290
        End Try
    End Function

    ''' <summary>
    ''' Multiplies NetCostPrice and NetCostPrice2 of out-store slip lines by the goods master
    ''' CaseAmount, then saves OutStoreSlipItemMaster. Every call multiplies the stored values
    ''' again, so a cost of 100 with CaseAmount 12 becomes 1200 after one run and 14400 after two.
    ''' Returns 1 on normal completion and 12290 after a logged exception.
    ''' </summary>
    Public Shared Function ModifyOutStoreCaseCost() As Integer
        ModifyOutStoreCaseCost = 1

        Try

            SyncLock syncObject
                If Not _outstoreSlipDataSet Is Nothing Then

                    ' Only lines whose GoodsCaseQuantity compares greater than '0' are scaled; all
                    ' other lines keep their costs.
                    Dim outstoreSlipItemDataRows() As DataRow = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("GoodsCaseQuantity>'0'")

                    If (Not outstoreSlipItemDataRows Is Nothing) AndAlso _
                        (outstoreSlipItemDataRows.Length > 0) Then

                        Dim goodsDataRow As DataRow = Nothing
                        Dim goodsCapacity As Double = 0.0
                        Dim goodsCaseAmount As Integer = 0
                        For Index = 0 To (outstoreSlipItemDataRows.Length - 1)
                            ' The goods row is used only when GetGoodsInfo returns 0; any other
                            ' result leaves the line's costs as they are.
                            If GetGoodsInfo(outstoreSlipItemDataRows(Index)("GoodsCode").ToString, True, goodsDataRow) = 0 Then
                                If Not goodsDataRow Is Nothing Then
                                    If Double.TryParse(goodsDataRow("Capacity").ToString, goodsCapacity) AndAlso
                                        goodsCapacity > 0.0 Then
                                    End If

                                    ' Worked example: NetCostPrice 85 and NetCostPrice2 80 with a
                                    ' master CaseAmount of 24 become 2040 and 1920.
                                    If Integer.TryParse(goodsDataRow("CaseAmount").ToString, goodsCaseAmount) AndAlso
                                        goodsCaseAmount > 0 Then

                                        ' CDbl throws on a DBNull cost. The exception ends the
                                        ' loop, skips the save and returns 12290, while rows
                                        ' already scaled stay Modified in memory, so a later save
                                        ' would write them and a re-run would scale them again.
                                        outstoreSlipItemDataRows(Index)("NetCostPrice") =
                                            (CDbl(outstoreSlipItemDataRows(Index)("NetCostPrice")) * goodsCaseAmount)

                                        outstoreSlipItemDataRows(Index)("NetCostPrice2") =
                                            (CDbl(outstoreSlipItemDataRows(Index)("NetCostPrice2")) * goodsCaseAmount)

                                    Else
                                        ' Logs the goods code when the master CaseAmount is
                                        ' missing, unparsable or not above zero. That line's costs
                                        ' are left unscaled.
                                        MyLog.WriteLog("商品コード" & outstoreSlipItemDataRows(Index)("GoodsCode").ToString, MyLog.LogType.ERROR_LEVEL)
                                    End If

                                End If

                            End If
                        Next

                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _outstoreSlipItemDataAdapter

                        ' Saves the scaled costs; lines without a usable CaseAmount were not
                        ' modified and are not sent.
                        oleDbCommandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipItemMaster")

                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR_LEVEL)
            Return 12290
        End Try
    End Function

    ''' <summary>
    ''' Fills null Capacity and CaseAmount values on slip item rows from the goods master. It works
    ''' through the three receipt item tables, then the out-store and supply item tables, and saves
    ''' each through its own adapter. The result becomes 0 only when the table in
    ''' _receiptSlipSumUncheckedDataSet had rows to fix and was saved; otherwise it stays 1. Any
    ''' exception returns 12290 and skips every later table.
    ''' </summary>
    Public Shared Function SetSlipCapacityCaseAmount() As Integer

        SetSlipCapacityCaseAmount = 1

        Try
            SyncLock syncObject
                ' Only these two receipt datasets are tested. The sum-checked and sum-unchecked
                ' datasets used below must also be loaded whenever this test passes; if either is
                ' Nothing, the resulting exception ends the whole method with 12290.
                If (Not _receiptSlipDataSet Is Nothing) AndAlso
                    (Not _receiptSlipItemDataSet Is Nothing) Then

                    Dim receiptSlipItemAndSumCheckedDataRows() As DataRow = Nothing
                    Dim goodsDataRow As DataRow = Nothing

                    Dim goodsCapacity As Double = 0.0
                    Dim goodsCaseAmount As Integer = 0

                    ' A row qualifies if either column is null, yet both columns are rewritten
                    ' below whenever the master has a positive value. As a result, an existing
                    ' CaseAmount is replaced when only Capacity was missing.
                    receiptSlipItemAndSumCheckedDataRows = _receiptSlipItemDataSet.Tables("ReceiptSlipItemMaster") _
                       .Select("Capacity IS NULL OR CaseAmount IS NULL")
                    If (Not receiptSlipItemAndSumCheckedDataRows Is Nothing) AndAlso
                        (receiptSlipItemAndSumCheckedDataRows.Length > 0) Then

                        For Index = 0 To (receiptSlipItemAndSumCheckedDataRows.Length - 1)

                            ' Resetting both values per row means a failed lookup or parse writes
                            ' nothing, instead of reusing the previous row's master values.
                            goodsCapacity = 0.0
                            goodsCaseAmount = 0

                            If GetGoodsInfo(receiptSlipItemAndSumCheckedDataRows(Index)("GoodsCode").ToString, True,
                                goodsDataRow) = 0 Then
                                If Not goodsDataRow Is Nothing Then
                                    ' The TryParse results are ignored: unparsable master text
                                    ' leaves the value at 0, which the checks below treat as
                                    ' absent.
                                    Double.TryParse(goodsDataRow("Capacity").ToString, goodsCapacity)
                                    Integer.TryParse(goodsDataRow("CaseAmount").ToString, goodsCaseAmount)
                                End If
                            End If

                            ' Example: a master Capacity of 0.5 and CaseAmount of 24 fills both
                            ' columns, while a master Capacity of 0 leaves the row's Capacity
                            ' null.
                            If goodsCapacity > 0.0 Then
                                receiptSlipItemAndSumCheckedDataRows(Index)("Capacity") = goodsCapacity
                            End If

                            If goodsCaseAmount > 0 Then
                                receiptSlipItemAndSumCheckedDataRows(Index)("CaseAmount") = goodsCaseAmount
                            End If

                        Next
                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _receiptSlipItemDataAdapter

                        ' Update is called on the field directly; it is the same adapter the
                        ' builder was just attached to, so the generated commands are used.
                        _receiptSlipItemDataAdapter.Update(_receiptSlipItemDataSet, "ReceiptSlipItemMaster")
                    End If

                    ' Second receipt table: the same fill is applied and saved with
                    ' _receiptSlipItemSumCheckedDataAdapter.
                    receiptSlipItemAndSumCheckedDataRows = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipItemMaster") _
                       .Select("Capacity IS NULL OR CaseAmount IS NULL")
                    If (Not receiptSlipItemAndSumCheckedDataRows Is Nothing) AndAlso
                        (receiptSlipItemAndSumCheckedDataRows.Length > 0) Then

                        For Index = 0 To (receiptSlipItemAndSumCheckedDataRows.Length - 1)

                            goodsCapacity = 0.0
                            goodsCaseAmount = 0

                            If GetGoodsInfo(receiptSlipItemAndSumCheckedDataRows(Index)("GoodsCode").ToString, True,
                                goodsDataRow) = 0 Then
                                If Not goodsDataRow Is Nothing Then
                                    Double.TryParse(goodsDataRow("Capacity").ToString, goodsCapacity)
                                    Integer.TryParse(goodsDataRow("CaseAmount").ToString, goodsCaseAmount)
                                End If
                            End If

                            If goodsCapacity > 0.0 Then
                                receiptSlipItemAndSumCheckedDataRows(Index)("Capacity") = goodsCapacity
                            End If

                            If goodsCaseAmount > 0 Then
                                receiptSlipItemAndSumCheckedDataRows(Index)("CaseAmount") = goodsCaseAmount
                            End If

                        Next
                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _receiptSlipItemSumCheckedDataAdapter

                        _receiptSlipItemSumCheckedDataAdapter.Update(_receiptSlipSumCheckedDataSet, "ReceiptSlipItemMaster")
                    End If

                    ' Third receipt table; only this block sets the success result.
                    receiptSlipItemAndSumCheckedDataRows = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipItemMaster") _
                       .Select("Capacity Is NULL Or CaseAmount Is NULL")
                    If (Not receiptSlipItemAndSumCheckedDataRows Is Nothing) AndAlso
                        (receiptSlipItemAndSumCheckedDataRows.Length > 0) Then

                        For Index = 0 To (receiptSlipItemAndSumCheckedDataRows.Length - 1)

                            goodsCapacity = 0.0
                            goodsCaseAmount = 0

                            If GetGoodsInfo(receiptSlipItemAndSumCheckedDataRows(Index)("GoodsCode").ToString, True,
                                goodsDataRow) = 0 Then
                                If Not goodsDataRow Is Nothing Then
                                    Double.TryParse(goodsDataRow("Capacity").ToString, goodsCapacity)
                                    Integer.TryParse(goodsDataRow("CaseAmount").ToString, goodsCaseAmount)
                                End If
                            End If

                            If goodsCapacity > 0.0 Then
                                receiptSlipItemAndSumCheckedDataRows(Index)("Capacity") = goodsCapacity
                            End If

                            If goodsCaseAmount > 0 Then
                                receiptSlipItemAndSumCheckedDataRows(Index)("CaseAmount") = goodsCaseAmount
                            End If

                        Next
                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _receiptSlipItemSumUncheckedDataAdapter

                        _receiptSlipItemSumUncheckedDataAdapter.Update(_receiptSlipSumUncheckedDataSet, "ReceiptSlipItemMaster")

                        ' Set only after this table is saved, so a run in which this table had no
                        ' null Capacity or CaseAmount returns 1 even if other tables were filled.
                        SetSlipCapacityCaseAmount = 0
                    End If


                End If

                ' The out-store and supply blocks run even when the receipt datasets were not
                ' loaded, and their outcome never changes the result.
                If Not _outstoreSlipDataSet Is Nothing Then

                    Dim outStoreSlipItemDataRows() As DataRow = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster") _
                        .Select("Capacity IS NULL OR CaseAmount IS NULL")

                    If (Not outStoreSlipItemDataRows Is Nothing) AndAlso (outStoreSlipItemDataRows.Length > 0) Then

                        Dim goodsDataRow As DataRow = Nothing
                        Dim goodsCapacity As Double = 0.0
                        Dim goodsCaseAmount As Integer = 0
                        For Index = 0 To (outStoreSlipItemDataRows.Length - 1)

                            goodsCapacity = 0.0
                            goodsCaseAmount = 0

                            ' Uses the same GetGoodsInfo lookup and positive-only writes as the
                            ' receipt blocks.
                            If GetGoodsInfo(outStoreSlipItemDataRows(Index)("GoodsCode").ToString, True,
                                goodsDataRow) = 0 Then
                                If Not goodsDataRow Is Nothing Then
                                    Double.TryParse(goodsDataRow("Capacity").ToString, goodsCapacity)
                                    Integer.TryParse(goodsDataRow("CaseAmount").ToString, goodsCaseAmount)
                                End If
                            End If

                            If goodsCapacity > 0.0 Then
                                outStoreSlipItemDataRows(Index)("Capacity") = goodsCapacity
                            End If

                            If goodsCaseAmount > 0 Then
                                outStoreSlipItemDataRows(Index)("CaseAmount") = goodsCaseAmount
                            End If

                        Next
                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _outstoreSlipItemDataAdapter

                        oleDbCommandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipItemMaster")
                    End If
                End If

                ' Last table; an exception in any earlier block means this one is never reached.
                If Not _supplySlipDataSet Is Nothing Then

                    Dim supplySlipItemDataRows() As DataRow = _supplySlipDataSet.Tables("SupplySlipItemMaster") _
                        .Select("Capacity IS NULL OR CaseAmount IS NULL")

                    If (Not supplySlipItemDataRows Is Nothing) AndAlso (supplySlipItemDataRows.Length > 0) Then

                        Dim goodsDataRow As DataRow = Nothing
                        Dim goodsCapacity As Double = 0.0
                        Dim goodsCaseAmount As Integer = 0
                        For Index = 0 To (supplySlipItemDataRows.Length - 1)

                            goodsCapacity = 0.0
                            goodsCaseAmount = 0

                            If GetGoodsInfo(supplySlipItemDataRows(Index)("GoodsCode").ToString, True, goodsDataRow) = 0 Then
                                If Not goodsDataRow Is Nothing Then
                                    Double.TryParse(goodsDataRow("Capacity").ToString, goodsCapacity)
                                    Integer.TryParse(goodsDataRow("CaseAmount").ToString, goodsCaseAmount)
                                End If
                            End If

                            If goodsCapacity > 0.0 Then
                                supplySlipItemDataRows(Index)("Capacity") = goodsCapacity
                            End If

                            If goodsCaseAmount > 0 Then
                                supplySlipItemDataRows(Index)("CaseAmount") = goodsCaseAmount
                            End If

                        Next
                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _supplySlipItemDataAdapter

                        oleDbCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")
                    End If
                End If

            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR_LEVEL)
            Return 12290
        End Try

    End Function

    ''' <summary>
    ''' 伝票ファイルの消費税を一律に5%にする
    ''' </summary>
    Public Shared Function SetReceiptSlipTax() As Integer

        ' The result becomes 0 only after the third receipt table is saved, and 12290 on an
        ' exception.
        SetReceiptSlipTax = 1

        Try

            SyncLock syncObject
                If (Not _receiptSlipDataSet Is Nothing) AndAlso
                    (Not _receiptSlipItemDataSet Is Nothing) Then

                    Dim receiptSlipItemAndSumCheckedDataRows() As DataRow


                    ' Every row is selected and overwritten regardless of its current Tax, so a
                    ' second run leaves the same values.
                    receiptSlipItemAndSumCheckedDataRows = _receiptSlipItemDataSet.Tables("ReceiptSlipItemMaster") _
                       .Select()
                    If (Not receiptSlipItemAndSumCheckedDataRows Is Nothing) AndAlso
                        (receiptSlipItemAndSumCheckedDataRows.Length > 0) Then

                        For Index = 0 To (receiptSlipItemAndSumCheckedDataRows.Length - 1)
                            ' The rate is stored as the fraction 0.05, not as 5.
                            receiptSlipItemAndSumCheckedDataRows(Index)("Tax") = 0.05
                        Next
                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _receiptSlipItemDataAdapter

                        _receiptSlipItemDataAdapter.Update(_receiptSlipItemDataSet, "ReceiptSlipItemMaster")
                    End If

                    ' Applies the same overwrite to the sum-checked table. As in
                    ' SetSlipCapacityCaseAmount, the sum datasets are not tested for Nothing
                    ' before use.
                    receiptSlipItemAndSumCheckedDataRows = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipItemMaster") _
                       .Select()
                    If (Not receiptSlipItemAndSumCheckedDataRows Is Nothing) AndAlso
                        (receiptSlipItemAndSumCheckedDataRows.Length > 0) Then

                        For Index = 0 To (receiptSlipItemAndSumCheckedDataRows.Length - 1)
                            receiptSlipItemAndSumCheckedDataRows(Index)("Tax") = 0.05
                        Next
                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _receiptSlipItemSumCheckedDataAdapter

                        _receiptSlipItemSumCheckedDataAdapter.Update(_receiptSlipSumCheckedDataSet, "ReceiptSlipItemMaster")
                    End If

                    receiptSlipItemAndSumCheckedDataRows = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipItemMaster") _
                       .Select()
                    If (Not receiptSlipItemAndSumCheckedDataRows Is Nothing) AndAlso
                        (receiptSlipItemAndSumCheckedDataRows.Length > 0) Then

                        For Index = 0 To (receiptSlipItemAndSumCheckedDataRows.Length - 1)
                            receiptSlipItemAndSumCheckedDataRows(Index)("Tax") = 0.05
                        Next
                        Dim oleDbCommandBuilder As OleDbCommandBuilder

                        oleDbCommandBuilder = New OleDbCommandBuilder
                        oleDbCommandBuilder.DataAdapter = _receiptSlipItemSumUncheckedDataAdapter

                        _receiptSlipItemSumUncheckedDataAdapter.Update(_receiptSlipSumUncheckedDataSet, "ReceiptSlipItemMaster")

                        ' An empty third table leaves the result at 1 even when the first two
                        ' tables were updated.
                        SetReceiptSlipTax = 0
                    End If


                End If

            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR_LEVEL)
            Return 12290
        End Try
    End Function

    ''' <summary>
    ''' Reads a CSV file and processes each row that has a positive number in column 0, non-empty
    ''' text in column 1 and a positive number in column 2. For such a row it calls
    ''' PutGoodsCodeBySupplierGoodsCode when SupplierGoodsCodeMaster has no matching entry. It
    ''' returns 0 only after all rows are processed; an exception is logged and leaves 1.
    ''' </summary>
    Public Shared Function AddTest6(Optional ByVal filePath As String = ".\..\data\c.csv") As Integer

        AddTest6 = 1

        Try


            ' Only _goodsDataSet is tested, while the lookup below reads
            ' _supplierGoodsCodeDataSet; if that one is Nothing, the exception is logged and the
            ' result stays 1.
            If (Not _goodsDataSet Is Nothing) Then

                Dim workArrayList As ArrayList = Nothing
                Dim dataCount As Integer = 0
                Dim GoodsCode As Double = 0.0
                Dim SupplierCode As String = ""
                Dim GoodsName As Double = 0.0
                Dim supplierGoodsDataRows() As DataRow = Nothing

                ' Each item of the returned list must itself be an ArrayList of one CSV row's
                ' fields, as the casts below require.
                workArrayList = CsvFile.CsvToArrayList2(FileIO.ReadFileS(filePath))


                dataCount = workArrayList.Count

                GoodsCode = 0.0
                SupplierCode = ""
                GoodsName = 0.0

                For Index = 0 To dataCount - 1

                    GoodsCode = 0.0
                    GoodsName = 0.0
                    ' Missing or non-numeric fields parse to 0, which fails the check below; a row
                    ' with fewer than three fields throws instead and ends the whole import.
                    Double.TryParse(CType(workArrayList.Item(Index), ArrayList).Item(0), GoodsCode)
                    SupplierCode = CType(workArrayList.Item(Index), ArrayList).Item(1)
                    Double.TryParse(CType(workArrayList.Item(Index), ArrayList).Item(2), GoodsName)

                    If GoodsCode > 0.0 AndAlso SupplierCode IsNot Nothing AndAlso SupplierCode.Length > 0 AndAlso GoodsName > 0.0 Then

                        ' The number from column 0 is matched against SupplierCode and the text
                        ' from column 1 against SupplierGoodsCode. For example, the row
                        ' 1234,AB-9,71000029 builds SupplierCode='1234' AND
                        ' SupplierGoodsCode='AB-9'.
                        supplierGoodsDataRows = _supplierGoodsCodeDataSet.Tables("SupplierGoodsCodeMaster") _
                            .Select("SupplierCode='" & GoodsCode & "' AND SupplierGoodsCode='" & SupplierCode & "'")

                        If supplierGoodsDataRows Is Nothing OrElse
                            supplierGoodsDataRows.Length = 0 Then
                            ' Only rows without an existing entry are written; the call passes
                            ' column 2's number first, then column 0's number, then column 1's
                            ' text.
                            PutGoodsCodeBySupplierGoodsCode(GoodsName, GoodsCode, SupplierCode)
                        End If


                    End If

                    ' Prints progress on rows 0, 100, 200 and so on.
                    If (Index Mod 100) = 0 Then
                        Console.WriteLine("{0}", Index)
                    End If

                Next
                AddTest6 = 0

            End If

        Catch ex As OleDb.OleDbException
            ' Both handlers only log. Unlike the slip routines, this method has no 12290 result,
            ' so a failure returns 1.
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR_LEVEL)
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR_LEVEL)
        Finally
        End Try


    End Function

    ''' <summary>
    ''' Reads goods codes from column 0 of a CSV file and compares the latest 単価マスタ rows for 本支店コード
    ''' 1 and 2. When their prices differ, it copies the 本支店コード 2 prices through PutGoodsStorePrice.
    ''' It takes no lock, can pause on modal message boxes, and returns 0 only when every row is
    ''' processed.
    ''' </summary>
    Public Shared Function AddTest5(Optional ByVal filePath As String = ".\..\data\MAST.csv") As Integer

        AddTest5 = 1

        Try


            If (Not _goodsDataSet Is Nothing) AndAlso (Not _goodsPriceOldDataSet Is Nothing) Then

                Dim workArrayList As ArrayList = Nothing
                Dim dataCount As Integer = 0
                Dim GoodsCode As Double = 0.0
                Dim GoodsUnitPriceDataRowsHonbu() As DataRow = Nothing
                Dim GoodsUnitPriceDataRowsShiten() As DataRow = Nothing
                Dim strGoodsPriceNoCap As Double = 0.0

                workArrayList = CsvFile.CsvToArrayList2(FileIO.ReadFileS(filePath))


                dataCount = workArrayList.Count

                GoodsCode = 0.0
                strGoodsPriceNoCap = 0.0

                For Index = 0 To dataCount - 1

                    GoodsCode = 0.0
                    strGoodsPriceNoCap = 0.0
                    Double.TryParse(CType(workArrayList.Item(Index), ArrayList).Item(0), GoodsCode)

                    If GoodsCode > 0.0 Then
                        ' Sorting by 更新日 descending makes element 0 the most recently updated
                        ' price row for that code, with the other three key columns fixed as
                        ' shown.
                        GoodsUnitPriceDataRowsHonbu = _goodsPriceOldDataSet.Tables("単価マスタ") _
                            .Select("商品コード='" & GoodsCode & "' AND 本支店コード='1' AND キャンペーンコード='0' AND 取引先コード='0' AND 取引先区分='1'", "更新日 DESC")

                        GoodsUnitPriceDataRowsShiten = _goodsPriceOldDataSet.Tables("単価マスタ") _
                            .Select("商品コード='" & GoodsCode & "' AND 本支店コード='2' AND キャンペーンコード='0' AND 取引先コード='0' AND 取引先区分='1'", "更新日 DESC")

                        If (Not GoodsUnitPriceDataRowsHonbu Is Nothing) AndAlso _
                            GoodsUnitPriceDataRowsHonbu.Length > 0 Then
                            If (Not GoodsUnitPriceDataRowsShiten Is Nothing) AndAlso _
                               GoodsUnitPriceDataRowsShiten.Length > 0 Then

                                ' Example: バラ単価 100 and 100 with ケース単価 2400 and 2500 differ in the
                                ' case price, so the 本支店コード 2 values 100 and 2500 are written;
                                ' equal prices write nothing. A DBNull price makes CDbl throw,
                                ' which ends the import.
                                If CDbl(GoodsUnitPriceDataRowsHonbu(0)("バラ単価")) <> _
                                    CDbl(GoodsUnitPriceDataRowsShiten(0)("バラ単価")) OrElse
                                    CDbl(GoodsUnitPriceDataRowsHonbu(0)("ケース単価")) <> _
                                    CDbl(GoodsUnitPriceDataRowsShiten(0)("ケース単価")) Then
                                    ' When the 本支店コード 2 row's 税区分 is "1", a modal message shows
                                    ' its code, its バラ単価 and CSV column 6 before the write; a row
                                    ' with fewer than seven fields throws here.
                                    If GoodsUnitPriceDataRowsShiten(0)("税区分").ToString = "1" Then
                                        MsgBox("a " & GoodsUnitPriceDataRowsShiten(0)("商品コード").ToString & " " & GoodsUnitPriceDataRowsShiten(0)("バラ単価").ToString & CType(workArrayList.Item(Index), ArrayList).Item(6).ToString)
                                    End If
                                    ' The last four price arguments are passed as 0.0.
                                    PutGoodsStorePrice(2, GoodsCode, CDbl(GoodsUnitPriceDataRowsShiten(0)("バラ単価")), CDbl(GoodsUnitPriceDataRowsShiten(0)("ケース単価")), 0.0, 0.0, 0.0, 0.0)
                                End If
                            End If
                        ElseIf (Not GoodsUnitPriceDataRowsShiten Is Nothing) AndAlso _
                              GoodsUnitPriceDataRowsShiten.Length > 0 Then
                            ' When only 本支店コード 2 prices exist, nothing is written, and a message
                            ' appears only for 税区分 "1"; when only 本支店コード 1 prices exist, the row
                            ' is skipped silently.
                            If GoodsUnitPriceDataRowsShiten(0)("税区分").ToString = "1" Then
                                MsgBox("b")
                            End If
                        End If
                    End If

                    If (Index Mod 100) = 0 Then
                        Console.WriteLine("{0}", Index)
                    End If

                Next
                AddTest5 = 0

            End If

        Catch ex As OleDb.OleDbException
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR_LEVEL)
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR_LEVEL)
        Finally
        End Try


    End Function

    ''' <summary>
    ''' Looks up the latest 本支店コード 2 price rows for the fixed code 71000029 and does nothing with
    ''' them. Every exception is swallowed, and because the function value is never assigned, the
    ''' method always returns 0.
    ''' </summary>
    Public Shared Function AddTest4() As Integer

        Try


            If (Not _goodsDataSet Is Nothing) AndAlso (Not _goodsPriceOldDataSet Is Nothing) Then



                Dim GoodsCode As Double = 71000029.0

                Dim GoodsUnitPriceDataRowsShiten() As DataRow = Nothing
                GoodsUnitPriceDataRowsShiten = _goodsPriceOldDataSet.Tables("単価マスタ") _
                    .Select("商品コード='" & GoodsCode & "' AND 本支店コード='2' AND キャンペーンコード='0' AND 取引先コード='0' AND 取引先区分='1'", "更新日 DESC")
                If (Not GoodsUnitPriceDataRowsShiten Is Nothing) AndAlso _
                               GoodsUnitPriceDataRowsShiten.Length > 0 Then

                End If

            End If

        Catch ex As Exception
        End Try


    End Function

End Class
