' Loads master and slip tables from OLE DB data files into shared DataSets, keeps the matching
' OleDbDataAdapters for later writes, and reads and updates the Version table. Each table goes
' through one of two openDB overloads. Each fills a fresh DataSet with SELECT * and hands it to
' the caller's ByRef fields only while the guarding flag (objFlg, priceFlg, timecardFlg or
' versionFlg) is 0 under its lock object. The parameterless openDB opens everything in a fixed
' order under syncObject, starting with the config file, and stops at the first non-zero result,
' so later tables stay unloaded. The readers and writer take the lock and flag their table was
' opened under, return -1 when the flag is set or the DataSet is absent, and turn exceptions into
' logged codes from 12289 upward.
Partial Public Class DB

#Region "メソッド"

#Region "オープン･クローズ"

    ''' <summary>
    ''' タイムカードDBのオープン
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function OpenTimecard() As Integer
        ' Stays -1 only when timecardPath is Nothing; otherwise the result is openDB's code: 0
        ' when loaded, 1 when timecardFlg is set, 12289 on an exception.
        Dim ret As Integer = -1

        If timecardPath IsNot Nothing Then
            ' Type 2 routes the hand-over through syncTimecard and timecardFlg rather than objFlg,
            ' so the timecard table can be reloaded while objFlg blocks the other masters.
            ret = openDB(2, timecardPath(0), "TimecardMaster", _timecardDataAdapter, _timecardDataSet)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' ユーザーDBのオープン
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function OpenUser() As Integer
        Dim ret As Integer = -1

        ' -1 is returned when masterPath or its first entry is Nothing.
        If masterPath IsNot Nothing AndAlso masterPath(0) IsNot Nothing Then
            ' Type 0 stores into _userDataAdapter and _userDataSet only while objFlg is 0.
            ' Otherwise the call returns 1 and the previously loaded user data stays in place.
            ret = openDB(0, masterPath(0), "UserMaster", _userDataAdapter, _userDataSet)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' 棚卸DBのオープン
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function OpenTana(ByVal filePath As String) As Integer
        ' filePath is passed on unchecked and is appended to cnString and appPath inside openDB.
        ' The return code of openDB comes back unchanged.
        Dim ret As Integer

        ' Fills _tanaDataSet, not _stockDataSet, so this StockMaster copy from an arbitrary file
        ' sits beside the one read from goodsPath(1) without replacing it.
        ret = openDB(0, filePath, "StockMaster", _tanaDataAdapter, _tanaDataSet)

        Return ret
    End Function

    ''' <summary>
    ''' 全てのDBのオープン
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function openDB() As Integer
        ' Holds syncObject across the whole sequence, so other users of syncObject wait until
        ' every file is read. The nested type-0 openDB calls take the same lock again on this
        ' thread, which Monitor-based SyncLock allows without deadlock.
        SyncLock syncObject
            ' Every later block requires ret = 0. If configPath is Nothing, nothing else is opened
            ' and -1 is returned.
            Dim ret As Integer = -1

            ' When objFlg is non-zero, nothing is touched and -1 is returned.
            If objFlg = 0 Then
                '共通設定は先に
                If configPath IsNot Nothing Then
                    ' All three config tables come from configPath(0). Version uses type 3, so it
                    ' is handed over under syncVersion and versionFlg.
                    ret = openDB(0, configPath(0), "RegiConfig", _configDataAdapter, _configDataSet)
                    If ret = 0 Then
                        ret = openDB(3, configPath(0), "Version", _versionDataAdapter, _versionDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, configPath(0), "PointConnectConfig", _pointConnectConfigDataAdapter, _pointConnectConfigDataSet)
                    End If
                End If
                ' goodsPath indices 0 to 4 each name a separate file; index 1 supplies both stock
                ' tables and index 2 supplies three tables.
                If goodsPath IsNot Nothing AndAlso ret = 0 Then
                    ret = OpenGoodsMaster(goodsPath(0))
                    If ret = 0 Then
                        '在庫マスタ
                        ret = openDB(0, goodsPath(1), "StockMaster", _stockDataAdapter, _stockDataSet)
                    End If
                    If ret = 0 Then
                        '在庫マスタ月初
                        ret = openDB(0, goodsPath(1), "StockMonthMaster", _stockMonthDataAdapter, _stockMonthDataSet)
                    End If
                    If ret = 0 Then
                        ' SoldReportMaster, InOut and Supply all come from goodsPath(2), each with
                        ' its own adapter and DataSet.
                        ret = openDB(0, goodsPath(2), "SoldReportMaster", _soldReportDataAdapter, _soldReportDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, goodsPath(2), "InOut", _inOutDataAdapter, _inOutDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, goodsPath(2), "Supply", _inOutSupplyDataAdapter, _inOutSupplyDataSet)
                    End If
                    If ret = 0 Then
                        '簡易レジ商品コードマスタ
                        ret = openDB(0, goodsPath(3), "EasyRegGoodsCodeMaster", _easyRegGoodsCodeDataAdapter, _easyRegGoodsCodeDataSet)
                    End If
                    If ret = 0 Then
                        ret = OpenGoodsSubMaster(goodsPath(4))
                    End If
                End If
                ' Reads masterPath(0), the same file OpenUser reads UserMaster from.
                If masterPath IsNot Nothing AndAlso ret = 0 Then
                    ret = OpenSectionUserTaxMaster(masterPath(0))
                End If
                If memberPath IsNot Nothing AndAlso ret = 0 Then
                    ret = openDB(0, memberPath(0), "MemberMaster", _memberDataAdapter, _memberDataSet)
                    If ret = 0 Then
                        ret = openDB(0, memberPath(1), "MemberPointMaster", _memberPointDataAdapter, _memberPointDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, memberPath(2), "MemberAccessLog", _memberAccessLogDataAdapter, _memberAccessLogDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, memberPath(3), "OldMemberMaster", _memberOldDataAdapter, _memberOldDataSet)
                    End If
                    If ret = 0 Then
                        ret = OpenMemberPriceMaster(memberPath(4))
                    End If
                End If
                ' Same call as OpenTimecard. A set timecardFlg returns 1 here, and that stops the
                ' rest of the chain.
                If timecardPath IsNot Nothing AndAlso ret = 0 Then
                    ret = openDB(2, timecardPath(0), "TimecardMaster", _timecardDataAdapter, _timecardDataSet)
                End If
                ' receiptPath indices 0, 1, 2, 5, 6 and 7 each yield a slip/item pair in separate
                ' DataSets. Indices 3 and 4 go through the two-table overload, which adds a joined
                ' view.
                If receiptPath IsNot Nothing AndAlso ret = 0 Then
                    ret = openDB(0, receiptPath(0), "ReceiptSlipMaster", _receiptSlipDataAdapter, _receiptSlipDataSet)
                    If ret = 0 Then
                        ret = openDB(0, receiptPath(0), "ReceiptSlipItemMaster", _receiptSlipItemDataAdapter, _receiptSlipItemDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, receiptPath(1), "ReceiptSlipMaster", _receiptSlipRcvDataAdapter, _receiptSlipRcvDataSet)
                        If ret = 0 Then
                            ret = openDB(0, receiptPath(1), "ReceiptSlipItemMaster", _receiptSlipItemRcvDataAdapter, _receiptSlipItemRcvDataSet)
                        End If
                    End If
                    If ret = 0 Then
                        ret = openDB(0, receiptPath(2), "ReceiptSlipMaster", _receiptSlipSndDataAdapter, _receiptSlipSndDataSet)
                        If ret = 0 Then
                            ret = openDB(0, receiptPath(2), "ReceiptSlipItemMaster", _receiptSlipItemSndDataAdapter, _receiptSlipItemSndDataSet)
                        End If
                    End If
                    If ret = 0 Then
                        ' Type 3 loads both tables plus the joined "JoinSlip" table into one
                        ' DataSet and points _receiptSlipSumCheckedRDataView at the join.
                        ret = openDB(receiptPath(3), "ReceiptSlipMaster", "ReceiptSlipItemMaster", 3, _receiptSlipSumCheckedDataAdapter, _receiptSlipItemSumCheckedDataAdapter, _receiptSlipSumCheckedRDataAdapter, _receiptSlipSumCheckedDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(receiptPath(4), "ReceiptSlipMaster", "ReceiptSlipItemMaster", 4, _receiptSlipSumUncheckedDataAdapter, _receiptSlipItemSumUncheckedDataAdapter, _receiptSlipSumUncheckedRDataAdapter, _receiptSlipSumUncheckedDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, receiptPath(5), "ReceiptSlipMaster", _receiptSlipTDataAdapter, _receiptSlipTDataSet)
                        If ret = 0 Then
                            ret = openDB(0, receiptPath(5), "ReceiptSlipItemMaster", _receiptSlipItemTDataAdapter, _receiptSlipItemTDataSet)
                        End If
                    End If
                    If ret = 0 Then
                        ret = openDB(0, receiptPath(6), "ReceiptSlipMaster", _receiptSlipUncheckedDataAdapter, _receiptSlipUncheckedDataSet)
                        If ret = 0 Then
                            ret = openDB(0, receiptPath(6), "ReceiptSlipItemMaster", _receiptSlipItemUncheckedDataAdapter, _receiptSlipItemUncheckedDataSet)
                        End If
                    End If
                    If ret = 0 Then
                        ret = openDB(0, receiptPath(7), "ReceiptSlipMaster", _receiptSlipStopDataAdapter, _receiptSlipStopDataSet)
                        If ret = 0 Then
                            ret = openDB(0, receiptPath(7), "ReceiptSlipItemMaster", _receiptSlipItemStopDataAdapter, _receiptSlipItemStopDataSet)
                        End If
                    End If
                End If
                If goodsPricePath IsNot Nothing AndAlso ret = 0 Then
                    ' Type 1 hands GoodsPrice over under syncPrice and priceFlg. goodsPricePath(1)
                    ' is not read here.
                    ret = openDB(1, goodsPricePath(0), "GoodsPrice", _goodsPriceDataAdapter, _goodsPriceDataSet)
                    If ret = 0 Then
                        ret = OpenGoodsCostPrice(goodsPricePath(2))
                    End If
                End If
                If mmtPath IsNot Nothing AndAlso ret = 0 Then
                    ret = OpenMmtMaster(mmtPath(0))
                End If
                If campaignPath IsNot Nothing AndAlso ret = 0 Then
                    ret = OpenCampaignMaster(campaignPath(0))
                End If
                If changePricePath IsNot Nothing AndAlso ret = 0 Then
                    ret = OpenChangePriceMaster(changePricePath(0))
                End If

                If supplierPath IsNot Nothing AndAlso ret = 0 Then
                    ret = openDB(0, supplierPath(0), "SupplierMaster", _supplierDataAdapter, _supplierDataSet)
                    If ret = 0 Then
                        ret = openDB(0, supplierPath(1), "SupplierCostMaster", _supplierCostDataAdapter, _supplierCostDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, supplierPath(1), "SupplierGoodsCodeMaster", _supplierGoodsCodeDataAdapter, _supplierGoodsCodeDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, supplierPath(1), "Pre", _supplierPreDataAdapter, _supplierPreDataSet)
                    End If
                End If
                If supplyPath IsNot Nothing AndAlso ret = 0 Then
                    ' Type 1 builds the supply join, which, unlike the out-store and receipt
                    ' joins, also carries GoodsAmount and SupplierCode.
                    ret = openDB(supplyPath(0), "SupplySlipMaster", "SupplySlipItemMaster", 1, _supplySlipDataAdapter, _supplySlipItemDataAdapter, _supplySlipRDataAdapter, _supplySlipDataSet)
                End If
                If customerPath IsNot Nothing AndAlso ret = 0 Then
                    ret = openDB(0, customerPath(0), "CustomerMaster", _customerDataAdapter, _customerDataSet)
                    If ret = 0 Then
                        ret = openDB(0, customerPath(1), "CustomerPriceMaster", _customerPriceDataAdapter, _customerPriceDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, customerPath(1), "Pre", _customerPreDataAdapter, _customerPreDataSet)
                    End If
                End If
                If outstorePath IsNot Nothing AndAlso ret = 0 Then
                    ' Type 2 builds the out-store join and binds _outstoreSlipRDataView.
                    ret = openDB(outstorePath(0), "OutStoreSlipMaster", "OutStoreSlipItemMaster", 2, _outstoreSlipDataAdapter, _outstoreSlipItemDataAdapter, _outstoreSlipRDataAdapter, _outstoreSlipDataSet)
                End If
                If touchPath IsNot Nothing AndAlso ret = 0 Then
                    ret = openDB(0, touchPath(0), "Touch", _touchDataAdapter, _touchDataSet)
                End If
                If registerServicePath IsNot Nothing AndAlso ret = 0 Then
                    ret = OpenRegisterServiceMaster(registerServicePath(0))
                End If
                If orderPath IsNot Nothing AndAlso ret = 0 Then
                    ret = openDB(0, orderPath(0), "OrderSlipMaster", _orderSlipDataAdapter, _orderSlipDataSet)
                    If ret = 0 Then
                        ret = openDB(0, orderPath(0), "OrderSlipItemMaster", _orderSlipItemDataAdapter, _orderSlipItemDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, orderPath(1), "CustomerMaster", _orderCustomerDataAdapter, _orderCustomerDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, orderPath(2), "CategoryMaster", _orderCategoryDataAdapter, _orderCategoryDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, orderPath(2), "MenuMaster", _orderMenuDataAdapter, _orderMenuDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, orderPath(2), "PriceNumberMaster", _orderPriceNumberDataAdapter, _orderPriceNumberDataSet)
                    End If
                    If ret = 0 Then
                        ret = openDB(0, orderPath(2), "TableMaster", _orderTableDataAdapter, _orderTableDataSet)
                    End If
                End If
                ' Reached only when every block that ran returned 0.
                If ret = 0 Then
                    ' ネット・パーク連携用
                    Dim priceDataRow As DataRow = Nothing
                    Dim priceCustomerCode As Long = 0
                    Dim priceReducedRate As Integer = 0
                    Dim priceReducedFlg As Boolean = False
                    Dim priceName As String = Nothing
                    Dim priceDiscount As Double = 0
                    Dim priceDeliveryRows As DataRow() = Nothing
                    Dim pricePoint As Long = 0
                    Dim priceTradePoint As Integer = 0
                    Dim priceExpirePoint As Long = 0
                    Dim priceUsePoint As Integer = 0
                    Dim priceExpirePoint1 As Long = 0
                    Dim priceExpire1 As Integer = 0
                    Dim priceExpirePoint2 As Long = 0
                    Dim priceExpire2 As Integer = 0
                    Dim priceMemberPoint As Long = 0
                    Dim priceMemberSingleFlg As Integer = 0
                    Dim priceMemberPrice As Double = 0
                    Dim priceMemberSinglePrice As Double = 0
                    Dim priceMemberRankingStage As Integer = 0
                    Dim priceMemberRankingNum As Integer = 0
                    ' All outputs land in these throwaway locals; only GetPriceRow's return code
                    ' becomes the result of the whole open.
                    ret = GetPriceRow("2", 0, 0, False, priceDataRow, priceCustomerCode, priceReducedRate, priceReducedFlg, priceName, priceDiscount, priceDeliveryRows, pricePoint, priceTradePoint, priceExpirePoint, priceUsePoint, priceExpirePoint1, priceExpire1, priceExpirePoint2, priceExpire2, priceMemberPoint, priceMemberSingleFlg, priceMemberPrice, priceMemberSinglePrice, priceMemberRankingStage, priceMemberRankingNum)

                End If
            End If
            ' Returning inside SyncLock still releases syncObject on exit.
            Return ret
        End SyncLock
    End Function

    '******************************************************************************************
    '　機能： デバッグ用ログをコンソールに出力する
    '　引数： Text .... 出力文字列
    '　　　   flag .... DebugWhiteと同じ
    '　戻値： なし
    Private Shared Sub DebugWrite(ByVal text As String, Optional ByVal flag As Integer = 0)
        ' A negative flag suppresses output entirely. Any flag of 0 or more writes to the debug
        ' form, and only flag 1 also writes a trace log entry.
        If flag >= 0 Then
            DebugForm.AddTextLine("DB:" + text)
            If flag = 1 Then
                ' とりあえず簡易的に
                MyLog.WriteLog("DB:" + text, MyLog.LogType.trace)
            End If
        End If
    End Sub

#Region "1つのDBのオープン"
    '******************************************************************************************
    '　機能： データベースのオープン
    '　引数： type ........... 0: -, 1: GoodsPrice, 2: Timecard, 3: Version
    '　　　   strSource ....... ファイルパス
    '　　　   strTableName .... ファイル内のテーブル名
    '　　　   dataAdapter .... アダプタ
    '　　　   dataSet ....... データセット
    '　戻値： 0: 成功
    '       : 1: 他が開いてるのでベストエフォートで張り付く(update, deleteは行わない)
    '       : 2～4000: エラー
    '       : 4001～8000: 警告(事後メッセージ)
    '       : 8001～12000: 警告(事前問い合わせ)
    '       : 12001～16000: 致命的(終了するべき)
    Private Shared Function openDB(ByVal type As Integer, ByVal strSource As String, ByVal strTableName As String, ByRef dataAdapter As System.Data.OleDb.OleDbDataAdapter, ByRef dataSet As DataSet) As Integer
        ' ret is moved to a new negative marker before each step, so when an exception occurs the
        ' catch block knows the last step reached.
        Dim ret As Integer = -1
        Dim cn As System.Data.OleDb.OleDbConnection = Nothing

        Try
            ret = -2

            ret = -3
            cn = New System.Data.OleDb.OleDbConnection(cnString + appPath + strSource)

            ret = -4
            Dim da As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter( _
                "SELECT * FROM " + strTableName, cn)

            ret = -5
            Dim ds As System.Data.DataSet = New DataSet
            ret = -6
            ' Fill opens the closed connection itself and closes it again afterwards; the rows
            ' land in a DataTable named after strTableName.
            da.Fill(ds, strTableName)

            ret = -7
            ' Each type pairs a lock with a flag. A type outside 0 to 3 leaves ret at -7 and the
            ' ByRef arguments unchanged.
            If type = 0 Then
                ret = -8
                SyncLock syncObject
                    ret = -9
                    If objFlg = 0 Then
                        ' Replaces the shared references outright; code still holding the old
                        ' adapter or DataSet keeps seeing the old rows.
                        dataAdapter = da
                        dataSet = ds
                        ret = 0
                    Else
                        ' 1 means the file was read successfully, but the new data is discarded
                        ' because the flag was set.
                        ret = 1
                    End If
                End SyncLock
            ElseIf type = 1 Then
                ret = -21
                SyncLock syncPrice
                    If priceFlg = 0 Then
                        dataAdapter = da
                        dataSet = ds
                        ret = 0
                    Else
                        ret = 1
                    End If
                End SyncLock
            ElseIf type = 2 Then
                ret = -31
                SyncLock syncTimecard
                    If timecardFlg = 0 Then
                        dataAdapter = da
                        dataSet = ds
                        ret = 0
                    Else
                        ret = 1
                    End If
                End SyncLock
            ElseIf type = 3 Then
                ret = -41
                SyncLock syncVersion
                    If versionFlg = 0 Then
                        dataAdapter = da
                        dataSet = ds
                        ret = 0
                    Else
                        ret = 1
                    End If
                End SyncLock
            End If
        Catch ex As Exception
            ' ret2 keeps the step marker. For example, if Fill throws, ret2 is -6 and the log line
            ' starts "12289.1(-6):", followed by the message, source, table and type.
            Dim ret2 As Integer = ret
            ret = 12289
            ' The ".1" suffix marks this overload, and the two-table overload logs ".2". 12289
            ' falls in the 12001–16000 range the header calls fatal.
            MyLog.WriteLog((ret + 0.1).ToString("0.0") & "(" & ret2 & "):" & ex.Message & ", source=" & strSource & ", table:" & strTableName & ", type:" & type, MyLog.LogType.critical)
        Finally
            If cn IsNot Nothing Then
                ' Runs on success and on failure. The kept adapter still references cn, and
                ' DataAdapter.Update opens a closed connection by itself when writing later.
                cn.Close()
            End If
            GC.Collect()
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Loads a slip table and its item table into one DataSet. For types 1 to 4 it also fills a
    ''' joined "JoinSlip" table and binds it to a shared DataView. The result codes match the
    ''' single-table overload, and the log suffix is ".2".
    ''' </summary>
    Private Shared Function openDB(ByVal strSource As String, ByVal strTableName1 As String, ByVal strTableName2 As String, ByVal type As Integer, ByRef dataAdapter1 As System.Data.OleDb.OleDbDataAdapter, ByRef dataAdapter2 As System.Data.OleDb.OleDbDataAdapter, ByRef dataAdapter3 As System.Data.OleDb.OleDbDataAdapter, ByRef dataSet1 As DataSet) As Integer
        Dim ret As Integer = -1
        Dim cn As System.Data.OleDb.OleDbConnection = Nothing

        Try
            ret = -2
            ' Unlike the single-table overload, the connection is created at marker -2, so the
            ' exception markers here number differently.
            cn = New System.Data.OleDb.OleDbConnection(cnString + appPath + strSource)

            ret = -3
            Dim ds As System.Data.DataSet = New DataSet

            ret = -4
            Dim da1 As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter( _
                "SELECT * FROM " + strTableName1, cn)

            ret = -5
            ' Both tables share one DataSet, so callers reach them by table name within
            ' _…SlipDataSet.
            da1.Fill(ds, strTableName1)

            ret = -6
            Dim da2 As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter( _
                "SELECT * FROM " + strTableName2, cn)

            ret = -7
            da2.Fill(ds, strTableName2)

            ret = -8
            ' Stays Nothing for a type outside 1 to 4, in which case dataAdapter3 is set to
            ' Nothing on success.
            Dim da3 As System.Data.OleDb.OleDbDataAdapter = Nothing

            ret = -9
            ' The join matches items to slips on StoreCode, RegiCode and slip code together; slip
            ' rows with no items therefore produce no JoinSlip rows.
            If type = 1 Then
                da3 = New System.Data.OleDb.OleDbDataAdapter( _
                    "SELECT SupplySlipItemMaster.StoreCode, SupplySlipItemMaster.RegiCode, " + _
                    "SupplySlipItemMaster.SupplySlipCode, SupplySlipItemMaster.GoodsCode, " + _
                    "SupplySlipItemMaster.GoodsQuantity, SupplySlipItemMaster.GoodsCaseQuantity, " + _
                    "SupplySlipItemMaster.CaseAmount, " + _
                    "SupplySlipMaster.SlipDateTime, SupplySlipItemMaster.GoodsPrice, " + _
                    "SupplySlipItemMaster.GoodsAmount, SupplySlipMaster.SupplierCode " + _
                    "FROM SupplySlipItemMaster INNER JOIN SupplySlipMaster ON " + _
                    "(SupplySlipItemMaster.StoreCode = SupplySlipMaster.StoreCode) AND " + _
                    "(SupplySlipItemMaster.RegiCode = SupplySlipMaster.RegiCode) AND " + _
                    "(SupplySlipItemMaster.SupplySlipCode = SupplySlipMaster.SupplySlipCode)", cn)

                ret = -10
                da3.Fill(ds, "JoinSlip")

                ret = -11
                ' The view is rebound here, before the objFlg check below. It therefore points at
                ' the new data even when the overload ends with 1 and the adapters and DataSet are
                ' not handed over.
                _supplySlipRDataView.Table = ds.Tables("JoinSlip")
                ret = -12
            ElseIf type = 2 Then
                da3 = New System.Data.OleDb.OleDbDataAdapter( _
                    "SELECT OutStoreSlipItemMaster.StoreCode, OutStoreSlipItemMaster.RegiCode, " + _
                    "OutStoreSlipItemMaster.OutStoreSlipCode, OutStoreSlipItemMaster.GoodsCode, " + _
                    "OutStoreSlipItemMaster.GoodsQuantity, OutStoreSlipItemMaster.GoodsCaseQuantity, " + _
                    "OutStoreSlipItemMaster.CaseAmount, " + _
                    "OutStoreSlipMaster.SlipDateTime, OutStoreSlipItemMaster.GoodsPrice " + _
                    "FROM OutStoreSlipItemMaster INNER JOIN OutStoreSlipMaster ON " + _
                    "(OutStoreSlipItemMaster.StoreCode = OutStoreSlipMaster.StoreCode) AND " + _
                    "(OutStoreSlipItemMaster.RegiCode = OutStoreSlipMaster.RegiCode) AND " + _
                    "(OutStoreSlipItemMaster.OutStoreSlipCode = OutStoreSlipMaster.OutStoreSlipCode)", cn)

                ret = -13
                da3.Fill(ds, "JoinSlip")

                ret = -14
                _outstoreSlipRDataView.Table = ds.Tables("JoinSlip")
                ret = -15
            ElseIf type = 3 Then
                ' Types 3 and 4 run the same receipt join and differ only in which DataView
                ' receives it and in their markers.
                da3 = New System.Data.OleDb.OleDbDataAdapter( _
                    "SELECT ReceiptSlipItemMaster.StoreCode, ReceiptSlipItemMaster.RegiCode, " + _
                    "ReceiptSlipItemMaster.ReceiptSlipCode, ReceiptSlipItemMaster.GoodsCode, " + _
                    "ReceiptSlipItemMaster.GoodsQuantity, ReceiptSlipItemMaster.GoodsCaseQuantity, " + _
                    "ReceiptSlipItemMaster.CaseAmount, " + _
                    "ReceiptSlipMaster.ReceiptDateTime, ReceiptSlipItemMaster.GoodsPrice " + _
                    "FROM ReceiptSlipItemMaster INNER JOIN ReceiptSlipMaster ON " + _
                    "(ReceiptSlipItemMaster.StoreCode = ReceiptSlipMaster.StoreCode) AND " + _
                    "(ReceiptSlipItemMaster.RegiCode = ReceiptSlipMaster.RegiCode) AND " + _
                    "(ReceiptSlipItemMaster.ReceiptSlipCode = ReceiptSlipMaster.ReceiptSlipCode)", cn)

                ret = -16
                da3.Fill(ds, "JoinSlip")

                ret = -17
                _receiptSlipSumCheckedRDataView.Table = ds.Tables("JoinSlip")
                ret = -18
            ElseIf type = 4 Then
                da3 = New System.Data.OleDb.OleDbDataAdapter( _
                    "SELECT ReceiptSlipItemMaster.StoreCode, ReceiptSlipItemMaster.RegiCode, " + _
                    "ReceiptSlipItemMaster.ReceiptSlipCode, ReceiptSlipItemMaster.GoodsCode, " + _
                    "ReceiptSlipItemMaster.GoodsQuantity, ReceiptSlipItemMaster.GoodsCaseQuantity, " + _
                    "ReceiptSlipItemMaster.CaseAmount, " + _
                    "ReceiptSlipMaster.ReceiptDateTime, ReceiptSlipItemMaster.GoodsPrice " + _
                    "FROM ReceiptSlipItemMaster INNER JOIN ReceiptSlipMaster ON " + _
                    "(ReceiptSlipItemMaster.StoreCode = ReceiptSlipMaster.StoreCode) AND " + _
                    "(ReceiptSlipItemMaster.RegiCode = ReceiptSlipMaster.RegiCode) AND " + _
                    "(ReceiptSlipItemMaster.ReceiptSlipCode = ReceiptSlipMaster.ReceiptSlipCode)", cn)

                ret = -19
                da3.Fill(ds, "JoinSlip")

                ret = -20
                _receiptSlipSumUncheckedRDataView.Table = ds.Tables("JoinSlip")
                ret = -21
            End If

            ret = -22
            ' All three adapters and the DataSet are handed over together under syncObject, or
            ' none are.
            SyncLock syncObject
                ret = -23
                If objFlg = 0 Then
                    ret = -24
                    dataAdapter1 = da1
                    ret = -25
                    dataAdapter2 = da2
                    ret = -26
                    dataAdapter3 = da3
                    ret = -27
                    dataSet1 = ds
                    ret = 0
                Else
                    ret = 1
                End If
            End SyncLock
        Catch ex As Exception
            Dim ret2 As Integer = ret
            ret = 12289
            ' Same code 12289 as the single-table overload, told apart by the ".2" suffix and by
            ' listing both table names.
            MyLog.WriteLog((ret + 0.2).ToString("0.0") & "(" & ret2 & "):" & ex.Message & ", source=" & strSource & ", table:" & strTableName1 & ", " & strTableName2 & ", type:" & type, MyLog.LogType.critical)
        Finally
            If cn IsNot Nothing Then
                cn.Close()
            End If
            GC.Collect()
        End Try

        Return ret
    End Function
#End Region

#End Region

#Region "参照"

    '******************************************************************************************
    '　機能： 店舗名の配列を取得
    '　引数： storeDR ..... 取得した店舗名の配列
    '　戻値： 0: 成功
    '       : 0以外: 失敗
    '　数値： -1: ロックされてる
    Public Shared Function GetStoreName(ByRef storeDR As DataRow()) As Integer
        ' ret is set inside the lock, so it stays -1 both when objFlg is set and when the config
        ' data has not been loaded.
        Dim ret As Integer

        SyncLock syncObject
            ret = -1
            If objFlg = 0 Then
                If _configDataSet IsNot Nothing Then
                    Try
                        ' Select with no filter returns every RegiConfig row in the table's
                        ' current order.
                        Dim dr As DataRow() = _configDataSet.Tables("RegiConfig").Select

                        ' An empty table still returns 0 but leaves storeDR as the caller passed
                        ' it.
                        If dr IsNot Nothing AndAlso dr.Length > 0 Then
                            storeDR = dr
                        End If
                        ret = 0
                    Catch ex As Exception
                        ret = 12291
                        MyLog.WriteLog(ret.ToString + ":" + ex.Message, MyLog.LogType.critical)
                    End Try
                End If
            End If

            Return ret
        End SyncLock
    End Function

    '******************************************************************************************
    '　機能： レジコードを取得
    '　引数： regiCode ..... 取得したレジコード
    '　戻値： 0: 成功
    '       : 0以外: 失敗
    '　数値： -1: ロックされてる
    Public Shared Function GetRegiCode(ByRef regiCode As Integer) As Integer
        Dim ret As Integer

        SyncLock syncObject
            ret = -1
            If objFlg = 0 Then
                If _configDataSet IsNot Nothing Then
                    Try
                        ' Reads the row whose RegiCode is '0' and takes the register code from its
                        ' "X" column.
                        Dim dr As DataRow() = _configDataSet.Tables("RegiConfig").Select("RegiCode='0'")

                        If dr IsNot Nothing AndAlso dr.Length > 0 Then
                            Dim value As Double = 0
                            ' A failed parse sets value to 0. CInt rounds half to even, so "2.5"
                            ' gives 2 and "3.5" gives 4, and a value beyond Integer range throws
                            ' and yields 12292.
                            Double.TryParse(dr(0)("X").ToString(), value)
                            ' With no matching row, regiCode keeps the caller's value and the
                            ' method still returns 0.
                            regiCode = CInt(value)
                        End If
                        ret = 0
                    Catch ex As Exception
                        ret = 12292
                        MyLog.WriteLog(ret.ToString + ":" + ex.Message, MyLog.LogType.critical)
                    End Try
                End If
            End If

            Return ret
        End SyncLock
    End Function

    '******************************************************************************************
    '　機能： 各マスターのバージョンを取得
    '　引数： type ...... マスタタイプ
    '　　　   version .... バージョン
    '　戻値： 0: 成功
    '       : 0以外: 失敗
    '　数値： -1: ロックされてる
    Public Shared Function GetVersion(ByVal type As Integer, ByRef version As Double) As Integer
        Dim ret As Integer

        ' Guarded by syncVersion and versionFlg, the same pair under which the Version table was
        ' opened.
        SyncLock syncVersion
            ret = -1
            If versionFlg = 0 Then
                If _versionDataSet IsNot Nothing Then
                    Try
                        ' For type 5 the filter is "Type='5'", so the comparison is made against
                        ' the string form of the number.
                        Dim dr As DataRow() = _versionDataSet.Tables("Version").Select("Type='" & type & "'")

                        If dr IsNot Nothing AndAlso dr.Length > 0 Then
                            ' Reset to 0 only when a row exists. DBNull and unparsable text both
                            ' give 0, and a missing row leaves the caller's value and returns 0.
                            version = 0
                            If dr(0)("Version") IsNot DBNull.Value Then
                                Double.TryParse(dr(0)("Version").ToString(), version)
                            End If
                        End If
                        ret = 0
                    Catch ex As Exception
                        ret = 12293
                        MyLog.WriteLog(ret.ToString + ":" + ex.Message, MyLog.LogType.critical)
                    End Try
                End If
            End If

            Return ret
        End SyncLock
    End Function

#End Region

#Region "登録"

    '******************************************************************************************
    '　機能： 各マスターのバージョンを登録
    '　引数： type ...... マスタタイプ
    '　　　   version .... バージョン
    '　戻値： 0: 成功
    '       : 0以外: 失敗
    '　数値： -1: ロックされてる
    Public Shared Function PutVersion(ByVal type As Integer, ByRef version As Double) As Integer
        ' version is ByRef but only read. The stored result can differ from it, and the caller is
        ' not told.
        Dim ret As Integer

        SyncLock syncVersion
            ret = -1
            If versionFlg = 0 Then
                If _versionDataSet IsNot Nothing Then
                    Try
                        Dim dr As DataRow() = _versionDataSet.Tables("Version").Select("Type='" & type & "'")

                        If dr IsNot Nothing AndAlso dr.Length > 0 Then
                            Dim tmpVersion As Double = 0
                            ' DBNull counts as 0. Text that does not parse skips the change, but
                            ' Update below still runs.
                            If dr(0)("Version") Is DBNull.Value OrElse Double.TryParse(dr(0)("Version").ToString(), tmpVersion) Then
                                ' The stored version only moves upward. Stored 3 with version 5
                                ' stores 5; stored 5 or 7 with version 5 stores 6 or 8. DBNull
                                ' with version 0 stores 1.
                                If tmpVersion < version Then
                                    dr(0)("Version") = version
                                Else
                                    dr(0)("Version") = tmpVersion + 1
                                End If
                            End If
                        Else
                            ' A missing type gets a new row with only Type and Version set; other
                            ' columns keep their defaults.
                            Dim newDR As DataRow = _versionDataSet.Tables("Version").NewRow
                            _versionDataSet.Tables("Version").Rows.Add(newDR)
                            newDR("Type") = type
                            newDR("Version") = version
                        End If

                        ' The command builder derives the INSERT and UPDATE commands from the
                        ' adapter's "SELECT * FROM Version" query.
                        Dim cb As System.Data.OleDb.OleDbCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder
                        cb.DataAdapter = _versionDataAdapter
                        ' Writes the pending row changes back to the configPath(0) file through
                        ' the adapter kept by openDB.
                        _versionDataAdapter.Update(_versionDataSet, "Version")

                        ret = 0
                    Catch ex As Exception
                        ret = 12294
                        MyLog.WriteLog(ret.ToString + ":" + ex.Message, MyLog.LogType.critical)
                    End Try
                End If
            End If

            Return ret
        End SyncLock
    End Function

    '******************************************************************************************
    '　機能： 各マスターの店舗コード、端末コードを取得
    '　引数： type ............ マスタタイプ
    '　　　   editStoreCode .... 店舗コード
    '　　　   editRegCode ...... 端末コード
    '　戻値： 0: 成功
    '       : 0以外: 失敗
    '　数値： -1: ロックされてる
    Public Shared Function GetEditStoreCodeRegCode(ByVal type As Integer, ByRef editStoreCode As Integer, ByRef editRegCode As Integer) As Integer
        Dim ret As Integer

        SyncLock syncVersion
            ret = -1
            If versionFlg = 0 Then
                If _versionDataSet IsNot Nothing Then
                    Try
                        ' Reset first, so a missing row, a DBNull column or unparsable text all
                        ' leave 0 in each output.
                        editStoreCode = 0
                        editRegCode = 0

                        Dim dr As DataRow() = _versionDataSet.Tables("Version").Select("Type='" & type & "'")

                        If dr IsNot Nothing AndAlso dr.Length > 0 Then
                            If dr(0)("EditStoreCode") IsNot DBNull.Value Then
                                Integer.TryParse(dr(0)("EditStoreCode").ToString(), editStoreCode)
                            End If
                            If dr(0)("EditTerminalCode") IsNot DBNull.Value Then
                                ' The EditTerminalCode column feeds editRegCode; each column is
                                ' parsed independently, so one can be set while the other stays 0.
                                Integer.TryParse(dr(0)("EditTerminalCode").ToString(), editRegCode)
                            End If
                        End If
                        ret = 0
                    Catch ex As Exception
                        ret = 12295
                        MyLog.WriteLog(ret.ToString + ":" + ex.Message, MyLog.LogType.critical)
                    End Try
                End If
            End If

            Return ret
        End SyncLock
    End Function

#End Region

#End Region

End Class
