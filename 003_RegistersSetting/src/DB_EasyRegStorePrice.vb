' Shared accessors on the DB class that read and write in-memory DataSets: easy-registration goods
' codes, the goods master, per-store cost prices, per-store sale prices and the register service
' master, plus two raw file reads. Every method holds syncObject for its whole body and proceeds
' only when objFlg is 0. Most then also require the relevant DataSet to be non-Nothing, and look
' rows up with DataTable.Select on a quoted filter string. Writes edit the cached rows and then
' call the matching data adapter's Update with a new OleDbCommandBuilder attached, so the DataSets
' and adapters must be loaded before any call. Results come back through ByRef parameters, and the
' Integer return is a status where 0 means success.
Imports System.Data.OleDb

Partial Public Class DB

#Region "簡単登録作業台帳管理"

    ''' <summary>
    ''' Fills seven index-aligned arrays from EasyRegGoodsCodeMaster, one element per selected row,
    ''' so element i of every array comes from the same row. The sign of flag picks the rows:
    ''' negative selects GoodsCode&lt;'0' and positive selects GoodsCode&gt;'0'. The return is 2
    ''' when objFlg is not 0, 3 when the DataSet is Nothing, 5 on OleDbException and 4 on any other
    ''' exception, otherwise 0.
    ''' </summary>
    Public Shared Function GetEasyRegGoodsInfo( _
     ByVal flag As Integer, _
     ByRef goodsCode() As Double, _
     ByRef goodsName() As String, _
     ByRef goodsPrice() As Double, _
     ByRef goodsCasePrice() As Double, _
     ByRef pluCode() As Double, _
     ByRef sectionCode() As Double, _
     ByRef taxConfig() As Integer) As Integer

        Dim status As Integer

        ' The lock spans the Return as well, so it is released only after status is handed back,
        ' and calls from other threads on these shared tables run one at a time.
        SyncLock syncObject

            ' Starts at -1 so that any path that sets nothing is reported as unhandled rather than
            ' success.
            status = -1

            If (objFlg = 0) Then
                If (_easyRegGoodsCodeDataSet Is Nothing) = False Then
                    Try
                        Dim dataRow As DataRow() = Nothing

                        ' With flag = 0 neither branch runs, so dataRow stays Nothing, the arrays
                        ' are left as passed in and status still becomes 0.
                        If (flag < 0) Then
                            dataRow = _easyRegGoodsCodeDataSet.Tables("EasyRegGoodsCodeMaster").Select("GoodsCode<'0'")
                        ElseIf (flag > 0) Then
                            dataRow = _easyRegGoodsCodeDataSet.Tables("EasyRegGoodsCodeMaster").Select("GoodsCode>'0'")
                        End If

                        ' When no row matches, the arrays are not touched but status is still 0
                        ' below, so callers learn about an empty result only from the arrays.
                        If (dataRow IsNot Nothing) AndAlso (0 < dataRow.Length) Then
                            Dim i As Integer

                            ' ReDim without Preserve replaces the caller's arrays with new ones
                            ' sized to the row count, e.g. 3 rows give indices 0 to 2 in every
                            ' array.
                            ReDim goodsCode(dataRow.Length - 1)
                            ReDim goodsName(dataRow.Length - 1)
                            ReDim goodsPrice(dataRow.Length - 1)
                            ReDim goodsCasePrice(dataRow.Length - 1)
                            ReDim pluCode(dataRow.Length - 1)
                            ReDim sectionCode(dataRow.Length - 1)
                            ReDim taxConfig(dataRow.Length - 1)

                            For i = 0 To dataRow.Length - 1
                                ' A DBNull column becomes 0 or "". A value that does not parse
                                ' also ends as 0, because TryParse writes 0 on failure, e.g.
                                ' "12.5" gives 12.5 but "abc" gives 0.
                                If (dataRow(i)("GoodsCode") Is DBNull.Value = False) Then
                                    Double.TryParse(dataRow(i)("GoodsCode").ToString(), goodsCode(i))
                                Else
                                    goodsCode(i) = 0
                                End If

                                If (dataRow(i)("GoodsName") Is DBNull.Value = False) Then
                                    goodsName(i) = dataRow(i)("GoodsName").ToString()
                                Else
                                    goodsName(i) = ""
                                End If

                                If (dataRow(i)("Price") Is DBNull.Value = False) Then
                                    Double.TryParse(dataRow(i)("Price").ToString(), goodsPrice(i))
                                Else
                                    goodsPrice(i) = 0
                                End If

                                If (dataRow(i)("CasePrice") Is DBNull.Value = False) Then
                                    Double.TryParse(dataRow(i)("CasePrice").ToString(), goodsCasePrice(i))
                                Else
                                    goodsCasePrice(i) = 0
                                End If

                                If (dataRow(i)("JANCode1") Is DBNull.Value = False) Then
                                    ' The JANCode1 column feeds the pluCode array; the single-item
                                    ' overload below searches on the same column.
                                    Double.TryParse(dataRow(i)("JANCode1").ToString(), pluCode(i))
                                Else
                                    pluCode(i) = 0
                                End If

                                If (dataRow(i)("SectionCode") Is DBNull.Value = False) Then
                                    Double.TryParse(dataRow(i)("SectionCode").ToString(), sectionCode(i))
                                Else
                                    sectionCode(i) = 0
                                End If

                                If (dataRow(i)("TaxConfig") Is DBNull.Value = False) Then
                                    ' A DBNull TaxConfig becomes 0 here, whereas the single-item
                                    ' overload uses 2 for the same case.
                                    Integer.TryParse(dataRow(i)("TaxConfig").ToString(), taxConfig(i))
                                Else
                                    taxConfig(i) = 0
                                End If
                            Next
                        End If

                        status = 0
                    Catch oleDBex As OleDbException
                        status = 5
                        ' The log prefix is the fixed number 12814 whichever status is returned,
                        ' so the log line does not show whether the failure was 4 or 5.
                        MyLog.WriteLog(12814 & ":" & oleDBex.Message, MyLog.LogType.Error_Log)
                    Catch ex As Exception
                        status = 4
                        MyLog.WriteLog(12814 & ":" & ex.Message, MyLog.LogType.Error_Log)
                    Finally
                    End Try
                Else
                    status = 3
                End If
            Else
                status = 2
            End If

            Return status

        End SyncLock

    End Function

    ''' <summary>
    ''' Looks up one easy-registration item by pluCode, matched against JANCode1 among rows with
    ''' GoodsCode&lt;'0', and reads the first match only. On a match goodsCode is set to 0 and not
    ''' read from the row. With no match the status stays -1 and every ByRef argument keeps its old
    ''' value. The other status codes match the array overload.
    ''' </summary>
    Public Shared Function GetEasyRegGoodsInfo( _
     ByVal pluCode As Double, _
     ByRef goodsCode As Double, _
     ByRef goodsName As String, _
     ByRef goodsPrice As Long, _
     ByRef goodsCasePrice As Long, _
     ByRef sectionCode As Double, _
     ByRef taxConfig As Integer) As Integer

        Dim status As Integer

        SyncLock syncObject

            status = -1

            If (objFlg = 0) Then
                If (_easyRegGoodsCodeDataSet Is Nothing) = False Then
                    Try
                        ' pluCode is converted with Double's default string form, so 123 gives the
                        ' filter JANCode1='123' AND GoodsCode<'0'.
                        Dim dataRow As DataRow() = _easyRegGoodsCodeDataSet.Tables("EasyRegGoodsCodeMaster").Select("JANCode1='" & pluCode & "' AND GoodsCode<'0'")

                        If (dataRow IsNot Nothing) AndAlso (0 < dataRow.Length) Then
                            goodsCode = 0
                            If (dataRow(0)("GoodsName") Is DBNull.Value = False) Then
                                goodsName = dataRow(0)("GoodsName").ToString()
                            Else
                                goodsName = ""
                            End If

                            If (dataRow(0)("Price") Is DBNull.Value = False) Then
                                ' Prices are parsed as Long here, so a stored "120.5" fails to
                                ' parse and yields 0, where the array overload would give 120.5.
                                Long.TryParse(dataRow(0)("Price").ToString(), goodsPrice)
                            Else
                                goodsPrice = 0
                            End If

                            If (dataRow(0)("CasePrice") Is DBNull.Value = False) Then
                                Long.TryParse(dataRow(0)("CasePrice").ToString(), goodsCasePrice)
                            Else
                                goodsCasePrice = 0
                            End If

                            If (dataRow(0)("SectionCode") Is DBNull.Value = False) Then
                                Double.TryParse(dataRow(0)("SectionCode").ToString(), sectionCode)
                            Else
                                sectionCode = 0
                            End If

                            If (dataRow(0)("TaxConfig") Is DBNull.Value = False) Then
                                Integer.TryParse(dataRow(0)("TaxConfig").ToString(), taxConfig)
                            Else
                                ' A DBNull TaxConfig defaults to 2 in this lookup.
                                taxConfig = 2
                            End If

                            ' Status 0 is set only inside the match branch, which is what tells a
                            ' hit apart from a miss.
                            status = 0
                        End If
                    Catch oleDBex As OleDbException
                        status = 5
                        MyLog.WriteLog(12814 & ":" & oleDBex.Message, MyLog.LogType.Error_Log)
                    Catch ex As Exception
                        status = 4
                        MyLog.WriteLog(12814 & ":" & ex.Message, MyLog.LogType.Error_Log)
                    Finally
                    End Try
                Else
                    status = 3
                End If
            Else
                status = 2
            End If

            Return status

        End SyncLock

    End Function

#End Region

#Region "在庫管理"

    ''' <summary>
    ''' Writes a cost price into the GoodsMaster row for goodsCode and saves the table. caseFlag
    ''' True stores costPrice in CostPrice and False stores it in CostCasePrice. A goodsCode of 0 or
    ''' less returns 6, and an unknown code leaves the status at -1. Status 2, 3, 4 and 5 mean the
    ''' same as in the easy-registration methods.
    ''' </summary>
    Public Shared Function PutGoodsCost( _
     ByVal goodsCode As Double, _
     ByVal costPrice As Double, _
     ByVal costPriceTaxConfig As Integer, _
     ByVal caseFlag As Boolean) As Integer

        Dim status As Integer

        SyncLock syncObject

            status = -1

            If (objFlg = 0) Then
                If (_goodsDataSet Is Nothing) = False Then
                    Try
                        If (0 < goodsCode) Then
                            Dim dataRow As DataRow = Nothing
                            Dim dataRows As DataRow() = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")

                            If (dataRows IsNot Nothing) AndAlso (0 < dataRows.Length) Then
                                Dim dataSetCommandBuilder As System.Data.OleDb.OleDbCommandBuilder
                                ' dataRow and dataRows(0) refer to the same row, so writes through
                                ' either name change the same cached record.
                                dataRow = dataRows(0)
                                ' ModifiedDay is stored as Now.ToString(), a string whose format
                                ' follows the current culture.
                                dataRows(0)("ModifiedDay") = Now.ToString()
                                If (caseFlag) Then
                                    dataRows(0)("CostPrice") = costPrice
                                Else
                                    dataRows(0)("CostCasePrice") = costPrice
                                End If
                                ' Only tax settings 0, 1 and 2 are stored; any other value such as
                                ' 3 clears the column to DBNull.
                                If (costPriceTaxConfig = 0) Or (costPriceTaxConfig = 1) Or (costPriceTaxConfig = 2) Then
                                    dataRow("CostPriceTaxConfig") = costPriceTaxConfig
                                Else
                                    dataRow("CostPriceTaxConfig") = DBNull.Value
                                End If
                                ' Attaching the command builder to the adapter lets Update
                                ' generate the UPDATE, INSERT and DELETE statements from the
                                ' adapter's select command.
                                dataSetCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder
                                dataSetCommandBuilder.DataAdapter = DB._goodsDataAdapter
                                ' Update sends every pending change in GoodsMaster, not just this
                                ' row, so edits left unsaved by other methods are written too.
                                DB._goodsDataAdapter.Update(DB._goodsDataSet, "GoodsMaster")

                                status = 0
                            End If
                        Else
                            status = 6
                        End If
                    Catch oleDBex As OleDbException
                        status = 5
                        MyLog.WriteLog(12814 & ":" & oleDBex.Message, MyLog.LogType.Error_Log)
                    Catch ex As Exception
                        status = 4
                        MyLog.WriteLog(12814 & ":" & ex.Message, MyLog.LogType.Error_Log)
                    Finally
                    End Try
                Else
                    status = 3
                End If
            Else
                status = 2
            End If

            Return status

        End SyncLock

    End Function

#End Region

#Region "在庫管理(店ごとの単価)"

    ''' <summary>
    ''' Returns the first GoodsCostPrice row for the store and goods pair. It is a reference to the
    ''' live cached row, so editing it changes the table. With no match, objFlg not 0 or no DataSet,
    ''' the status is -1 and dataRow is left unchanged. Any exception returns 12814, and the same
    ''' number is logged.
    ''' </summary>
    Public Shared Function GetGoodsCostStorePriceByGoodsCode(ByVal storeCode As Integer, ByVal goodsCode As Double, ByRef dataRow As DataRow) As Integer
        Dim status As Integer
        Dim dataRows As DataRow()

        SyncLock syncObject

            status = -1

            If (objFlg = 0) Then

                If (_goodsCostPriceDataSet Is Nothing) = False Then
                    Try
                        ' Both keys are concatenated as quoted literals, e.g. store 3 and goods
                        ' 1001 give StoreCode='3' AND GoodsCode='1001'.
                        dataRows = _goodsCostPriceDataSet.Tables("GoodsCostPrice").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")

                        If (dataRows IsNot Nothing) AndAlso (0 < dataRows.Length) Then
                            dataRow = dataRows(0)

                            status = 0
                        End If
                    Catch ex As Exception

                        status = 12814
                        MyLog.WriteLog(status & ":" & ex.Message, MyLog.LogType.Error_Log)
                    End Try
                End If

            End If
            Return status

        End SyncLock

    End Function


    ''' <summary>
    ''' Inserts or updates the four cost columns for one store and goods pair, then saves
    ''' GoodsCostPrice. It returns 0 on success, -1 when objFlg is not 0 or there is no DataSet, and
    ''' 12814 on any exception.
    ''' </summary>
    Public Shared Function PutGoodsCostStorePrice(ByVal storeCode As Integer, _
                                        ByVal goodsCode As Double, _
                                        ByVal costPrice As Double, _
                                        ByVal costPrice2 As Double, _
                                        ByVal costCasePrice As Double, _
                                        ByVal costCasePrice2 As Double) As Integer

        Dim status As Integer
        Dim dataRows As DataRow()
        Dim dataSetCommandBuilder As System.Data.OleDb.OleDbCommandBuilder
        Dim dataRow As DataRow

        SyncLock syncObject

            status = -1

            If (objFlg = 0) Then
                If (_goodsCostPriceDataSet Is Nothing) = False Then
                    Try

                        dataRows = _goodsCostPriceDataSet.Tables("GoodsCostPrice").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")

                        ' If a row matches, only the first is overwritten; any further rows with
                        ' the same keys are left as they were.
                        If (dataRows IsNot Nothing) AndAlso (0 < dataRows.Length) Then
                            dataRows(0)("CostPrice") = costPrice
                            dataRows(0)("CostPrice2") = costPrice2
                            dataRows(0)("CostCasePrice") = costCasePrice
                            dataRows(0)("CostCasePrice2") = costCasePrice2
                        Else
                            ' NewRow builds a detached row with the table's schema. It is saved
                            ' only after Rows.Add puts it into the table, and columns not set here
                            ' take their defaults.
                            dataRow = _goodsCostPriceDataSet.Tables("GoodsCostPrice").NewRow()
                            dataRow("StoreCode") = storeCode
                            dataRow("GoodsCode") = goodsCode
                            dataRow("CostPrice") = costPrice
                            dataRow("CostPrice2") = costPrice2
                            dataRow("CostCasePrice") = costCasePrice
                            dataRow("CostCasePrice2") = costCasePrice2
                            _goodsCostPriceDataSet.Tables("GoodsCostPrice").Rows.Add(dataRow)
                        End If

                        dataSetCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder
                        dataSetCommandBuilder.DataAdapter = _goodsCostPriceDataAdapter
                        ' This calls the same adapter as _goodsCostPriceDataAdapter, reached
                        ' through the builder's DataAdapter property.
                        dataSetCommandBuilder.DataAdapter.Update(_goodsCostPriceDataSet, "GoodsCostPrice")

                        status = 0

                    Catch ex As Exception

                        status = 12814
                        MyLog.WriteLog(status & ":" & ex.Message, MyLog.LogType.Error_Log)
                    End Try
                End If

            End If

            Return status

        End SyncLock

    End Function

    ''' <summary>
    ''' Deletes the first GoodsCostPrice row for the store and goods pair and saves the table. It
    ''' returns 0 when a row was deleted, 1 when none matched, and 12815 on any exception.
    ''' </summary>
    Public Shared Function DeleteGoodsCostStorePrice(ByVal storeCode As Integer, ByVal goodsCode As Double) As Integer
        Dim status As Integer

        SyncLock syncObject

            status = -1
            If (objFlg = 0) Then
                If (_goodsCostPriceDataSet Is Nothing) = False Then
                    Try
                        Dim dataRow As DataRow() = _goodsCostPriceDataSet.Tables("GoodsCostPrice").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")
                        If (dataRow IsNot Nothing) AndAlso (0 < dataRow.Length) Then
                            ' Delete only marks the row as deleted, or removes it at once if it
                            ' was added and never saved; the Update that follows issues the
                            ' DELETE.
                            dataRow(0).Delete()
                            Dim dataSetCommandBuilder As System.Data.OleDb.OleDbCommandBuilder
                            dataSetCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder
                            dataSetCommandBuilder.DataAdapter = _goodsCostPriceDataAdapter
                            dataSetCommandBuilder.DataAdapter.Update(_goodsCostPriceDataSet, "GoodsCostPrice")
                            status = 0
                        Else
                            status = 1
                        End If
                    Catch ex As Exception
                        status = 12815
                        MyLog.WriteLog(status & ":" & ex.Message, MyLog.LogType.Error_Log)
                    End Try
                End If
            End If
            Return status

        End SyncLock

    End Function

#End Region

#Region "在庫管理(店販売価格)"

    ''' <summary>
    ''' Unlike the other lookups, this one takes goodsCode as a String and filters on goods alone.
    ''' It therefore returns the rows of every store that has a price for that goods. With no match
    ''' the status is -1 and dataRow is unchanged; any exception returns 12560.
    ''' </summary>
    Public Shared Function GetGoodsStorePriceByGoodsCode(ByVal goodsCode As String, ByRef dataRow As DataRow()) As Integer
        Dim status As Integer
        Dim dataRows As DataRow()

        SyncLock syncObject

            status = -1

            If (objFlg = 0) Then

                If (_goodsPriceDataSet Is Nothing) = False Then
                    Try
                        dataRows = _goodsPriceDataSet.Tables("GoodsPrice").Select("GoodsCode='" & goodsCode & "'")

                        If (dataRows IsNot Nothing) AndAlso (0 < dataRows.Length) Then
                            ' The whole array is handed back; the rows in it are the live rows of
                            ' GoodsPrice.
                            dataRow = dataRows

                            status = 0
                        End If
                    Catch ex As Exception

                        status = 12560
                        MyLog.WriteLog(status & ":" & ex.Message, MyLog.LogType.Error_Log)
                    End Try
                End If

            End If
            Return status

        End SyncLock

    End Function


    ''' <summary>
    ''' Inserts or updates the six price columns for one store and goods pair in GoodsPrice, then
    ''' saves it. It returns 0 on success and 12561 on any exception.
    ''' </summary>
    Public Shared Function PutGoodsStorePrice(ByVal storeCode As Integer, _
                                        ByVal goodsCode As Double, _
                                        ByVal price As Double, _
                                        ByVal casePrice As Double, _
                                        ByVal memberPrice As Double, _
                                        ByVal memberCasePrice As Double, _
                                        ByVal mailMemberPrice As Double, _
                                        ByVal mailMemberCasePrice As Double) As Integer

        Dim status As Integer
        Dim dataRows As DataRow()
        Dim dataSetCommandBuilder As System.Data.OleDb.OleDbCommandBuilder
        Dim dataRow As DataRow

        SyncLock syncObject

            status = -1

            If (objFlg = 0) Then
                If (_goodsPriceDataSet Is Nothing) = False Then
                    Try

                        dataRows = _goodsPriceDataSet.Tables("GoodsPrice").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")

                        ' Only the first matching row is updated when several share the same keys.
                        If (dataRows IsNot Nothing) AndAlso (0 < dataRows.Length) Then
                            dataRows(0)("Price") = price
                            dataRows(0)("CasePrice") = casePrice
                            dataRows(0)("MemberPrice") = memberPrice
                            dataRows(0)("MemberCasePrice") = memberCasePrice
                            dataRows(0)("MailMemberPrice") = mailMemberPrice
                            dataRows(0)("MailMemberCasePrice") = mailMemberCasePrice
                        Else

                            ' Assign values to DataRow.
                            dataRow = _goodsPriceDataSet.Tables("GoodsPrice").NewRow()
                            dataRow("StoreCode") = storeCode
                            dataRow("GoodsCode") = goodsCode
                            dataRow("Price") = price
                            dataRow("CasePrice") = casePrice
                            dataRow("MemberPrice") = memberPrice
                            dataRow("MemberCasePrice") = memberCasePrice
                            dataRow("MailMemberPrice") = mailMemberPrice
                            dataRow("MailMemberCasePrice") = mailMemberCasePrice
                            _goodsPriceDataSet.Tables("GoodsPrice").Rows.Add(dataRow)
                        End If

                        dataSetCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder
                        dataSetCommandBuilder.DataAdapter = _goodsPriceDataAdapter
                        ' Update is called on the adapter field directly, which is the same object
                        ' the builder was attached to.
                        _goodsPriceDataAdapter.Update(_goodsPriceDataSet, "GoodsPrice")

                        status = 0

                    Catch ex As Exception

                        status = 12561
                        MyLog.WriteLog(status & ":" & ex.Message, MyLog.LogType.Error_Log)
                    End Try
                End If

            End If

            Return status

        End SyncLock

    End Function

    ''' <summary>
    ''' Deletes the first GoodsPrice row for the store and goods pair and saves the table. It
    ''' returns 0 when a row was deleted, 1 when none matched, and 12562 on any exception.
    ''' </summary>
    Public Shared Function DeleteGoodsStorePrice(ByVal storeCode As Integer, _
                                                 ByVal goodsCode As Double) As Integer

        Dim status As Integer

        SyncLock syncObject

            status = -1

            If (objFlg = 0) Then
                If (_goodsPriceDataSet Is Nothing) = False Then
                    Try
                        Dim dataRow As DataRow() = _goodsPriceDataSet.Tables("GoodsPrice").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")

                        If (dataRow IsNot Nothing) AndAlso (0 < dataRow.Length) Then
                            dataRow(0).Delete()
                            Dim dataSetCommandBuilder As System.Data.OleDb.OleDbCommandBuilder
                            dataSetCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder
                            dataSetCommandBuilder.DataAdapter = _goodsPriceDataAdapter
                            _goodsPriceDataAdapter.Update(_goodsPriceDataSet, "GoodsPrice")

                            status = 0
                        Else
                            status = 1
                        End If
                    Catch ex As Exception
                        status = 12562
                        MyLog.WriteLog(status & ":" & ex.Message, MyLog.LogType.Error_Log)
                    End Try
                End If
            End If
            Return status

        End SyncLock

    End Function

#End Region

#Region "商品情報"

    ''' <summary>
    ''' Removes a goods item in one of two ways. delType 1 marks the GoodsMaster row by writing
    ''' DeletedDay, and delType 2 deletes the row. A goodsCode of 0 or less returns 6. Because
    ''' status 0 is set after the row check, an unknown code or any other delType also returns 0
    ''' without saving anything. Errors return 5 or 4 and are logged with 12563.
    ''' </summary>
    Public Shared Function DeleteGoodsInfo(ByVal goodsCode As Double, ByVal delType As Integer) As Integer

        Dim status As Integer

        SyncLock syncObject

            status = -1
            If (objFlg = 0) Then
                If (_goodsDataSet Is Nothing) = False Then
                    Try
                        ' The time is taken once, before the lookup, and stored as a
                        ' culture-formatted string.
                        Dim modify As DateTime = Now
                        If (0 < goodsCode) Then
                            Dim dataRow As DataRow = Nothing
                            Dim dataRows As DataRow() = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")

                            If (dataRows IsNot Nothing) AndAlso (0 < dataRows.Length) Then
                                dataRow = dataRows(0)

                                If (delType = 1) Then
                                    dataRow("DeletedDay") = modify.ToString()
                                ElseIf (delType = 2) Then
                                    dataRows(0).Delete()
                                End If

                                ' Update runs only for the two handled delType values, so other
                                ' values leave the database untouched.
                                If (delType = 1) OrElse (delType = 2) Then
                                    Dim dataSetCommandBuilder As System.Data.OleDb.OleDbCommandBuilder
                                    dataSetCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder
                                    dataSetCommandBuilder.DataAdapter = _goodsDataAdapter
                                    _goodsDataAdapter.Update(_goodsDataSet, "GoodsMaster")
                                End If
                            End If

                            status = 0
                        Else
                            status = 6
                        End If

                    Catch oleDBex As OleDbException
                        status = 5
                        MyLog.WriteLog(12563 & ":" & oleDBex.Message, MyLog.LogType.Error_Log)
                    Catch ex As Exception
                        status = 4
                        MyLog.WriteLog(12563 & ":" & ex.Message, MyLog.LogType.Error_Log)
                    Finally
                    End Try
                Else
                    status = 3
                End If
            Else
                status = 2
            End If
            Return status

        End SyncLock

    End Function

    ''' <summary>
    ''' Gives the caller a new, detached GoodsMaster row with the table's columns. The row is not
    ''' added to the table here, so it is saved only if the caller adds it. dataRow is reset to
    ''' Nothing first, so a failure or a missing DataSet leaves Nothing. The return is 12564 on
    ''' exception.
    ''' </summary>
    Public Shared Function GetGoodsInfoNewDR(ByRef dataRow As DataRow) As Integer

        Dim status As Integer

        SyncLock syncObject

            status = -1
            dataRow = Nothing
            If (objFlg = 0) Then
                If (_goodsDataSet Is Nothing) = False Then
                    Try
                        dataRow = _goodsDataSet.Tables("GoodsMaster").NewRow()
                        status = 0
                    Catch ex As Exception
                        ' The message is logged without a numeric prefix, unlike the other
                        ' methods.
                        MyLog.WriteLog(ex.Message, MyLog.LogType.Error_Log)
                        status = 12564
                    End Try
                End If
            End If
            Return status

        End SyncLock

    End Function

#End Region

#Region "セクション・ユーザ別税率設定ファイル"

    ''' <summary>
    ''' Reads the bytes of the file at masterPath(0). This needs only objFlg = 0, not any DataSet.
    ''' On exception buf is left as it was and 12801 is returned.
    ''' </summary>
    Public Shared Function GetSectionUserTaxFile(ByRef buf As Byte()) As Integer

        Dim status As Integer

        SyncLock syncObject

            status = -1
            If (objFlg = 0) Then
                Try

                    buf = FileIO.ReadFile(masterPath(0), False)

                    status = 0

                Catch ex As Exception
                    status = 12801
                    MyLog.WriteLog(status & ":" & ex.Message, MyLog.LogType.Error_Log)
                End Try
            End If

            Return status

        End SyncLock

    End Function

#End Region

#Region "レジスター用サービス、手数料登録マスタ"


    ''' <summary>
    ''' Reads the bytes of the file at registerServicePath(0) under the same rules as the tax file
    ''' read, returning 12851 on exception.
    ''' </summary>
    Public Shared Function GetRegisterServiceFile(ByRef buf As Byte()) As Integer

        Dim status As Integer

        SyncLock syncObject

            status = -1
            If (objFlg = 0) Then
                Try

                    buf = FileIO.ReadFile(registerServicePath(0), False)

                    status = 0

                Catch ex As Exception
                    status = 12851
                    MyLog.WriteLog(status & ":" & ex.Message, MyLog.LogType.Error_Log)
                End Try
            End If

            Return status

        End SyncLock

    End Function


    ''' <summary>
    ''' Returns RegisterServiceMaster rows sorted by ServiceCode ascending, optionally filtered by
    ''' ServiceType. With no rows the status is -1 and registerServiceDR is unchanged; any exception
    ''' returns 12852.
    ''' </summary>
    Public Shared Function GetRegisterServiceList(ByVal type As Double, ByRef registerServiceDR As DataRow()) As Integer
        Dim status As Integer

        SyncLock syncObject

            status = -1

            If (objFlg = 0) Then
                If (_registerServiceDataSet Is Nothing) = False Then
                    Try
                        Dim dataRows As DataRow() = Nothing

                        ' A type of 0 or less passes a Nothing filter, which makes Select return
                        ' every row, e.g. type 0 lists all services and type 2 only those with
                        ' ServiceType='2'.
                        If type > 0 Then
                            dataRows = _registerServiceDataSet.Tables("RegisterServiceMaster").Select("ServiceType='" & type & "'", "ServiceCode ASC")
                        Else
                            dataRows = _registerServiceDataSet.Tables("RegisterServiceMaster").Select(Nothing, "ServiceCode ASC")
                        End If

                        If (dataRows IsNot Nothing) AndAlso (0 < dataRows.Length) Then
                            registerServiceDR = dataRows

                            status = 0
                        End If

                    Catch ex As Exception
                        status = 12852
                        MyLog.WriteLog(status & ":" & ex.Message, MyLog.LogType.Error_Log)
                    End Try
                End If
            End If
            Return status

        End SyncLock

    End Function


    ''' <summary>
    ''' Returns the first RegisterServiceMaster row whose ServiceCode matches. With no match the
    ''' status is -1 and registerServiceDR is unchanged; any exception returns 12853.
    ''' </summary>
    Public Shared Function GetRegisterServiceInfo(ByVal registerServiceCode As Double, ByRef registerServiceDR As DataRow) As Integer

        Dim status As Integer

        SyncLock syncObject

            status = -1
            If (objFlg = 0) Then
                If (_registerServiceDataSet Is Nothing) = False Then
                    Try
                        ' The explicit ToString gives the same text the implicit conversion would,
                        ' e.g. 5 gives ServiceCode='5'.
                        Dim dataRows As DataRow() = _registerServiceDataSet.Tables("RegisterServiceMaster").Select("ServiceCode='" & registerServiceCode.ToString & "'")
                        If (dataRows IsNot Nothing) AndAlso (0 < dataRows.Length) Then
                            registerServiceDR = dataRows(0)
                            status = 0
                        End If
                    Catch ex As Exception
                        status = 12853
                        MyLog.WriteLog(status & ":" & ex.Message, MyLog.LogType.Error_Log)
                    End Try
                End If
            End If

            Return status

        End SyncLock

    End Function

#End Region

End Class
