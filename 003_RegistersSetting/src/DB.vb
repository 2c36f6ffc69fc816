' Holds the shared state and open routines for a set of Access (.mdb) databases used through OLE
' DB, with one adapter and data set pair per table. Open records the application path and starts a
' background thread that runs openDB and reports its integer result through the Opened event,
' while reopenDB runs the same load synchronously. Each OpenXxx function loads one or more named
' tables from a caller-supplied file into its fixed pair of shared fields, chaining loads so that
' a later table is attempted only after the earlier one returned 0. The rest of the class is path
' groups, special item codes with their display names, and small enums.
Imports System.Data
Imports Microsoft.Office.Interop
Imports System.Data.OleDb

Partial Public Class DB

    ''' <summary>
    ''' ReadOnly shared lock objects, so any SyncLock taken on one of them always uses the same
    ''' instance for the whole process; each has a flag field of a matching name below.
    ''' </summary>
    Private Shared ReadOnly syncObject As New Object
    Private Shared ReadOnly syncTimecard As New Object
    Private Shared ReadOnly syncVersion As New Object
    Private Shared ReadOnly syncPoint As New Object
    Private Shared ReadOnly syncMail As New Object
    Private Shared ReadOnly syncPrice As New Object

    ''' <summary>
    ''' Flag integers paired by name with the lock objects above; each starts at 0, the same value
    ''' as DBObjType.Normal and ObjectAccess.Enable.
    ''' </summary>
    Private Shared objFlg As Integer = 0
    Private Shared timecardFlg As Integer = 0
    Private Shared versionFlg As Integer = 0
    Private Shared ptFlg As Integer = 0
    Private Shared mailFlg As Integer = 0
    Private Shared priceFlg As Integer = 0

    ''' <summary>
    ''' Set only by Open in the shown code; it stays an empty string if reopenDB or an OpenXxx
    ''' function is called without Open having run first.
    ''' </summary>
    Public Shared appPath As String = ""

    ''' <summary>
    ''' Relative paths under a shared data\db folder, grouped by subject into arrays; configPath and
    ''' timecardPath are private while the other groups are public, so outside code can read or
    ''' replace those groups.
    ''' </summary>
    Private Shared configPath() As String = {".\..\data\db\config.mdb"}
    Public Shared masterPath() As String = {".\..\data\db\master.mdb"}
    ''' <summary>
    ''' Multi-file groups keep related databases together, for example five goods files and eight
    ''' receipt files, and their element order is the order of the literal list.
    ''' </summary>
    Public Shared goodsPath() As String = {".\..\data\db\goods.mdb", ".\..\data\db\goodsStock.mdb", ".\..\data\db\report.mdb", ".\..\data\db\goodsE.mdb", ".\..\data\db\goodsSub.mdb"}
    Public Shared tanaPath() As String = {".\..\data\db\tana.mdb"}
    Public Shared memberPath() As String = {".\..\data\db\member.mdb", ".\..\data\db\memberpoint.mdb", ".\..\data\db\memberAccessLog.mdb", ".\..\data\db\memberOld.mdb", ".\..\data\db\memberPrice.mdb"}
    Private Shared timecardPath() As String = {".\..\data\db\timecard.mdb"}
    Public Shared receiptPath() As String = {".\..\data\db\receipt.mdb", ".\..\data\db\receiptRcv.mdb", ".\..\data\db\receiptSnd.mdb", ".\..\data\db\receiptSumChecked.mdb", ".\..\data\db\receiptSumUnchecked.mdb", ".\..\data\db\receiptT.mdb", ".\..\data\db\receiptUnchecked.mdb", ".\..\data\db\receiptStop.mdb"}
    Public Shared goodsPricePath() As String = {".\..\data\db\goodsPrice.mdb", ".\..\data\db\goodsPriceOld.mdb", ".\..\data\db\goodsCostPrice.mdb"}
    Public Shared mmtPath() As String = {".\..\data\db\mmt.mdb"}
    Public Shared campaignPath() As String = {".\..\data\db\campaign.mdb"}
    Public Shared changePricePath() As String = {".\..\data\db\changePrice.mdb"}
    Public Shared supplierPath() As String = {".\..\data\db\suppliermaster.mdb", ".\..\data\db\supplier.mdb"}
    Public Shared supplyPath() As String = {".\..\data\db\supply.mdb"}
    Public Shared customerPath() As String = {".\..\data\db\customermaster.mdb", ".\..\data\db\customer.mdb"}
    Public Shared outstorePath() As String = {".\..\data\db\outstore.mdb"}
    Public Shared touchPath() As String = {".\..\data\db\touch.mdb"}
    Public Shared registerServicePath() As String = {".\..\data\db\registerService.mdb"}
    Public Shared orderPath() As String = {".\..\data\db\order.mdb", ".\..\data\db\orderCustomer.mdb", ".\..\data\db\orderMaster.mdb"}

    ''' <summary>
    ''' Connection string prefix for the Jet 4.0 OLE DB provider; it ends in "Data Source=", so it
    ''' is only complete once a database file path is appended.
    ''' </summary>
    Private Shared cnString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source="

#Region "event"

    ''' <summary>
    ''' Shared event, so a subscriber stays attached, and kept reachable, until its handler is
    ''' removed; it carries the integer result of the background openDB call.
    ''' </summary>
    Public Shared Event Opened As OpenedEventHandler

    ''' <summary>
    ''' Raised from OpenThread, which runs on the background "DbOpen" thread, so handlers execute on
    ''' that thread and any UI work in them must be marshalled back by the handler.
    ''' </summary>
    Protected Shared Sub OnOpened(ret As Integer)
        RaiseEvent Opened(ret)
    End Sub

#End Region

    ''' <summary>
    ''' Returns at once; the outcome arrives only through Opened, so handlers should be attached
    ''' before calling this or the event may fire before anyone is listening.
    ''' </summary>
    Public Shared Sub Open(appPath As String)
        ' The parameter has the same name as the shared field, so the class qualifier is needed;
        ' without it the parameter would be assigned to itself and the field would keep its old
        ' value.
        DB.appPath = appPath

        ' Each call starts a new thread, so calling Open twice runs two openDB loads at the same
        ' time and raises Opened twice.
        Dim OpenThreadDB As Threading.Thread = New Threading.Thread(AddressOf OpenThread)
        OpenThreadDB.Name = "DbOpen"
        ' A background thread does not keep the process alive, so the application can exit while
        ' the load is still running.
        OpenThreadDB.IsBackground = True
        OpenThreadDB.Start()
    End Sub

    ''' <summary>
    ''' Thread body: runs the full load, then forwards its return value unchanged to the Opened
    ''' event.
    ''' </summary>
    Private Shared Sub OpenThread()
        Dim ret As Integer = openDB()
        OnOpened(ret)
    End Sub

    ''' <summary>
    ''' Same load as Open but on the caller's thread, returning the result directly; it does not
    ''' raise Opened and does not change appPath.
    ''' </summary>
    Public Shared Function reopenDB() As Integer
        Return openDB()
    End Function

    ''' <summary>
    ''' Loads GoodsMaster and then GoodsSetMaster from one file; a Nothing path gives -1 without
    ''' calling openDB, and a nonzero result from the first load skips the second.
    ''' </summary>
    Public Shared Function OpenGoodsMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        ' The -1 default only survives on this branch's else path, so -1 means "no path given"
        ' unless openDB itself also returns -1.
        If filePath IsNot Nothing Then
            ret = openDB(1, filePath, "GoodsMaster", _goodsDataAdapter, _goodsDataSet)
            ' 0 is treated as success throughout this class; for example, if GoodsMaster returns 0
            ' and GoodsSetMaster returns 3, the caller gets 3 and cannot tell from the value alone
            ' which table failed.
            If ret = 0 Then
                ret = openDB(1, filePath, "GoodsSetMaster", _goodsSetDataAdapter, _goodsSetDataSet)
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Same two-step pattern as OpenGoodsMaster, filling the sub-goods header pair and then the
    ''' sub-goods item pair.
    ''' </summary>
    Public Shared Function OpenGoodsSubMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        If filePath IsNot Nothing Then
            ret = openDB(1, filePath, "GoodsSubMaster", _goodsSubDataAdapter, _goodsSubDataSet)
            If ret = 0 Then
                ret = openDB(1, filePath, "GoodsSubGoods", _goodsSubItemDataAdapter, _goodsSubItemDataSet)
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Single-table loaders like this pass filePath straight to openDB with no Nothing check, so a
    ''' Nothing path is handled however openDB handles it rather than returning -1 here.
    ''' </summary>
    Public Shared Function OpenGoodsStockMaster(filePath As String) As Integer
        Return openDB(0, filePath, "StockMaster", _stockDataAdapter, _stockDataSet)
    End Function

    Public Shared Function OpenGoodsStockMonthMaster(filePath As String) As Integer
        Return openDB(0, filePath, "StockMonthMaster", _stockMonthDataAdapter, _stockMonthDataSet)
    End Function

    ''' <summary>
    ''' Loads the SoldReportMaster table into the sold-report adapter and data set pair.
    ''' </summary>
    Public Shared Function OpenSoloReportMaster(filePath As String) As Integer
        Return openDB(0, filePath, "SoldReportMaster", _soldReportDataAdapter, _soldReportDataSet)
    End Function

    Public Shared Function OpenEasyRegGoodsCodeMaster(filePath As String) As Integer
        Return openDB(0, filePath, "EasyRegGoodsCodeMaster", _easyRegGoodsCodeDataAdapter, _easyRegGoodsCodeDataSet)
    End Function

    ''' <summary>
    ''' Price and cost-price loaders use 1 as the first openDB argument, while the stock, report and
    ''' easy-register loaders above use 0.
    ''' </summary>
    Public Shared Function OpenGoodsPrice(filePath As String) As Integer
        Return openDB(1, filePath, "GoodsPrice", _goodsPriceDataAdapter, _goodsPriceDataSet)
    End Function

    Public Shared Function OpenGoodsCostPrice(filePath As String) As Integer
        Return openDB(1, filePath, "GoodsCostPrice", _goodsCostPriceDataAdapter, _goodsCostPriceDataSet)
    End Function

    ''' <summary>
    ''' Campaign, change-price, mmt and member-price loaders all follow the header-then-goods
    ''' pattern: the Goods table is read only when the Master table returned 0.
    ''' </summary>
    Public Shared Function OpenCampaignMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        If filePath IsNot Nothing Then
            ret = openDB(1, filePath, "CampaignMaster", _campaignDataAdapter, _campaignDataSet)
            If ret = 0 Then
                ret = openDB(1, filePath, "CampaignGoods", _campaignItemDataAdapter, _campaignItemDataSet)
            End If
        End If
        Return ret
    End Function

    Public Shared Function OpenChangePriceMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        If filePath IsNot Nothing Then
            ret = openDB(1, filePath, "ChangePriceMaster", _changePriceDataAdapter, _changePriceDataSet)
            If ret = 0 Then
                ret = openDB(1, filePath, "ChangePriceGoods", _changePriceItemDataAdapter, _changePriceItemDataSet)
            End If
        End If
        Return ret
    End Function

    Public Shared Function OpenMmtMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        If filePath IsNot Nothing Then
            ret = openDB(1, filePath, "MmtMaster", _mmtDataAdapter, _mmtDataSet)
            If ret = 0 Then
                ret = openDB(1, filePath, "MmtGoods", _mmtItemDataAdapter, _mmtItemDataSet)
            End If
        End If
        Return ret
    End Function

    Public Shared Function OpenMemberPriceMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        If filePath IsNot Nothing Then
            ret = openDB(1, filePath, "MemberPriceMaster", _memberPriceDataAdapter, _memberPriceDataSet)
            If ret = 0 Then
                ret = openDB(1, filePath, "MemberPriceGoods", _memberPriceItemDataAdapter, _memberPriceItemDataSet)
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Customer, supplier, touch and register-service loaders read a single table but still guard
    ''' against a Nothing path, returning -1 in that case.
    ''' </summary>
    Public Shared Function OpenCustomerMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        If filePath IsNot Nothing Then
            ret = openDB(0, filePath, "CustomerMaster", _customerDataAdapter, _customerDataSet)
        End If
        Return ret
    End Function

    Public Shared Function OpenSupplierMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        If filePath IsNot Nothing Then
            ret = openDB(0, filePath, "SupplierMaster", _supplierDataAdapter, _supplierDataSet)
        End If
        Return ret
    End Function

    Public Shared Function OpenTouchMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        If filePath IsNot Nothing Then
            ret = openDB(0, filePath, "Touch", _touchDataAdapter, _touchDataSet)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Loads five tables from one file in a fixed order: SectionMaster, LiquorSection,
    ''' PointConfigMaster, TaxMaster and UserMaster; the chain stops at the first nonzero result.
    ''' </summary>
    Public Shared Function OpenSectionUserTaxMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        If filePath IsNot Nothing Then
            ret = openDB(1, filePath, "SectionMaster", _sectionDataAdapter, _sectionDataSet)
            If ret = 0 Then
                ret = openDB(1, filePath, "LiquorSection", _liquorSectionDataAdapter, _liquorSectionDataSet)
            End If
            ' Each step repeats the ret = 0 test, so a failure anywhere skips every later table;
            ' for example, if PointConfigMaster returns 2, TaxMaster and UserMaster are never read
            ' and 2 is returned.
            If ret = 0 Then
                ' The first openDB argument varies inside this chain: 1 for section, liquor and
                ' tax, 0 for point config and user.
                ret = openDB(0, filePath, "PointConfigMaster", _pointConfigDataAdapter, _pointConfigDataSet)
            End If
            If ret = 0 Then
                ret = openDB(1, filePath, "TaxMaster", _taxDataAdapter, _taxDataSet)
            End If
            If ret = 0 Then
                ret = openDB(0, filePath, "UserMaster", _userDataAdapter, _userDataSet)
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Single-table loader with the same Nothing guard as the customer and supplier loaders.
    ''' </summary>
    Public Shared Function OpenRegisterServiceMaster(filePath As String) As Integer
        Dim ret As Integer = -1
        If filePath IsNot Nothing Then
            ret = openDB(0, filePath, "RegisterServiceMaster", _registerServiceDataAdapter, _registerServiceDataSet)
        End If
        Return ret
    End Function

#Region "Member"

    ''' <summary>
    ''' Every adapter and data set pair starts as Nothing and stays Nothing until an open routine
    ''' passes it to openDB, so code reading a pair must allow for Nothing before that load has run.
    ''' </summary>
    Private Shared _configDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _configDataSet As DataSet = Nothing

    Private Shared _versionDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _versionDataSet As DataSet = Nothing

    Private Shared _pointConnectConfigDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _pointConnectConfigDataSet As DataSet = Nothing

    Private Shared _goodsDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _goodsDataSet As DataSet = Nothing

    Private Shared _goodsSetDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _goodsSetDataSet As DataSet = Nothing

    Private Shared _goodsSubDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _goodsSubDataSet As DataSet = Nothing

    Private Shared _goodsSubItemDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _goodsSubItemDataSet As DataSet = Nothing

    Private Shared _sectionDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _sectionDataSet As DataSet = Nothing

    Private Shared _liquorSectionDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _liquorSectionDataSet As DataSet = Nothing

    Private Shared _stockDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _stockDataSet As DataSet = Nothing

    Private Shared _stockMonthDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _stockMonthDataSet As DataSet = Nothing

    Private Shared _soldReportDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _soldReportDataSet As DataSet = Nothing

    Private Shared _inOutDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _inOutDataSet As DataSet = Nothing

    Private Shared _inOutSupplyDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _inOutSupplyDataSet As DataSet = Nothing

    Private Shared _easyRegGoodsCodeDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _easyRegGoodsCodeDataSet As DataSet = Nothing

    Private Shared _pointConfigDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _pointConfigDataSet As DataSet = Nothing

    Private Shared _taxDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _taxDataSet As DataSet = Nothing

    Private Shared _userDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _userDataSet As DataSet = Nothing

    Private Shared _timecardDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _timecardDataSet As DataSet = Nothing

    Private Shared _memberDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _memberDataSet As DataSet = Nothing

    Private Shared _memberPointDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _memberPointDataSet As DataSet = Nothing

    Private Shared _memberAccessLogDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _memberAccessLogDataSet As DataSet = Nothing

    Private Shared _memberOldDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _memberOldDataSet As DataSet = Nothing

    Private Shared _memberPriceDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _memberPriceDataSet As DataSet = Nothing

    Private Shared _memberPriceItemDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _memberPriceItemDataSet As DataSet = Nothing

    Private Shared _mailNumberDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _mailNumberDataSet As DataSet = Nothing

    Private Shared _receiptSlipDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipDataSet As DataSet = Nothing

    Private Shared _receiptSlipItemDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipItemDataSet As DataSet = Nothing

    Private Shared _receiptSlipRcvDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipRcvDataSet As DataSet = Nothing

    Private Shared _receiptSlipItemRcvDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipItemRcvDataSet As DataSet = Nothing

    Private Shared _receiptSlipSndDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipSndDataSet As DataSet = Nothing

    Private Shared _receiptSlipItemSndDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipItemSndDataSet As DataSet = Nothing

    Private Shared _receiptSlipSumCheckedDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipSumCheckedDataSet As DataSet = Nothing

    ''' <summary>
    ''' This item adapter has no data set field of its own among the shown fields; the unchecked
    ''' sum, supply and outstore item adapters follow the same shape.
    ''' </summary>
    Private Shared _receiptSlipItemSumCheckedDataAdapter As OleDbDataAdapter = Nothing

    ''' <summary>
    ''' Unlike the adapter fields, these DataView fields are created at type initialization, so they
    ''' are never Nothing even before any load has run.
    ''' </summary>
    Private Shared _receiptSlipSumCheckedRDataView As DataView = New DataView
    Private Shared _receiptSlipSumCheckedRDataAdapter As OleDbDataAdapter = Nothing

    Private Shared _receiptSlipSumUncheckedDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipSumUncheckedDataSet As DataSet = Nothing

    Private Shared _receiptSlipItemSumUncheckedDataAdapter As OleDbDataAdapter = Nothing

    Private Shared _receiptSlipSumUncheckedRDataView As DataView = New DataView
    Private Shared _receiptSlipSumUncheckedRDataAdapter As OleDbDataAdapter = Nothing

    Private Shared _receiptSlipTDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipTDataSet As DataSet = Nothing

    Private Shared _receiptSlipItemTDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipItemTDataSet As DataSet = Nothing


    Private Shared _receiptSlipUncheckedDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipUncheckedDataSet As DataSet = Nothing

    Private Shared _receiptSlipItemUncheckedDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipItemUncheckedDataSet As DataSet = Nothing

    Private Shared _receiptSlipStopDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipStopDataSet As DataSet = Nothing

    Private Shared _receiptSlipItemStopDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _receiptSlipItemStopDataSet As DataSet = Nothing

    Private Shared _goodsPriceDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _goodsPriceDataSet As DataSet = Nothing

    Private Shared _goodsPriceOldDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _goodsPriceOldDataSet As DataSet = Nothing

    Private Shared _goodsCostPriceDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _goodsCostPriceDataSet As DataSet = Nothing

    Private Shared _mmtDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _mmtDataSet As DataSet = Nothing

    Private Shared _mmtItemDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _mmtItemDataSet As DataSet = Nothing

    Private Shared _campaignDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _campaignDataSet As DataSet = Nothing

    Private Shared _campaignItemDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _campaignItemDataSet As DataSet = Nothing

    Private Shared _changePriceDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _changePriceDataSet As DataSet = Nothing

    Private Shared _changePriceItemDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _changePriceItemDataSet As DataSet = Nothing

    Private Shared _supplierDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _supplierDataSet As DataSet = Nothing

    Private Shared _supplierCostDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _supplierCostDataSet As DataSet = Nothing

    Private Shared _supplierGoodsCodeDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _supplierGoodsCodeDataSet As DataSet = Nothing

    Private Shared _supplierPreDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _supplierPreDataSet As DataSet = Nothing

    Private Shared _supplySlipDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _supplySlipDataSet As DataSet = Nothing

    Private Shared _supplySlipItemDataAdapter As OleDbDataAdapter = Nothing
    ''' <summary>
    ''' Supply and outstore slips use the same shape as the receipt sums: slip pair, item adapter,
    ''' and an R view with its own adapter.
    ''' </summary>
    Private Shared _supplySlipRDataView As DataView = New DataView
    Private Shared _supplySlipRDataAdapter As OleDbDataAdapter = Nothing

    Private Shared _customerDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _customerDataSet As DataSet = Nothing

    Private Shared _customerPriceDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _customerPriceDataSet As DataSet = Nothing

    Private Shared _customerPreDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _customerPreDataSet As DataSet = Nothing

    Private Shared _outstoreSlipDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _outstoreSlipDataSet As DataSet = Nothing

    Private Shared _outstoreSlipItemDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _outstoreSlipRDataView As DataView = New DataView
    Private Shared _outstoreSlipRDataAdapter As OleDbDataAdapter = Nothing

    Private Shared _touchDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _touchDataSet As DataSet = Nothing

    Private Shared _registerServiceDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _registerServiceDataSet As DataSet = Nothing

    Private Shared _orderSlipDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _orderSlipDataSet As DataSet = Nothing

    Private Shared _orderSlipItemDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _orderSlipItemDataSet As DataSet = Nothing

    Private Shared _orderCustomerDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _orderCustomerDataSet As DataSet = Nothing

    Private Shared _orderCategoryDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _orderCategoryDataSet As DataSet = Nothing

    Private Shared _orderMenuDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _orderMenuDataSet As DataSet = Nothing

    Private Shared _orderPriceNumberDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _orderPriceNumberDataSet As DataSet = Nothing

    Private Shared _orderTableDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _orderTableDataSet As DataSet = Nothing

    Private Shared _tanaDataAdapter As OleDbDataAdapter = Nothing
    Private Shared _tanaDataSet As DataSet = Nothing

#End Region

    ''' <summary>
    ''' Item code 0 marks a line with no registered goods; the special codes below are all negative
    ''' so they cannot collide with it.
    ''' </summary>
    Public Shared ReadOnly NON_REGISTERD_CODE As Integer = 0

    ''' <summary>
    ''' Codes -1 to -4 are line adjustments, and the gap before -11 separates them from the cash
    ''' movement codes.
    ''' </summary>
    Public Shared ReadOnly SUBTOTAL_DISCOUNT_PERCENT_CODE As Integer = -1
    Public Shared ReadOnly SUBTOTAL_DISCOUNT_CODE As Integer = -2
    Public Shared ReadOnly MMT_CODE As Integer = -3
    Public Shared ReadOnly BOTTLE_RETURN_CODE As Integer = -4
    ''' <summary>
    ''' Cash paid out and cash paid in use -11 and -12; the tender codes that follow occupy -21 to
    ''' -25.
    ''' </summary>
    Public Shared ReadOnly OUTPUT_CODE As Integer = -11
    Public Shared ReadOnly INPUT_CODE As Integer = -12
    ''' <summary>
    ''' Tender codes from -21 to -25 each have a matching *_NAME constant below, paired by suffix,
    ''' for example CREDIT_CODE2 with CREDIT_NAME2.
    ''' </summary>
    Public Shared ReadOnly CREDIT_CODE1 As Integer = -21
    Public Shared ReadOnly CREDIT_CODE2 As Integer = -22
    Public Shared ReadOnly GIFTCARD_CODE As Integer = -23
    Public Shared ReadOnly COUPON_CODE As Integer = -24
    Public Shared ReadOnly POINTCHANGE_CODE As Integer = -25

    ''' <summary>
    ''' Kept far from the small negative codes, so a range check such as code &lt;= -10000 can
    ''' single it out.
    ''' </summary>
    Public Shared ReadOnly EASYREGISTERD_CODE As Integer = -10000

    ''' <summary>
    ''' Display names for the special codes; BOTTLE_RETURN_CODE and EASYREGISTERD_CODE have no name
    ''' constant among these fields.
    ''' </summary>
    Public Shared ReadOnly NON_REGISTERD_NAME As String = "部門"
    Public Shared ReadOnly SUBTOTAL_DISCOUNT_PERCENT_NAME As String = "小計割引"
    Public Shared ReadOnly SUBTOTAL_DISCOUNT_NAME As String = "小計値引"
    Public Shared ReadOnly MMT_NAME As String = "まとめ引き"

    Public Shared ReadOnly OUTPUT_NAME As String = "支払"
    Public Shared ReadOnly INPUT_NAME As String = "入金"
    Public Shared ReadOnly CREDIT_NAME1 As String = "クレジットカード"
    ''' <summary>
    ''' These tender names are padded with trailing spaces while CREDIT_NAME1 is not, so an exact
    ''' string comparison against them must include the padding or trim both sides first.
    ''' </summary>
    Public Shared ReadOnly CREDIT_NAME2 As String = "売掛            "
    Public Shared ReadOnly GIFTCARD_NAME As String = "ギフト券        "
    Public Shared ReadOnly COUPON_NAME As String = "金券            "
    Public Shared ReadOnly POINTCHANGE_NAME As String = "ポイント値引    "

    ''' <summary>
    ''' objFlg 0: the in-memory data sets may be read.
    ''' </summary>
    Public Enum DBObjType
        ''' <summary>
        ''' Normal equals 0, which is also the starting value of every flag field above.
        ''' </summary>
        Normal = 0
    End Enum

    Public Enum ObjectAccess
        ''' <summary>
        ''' Enable is the only member, and its value 0 matches the starting value of the flag
        ''' fields.
        ''' </summary>
        Enable = 0
    End Enum

End Class
