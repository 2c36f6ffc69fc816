' Reads and writes receipts, supply slips and suppliers held in DataSets in shared fields of the
' partial DB class, and writes changes back through OLE DB data adapters. Each method takes the
' same shared lock and does nothing unless objFlg is 0 and the data sets it checks are present.
' All but ExistsSupplierInfo return an Integer code: -1 when the store is unavailable or, for some
' lookups, nothing matched; 0 on success; and a method-specific number, also logged through MyLog,
' when an exception is caught. Reads filter in-memory tables with DataTable.Select. Writes mark
' rows as added or deleted in the data set and then push them with an adapter Update driven by an
' OleDbCommandBuilder. PutSupplySlip replaces a slip's header and lines as a unit, and
' GetSupplySlip reads them back in a different header layout.
Imports System.Data.OleDb

Partial Public Class DB
    ' 排他制御用オブジェクト

    ' オブジェクト生存期間管理用フラグ

    ' レシート情報データセット

    ' レシート商品情報データセット

    ' レシート集計データセット

    ' 仕入先マスタデータアダプタ

    ' 仕入先マスタデータセット

    ' 仕入伝票情報データアダプタ

    ' 仕入伝票情報データセット

    ' 仕入伝票商品情報データアダプタ

    Public Shared Function GetReceiptSlip2(ByVal storeCode1 As Integer, _
                                           ByVal storeCode2 As Integer, _
                                           ByVal regiCode1 As Integer, _
                                           ByVal regiCode2 As Integer, _
                                           ByVal receiptSlipCode1 As Double, _
                                           ByVal receiptSlipCode2 As Double, _
                                           ByVal startDay As DateTime, _
                                           ByVal endDay As DateTime, _
                                           ByVal amount1 As Double, _
                                           ByVal amount2 As Double, _
                                           ByRef header As DataRow(), _
                                           ByRef item As DataRow()(), _
                                           ByRef a As DataRow()) As Integer
        ' Every method in this file locks on syncObject, so a read never sees another call's
        ' deletes and adds half applied, and the ByRef outputs are set while the lock is held.
        SyncLock syncObject
            ' 戻り値
            Dim retCode As Integer

            ' The code stays -1 when objFlg is not 0, a checked data set is missing or no header
            ' row matches; header and item then keep whatever the caller passed in.
            retCode = -1
            If (objFlg = 0) Then
                If (Not _receiptSlipDataSet Is Nothing AndAlso _
                    Not _receiptSlipItemDataSet Is Nothing) Then

                    Try
                        ' Every bound is inclusive except the date. Its upper limit is the day
                        ' after endDay and is exclusive, so rows at any time on endDay are
                        ' included. Each bound is embedded as a quoted literal, which the filter
                        ' converts to the column's type when it compares. Headers are sorted by
                        ' ReceiptSlipCode ascending, and item is built in the same order.
                        Dim dataRows As DataRow() = _
                                _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipMaster").Select( _
                                    "StoreCode>='" & storeCode1 & "' AND " & _
                                    "StoreCode<='" & storeCode2 & "' AND " & _
                                    "RegiCode>='" & regiCode1 & "' AND " & _
                                    "RegiCode<='" & regiCode2 & "' AND " & _
                                    "ReceiptSlipCode>='" & receiptSlipCode1 & "' AND " & _
                                    "ReceiptSlipCode<='" & receiptSlipCode2 & "' AND " & _
                                    "ReceiptDateTime>='" & startDay & "' AND " & _
                                    "ReceiptDateTime<'" & endDay.AddDays(1) & "' AND " & _
                                    "SalesTotal>='" & amount1 & "' AND " & _
                                    "SalesTotal<='" & amount2 & "'", "ReceiptSlipCode ASC")
                        If (dataRows Is Nothing = False) Then
                            If (dataRows.Length > 0) Then
                                Dim itemRows As DataRow()

                                header = dataRows
                                ' item is sized one-to-one with header, so item(i) holds the lines
                                ' of header(i).
                                ReDim item(dataRows.Length - 1)

                                For i As Integer = 0 To dataRows.Length - 1
                                    ' Lines are matched on store, register and slip code, taken as
                                    ' text from the header row itself, and are sorted by
                                    ' ReceiptIndex so they come out in receipt order.
                                    itemRows = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipItemMaster").Select( _
                                        "StoreCode='" & dataRows(i)("StoreCode").ToString() & "' AND " & _
                                        "RegiCode ='" & dataRows(i)("RegiCode").ToString() & "' AND " & _
                                        "ReceiptSlipCode='" & dataRows(i)("ReceiptSlipCode").ToString() & "'", "ReceiptIndex ASC")

                                    ' A header with no lines leaves item(i) as Nothing, so callers
                                    ' must check each entry before indexing into it.
                                    If (itemRows Is Nothing = False) Then
                                        If (itemRows.Length > 0) Then
                                            item(i) = itemRows
                                        End If
                                    End If
                                Next

                                ' The method returns 0 once at least one header matched, even if
                                ' some of those headers have no lines.
                                retCode = 0
                            End If
                        End If
                    Catch ex As Exception
                        ' When an exception is caught, header may already point at the matches
                        ' while item is only partly filled. The caller should rely on neither
                        ' unless the code is 0.
                        retCode = 13842
                        MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try

                End If
            End If

            GetReceiptSlip2 = retCode
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns one more than the highest slip code across all stores, not the lowest free number.
    ''' For stored codes 3, 7 and 5 the descending sort puts 7 first and the result is 8, so gaps
    ''' such as 4 are never reused.
    ''' </summary>
    Public Shared Function GetEmptyMinSupplySlipCode(ByRef slipCode As Double) As Integer
        SyncLock syncObject
            ' 戻り値
            Dim retCode As Integer

            retCode = -1
            ' slipCode starts at 1. That is the result when no row has a code of 0 or more, when
            ' the top code is null, and also on a -1 return.
            slipCode = 1

            If (objFlg = 0) Then
                If (Not _supplySlipDataSet Is Nothing) Then
                    Try
                        Dim dataRows As DataRow() = _
                                _supplySlipDataSet.Tables("SupplySlipMaster").Select( _
                                    "SupplySlipCode>='" & 0 & "'", "SupplySlipCode DESC")
                        If (Not dataRows Is Nothing) Then
                            If (dataRows.Length > 0) Then
                                If (dataRows(0)("SupplySlipCode") Is DBNull.Value = False) Then
                                    ' If parsing fails, TryParse sets slipCode to 0, and the
                                    ' increment below then gives 1.
                                    Double.TryParse(dataRows(0)("SupplySlipCode").ToString(), slipCode)

                                    slipCode += 1
                                End If
                            End If
                        End If

                        ' The method returns 0 even for an empty table, with slipCode left at 1.
                        retCode = 0
                    Catch ex As Exception
                        retCode = 14081
                        MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try
                End If
            End If

            GetEmptyMinSupplySlipCode = retCode
        End SyncLock
    End Function

    ''' <summary>
    ''' Saves one slip for a store. With a header it inserts or replaces the slip; with header
    ''' Nothing it deletes the stored slip. supplySlipCode is both input and output, and the code
    ''' the slip was saved under is written back to it.
    ''' </summary>
    Public Shared Function PutSupplySlip(ByVal storeCode As Integer, _
                                         ByVal regiCode As Integer, _
                                         ByRef supplySlipCode As Double, _
                                         ByVal header As String(), _
                                         ByVal item As String()()) As Integer
        SyncLock syncObject
            ' 戻り値
            Dim retCode As Integer

            retCode = -1

            If (objFlg = 0) Then
                If (Not _supplySlipDataSet Is Nothing) Then
                    Try
                        ' Existing rows are matched on store and slip code only, not on register.
                        ' Rows from any register with this store and code are therefore replaced.
                        Dim dataRows As DataRow() = _
                                    _supplySlipDataSet.Tables("SupplySlipMaster").Select( _
                                    "StoreCode='" & storeCode & "' AND " & _
                                    "SupplySlipCode='" & supplySlipCode & "'")

                        ' maxRows holds this store's slips, highest code first, and is used to
                        ' number a slip that does not exist yet.
                        Dim maxRows As DataRow() = _
                                    _supplySlipDataSet.Tables("SupplySlipMaster").Select( _
                                    "StoreCode='" & storeCode & "' AND " & _
                                    "SupplySlipCode>='" & 0 & "'", "SupplySlipCode DESC")

                        ' deleteFlg marks that SupplySlipMaster has pending changes to write.
                        ' Because it is never reset, it also forces the item Update further down.
                        Dim deleteFlg As Integer = 0

                        Dim deleteTotal As Double = 0

                        ' Header layout is 0 supplier slip code, 1 slip date, 2 supplier code, 3
                        ' type, 4 user name, 5 sales total. If a value cannot be converted, the
                        ' cast throws here, before any row is changed, and the call returns 14082.
                        Dim slipDateTime As DateTime
                        If (Not header Is Nothing) Then
                            slipDateTime = CType(header(1), DateTime)
                        End If

                        Dim supplierCode As Double = 0
                        If (Not header Is Nothing) Then
                            supplierCode = CDbl(header(2))
                        End If

                        Dim salesTotal As Double = 0
                        If (Not header Is Nothing) Then
                            salesTotal = CDbl(header(5))
                        End If

                        ' When the slip already exists, its stored date and supplier code replace
                        ' the header's values for the ModifySupplierPreReport call. A supplier
                        ' changed in the header is saved in the new row but is not what that call
                        ' receives.
                        If (supplySlipCode > 0 AndAlso _
                            Not dataRows Is Nothing AndAlso _
                            dataRows.Length > 0) Then
                            If (dataRows(0)("SlipDateTime") Is DBNull.Value = False) Then
                                slipDateTime = CType(dataRows(0)("SlipDateTime"), DateTime)
                            End If

                            If (dataRows(0)("SupplierCode") Is DBNull.Value = False) Then
                                Double.TryParse(dataRows(0)("SupplierCode").ToString(), supplierCode)
                            End If

                            Dim tmpTotal As Double = 0
                            ' The totals of all matching rows are added together and each row is
                            ' marked Deleted. The rows stay in the table until the adapter Update
                            ' sends the deletes.
                            For i As Integer = 0 To dataRows.Length - 1
                                If (dataRows(i)("SalesTotal") Is DBNull.Value = False) Then
                                    If (Double.TryParse(dataRows(i)("SalesTotal").ToString(), tmpTotal)) Then
                                        deleteTotal = deleteTotal + tmpTotal
                                    End If
                                End If

                                dataRows(i).Delete()
                            Next

                            deleteFlg = 1
                        ElseIf (maxRows Is Nothing = False AndAlso _
                                maxRows.Length > 0) Then
                            ' A new slip, or a positive code with no stored rows, takes the
                            ' store's highest code plus one, for example 42 after 41, and the
                            ' caller receives it through ByRef. If the store has no slips at all,
                            ' the code passed in is kept as it is.
                            supplySlipCode = CType(maxRows(0)("SupplySlipCode"), Integer) + 1
                        End If

                        ' Passes the net change, the new total minus the deleted totals. For
                        ' example, a stored 1000 re-saved as 1200 gives 200, and header Nothing
                        ' gives salesTotal 0 and therefore -1000.
                        ModifySupplierPreReport(storeCode, supplierCode, slipDateTime, (salesTotal - deleteTotal))

                        Dim dataRow As DataRow = Nothing

                        ' With header Nothing no row is added, so the stored rows deleted above
                        ' make this call a deletion of the slip.
                        If (Not header Is Nothing) Then
                            dataRow = _supplySlipDataSet.Tables("SupplySlipMaster").NewRow()
                            dataRow("StoreCode") = storeCode
                            dataRow("RegiCode") = regiCode
                            ' The row uses the final, possibly renumbered, code. RegisterDateTime
                            ' is reset to now on every save, edits included.
                            dataRow("SupplySlipCode") = supplySlipCode
                            dataRow("SupplierSlipCode") = header(0)
                            dataRow("RegisterDateTime") = Now()
                            dataRow("SlipDateTime") = header(1)
                            dataRow("SupplierCode") = header(2)
                            dataRow("Type") = header(3)
                            dataRow("UserName") = header(4)
                            dataRow("SalesTotal") = header(5)
                            _supplySlipDataSet.Tables("SupplySlipMaster").Rows.Add(dataRow)

                            deleteFlg = 1
                        End If

                        ' The builder generates INSERT, UPDATE and DELETE commands from the
                        ' adapter's select command, and Update sends each row according to its
                        ' RowState. The same builder is pointed at the item adapter below.
                        Dim oleDbCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder()
                        If deleteFlg = 1 Then
                            oleDbCommandBuilder.DataAdapter = _supplySlipDataAdapter
                            ' The master table is written before any item is touched. If the item
                            ' step later throws, the master changes are already in the database
                            ' while the call returns 14082.
                            oleDbCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipMaster")
                        End If

                        ' 商品情報を更新する
                        dataRows = _
                                _supplySlipDataSet.Tables("SupplySlipItemMaster").Select( _
                                "StoreCode='" & storeCode & "' AND " & _
                                "SupplySlipCode='" & supplySlipCode & "'")
                        ' Item rows are selected by the final code, after any renumbering, and are
                        ' deleted only when that code is positive. The lines passed in then
                        ' replace them in full; they are not merged with the stored lines.
                        If (supplySlipCode > 0) Then
                            If (Not dataRows Is Nothing) Then
                                If (dataRows.Length > 0) Then
                                    For i As Integer = 0 To dataRows.Length - 1
                                        dataRows(i).Delete()
                                    Next

                                    deleteFlg = 1
                                End If
                            End If
                        End If

                        If (Not item Is Nothing) Then
                            If (item.Length >= 1) Then
                                ' Each item needs at least 16 strings: 0 goods code, 1 supplier
                                ' goods code, 2 name, 3 price, 4 quantity, 5 case quantity, 6
                                ' amount, 7 section code, 8 section name, 9 unit amount, 10 tax
                                ' config, 11 tax, 12 goods type, 13 Tegata, 14 Capacity, 15
                                ' CaseAmount. A shorter array throws and returns 14082. SlipIndex
                                ' is 1-based, following the order passed in.
                                For i As Integer = 0 To item.Length - 1
                                    dataRow = _supplySlipDataSet.Tables("SupplySlipItemMaster").NewRow()
                                    dataRow("StoreCode") = storeCode
                                    dataRow("RegiCode") = regiCode
                                    dataRow("SupplySlipCode") = supplySlipCode
                                    dataRow("SlipIndex") = i + 1
                                    dataRow("GoodsCode") = item(i)(0)
                                    ' Optional columns are set only when their text is non-empty
                                    ' and otherwise stay null. Indexes 0, 2, 3, 4 and 6 are always
                                    ' assigned.
                                    If (item(i)(1) Is Nothing = False AndAlso _
                                        item(i)(1) <> "") Then
                                        dataRow("SupplierGoodsCode") = item(i)(1)
                                    End If
                                    dataRow("GoodsName") = item(i)(2)
                                    dataRow("GoodsPrice") = item(i)(3)
                                    dataRow("GoodsQuantity") = item(i)(4)
                                    If (item(i)(5) Is Nothing = False AndAlso _
                                        item(i)(5) <> "") Then
                                        dataRow("GoodsCaseQuantity") = item(i)(5)
                                    End If
                                    dataRow("GoodsAmount") = item(i)(6)
                                    If (item(i)(7) Is Nothing = False AndAlso _
                                        item(i)(7) <> "") Then
                                        dataRow("SectionCode") = item(i)(7)
                                    End If
                                    If (item(i)(8) Is Nothing = False AndAlso _
                                        item(i)(8) <> "") Then
                                        dataRow("SectionName") = item(i)(8)
                                    End If
                                    If (item(i)(9) Is Nothing = False AndAlso _
                                        item(i)(9) <> "") Then
                                        dataRow("UnitAmount") = item(i)(9)
                                    End If
                                    If (item(i)(10) Is Nothing = False AndAlso _
                                        item(i)(10) <> "") Then
                                        dataRow("TaxConfig") = item(i)(10)
                                    End If
                                    If (item(i)(11) Is Nothing = False AndAlso _
                                        item(i)(11) <> "") Then
                                        dataRow("Tax") = item(i)(11)
                                    End If
                                    If (item(i)(12) Is Nothing = False AndAlso _
                                        item(i)(12) <> "") Then
                                        dataRow("GoodsType") = item(i)(12)
                                    End If
                                    If (item(i)(13) Is Nothing = False AndAlso _
                                        item(i)(13) <> "") Then
                                        dataRow("Tegata") = item(i)(13)
                                    End If
                                    If (item(i)(14) Is Nothing = False AndAlso _
                                        item(i)(14) <> "") Then
                                        dataRow("Capacity") = item(i)(14)
                                    End If
                                    If (item(i)(15) Is Nothing = False AndAlso _
                                        item(i)(15) <> "") Then
                                        dataRow("CaseAmount") = item(i)(15)
                                    End If
                                    _supplySlipDataSet.Tables("SupplySlipItemMaster").Rows.Add(dataRow)
                                Next

                                deleteFlg = 1
                            End If
                        End If

                        ' deleteFlg may still be 1 from the master step, so the item table is
                        ' written whenever either table changed. When nothing changed, no Update
                        ' is sent.
                        If deleteFlg = 1 Then
                            oleDbCommandBuilder.DataAdapter = _supplySlipItemDataAdapter
                            oleDbCommandBuilder.DataAdapter.Update(_supplySlipDataSet, "SupplySlipItemMaster")
                        End If

                        ' The method reaches 0 only after both Updates, where they were needed,
                        ' completed without throwing.
                        retCode = 0
                    Catch ex As Exception
                        retCode = 14082
                        MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try
                End If
            End If

            PutSupplySlip = retCode
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads back one slip and its lines as strings. The header layout differs from the one
    ''' PutSupplySlip accepts, while the line layout is the same.
    ''' </summary>
    Public Shared Function GetSupplySlip(ByVal storeCode As Double, _
                                         ByVal regiCode As Integer, _
                                         ByRef supplySlipCode As Double, _
                                         ByRef header As String(), _
                                         ByRef item As String()()) As Integer
        SyncLock syncObject
            ' 戻り値
            Dim retCode As Integer

            retCode = -1
            If (objFlg = 0) Then
                If (Not _supplySlipDataSet Is Nothing) Then
                    Try
                        ' Unlike PutSupplySlip, the register code must match as well, so a slip is
                        ' found only with the register code it was last saved under.
                        Dim dataRows As DataRow() = _
                                    _supplySlipDataSet.Tables("SupplySlipMaster").Select( _
                                    "StoreCode='" & storeCode & "' AND " & _
                                    "RegiCode='" & regiCode & "' AND " & _
                                    "SupplySlipCode='" & supplySlipCode & "'", "SupplySlipCode DESC")
                        If (Not dataRows Is Nothing) Then

                            If (dataRows.Length > 0) Then
                                ' Index 1 is RegisterDateTime cut to the minute, and slip date,
                                ' supplier code, type, user name and total each move up one place.
                                ' Index 7 is SalesDateTime. The array must be remapped before it
                                ' is passed to PutSupplySlip.
                                ReDim header(7)
                                header(0) = dataRows(0)("SupplierSlipCode").ToString()
                                ' CDate throws on a null RegisterDateTime, which returns 14083.
                                ' The other columns use ToString, which gives empty text for null.
                                header(1) = CDate(dataRows(0)("RegisterDateTime")).ToString("yyyy/MM/dd HH:mm")
                                header(2) = dataRows(0)("SlipDateTime").ToString()
                                header(3) = dataRows(0)("SupplierCode").ToString()
                                header(4) = dataRows(0)("Type").ToString()
                                header(5) = dataRows(0)("UserName").ToString()
                                header(6) = dataRows(0)("SalesTotal").ToString()
                                header(7) = dataRows(0)("SalesDateTime").ToString()

                                Dim itemRows As DataRow() = _
                                            _supplySlipDataSet.Tables("SupplySlipItemMaster").Select( _
                                            "StoreCode='" & storeCode & "' AND " & _
                                            "RegiCode='" & regiCode & "' AND " & _
                                            "SupplySlipCode='" & supplySlipCode.ToString() & "'", "SlipIndex ASC")

                                If (itemRows Is Nothing = False) Then
                                    If (itemRows.Length > 0) Then
                                        ' item is reallocated only when lines exist. A slip with
                                        ' no lines still returns 0, with the caller's item array
                                        ' left as it was passed.
                                        ReDim item(itemRows.Length - 1)
                                        For i As Integer = 0 To itemRows.Length - 1
                                            ReDim item(i)(15)
                                            item(i)(0) = itemRows(i)("GoodsCode").ToString()
                                            item(i)(1) = itemRows(i)("SupplierGoodsCode").ToString()
                                            item(i)(2) = itemRows(i)("GoodsName").ToString()
                                            item(i)(3) = itemRows(i)("GoodsPrice").ToString()
                                            ' Quantity and case quantity are converted to Integer,
                                            ' the amount is returned as stored. A null quantity throws, and the
                                            ' whole call then returns 14083. A null case quantity
                                            ' is returned as "0".
                                            item(i)(4) = CType(itemRows(i)("GoodsQuantity"), Integer).ToString()
                                            If (itemRows(i)("GoodsCaseQuantity") Is DBNull.Value = False) Then
                                                item(i)(5) = CType(itemRows(i)("GoodsCaseQuantity"), Integer).ToString()
                                            Else
                                                item(i)(5) = "0"
                                            End If
                                            item(i)(6) = itemRows(i)("GoodsAmount").ToString()
                                            item(i)(7) = itemRows(i)("SectionCode").ToString()
                                            item(i)(8) = itemRows(i)("SectionName").ToString()
                                            item(i)(9) = itemRows(i)("UnitAmount").ToString()
                                            item(i)(10) = itemRows(i)("TaxConfig").ToString()
                                            item(i)(11) = itemRows(i)("Tax").ToString()
                                            item(i)(12) = itemRows(i)("GoodsType").ToString()
                                            item(i)(13) = itemRows(i)("Tegata").ToString()
                                            item(i)(14) = itemRows(i)("Capacity").ToString()
                                            item(i)(15) = itemRows(i)("CaseAmount").ToString()
                                        Next
                                    End If
                                End If

                                ' The method returns 0 once the header is found, whether or not it
                                ' has lines.
                                retCode = 0
                            End If
                        End If
                    Catch ex As Exception
                        retCode = 14083
                        MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try
                End If
            End If

            GetSupplySlip = retCode
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns every supplier row in table order. An empty table gives dataRow Nothing with code 0,
    ''' so emptiness is not reported as an error.
    ''' </summary>
    Public Shared Function GetSupplierInfo(ByRef dataRow As DataRow()) As Integer
        SyncLock syncObject
            ' 戻り値
            Dim retCode As Integer

            retCode = -1
            ' dataRow is cleared first, so on -1 or an exception the caller gets Nothing rather
            ' than a stale array.
            dataRow = Nothing
            If (objFlg = 0) Then
                If (Not _supplierDataSet Is Nothing) Then
                    Try
                        Dim dataRowList As DataRow() = _
                                _supplierDataSet.Tables("SupplierMaster").Select()
                        If (Not dataRowList Is Nothing) Then
                            If (dataRowList.Length > 0) Then
                                dataRow = dataRowList
                            End If
                        End If

                        retCode = 0
                    Catch ex As Exception
                        retCode = 14084
                        MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try
                End If
            End If

            GetSupplierInfo = retCode
        End SyncLock
    End Function

    ''' <summary>
    ''' Exact match on supplier code, returning the first row. A missing supplier gives Nothing with
    ''' code 0, so callers must test dataRow to tell that it is missing.
    ''' </summary>
    Public Shared Function GetSupplierInfo(ByVal supplierCode As Double, ByRef dataRow As DataRow) As Integer
        SyncLock syncObject
            ' 戻り値
            Dim retCode As Integer

            retCode = -1
            dataRow = Nothing

            If (objFlg = 0) Then
                If (Not _supplierDataSet Is Nothing) Then
                    Try
                        Dim dataRowList As DataRow() = _
                                _supplierDataSet.Tables("SupplierMaster").Select( _
                                "SupplierCode='" & supplierCode & "'")
                        If (Not dataRowList Is Nothing) Then
                            If (dataRowList.Length > 0) Then
                                dataRow = dataRowList(0)
                            End If
                        End If

                        retCode = 0
                    Catch ex As Exception
                        retCode = 14085
                        MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try
                End If
            End If

            GetSupplierInfo = retCode
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns suppliers whose code lies in the inclusive range and whose PayDay1 equals
    ''' payDayType, sorted by code ascending. No match gives Nothing with code 0.
    ''' </summary>
    Public Shared Function GetSupplierInfo(ByVal storeCode As Integer, ByVal supplierCode1 As Double, ByVal supplierCode2 As Double, ByVal payDayType As Integer, ByRef dataRow As DataRow()) As Integer
        SyncLock syncObject
            ' 戻り値
            Dim retCode As Integer

            retCode = -1
            dataRow = Nothing

            If (objFlg = 0) Then
                If (Not _supplierDataSet Is Nothing) Then
                    Try
                        Dim dataRowList As DataRow() = _
                                _supplierDataSet.Tables("SupplierMaster").Select( _
                                "SupplierCode>='" & supplierCode1 & "' AND " & _
                                "SupplierCode<='" & supplierCode2 & "' AND " & _
                                "PayDay1='" & payDayType & "'", "SupplierCode ASC")
                        If (Not dataRowList Is Nothing) Then
                            If (dataRowList.Length > 0) Then
                                dataRow = dataRowList
                            End If
                        End If

                        retCode = 0
                    Catch ex As Exception
                        retCode = 14086
                        MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try
                End If
            End If

            GetSupplierInfo = retCode
        End SyncLock
    End Function

    ''' <summary>
    ''' minCode is both input and output. The search starts at the value passed and ends at the
    ''' lowest code at or above it that no supplier uses.
    ''' </summary>
    Public Shared Function GetEmptyMinSupplierCode(ByRef minCode As Double) As Integer
        SyncLock syncObject
            ' 戻り値
            Dim retCode As Integer

            ' On a -1 return minCode is unchanged. After an exception it may be left partly
            ' advanced.
            retCode = -1

            If (objFlg = 0) Then
                If (Not _supplierDataSet Is Nothing) Then
                    Try
                        Dim dataRow As DataRow() = _
                                _supplierDataSet.Tables("SupplierMaster").Select( _
                                "SupplierCode>='" & minCode & "'", "SupplierCode ASC")
                        If (Not dataRow Is Nothing) Then
                            If (dataRow.Length > 0) Then
                                For i As Integer = 0 To dataRow.Length - 1
                                    ' Rows are in ascending order, so the first code strictly
                                    ' above the candidate marks a gap. For example, with start 1
                                    ' and stored codes 1, 2, 3 and 5, the candidate moves 2, 3, 4
                                    ' and then stops, giving 4.
                                    If (minCode < CDbl(dataRow(i)("SupplierCode"))) Then
                                        Exit For
                                    Else
                                        minCode = CDbl(dataRow(i)("SupplierCode")) + 1
                                    End If
                                Next
                            End If
                        End If

                        retCode = 0
                    Catch ex As Exception
                        retCode = 14087
                        MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try
                End If
            End If

            GetEmptyMinSupplierCode = retCode
        End SyncLock
    End Function

    Public Shared Function PutSupplierInfo(ByVal supplierCode As Double, _
                                           ByVal name As String, _
                                           ByVal kana As String, _
                                           ByVal post As String, _
                                           ByVal address1 As String, _
                                           ByVal address2 As String, _
                                           ByVal address3 As String, _
                                           ByVal phone As String, _
                                           ByVal fax As String, _
                                           ByVal email As String, _
                                           ByVal payDay1 As Integer, _
                                           ByVal payDay2 As Integer, _
                                           ByVal payDay3 As Integer, _
                                           ByVal note1 As String, _
                                           ByVal note2 As String, _
                                           ByVal note3 As String, _
                                           ByVal taxConfig As Integer, _
                                           ByVal rounding As Integer, _
                                           ByVal taxCalc As Integer) As Integer
        SyncLock syncObject
            ' 戻り値
            Dim retCode As Integer

            retCode = -1

            If (objFlg = 0) Then
                ' A code of 0 or less returns -1 without touching the table.
                If (Not _supplierDataSet Is Nothing) AndAlso _
                    supplierCode > 0 Then
                    Try
                        Dim dataRow As DataRow = Nothing
                        Dim dataRows As DataRow() = _
                                    _supplierDataSet.Tables("SupplierMaster").Select( _
                                    "SupplierCode='" & supplierCode & "'")
                        ' This is an upsert. An existing row gets ModifyDateTime. A new row is
                        ' added, given its code and AcceptDateTime, so AcceptDateTime is kept
                        ' unchanged on later edits.
                        If (Not dataRows Is Nothing AndAlso _
                            dataRows.Length > 0) Then
                            dataRow = dataRows(0)
                            dataRow("ModifyDateTime") = Now()
                        Else
                            dataRow = _supplierDataSet.Tables("SupplierMaster").NewRow()
                            _supplierDataSet.Tables("SupplierMaster").Rows.Add(dataRow)
                            dataRow("SupplierCode") = supplierCode
                            dataRow("AcceptDateTime") = Now()
                        End If

                        dataRow("Name") = name
                        dataRow("NameKana") = kana
                        dataRow("Post") = post
                        dataRow("Address") = address1
                        dataRow("Address2") = address2
                        dataRow("PhoneNumber") = phone
                        dataRow("Fax") = fax
                        dataRow("Email") = email
                        dataRow("PayDay1") = payDay1
                        dataRow("PayDay2") = payDay2
                        dataRow("PayDay3") = payDay3
                        ' Out-of-range values are stored as null: taxConfig and rounding accept 0
                        ' to 2, taxCalc accepts 0 or 1. For example, -1 or 3 for rounding clears
                        ' the setting.
                        If (taxConfig < 0 OrElse _
                            taxConfig > 2) Then
                            dataRow("TaxConfig") = DBNull.Value
                        Else
                            dataRow("TaxConfig") = taxConfig
                        End If
                        If (rounding < 0 OrElse _
                            rounding > 2) Then
                            dataRow("Rounding") = DBNull.Value
                        Else
                            dataRow("Rounding") = rounding
                        End If
                        If (taxCalc < 0 OrElse _
                            taxCalc > 1) Then
                            dataRow("TaxCalc") = DBNull.Value
                        Else
                            dataRow("TaxCalc") = taxCalc
                        End If

                        ' Update writes every pending change in SupplierMaster, including any left
                        ' there by earlier calls, not only this row.
                        Dim oleDbCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder()
                        oleDbCommandBuilder.DataAdapter = _supplierDataAdapter
                        oleDbCommandBuilder.DataAdapter.Update(_supplierDataSet, "SupplierMaster")

                        retCode = 0
                    Catch ex As Exception
                        retCode = 14088
                        MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try
                End If
            End If

            PutSupplierInfo = retCode
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns False when the supplier is not found, when the store is unavailable and after any
    ''' exception. Errors are only logged as 14089, so a caller cannot tell them apart from a
    ''' missing supplier.
    ''' </summary>
    Public Shared Function ExistsSupplierInfo(ByVal supplierCode As Double) As Boolean
        SyncLock syncObject
            ' 存在可否
            Dim existsflg As Boolean = False

            If (objFlg = 0) Then
                If (Not _supplierDataSet Is Nothing) Then
                    Try
                        Dim dataRows As DataRow() = _
                            _supplierDataSet.Tables("SupplierMaster").Select( _
                            "SupplierCode='" & supplierCode & "'")
                        If (Not dataRows Is Nothing) Then
                            If (dataRows.Length > 0) Then
                                existsflg = True
                            End If
                        End If
                    Catch ex As OleDbException
                        ' Both handlers log the same way. OleDbException is listed first because a
                        ' Catch for a derived type must come before the general Exception.
                        MyLog.WriteLog(14089 & ":" & ex.Message, MyLog.LogType.Warn)
                    Catch ex As Exception
                        MyLog.WriteLog(14089 & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try
                End If
            End If

            ExistsSupplierInfo = existsflg
        End SyncLock
    End Function

    ''' <summary>
    ''' supplierName is used as the whole filter expression, not as a value, so the caller must pass
    ''' a complete column comparison with its own quoting. A malformed expression throws and returns
    ''' 14090.
    ''' </summary>
    Public Shared Function SearchSupplierInfoBySupplierName(ByVal supplierName As String, ByRef dataRow As DataRow()) As Integer
        SyncLock syncObject
            ' 戻り値
            Dim retCode As Integer

            retCode = -1
            dataRow = Nothing

            If (objFlg = 0) Then
                If (Not _supplierDataSet Is Nothing) Then
                    Try
                        Dim dataRowList As DataRow() = _
                                _supplierDataSet.Tables("SupplierMaster").Select(supplierName)
                        If (Not dataRowList Is Nothing) Then
                            If (dataRowList.Length > 0) Then
                                dataRow = dataRowList
                            End If
                        End If

                        retCode = 0
                    Catch ex As Exception
                        retCode = 14090
                        MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warn)
                    End Try
                End If
            End If

            SearchSupplierInfoBySupplierName = retCode
        End SyncLock
    End Function
End Class
