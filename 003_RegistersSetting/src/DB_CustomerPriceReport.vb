' Shared DB methods that read and maintain customer-specific goods prices, per-customer "Pre"
' period totals and out-store slips held in in-memory DataSets, committing changes through
' DataAdapters. Every method takes the same syncObject lock and does nothing unless objFlg is 0,
' so readers never see a table while another method is changing it. Lookups go through
' DataTable.Select with filter strings assembled from the arguments; writes change rows in the
' DataSet first and then call the adapter's Update, with an OleDbCommandBuilder generating the
' insert, update and delete commands. Each method returns 0 on success, -1 when it was skipped or
' found nothing it needed, and a method-specific code after logging an exception.
Imports System.Data.OleDb

Partial Public Class DB


    ''' <summary>
    ''' 得意先とその商品コードに該当する価格を取得。
    ''' 得意先価格マスターがあれば単価とケース単価を取得
    ''' その後、価格が0なら価格マスターの値を使う。
    ''' </summary>
    Public Shared Function GetCustomerPriceRow(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal goodsCode As Double, ByRef dataRow As DataRow, ByRef price As Double, ByRef casePrice As Double, ByRef taxConfig As Integer, ByRef sectionCode As Integer, ByRef sectionName As String, ByRef specialPrice As Double, ByRef specialCasePrice As Double) As Integer
        SyncLock syncObject
            ' Stays -1 when objFlg is not 0, the goods DataSet is missing or the goods code has no
            ' row; 0 is returned only after the goods row is found.
            GetCustomerPriceRow = -1
            If objFlg = 0 Then
                If _goodsDataSet IsNot Nothing Then
                    Try
                        '商品を取得
                        Dim drsGoods() As DataRow = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")
                        If Not (drsGoods Is Nothing) AndAlso drsGoods.Length > 0 Then
                            ' -1 marks "not configured on the goods row". A matching customer
                            ' price row overrides it below.
                            taxConfig = -1
                            If drsGoods(0)("TaxConfig") IsNot DBNull.Value Then
                                ' TryParse writes 0 into taxConfig when the text does not parse,
                                ' so a malformed value becomes 0 rather than -1.
                                Integer.TryParse(drsGoods(0)("TaxConfig").ToString(), taxConfig)
                            End If
                            '商品は見つかった
                            '価格を検索
                            If Not (_customerPriceDataSet Is Nothing) Then
                                Dim drs() As DataRow = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "' AND GoodsCode='" & goodsCode & "'")
                                If Not (drs Is Nothing) AndAlso drs.Length > 0 Then
                                    If drs(0)("Price") IsNot DBNull.Value Then
                                        ' price and casePrice are ByRef and not reset here, so the
                                        ' caller must pass 0 for the GoodsPrice fallback below to
                                        ' apply when no customer row exists.
                                        Double.TryParse(drs(0)("Price").ToString(), price)
                                    End If
                                    If drs(0)("CasePrice") IsNot DBNull.Value Then
                                        Double.TryParse(drs(0)("CasePrice").ToString(), casePrice)
                                    End If
                                    If drs(0)("TaxConfig") IsNot DBNull.Value Then
                                        Integer.TryParse(drs(0)("TaxConfig").ToString(), taxConfig)
                                    Else
                                        ' A customer row with a null TaxConfig forces 1, unlike
                                        ' the goods row, where null leaves -1.
                                        taxConfig = 1
                                    End If
                                    ' A DBNull in Special makes CType throw, which ends in the
                                    ' Catch with 14354. specialPrice is only written when the flag
                                    ' is set; otherwise it keeps the caller's value.
                                    If CType(drs(0)("Special"), Boolean) Then
                                        'SpecialPrice をon
                                        specialPrice = price
                                    End If
                                    If CType(drs(0)("CaseSpecial"), Boolean) Then
                                        'SpecialPrice をon
                                        specialCasePrice = casePrice
                                    End If
                                End If
                            End If

                            '価格マスター
                            Dim drs2() As DataRow = _goodsPriceDataSet.Tables("GoodsPrice").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")
                            ' Store-level GoodsPrice fills only the prices still at 0. Example:
                            ' customer row Price 0 with Special True and GoodsPrice Price 120
                            ' gives price 120, but specialPrice stays 0 because it was copied
                            ' before this fallback.
                            If Not (drs2 Is Nothing) AndAlso drs2.Length > 0 Then
                                If price = 0 Then
                                    If drs2(0)("Price") IsNot DBNull.Value Then
                                        Double.TryParse(drs2(0)("Price").ToString(), price)
                                    End If
                                End If
                                If casePrice = 0 Then
                                    If drs2(0)("CasePrice") IsNot DBNull.Value Then
                                        Double.TryParse(drs2(0)("CasePrice").ToString(), casePrice)
                                    End If
                                End If
                            End If
                            '課コード 課名
                            sectionCode = 0
                            ' The section comes from the goods row, not the price row. It stays 0
                            ' when null or unparsable.
                            If drsGoods(0)("SectionCode") IsNot DBNull.Value Then
                                Integer.TryParse(drsGoods(0)("SectionCode").ToString(), sectionCode)
                            End If
                            If Not (_sectionDataSet Is Nothing) Then
                                Dim drss() As DataRow = _sectionDataSet.Tables("SectionMaster").Select("SectionCode='" & sectionCode & "'")
                                If Not (drss Is Nothing) AndAlso drss.Length > 0 Then
                                    ' sectionName is only assigned when the section exists;
                                    ' otherwise the caller's value is left as is.
                                    sectionName = drss(0)("SectionName").ToString
                                End If
                            End If

                            ' The row handed back is the GoodsMaster row, so callers read other
                            ' goods fields from it, while prices come through the ByRef arguments.
                            dataRow = drsGoods(0)
                            Return 0
                        End If
                    Catch ex As Exception
                        ' Exceptions such as a failed Select or a bad cast end here with code
                        ' 14354 and a log entry.
                        GetCustomerPriceRow = 14354
                        MyLog.WriteLog(GetCustomerPriceRow & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
    ''' <summary>
    ''' Upserts one customer price row per store, customer and goods code, then saves the whole
    ''' CustomerPriceMaster table.
    ''' </summary>
    Public Shared Function PutCustomerPrice(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal goodsCode As Double, ByVal price As Double, ByVal special As Boolean, ByVal casePrice As Double, ByVal caseSpecial As Boolean, ByVal taxConfig As Integer) As Integer
        SyncLock syncObject
            PutCustomerPrice = -1
            If objFlg = 0 Then
                If Not (_customerPriceDataSet Is Nothing) Then
                    Try
                        ' Sorting by ModifyDateTime DESC makes drs(0) the most recently modified
                        ' row. That row is kept and any older duplicates are deleted below.
                        Dim drs() As DataRow = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "' AND GoodsCode='" & goodsCode & "'", "ModifyDateTime DESC")
                        Dim dr As DataRow = Nothing
                        If drs Is Nothing OrElse drs.Length = 0 Then
                            ' The row is added before its fields are set. Special and CaseSpecial
                            ' start False so the flag checks below always see a Boolean on new
                            ' rows.
                            dr = _customerPriceDataSet.Tables("CustomerPriceMaster").NewRow()
                            _customerPriceDataSet.Tables("CustomerPriceMaster").Rows.Add(dr)
                            dr("StoreCode") = storeCode
                            dr("CustomerCode") = customerCode
                            dr("GoodsCode") = goodsCode
                            ' RegisteredDay is set only when the row is created; updates keep the
                            ' original day.
                            dr("RegisteredDay") = Now.Date
                            dr("Special") = False
                            dr("CaseSpecial") = False
                        Else
                            dr = drs(0)
                            For i As Integer = 1 To drs.Length - 1
                                drs(i).Delete()
                            Next
                        End If
                        ' A special price with a nonzero value overwrites the price and sets the
                        ' flag. A special request with price 0 only clears the flag and keeps the
                        ' stored price.
                        If special Then
                            If price <> 0 Then
                                dr("Price") = price
                                dr("Special") = True
                            Else
                                dr("Special") = False
                            End If
                        Else
                            ' A non-special update may not overwrite a price marked special.
                            ' Example: stored Price 100 with Special True, then a call with
                            ' special False and price 120 leaves 100.
                            If dr("Special") Is DBNull.Value OrElse Not CType(dr("Special"), Boolean) Then
                                ' A zero price never overwrites a stored price in the non-special
                                ' path.
                                If price <> 0 Then
                                    dr("Price") = price
                                End If
                            End If
                        End If
                        ' The case price follows the same rules as the unit price, using casePrice
                        ' and CaseSpecial.
                        If caseSpecial Then
                            If casePrice <> 0 Then
                                dr("CasePrice") = casePrice
                                dr("CaseSpecial") = True
                            Else
                                dr("CaseSpecial") = False
                            End If
                        Else
                            If dr("CaseSpecial") Is DBNull.Value OrElse Not CType(dr("CaseSpecial"), Boolean) Then
                                If casePrice <> 0 Then
                                    dr("CasePrice") = casePrice
                                End If
                            End If
                        End If

                        ' TaxConfig is always overwritten, even when neither price changed.
                        dr("TaxConfig") = taxConfig
                        ' This timestamp is what the DESC sort above uses to pick the surviving
                        ' row next time.
                        dr("ModifyDateTime") = Now

                        ' The builder generates commands from the adapter's select command. Update
                        ' then sends the added, modified and deleted rows of the table to the
                        ' database.
                        Dim adbuilder As New OleDbCommandBuilder
                        adbuilder.DataAdapter = _customerPriceDataAdapter
                        _customerPriceDataAdapter.Update(_customerPriceDataSet, "CustomerPriceMaster")
                        Return 0
                    Catch ex As Exception
                        PutCustomerPrice = 14356
                        MyLog.WriteLog(PutCustomerPrice & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
    ''' <summary>
    ''' Removes every price row for one customer in one store and commits the deletions.
    ''' </summary>
    Public Shared Function ClearCustomerPrice(ByVal storeCode As Integer, ByVal customerCode As Double) As Integer
        SyncLock syncObject
            ClearCustomerPrice = -1
            If objFlg = 0 Then
                If Not (_customerPriceDataSet Is Nothing) Then
                    Try
                        ' The sort order does not matter here because every matching row is
                        ' deleted.
                        Dim drs() As DataRow = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "'", "ModifyDateTime DESC")
                        Dim dr As DataRow = Nothing
                        If Not (drs Is Nothing) AndAlso drs.Length > 0 Then
                            For i As Integer = 0 To drs.Length - 1
                                drs(i).Delete()
                            Next
                        End If

                        ' Update runs even when nothing was deleted. It still returns 0 in that
                        ' case.
                        Dim adbuilder As New OleDbCommandBuilder
                        adbuilder.DataAdapter = _customerPriceDataAdapter
                        _customerPriceDataAdapter.Update(_customerPriceDataSet, "CustomerPriceMaster")
                        Return 0
                    Catch ex As Exception
                        ClearCustomerPrice = 14356
                        MyLog.WriteLog(ClearCustomerPrice & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
    ''' <summary>
    ''' Collects a customer's slips in a date range along with each slip's items, as parallel
    ''' arrays.
    ''' </summary>
    Public Shared Function GetCustomerReport(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal startDay As Date, ByVal terminalDay As Date, ByRef slipDR() As DataRow, ByRef slipItemDR()() As DataRow) As Integer
        SyncLock syncObject
            GetCustomerReport = -1
            ' The outputs are cleared first, so on -1, on an exception or when there are no slips
            ' the caller gets Nothing.
            slipDR = Nothing
            slipItemDR = Nothing
            If objFlg = 0 Then
                If Not (_outstoreSlipDataSet Is Nothing) AndAlso Not (_customerPreDataSet Is Nothing) Then
                    Try
                        Dim drs() As DataRow = Nothing
                        ' The upper bound is the day after terminalDay, exclusive, so slips at any
                        ' time on terminalDay are included. When startDay equals terminalDay, the
                        ' window is that one whole day. Dates enter the filter as
                        ' culture-formatted strings.
                        drs = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "' AND SlipDateTime>='" & startDay & "' AND SlipDateTime<'" & terminalDay.AddDays(1) & "'", "SlipDateTime ASC")
                        If Not (drs Is Nothing) AndAlso drs.Length > 0 Then
                            slipDR = drs
                            ' slipItemDR(i) holds the items of slipDR(i). Both keep the
                            ' SlipDateTime ASC order of the slips.
                            ReDim slipItemDR(drs.Length - 1)
                            For i As Integer = 0 To drs.Length - 1
                                ' Items are matched by store, RegiCode and OutStoreSlipCode taken
                                ' from the slip row, and ordered by SlipIndex. A null key on a
                                ' slip throws in CType and lands in the Catch.
                                Dim drs2() As DataRow = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & CType(drs(i)("RegiCode"), Integer) & "' AND OutStoreSlipCode='" & CType(drs(i)("OutStoreSlipCode"), Double) & "'", "SlipIndex ASC")
                                If Not (drs2 Is Nothing) AndAlso drs2.Length > 0 Then
                                    Dim drsx(drs2.Length - 1) As DataRow
                                    slipItemDR(i) = drsx
                                    slipItemDR(i) = drs2
                                Else
                                    ' Slips without items get a Nothing entry, so callers must
                                    ' check each slipItemDR(i) before iterating.
                                    slipItemDR(i) = Nothing
                                End If
                            Next
                        End If
                        ' Success includes the case where no slips matched; slipDR is then still
                        ' Nothing.
                        Return 0
                    Catch ex As Exception
                        GetCustomerReport = 14357
                        MyLog.WriteLog(GetCustomerReport & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
    ''' <summary>
    ''' 指定日より前の直近の実績を得る
    ''' </summary>
    Public Shared Function GetCustomerPreReport(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal fixedDay As Date, ByRef preDR As DataRow) As Integer
        ' The comparison is strict, so a record dated exactly fixedDay is excluded. The DESC sort
        ' makes drs(0) the newest earlier record.
        SyncLock syncObject
            GetCustomerPreReport = -1
            preDR = Nothing
            If objFlg = 0 Then
                If Not (_customerPreDataSet Is Nothing) Then
                    Try
                        Dim drs() As DataRow = Nothing
                        drs = _customerPreDataSet.Tables("Pre").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "' AND FixedDay<'" & fixedDay & "'", "FixedDay DESC")
                        If Not (drs Is Nothing) AndAlso drs.Length > 0 Then
                            preDR = drs(0)
                        End If
                        ' Returns 0 with preDR Nothing when no earlier record exists.
                        Return 0
                    Catch ex As Exception
                        GetCustomerPreReport = 14358
                        MyLog.WriteLog(GetCustomerPreReport & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
    Public Shared Function GetCustomerPreReport(ByVal storeCode As Integer, ByVal customerCode As Double, ByRef preDR() As DataRow) As Integer
        SyncLock syncObject
            GetCustomerPreReport = -1
            preDR = Nothing
            If objFlg = 0 Then
                If Not (_customerPreDataSet Is Nothing) Then
                    Try
                        Dim drs() As DataRow = Nothing
                        ' Returns all of the customer's Pre records, newest FixedDay first, or
                        ' leaves preDR Nothing when there are none.
                        drs = _customerPreDataSet.Tables("Pre").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "'", "FixedDay DESC")
                        If Not (drs Is Nothing) AndAlso drs.Length > 0 Then
                            preDR = drs
                        End If
                        Return 0
                    Catch ex As Exception
                        GetCustomerPreReport = 14359
                        MyLog.WriteLog(GetCustomerPreReport & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
    Public Shared Function DeleteCustomerPreReport(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal fixedDay As Date) As Integer
        SyncLock syncObject
            DeleteCustomerPreReport = -1
            If objFlg = 0 Then
                If Not (_customerPreDataSet Is Nothing) Then
                    Try
                        ' Matches FixedDay by equality. Only the first match is deleted, and
                        ' Update runs only when a row was found.
                        Dim drs() As DataRow = _customerPreDataSet.Tables("Pre").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "' AND FixedDay='" & fixedDay & "'")
                        If Not (drs Is Nothing) AndAlso drs.Length > 0 Then
                            drs(0).Delete()
                            Dim adbuilder As New OleDbCommandBuilder
                            adbuilder.DataAdapter = _customerPreDataAdapter
                            _customerPreDataAdapter.Update(_customerPreDataSet, "Pre")
                        End If
                        ' A missing record is not treated as an error; the result is still 0.
                        Return 0
                    Catch ex As Exception
                        DeleteCustomerPreReport = 14360
                        MyLog.WriteLog(DeleteCustomerPreReport & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
    ''' <summary>
    ''' Upserts the Pre record keyed by store, customer and FixedDay, overwriting its three totals.
    ''' </summary>
    Public Shared Function PutCustomerPreReport(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal fixedDay As Date, ByVal preTotal As Double, ByVal preIn As Double, ByVal preDiscount As Double) As Integer
        SyncLock syncObject
            PutCustomerPreReport = -1
            If objFlg = 0 Then
                If Not (_customerPreDataSet Is Nothing) Then
                    Try
                        Dim drs() As DataRow = _customerPreDataSet.Tables("Pre").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "' AND FixedDay='" & fixedDay & "'")
                        If drs Is Nothing OrElse drs.Length = 0 Then
                            ' When nothing matches, a one-element array is made so the new row
                            ' shares the drs(0) assignments below with the update path.
                            ReDim drs(0)
                            drs(0) = _customerPreDataSet.Tables("Pre").NewRow()
                            _customerPreDataSet.Tables("Pre").Rows.Add(drs(0))
                            drs(0)("StoreCode") = storeCode
                            drs(0)("CustomerCode") = customerCode
                            ' FixedDay is written from the Date's string form, in the same culture
                            ' format the filters above use for comparison.
                            drs(0)("FixedDay") = fixedDay.ToString
                        End If
                        ' The values replace the stored totals instead of adding to them, unlike
                        ' ModifyCustomerPreReport.
                        drs(0)("PreTotal") = preTotal
                        drs(0)("PreIn") = preIn
                        drs(0)("PreDiscount") = preDiscount

                        Dim adbuilder As New OleDbCommandBuilder
                        adbuilder.DataAdapter = _customerPreDataAdapter
                        _customerPreDataAdapter.Update(_customerPreDataSet, "Pre")
                        Return 0
                    Catch ex As Exception
                        PutCustomerPreReport = 14361
                        MyLog.WriteLog(PutCustomerPreReport & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
    ''' <summary>
    ''' Adds preSalesTotal to PreTotal on every Pre record dated on or after slipDay, so later
    ''' carried-forward totals reflect a sale posted to an earlier day.
    ''' </summary>
    Public Shared Function ModifyCustomerPreReport(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal slipDay As Date, ByVal preSalesTotal As Double) As Integer
        SyncLock syncObject
            ModifyCustomerPreReport = -1
            If objFlg = 0 Then
                If Not (_customerPreDataSet Is Nothing) Then
                    Try
                        Dim drs() As DataRow = _customerPreDataSet.Tables("Pre").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "' AND FixedDay>='" & slipDay & "'")
                        If Not (drs Is Nothing) AndAlso drs.Length > 0 Then
                            Dim preS As Double = 0.0
                            For i As Integer = 0 To drs.Length - 1
                                ' preS is reset for each row, so a null or unparsable PreTotal
                                ' counts as 0. Example: records with 5000 and 8000 and
                                ' preSalesTotal 300 become 5300 and 8300. A negative preSalesTotal
                                ' reduces them.
                                preS = 0.0
                                If drs(i)("PreTotal") IsNot DBNull.Value Then
                                    Double.TryParse(drs(i)("PreTotal").ToString(), preS)
                                End If
                                drs(i)("PreTotal") = preS + preSalesTotal
                            Next
                            Dim adbuilder As New OleDbCommandBuilder
                            adbuilder.DataAdapter = _customerPreDataAdapter
                            ' The adapter is updated only when at least one record changed.
                            _customerPreDataAdapter.Update(_customerPreDataSet, "Pre")
                        End If
                        Return 0
                    Catch ex As Exception
                        ModifyCustomerPreReport = 14362
                        MyLog.WriteLog(ModifyCustomerPreReport & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
    Public Shared Function GetCustomerFile(ByRef buf() As Byte) As Integer
        SyncLock syncObject
            GetCustomerFile = -1
            If objFlg = 0 Then
                Try
                    ' Reads the file named by the first entry of customerPath and returns its
                    ' bytes through buf. A read failure is logged with 14363.
                    buf = FileIO.ReadFile(customerPath(0), False)
                    Return 0
                Catch ex As Exception
                    GetCustomerFile = 14363
                    MyLog.WriteLog(GetCustomerFile & ":" & ex.Message, MyLog.LogType.Err)
                End Try
            End If
        End SyncLock
    End Function
    Public Shared Function GetCustomerSpecialPricePartnerList(ByVal storeCode As Integer, ByVal goodsCode As Double, ByRef dr1() As DataRow) As Integer
        SyncLock syncObject
            GetCustomerSpecialPricePartnerList = -1
            dr1 = Nothing
            If objFlg = 0 Then
                If Not (_customerPriceDataSet Is Nothing) Then
                    Try
                        ' Returns every customer price row for the goods in the store, ordered by
                        ' CustomerCode, whether or not it is flagged special. Callers filter on
                        ' Special or CaseSpecial themselves.
                        dr1 = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & storeCode &
                                                                "' AND GoodsCode='" & goodsCode & "'", "CustomerCode ASC")

                        ' With no matches, dr1 is an empty array rather than Nothing, since Select
                        ' returns an empty array.
                        Return 0
                    Catch ex As Exception
                        GetCustomerSpecialPricePartnerList = 14364
                        MyLog.WriteLog(GetCustomerSpecialPricePartnerList & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
    ''' <summary>
    ''' Looks up one out-store slip and returns its SalesTotal as text and the customer's name.
    ''' outStoreSlipCode is ByRef but only read.
    ''' </summary>
    Public Shared Function GetOutStoreSlipTotal(ByVal storeCode As Double, ByVal regiCode As Integer, ByRef outStoreSlipCode As Double, ByRef customerName As String, ByRef total As String) As Integer
        SyncLock syncObject
            GetOutStoreSlipTotal = -1
            If objFlg = 0 Then
                If Not (_outstoreSlipDataSet Is Nothing) Then
                    Try
                        Dim drs() As DataRow = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND OutStoreSlipCode='" & outStoreSlipCode & "'", "OutStoreSlipCode DESC")
                        If Not (drs Is Nothing) AndAlso drs.Length > 0 Then
                            ' total is the string form of SalesTotal, so a null total gives an
                            ' empty string.
                            total = drs(0)("SalesTotal").ToString
                            ' The customer is looked up by the slip's CustomerCode in the same
                            ' store. customerName is left unchanged when no customer row matches.
                            Dim drs2() As DataRow = _customerDataSet.Tables("CustomerMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & drs(0)("CustomerCode").ToString & "'")
                            If Not (drs2 Is Nothing) AndAlso drs2.Length > 0 Then
                                customerName = drs2(0)("Name").ToString
                            End If
                            ' 0 is returned only when the slip exists. A missing slip falls
                            ' through and returns -1.
                            Return 0
                        End If

                    Catch ex As Exception
                        ' Exceptions during either lookup are logged and reported as 14341.
                        GetOutStoreSlipTotal = 14341
                        MyLog.WriteLog(GetOutStoreSlipTotal & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
        End SyncLock
    End Function
End Class
