' Looks up one goods item by JAN code in DataSets held by DB and works out, for one store, its
' selling price, points, cost prices, tax settings, section data and any promotion rows that
' apply. The public GetPriceRow holds syncPrice, selects candidate GoodsMaster rows and passes
' them to the private overload. The private overload reads only the first row and layers values in
' a fixed order: goods master, store price row, store cost row, set-part costs, then the first
' eligible campaign, MMT rows and member prices. All results go back through ByRef parameters, and
' several are compared with or appended to what the caller passes in, so callers must initialize
' them before each call. Campaign, MMT and member-price entries pass the same tests on disabled
' flag, store, period, time of day and weekday mask.
Imports System.Data.SqlClient
Imports Microsoft.Win32

Partial Public Class DB

    ''' <summary>
    ''' Public entry point. Returns -1 when objFlg is nonzero or no goods DataSet is loaded, 12311
    ''' when any step throws, and otherwise 0. A 0 does not show whether a goods row was found, so
    ''' callers must check whether dataRow was set. Any ByRef output assigned before an exception
    ''' keeps its new value.
    ''' </summary>
    Public Shared Function GetPriceRow(ByVal strJanCode As String, ByVal storeCode As Integer, ByVal caseFlag As Integer, ByVal deleteSearchFlag As Boolean, _
 ByRef dataRow As DataRow, ByRef goodsPrice As Long, ByRef point As Integer, ByRef campaignFlag As Boolean, ByRef sectionName As String, ByRef sectionPoint As Double, ByRef mmtDR As DataRow(), _
 ByRef regularGoodsPrice As Long, ByRef regularPoint As Integer, _
 ByRef campaignGoodsPrice As Long, ByRef campaignPoint As Integer, _
 ByRef memberGoodsPrice As Long, ByRef memberPoint As Integer, _
 ByRef mailMemberGoodsPrice As Long, ByRef mailMemberPoint As Integer, _
 ByRef proMemberGoodsPrice As Long, ByRef proMemberPoint As Integer, _
 ByRef costPrice1 As Double, ByRef costPrice2 As Double, _
 ByRef priceTaxConfig As Integer, ByRef costTaxConfig As Integer _
 ) As Integer

        ' The lock covers the whole lookup, including the private overload and every DataSet read
        ' it makes, so concurrent callers of this method run one at a time.
        SyncLock syncPrice

            'ErrorCode 
            '	0:正常終了
            '12311:エラー

            Dim iRtn As Integer = -1

            ' Bails out with -1 before touching any DataSet; no ByRef output is changed on this
            ' path.
            If objFlg <> 0 Then
                Return iRtn
            End If

            ' Without the goods master nothing can be matched, so -1 is returned instead of
            ' letting Tables() throw.
            If _goodsDataSet Is Nothing Then
                Return iRtn
            End If

            Try
                Dim goodsRow As DataRow() = Nothing
                ' The JAN code can sit in any of three columns. When deleteSearchFlag is False,
                ' rows with a DeletedDay value are excluded; when it is True, deleted goods can
                ' match too.
                If deleteSearchFlag = False Then
                    goodsRow = _goodsDataSet.Tables("GoodsMaster").Select("(JanCode1='" + strJanCode + "' OR JanCode2='" + strJanCode + "' OR JanCode3='" + strJanCode + "') AND (DeletedDay IS NULL)")
                Else
                    goodsRow = _goodsDataSet.Tables("GoodsMaster").Select("(JanCode1='" + strJanCode + "' OR JanCode2='" + strJanCode + "' OR JanCode3='" + strJanCode + "')")
                End If

                ' The overload returns 1 only when the selection is empty. That value decides only
                ' whether the pack-code search below runs; it does not change this method's return
                ' code.
                If GetPriceRow(goodsRow, storeCode, caseFlag, deleteSearchFlag, dataRow, goodsPrice, point, campaignFlag, sectionName, sectionPoint, mmtDR, _
                               regularGoodsPrice, regularPoint, campaignGoodsPrice, campaignPoint, memberGoodsPrice, memberPoint, mailMemberGoodsPrice, mailMemberPoint, proMemberGoodsPrice, proMemberPoint, _
                               costPrice1, costPrice2, priceTaxConfig, costTaxConfig) <> 0 Then
                    ' When no JAN column matched, the same three-column search and the same
                    ' deleted-row rule are applied to the PackJanCode columns.
                    Dim packGoodsRow As DataRow() = Nothing
                    If deleteSearchFlag = False Then
                        packGoodsRow = _goodsDataSet.Tables("GoodsMaster").Select("(PackJanCode1='" + strJanCode + "' OR PackJanCode2='" + strJanCode + "' OR PackJanCode3='" + strJanCode + "') AND (DeletedDay IS NULL)")
                    Else
                        packGoodsRow = _goodsDataSet.Tables("GoodsMaster").Select("(PackJanCode1='" + strJanCode + "' OR PackJanCode2='" + strJanCode + "' OR PackJanCode3='" + strJanCode + "')")
                    End If
                    If Not packGoodsRow Is Nothing AndAlso packGoodsRow.Length > 0 Then
                    End If

                End If

                ' Reached whenever no exception was thrown, whether or not a goods row matched.
                iRtn = 0

            Catch ex As System.Exception

                ' Any exception from the selections or from the private overload ends here, for
                ' example a bad cast of a Null store Price.
                iRtn = 12311
                ' The logged text has the form "12311:<exception message>".
                Dim errMeg = iRtn & ":" & ex.Message
                MyLog.WriteLog(errMeg, MyLog.LogType.E)

            End Try

            Return iRtn

        End SyncLock

    End Function

    ''' <summary>
    ''' Builds all price outputs from the first row of r1. Returns 1 with every output untouched
    ''' when r1 is Nothing or empty, and 0 otherwise. Any nonzero caseFlag selects the case columns
    ''' (CasePrice, CostCasePrice, CasePoint and so on) instead of the unit ones.
    ''' </summary>
    Private Shared Function GetPriceRow(ByVal r1 As DataRow(), ByVal storeCode As Integer, ByVal caseFlag As Integer, ByVal deleteSearchFlag As Boolean, _
 ByRef dataRow As DataRow, ByRef goodsPrice As Long, ByRef point As Integer, ByRef campaignFlag As Boolean, ByRef sectionName As String, ByRef sectionPoint As Double, ByRef mmtDR As DataRow(), _
 ByRef regularGoodsPrice As Long, ByRef regularPoint As Integer, _
 ByRef campaignGoodsPrice As Long, ByRef campaignPoint As Integer, _
 ByRef memberGoodsPrice As Long, ByRef memberPoint As Integer, _
 ByRef mailMemberGoodsPrice As Long, ByRef mailMemberPoint As Integer, _
 ByRef proMemberGoodsPrice As Long, ByRef proMemberPoint As Integer, _
 ByRef costPrice1 As Double, ByRef costPrice2 As Double, _
 ByRef priceTaxConfig As Integer, ByRef costTaxConfig As Integer _
 ) As Integer

        ' Stays 0 on every path that has at least one goods row.
        Dim iRtn As Integer = 0

        If Not (r1 Is Nothing OrElse r1.Length <= 0) Then

            ' Captured once so that every period, time and weekday test below judges the same
            ' instant.
            Dim now = System.DateTime.Now
            Dim campaignItemRow As DataRow()
            Dim mmtItemRow As DataRow()
            Dim memberPriceItemRow As DataRow()

            ' Working price. It starts from the master, may be replaced by the store row and
            ' lowered by a campaign, and is only then copied to the ByRef outputs.
            Dim goodsPriceW As Long = 0     '標準価格
            Dim costPrice1W As Double = 0     '計上原価１
            Dim costPrice2W As Double = 0     '計上原価２

            ' Scratch values. wd holds parsed costs, wd2 first holds the CaseAmount multiplier and
            ' later the summed second cost of set parts, and wd1 holds the summed first cost.
            Dim wd As Double
            Dim wd1 As Double
            Dim wd2 As Double

            ' Unit branch: the master Price and CostPrice/CostPrice2 are used as they are.
            If caseFlag = 0 Then
                ' A Null Price leaves goodsPriceW at 0, which a later store row or campaign may
                ' still replace.
                If Not (r1(0)("Price") Is DBNull.Value) Then
                    goodsPriceW = CLng(r1(0)("Price")) '標準価格
                End If

                If Not (r1(0)("CostPrice") Is DBNull.Value) Then
                    ' TryParse writes straight into the ByRef output. An unparseable value sets it
                    ' to 0, which later lets the set-goods cost step fill it in.
                    Double.TryParse(r1(0)("CostPrice").ToString(), costPrice1) '計上原価１
                End If

                If Not (r1(0)("CostPrice2") Is DBNull.Value) Then
                    Double.TryParse(r1(0)("CostPrice2").ToString(), costPrice2) '計上原価２
                End If
            Else
                ' Case branch: the case price comes from CasePrice. A case cost comes from
                ' CostCasePrice when that is present, parseable and nonzero; otherwise it is the
                ' unit cost times CaseAmount.
                If Not (r1(0)("CasePrice") Is DBNull.Value) Then
                    goodsPriceW = CLng(r1(0)("CasePrice")) 'ケース標準価格
                End If

                wd = 0
                wd1 = 0
                wd2 = 0

                ' Example: CostCasePrice 0 or Null with CostPrice 120 and CaseAmount 24 gives
                ' costPrice1 = 2880. If CaseAmount is Null, unparseable or 0, the multiplier
                ' becomes 1 and costPrice1 = 120.
                If Not (r1(0)("CostCasePrice") Is DBNull.Value) AndAlso Double.TryParse(r1(0)("CostCasePrice").ToString(), wd) AndAlso wd <> 0 Then
                    costPrice1 = wd 'ケース計上原価１
                Else
                    If Not (r1(0)("CostPrice") Is DBNull.Value) Then
                        If Double.TryParse(r1(0)("CostPrice").ToString(), wd) Then
                            If Not (r1(0)("CaseAmount") Is DBNull.Value) Then
                                ' A failed TryParse sets wd2 to 0, so both the failed and the zero
                                ' case reach the fallback multiplier of 1.
                                If Double.TryParse(r1(0)("CaseAmount").ToString(), wd2) = False OrElse wd2 = 0 Then
                                    wd2 = 1
                                End If
                            Else
                                wd2 = 1
                            End If
                            costPrice1 = wd * wd2 'ケース計上原価１
                        End If
                    End If
                End If
                ' Same fallback as for the first cost, applied to the second cost columns.
                If Not (r1(0)("CostCasePrice2") Is DBNull.Value) AndAlso Double.TryParse(r1(0)("CostCasePrice2").ToString(), wd) AndAlso wd <> 0 Then
                    costPrice2 = wd 'ケース計上原価２
                Else
                    If Not (r1(0)("CostPrice2") Is DBNull.Value) Then
                        If Double.TryParse(r1(0)("CostPrice2").ToString(), wd) Then
                            If Not (r1(0)("CaseAmount") Is DBNull.Value) Then
                                If Double.TryParse(r1(0)("CaseAmount").ToString(), wd2) = False OrElse wd2 = 0 Then
                                    wd2 = 1
                                End If
                            Else
                                wd2 = 1
                            End If
                            costPrice2 = wd * wd2 'ケース計上原価２
                        End If
                    End If
                End If
            End If

            ' A Null or unparseable TaxConfig defaults priceTaxConfig to 2. The failed TryParse
            ' had already set it to 0, so the default must come after it.
            If r1(0)("TaxConfig") Is DBNull.Value OrElse Integer.TryParse(r1(0)("TaxConfig").ToString(), priceTaxConfig) = False Then
                priceTaxConfig = 2
            End If
            ' A Null or unparseable CostPriceTaxConfig defaults costTaxConfig to 1.
            If r1(0)("CostPriceTaxConfig") Is DBNull.Value OrElse Integer.TryParse(r1(0)("CostPriceTaxConfig").ToString(), costTaxConfig) = False Then
                costTaxConfig = 1
            End If

            ' A Null Point leaves the caller's point value in place.
            If Not (r1(0)("Point") Is DBNull.Value) Then
                point = CInt(r1(0)("Point")) 'ポイント
            End If

            ' A store-specific GoodsPrice row matched on StoreCode and GoodsCode overrides the
            ' master price. Only its first match is used.
            If Not (_goodsPriceDataSet Is Nothing) Then
                Dim goodsPriceRows As DataRow() = _goodsPriceDataSet.Tables("GoodsPrice").Select("StoreCode='" + storeCode.ToString() + "' AND GoodsCode='" + r1(0)("GoodsCode").ToString() + "'")
                If Not (goodsPriceRows Is Nothing OrElse goodsPriceRows.Length <= 0) Then
                    If caseFlag = 0 Then

                        ' Price (CasePrice in the case branch) is read without a DBNull check, so
                        ' a store row must carry a value there. A Null raises an exception that
                        ' the public overload reports as 12311.
                        goodsPriceW = CLng(goodsPriceRows(0)("Price")) 'マスタ登録標準価格

                        ' The store's point replaces the master point only when it is non-Null;
                        ' otherwise the master or caller value stays.
                        If Not (goodsPriceRows(0)("Point") Is DBNull.Value) Then
                            point = CInt(goodsPriceRows(0)("Point")) 'マスタ登録ポイント
                        End If
                    Else
                        goodsPriceW = CLng(goodsPriceRows(0)("CasePrice")) 'マスタ登録ケース標準価格

                        If Not (goodsPriceRows(0)("CasePoint") Is DBNull.Value) Then
                            point = CInt(goodsPriceRows(0)("CasePoint")) 'マスタ登録ケースポイント
                        End If
                    End If
                End If
            End If

            ' A store-specific GoodsCostPrice row overrides cost prices. Each cost field is
            ' replaced only when its column parses, so a Null column keeps the master-derived
            ' value.
            If Not (_goodsCostPriceDataSet Is Nothing) Then
                Dim goodsCostPriceRows As DataRow() = _goodsCostPriceDataSet.Tables("GoodsCostPrice").Select("StoreCode='" + storeCode.ToString() + "' AND GoodsCode='" + r1(0)("GoodsCode").ToString() + "'")
                If Not (goodsCostPriceRows Is Nothing OrElse goodsCostPriceRows.Length <= 0) Then
                    ' Unit costs: CostPrice and CostPrice2 are taken as they are. wd is reset
                    ' first so each parse starts clean.
                    If caseFlag = 0 Then
                        wd = 0
                        If Not (goodsCostPriceRows(0)("CostPrice") Is DBNull.Value) Then
                            If Double.TryParse(goodsCostPriceRows(0)("CostPrice").ToString(), wd) Then
                                costPrice1 = wd 'マスタ登録計上原価１
                            End If
                        End If
                        wd = 0
                        If Not (goodsCostPriceRows(0)("CostPrice2") Is DBNull.Value) Then
                            If Double.TryParse(goodsCostPriceRows(0)("CostPrice2").ToString(), wd) Then
                                costPrice2 = wd 'マスタ登録計上原価２
                            End If
                        End If
                    Else
                        wd = 0
                        ' Unlike the master check, a parseable CostCasePrice of 0 is accepted here
                        ' and replaces costPrice1.
                        If Not (goodsCostPriceRows(0)("CostCasePrice") Is DBNull.Value) AndAlso Double.TryParse(goodsCostPriceRows(0)("CostCasePrice").ToString(), wd) Then
                            costPrice1 = wd 'ケース計上原価１
                        Else
                            wd = 0
                            wd2 = 0
                            ' With no store case cost, the store unit cost is multiplied by the
                            ' goods master's CaseAmount (1 when that is missing or 0). If the
                            ' store CostPrice is also Null, costPrice1 keeps its earlier value.
                            If Not (goodsCostPriceRows(0)("CostPrice") Is DBNull.Value) Then
                                If Double.TryParse(goodsCostPriceRows(0)("CostPrice").ToString(), wd) Then
                                    If Not (r1(0)("CaseAmount") Is DBNull.Value) Then
                                        If Double.TryParse(r1(0)("CaseAmount").ToString(), wd2) = False OrElse wd2 = 0 Then
                                            wd2 = 1
                                        End If
                                    Else
                                        wd2 = 1
                                    End If
                                    costPrice1 = wd * wd2 'ケース計上原価１
                                End If
                            End If
                        End If
                        wd = 0
                        ' Same rule for the second cost: a store CostCasePrice2 wins, else the
                        ' store CostPrice2 times CaseAmount, else the earlier value stays.
                        If Not (goodsCostPriceRows(0)("CostCasePrice2") Is DBNull.Value) AndAlso Double.TryParse(goodsCostPriceRows(0)("CostCasePrice2").ToString(), wd) Then
                            costPrice2 = wd 'ケース計上原価２
                        Else
                            wd = 0
                            wd2 = 0
                            If Not (goodsCostPriceRows(0)("CostPrice2") Is DBNull.Value) Then
                                If Double.TryParse(goodsCostPriceRows(0)("CostPrice2").ToString(), wd) Then
                                    If Not (r1(0)("CaseAmount") Is DBNull.Value) Then
                                        If Double.TryParse(r1(0)("CaseAmount").ToString(), wd2) = False OrElse wd2 = 0 Then
                                            wd2 = 1
                                        End If
                                    Else
                                        wd2 = 1
                                    End If
                                    costPrice2 = wd * wd2 'ケース計上原価２
                                End If
                            End If
                        End If
                    End If
                End If
            End If


            'セット商品の計上原価を設定
            wd = 0
            ' Runs only while a cost is still 0. It then treats the goods as a set and sums the
            ' costs of its parts.
            If costPrice1 = 0 OrElse costPrice2 = 0 Then

                ' The GoodsCode must parse as a nonzero number, because the parts lookup is keyed
                ' by a Double code.
                If Double.TryParse(r1(0)("GoodsCode").ToString(), wd) AndAlso wd <> 0 Then
                    Dim goodsCode As Double()
                    Dim goodsNum As Integer()
                    ' The parts lookup must return 0 and give a non-empty code array with a
                    ' quantity array of the same length. Otherwise the costs are left as they are.
                    If GetPartsGoodsBySetGoodsCode(storeCode, wd, goodsCode, goodsNum) = 0 Then
                        If Not (goodsCode Is Nothing) AndAlso goodsCode.Length > 0 Then
                            If Not (goodsNum Is Nothing) AndAlso goodsCode.Length = goodsNum.Length Then

                                wd1 = 0
                                wd2 = 0

                                Dim costPrice1Tmp As Double = 0
                                Dim costPrice2Tmp As Double = 0

                                ' Each part's cost is its unit cost times its quantity. Example:
                                ' part A with cost 100 and quantity 2, plus part B with master
                                ' cost 50 and store cost 40 and quantity 1, gives 200 + 40 = 240.
                                For i As Integer = 0 To goodsCode.Length - 1

                                    Dim dtrw As DataRow = Nothing

                                    Dim costPr As Double = 0
                                    Dim costPr2 As Double = 0

                                    ' Reset for each part, so a part with no data adds 0 rather
                                    ' than the previous part's figure.
                                    costPrice1Tmp = 0
                                    costPrice2Tmp = 0

                                    ' First pass for a part: costs from its goods information row.
                                    If GetGoodsInfo(goodsCode(i).ToString(), True, dtrw) = 0 AndAlso Not dtrw Is Nothing Then

                                        If Not (dtrw("CostPrice") Is DBNull.Value) Then
                                            If Double.TryParse(dtrw("CostPrice").ToString(), costPr) Then
                                                costPrice1Tmp = costPr * goodsNum(i)
                                            End If
                                        End If

                                        If Not (dtrw("CostPrice2") Is DBNull.Value) Then
                                            If Double.TryParse(dtrw("CostPrice2").ToString(), costPr2) Then
                                                costPrice2Tmp = costPr2 * goodsNum(i)
                                            End If
                                        End If

                                    End If

                                    Dim dtrw2 As DataRow = Nothing

                                    ' Second pass: the store cost row for the part overrides the
                                    ' first pass, one field at a time, wherever that field parses.
                                    If GetGoodsCostStorePriceByGoodsCode(storeCode, goodsCode(i), dtrw2) = 0 AndAlso Not dtrw2 Is Nothing Then

                                        costPr = 0
                                        costPr2 = 0

                                        If Not (dtrw2("CostPrice") Is DBNull.Value) Then
                                            If Double.TryParse(dtrw2("CostPrice").ToString(), costPr) Then
                                                costPrice1Tmp = costPr * goodsNum(i)
                                            End If
                                        End If

                                        If Not (dtrw2("CostPrice2") Is DBNull.Value) Then
                                            If Double.TryParse(dtrw2("CostPrice2").ToString(), costPr2) Then
                                                costPrice2Tmp = costPr2 * goodsNum(i)
                                            End If
                                        End If
                                    End If

                                    ' The running totals take whichever per-part value survived
                                    ' both passes.
                                    wd1 = wd1 + costPrice1Tmp
                                    wd2 = wd2 + costPrice2Tmp

                                Next

                                ' Only a cost that is still 0 takes the summed value. A cost
                                ' already set from a master or store row is kept.
                                If costPrice1 = 0 Then
                                    costPrice1 = wd1
                                End If

                                If costPrice2 = 0 Then
                                    costPrice2 = wd2
                                End If

                            End If
                        End If
                    End If
                End If
            End If

            ' Regular values are captured after the store overrides but before any campaign, so
            ' they stay the non-campaign price and point.
            regularGoodsPrice = goodsPriceW
            regularPoint = point

            ' Campaigns are tried in descending CampaignCode order, and only the first one that
            ' passes every test is used.
            campaignItemRow = _campaignItemDataSet.Tables("CampaignGoods").Select("GoodsCode='" + r1(0)("GoodsCode").ToString() + "'", "CampaignCode DESC")
            If Not (campaignItemRow Is Nothing OrElse campaignItemRow.Length <= 0) Then
                For i As Integer = 0 To campaignItemRow.Length - 1
                    Dim campaignRow As DataRow() = _campaignDataSet.Tables("CampaignMaster").Select("CampaignCode = '" + campaignItemRow(i)("CampaignCode").ToString() + "'")
                    If Not (campaignRow Is Nothing OrElse campaignRow.Length <= 0) Then
                        ' A campaign with Disenabled set is skipped. A Null value counts as
                        ' enabled.
                        If Not (campaignRow(0)("Disenabled") Is DBNull.Value) AndAlso CBool(campaignRow(0)("Disenabled")) Then
                            Continue For
                        End If
                        Dim wkparam As Integer
                        ' A StoreCode of 0, below 0 or Null applies to all stores; a positive code
                        ' must equal storeCode.
                        If Not campaignRow(0)("StoreCode") Is DBNull.Value Then
                            wkparam = CInt(campaignRow(0)("StoreCode"))
                            If wkparam > 0 AndAlso wkparam <> storeCode Then
                                Continue For
                            End If
                        End If
                        If Not campaignRow(0)("StartPeriod") Is DBNull.Value Then
                            If now < CDate(campaignRow(0)("StartPeriod")) Then
                                Continue For
                            End If
                        End If
                        If Not campaignRow(0)("EndPeriod") Is DBNull.Value Then
                            ' The end test subtracts one minute, so a campaign is still live up to
                            ' one minute after EndPeriod. Example: EndPeriod 18:00:00 is still
                            ' live at 18:00:30 (17:59:30 < 18:00) and is skipped from 18:01:00 on.
                            If now.AddMinutes(-1) >= CDate(campaignRow(0)("EndPeriod")) Then
                                Continue For
                            End If
                        End If
                        If Not campaignRow(0)("StartTime") Is DBNull.Value Then
                            ' Only the time-of-day part is compared, so the StartTime/EndTime
                            ' window repeats on each day.
                            If now.TimeOfDay < CDate(campaignRow(0)("StartTime")).TimeOfDay Then
                                Continue For
                            End If
                        End If
                        If Not campaignRow(0)("EndTime") Is DBNull.Value Then
                            If now.AddMinutes(-1).TimeOfDay >= CDate(campaignRow(0)("EndTime")).TimeOfDay Then
                                Continue For
                            End If
                        End If
                        ' DayOfWeek is a bitmask with Sunday = 1, Monday = 2 and so on up to
                        ' Saturday = 64. The body runs when today's bit is clear, so a set bit
                        ' excludes that day and Null (0) allows every day. Example: 65 (Sunday +
                        ' Saturday) applies Monday to Friday.
                        Dim wkDayOfWeek As Integer = IIf(campaignRow(0)("DayOfWeek") Is DBNull.Value, 0, campaignRow(0)("DayOfWeek"))
                        If (now.DayOfWeek = DayOfWeek.Sunday AndAlso (wkDayOfWeek And 1) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Monday AndAlso (wkDayOfWeek And 2) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Tuesday AndAlso (wkDayOfWeek And 4) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Wednesday AndAlso (wkDayOfWeek And 8) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Thursday AndAlso (wkDayOfWeek And 16) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Friday AndAlso (wkDayOfWeek And 32) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Saturday AndAlso (wkDayOfWeek And 64) = 0) _
                        Then
                            ' The campaign price replaces the current price only when it is
                            ' strictly lower. In that case campaignFlag and point follow it. When
                            ' Price is Null, campaignGoodsPrice keeps whatever value it already
                            ' had, and the current price stays.
                            If caseFlag = 0 Then
                                ' campaignGoodsPrice and campaignPoint are written whenever the
                                ' campaign has a price, even if that price is not lower. An
                                ' unparseable Point sets campaignPoint to 0.
                                If campaignItemRow(i)("Price") IsNot DBNull.Value Then
                                    campaignGoodsPrice = CLng(campaignItemRow(i)("Price"))
                                    If campaignItemRow(i)("Point") IsNot DBNull.Value Then
                                        Integer.TryParse(campaignItemRow(i)("Point").ToString(), campaignPoint)
                                    End If
                                    ' campaignFlag is only ever set to True here, never reset, so
                                    ' its starting value comes from the caller.
                                    If campaignGoodsPrice < goodsPriceW Then
                                        goodsPriceW = campaignGoodsPrice
                                        campaignFlag = True
                                        point = campaignPoint
                                    End If
                                End If
                            Else
                                If campaignItemRow(i)("CasePrice") IsNot DBNull.Value Then
                                    campaignGoodsPrice = CLng(campaignItemRow(i)("CasePrice"))
                                    If campaignItemRow(i)("CasePoint") IsNot DBNull.Value Then
                                        Integer.TryParse(campaignItemRow(i)("CasePoint").ToString(), campaignPoint)
                                    End If
                                    If campaignGoodsPrice < goodsPriceW Then
                                        goodsPriceW = campaignGoodsPrice
                                        campaignFlag = True
                                        point = campaignPoint
                                    End If
                                End If
                            End If
                            ' Leaves after the first campaign that passed the tests, even when its
                            ' price was Null or not lower. A campaign excluded by its weekday mask
                            ' does not stop the loop.
                            Exit For
                        End If
                    End If
                Next
            End If

            ' The final selling price is the campaign-adjusted working price.
            goodsPrice = goodsPriceW

            ' MMT entries are considered only for unit sales (caseFlag 0). They use the same
            ' disabled, store, period, time and weekday tests in descending MmtCode order.
            mmtItemRow = _mmtItemDataSet.Tables("MmtGoods").Select("GoodsCode='" + r1(0)("GoodsCode").ToString() + "'", "MmtCode DESC")
            If caseFlag = 0 AndAlso Not (mmtItemRow Is Nothing OrElse mmtItemRow.Length <= 0) Then
                For i As Integer = 0 To mmtItemRow.Length - 1
                    Dim mmtRow As DataRow() = _mmtDataSet.Tables("MmtMaster").Select("MmtCode='" + mmtItemRow(i)("MmtCode").ToString() + "'")
                    If Not (mmtRow Is Nothing OrElse mmtRow.Length <= 0) Then
                        If Not (mmtRow(0)("Disenabled") Is DBNull.Value) AndAlso CBool(mmtRow(0)("Disenabled")) Then
                            Continue For
                        End If
                        Dim wkparam As Integer
                        If Not mmtRow(0)("StoreCode") Is DBNull.Value Then
                            wkparam = CInt(mmtRow(0)("StoreCode"))
                            If wkparam > 0 AndAlso wkparam <> storeCode Then
                                Continue For
                            End If
                        End If
                        If Not mmtRow(0)("StartPeriod") Is DBNull.Value Then
                            If now < CDate(mmtRow(0)("StartPeriod")) Then
                                Continue For
                            End If
                        End If
                        If Not mmtRow(0)("EndPeriod") Is DBNull.Value Then
                            If now.AddMinutes(-1) >= CDate(mmtRow(0)("EndPeriod")) Then
                                Continue For
                            End If
                        End If
                        If Not mmtRow(0)("StartTime") Is DBNull.Value Then
                            If now.TimeOfDay < CDate(mmtRow(0)("StartTime")).TimeOfDay Then
                                Continue For
                            End If
                        End If
                        If Not mmtRow(0)("EndTime") Is DBNull.Value Then
                            If now.AddMinutes(-1).TimeOfDay >= CDate(mmtRow(0)("EndTime")).TimeOfDay Then
                                Continue For
                            End If
                        End If
                        Dim wkDayOfWeek As Integer = IIf(mmtRow(0)("DayOfWeek") Is DBNull.Value, 0, mmtRow(0)("DayOfWeek"))
                        If (now.DayOfWeek = DayOfWeek.Sunday AndAlso (wkDayOfWeek And 1) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Monday AndAlso (wkDayOfWeek And 2) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Tuesday AndAlso (wkDayOfWeek And 4) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Wednesday AndAlso (wkDayOfWeek And 8) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Thursday AndAlso (wkDayOfWeek And 16) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Friday AndAlso (wkDayOfWeek And 32) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Saturday AndAlso (wkDayOfWeek And 64) = 0) _
                        Then
                            ' Appends the first eligible MmtMaster row to the caller's array and
                            ' keeps its earlier entries. Example: a 2-element mmtDR grows to 3
                            ' elements with the new row at index 2. At most one row is added per
                            ' call.
                            If mmtDR Is Nothing OrElse mmtDR.Length = 0 Then
                                ReDim mmtDR(0)
                            Else
                                ReDim Preserve mmtDR(mmtDR.Length)
                            End If
                            mmtDR(mmtDR.Length - 1) = mmtRow(0)
                            Exit For
                        End If
                    End If
                Next
            End If

            ' Unlike campaigns, every matching member-price entry is examined. The code keeps the
            ' lowest positive price separately for the member, mail-member and pro-member tiers.
            memberPriceItemRow = _memberPriceItemDataSet.Tables("MemberPriceGoods").Select("GoodsCode='" + r1(0)("GoodsCode").ToString() + "'")
            If Not (memberPriceItemRow Is Nothing OrElse memberPriceItemRow.Length <= 0) Then
                For i As Integer = 0 To memberPriceItemRow.Length - 1
                    Dim memberPriceRow As DataRow() = _memberPriceDataSet.Tables("MemberPriceMaster").Select("MemberPriceCode = '" + memberPriceItemRow(i)("MemberPriceCode").ToString() + "'")
                    If Not (memberPriceRow Is Nothing OrElse memberPriceRow.Length <= 0) Then
                        If Not (memberPriceRow(0)("Disenabled") Is DBNull.Value) AndAlso CBool(memberPriceRow(0)("Disenabled")) Then
                            Continue For
                        End If
                        Dim wkparam As Integer
                        If Not memberPriceRow(0)("StoreCode") Is DBNull.Value Then
                            wkparam = CInt(memberPriceRow(0)("StoreCode"))
                            If wkparam > 0 AndAlso wkparam <> storeCode Then
                                Continue For
                            End If
                        End If
                        If Not memberPriceRow(0)("StartPeriod") Is DBNull.Value Then
                            If now < CDate(memberPriceRow(0)("StartPeriod")) Then
                                Continue For
                            End If
                        End If
                        If Not memberPriceRow(0)("EndPeriod") Is DBNull.Value Then
                            If now.AddMinutes(-1) >= CDate(memberPriceRow(0)("EndPeriod")) Then
                                Continue For
                            End If
                        End If
                        If Not memberPriceRow(0)("StartTime") Is DBNull.Value Then
                            If now.TimeOfDay < CDate(memberPriceRow(0)("StartTime")).TimeOfDay Then
                                Continue For
                            End If
                        End If
                        If Not memberPriceRow(0)("EndTime") Is DBNull.Value Then
                            If now.AddMinutes(-1).TimeOfDay >= CDate(memberPriceRow(0)("EndTime")).TimeOfDay Then
                                Continue For
                            End If
                        End If
                        Dim wkDayOfWeek As Integer = IIf(memberPriceRow(0)("DayOfWeek") Is DBNull.Value, 0, memberPriceRow(0)("DayOfWeek"))
                        If (now.DayOfWeek = DayOfWeek.Sunday AndAlso (wkDayOfWeek And 1) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Monday AndAlso (wkDayOfWeek And 2) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Tuesday AndAlso (wkDayOfWeek And 4) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Wednesday AndAlso (wkDayOfWeek And 8) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Thursday AndAlso (wkDayOfWeek And 16) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Friday AndAlso (wkDayOfWeek And 32) = 0) _
                        OrElse (now.DayOfWeek = DayOfWeek.Saturday AndAlso (wkDayOfWeek And 64) = 0) _
                        Then

                            ' Prices go through Integer.TryParse, so a value that does not parse
                            ' as an integer is skipped.
                            Dim wkPrice As Integer = 0
                            Dim wkPoint As Integer = 0

                            If caseFlag = 0 Then
                                ' The caller's incoming value takes part in the comparison, and
                                ' any value of 0 or below counts as unset. Example: starting from
                                ' 0, entries of 500 and 450 leave 450. A tie does not replace the
                                ' earlier entry, because the test is strictly greater.
                                If Not (memberPriceItemRow(i)("Price") Is DBNull.Value) AndAlso Integer.TryParse(memberPriceItemRow(i)("Price").ToString(), wkPrice) AndAlso wkPrice > 0 Then
                                    If memberGoodsPrice <= 0 OrElse memberGoodsPrice > wkPrice Then
                                        memberGoodsPrice = wkPrice
                                        If Not (memberPriceItemRow(i)("Point") Is DBNull.Value) Then
                                            Integer.TryParse(memberPriceItemRow(i)("Point").ToString(), wkPoint)
                                        End If
                                        ' The point goes with the chosen price and is 0 when that
                                        ' entry's Point is Null or unparseable.
                                        memberPoint = wkPoint
                                    End If
                                End If

                                ' Reset between tiers so that a failed parse for one tier does not
                                ' carry a price or point into the next.
                                wkPrice = 0
                                wkPoint = 0

                                If Not (memberPriceItemRow(i)("MailPrice") Is DBNull.Value) AndAlso Integer.TryParse(memberPriceItemRow(i)("MailPrice").ToString(), wkPrice) AndAlso wkPrice > 0 Then
                                    If mailMemberGoodsPrice <= 0 OrElse mailMemberGoodsPrice > wkPrice Then
                                        mailMemberGoodsPrice = wkPrice
                                        If Not (memberPriceItemRow(i)("MailPoint") Is DBNull.Value) Then
                                            Integer.TryParse(memberPriceItemRow(i)("MailPoint").ToString(), wkPoint)
                                        End If
                                        mailMemberPoint = wkPoint
                                    End If
                                End If

                                wkPrice = 0
                                wkPoint = 0

                                If Not (memberPriceItemRow(i)("ProPrice") Is DBNull.Value) AndAlso Integer.TryParse(memberPriceItemRow(i)("ProPrice").ToString(), wkPrice) AndAlso wkPrice > 0 Then
                                    If proMemberGoodsPrice <= 0 OrElse proMemberGoodsPrice > wkPrice Then
                                        proMemberGoodsPrice = wkPrice
                                        If Not (memberPriceItemRow(i)("ProPoint") Is DBNull.Value) Then
                                            Integer.TryParse(memberPriceItemRow(i)("ProPoint").ToString(), wkPoint)
                                        End If
                                        proMemberPoint = wkPoint
                                    End If
                                End If
                            Else
                                ' Case branch: the same lowest-price rule applied to the
                                ' CasePrice, MailCasePrice and ProCasePrice columns and their case
                                ' points.
                                If Not (memberPriceItemRow(i)("CasePrice") Is DBNull.Value) AndAlso Integer.TryParse(memberPriceItemRow(i)("CasePrice").ToString(), wkPrice) AndAlso wkPrice > 0 Then
                                    If memberGoodsPrice <= 0 OrElse memberGoodsPrice > wkPrice Then
                                        memberGoodsPrice = wkPrice
                                        If Not (memberPriceItemRow(i)("CasePoint") Is DBNull.Value) Then
                                            Integer.TryParse(memberPriceItemRow(i)("CasePoint").ToString(), wkPoint)
                                        End If
                                        memberPoint = wkPoint
                                    End If
                                End If

                                wkPrice = 0
                                wkPoint = 0

                                If Not (memberPriceItemRow(i)("MailCasePrice") Is DBNull.Value) AndAlso Integer.TryParse(memberPriceItemRow(i)("MailCasePrice").ToString(), wkPrice) AndAlso wkPrice > 0 Then
                                    If mailMemberGoodsPrice <= 0 OrElse mailMemberGoodsPrice > wkPrice Then
                                        mailMemberGoodsPrice = wkPrice
                                        If Not (memberPriceItemRow(i)("MailCasePoint") Is DBNull.Value) Then
                                            Integer.TryParse(memberPriceItemRow(i)("MailCasePoint").ToString(), wkPoint)
                                        End If
                                        mailMemberPoint = wkPoint
                                    End If
                                End If

                                wkPrice = 0
                                wkPoint = 0

                                If Not (memberPriceItemRow(i)("ProCasePrice") Is DBNull.Value) AndAlso Integer.TryParse(memberPriceItemRow(i)("ProCasePrice").ToString(), wkPrice) AndAlso wkPrice > 0 Then
                                    If proMemberGoodsPrice <= 0 OrElse proMemberGoodsPrice > wkPrice Then
                                        proMemberGoodsPrice = wkPrice
                                        If Not (memberPriceItemRow(i)("ProCasePoint") Is DBNull.Value) Then
                                            Integer.TryParse(memberPriceItemRow(i)("ProCasePoint").ToString(), wkPoint)
                                        End If
                                        proMemberPoint = wkPoint
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Section data comes from the first SectionMaster row with the goods' SectionCode. If
            ' none matches, sectionName and sectionPoint keep the caller's values.
            If Not (_sectionDataSet Is Nothing) Then
                Dim sectionRows As DataRow() = _sectionDataSet.Tables("SectionMaster").Select("SectionCode='" + r1(0)("SectionCode").ToString() + "'")
                If Not (sectionRows Is Nothing OrElse sectionRows.Length <= 0) Then
                    sectionName = sectionRows(0)("SectionName").ToString()
                    ' A Null or unparseable section Point defaults sectionPoint to 1. The failed
                    ' parse had set it to 0 before this line.
                    If sectionRows(0)("Point") Is DBNull.Value OrElse Double.TryParse(sectionRows(0)("Point").ToString(), sectionPoint) = False Then
                        sectionPoint = 1
                    End If
                End If
            End If

            ' Set last, so a caller that sees dataRow assigned knows the calculation above ran
            ' through without throwing.
            dataRow = r1(0)

        Else
            ' No goods rows: signals the caller to try the pack JAN codes. All outputs stay
            ' untouched.
            iRtn = 1
        End If

        Return iRtn

    End Function
End Class
