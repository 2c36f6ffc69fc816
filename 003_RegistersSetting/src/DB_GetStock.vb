Imports System.Data.OleDb

Partial Public Class DB

#Region "GetStock"

    ''' <summary>
    ''' 检查商品库存信息
    ''' </summary>
    ''' <param name="storeCode">店铺代码</param>
    ''' <param name="goodsCode">商品代码</param>
    ''' <param name="stockDay">库存日</param>
    ''' <param name="calcStock">数据库库存时，经计算的库存信息</param>
    ''' <param name="stockInputDay">实际录入库存的日期</param>
    ''' <param name="stockInputDayStock">实际录入库存的日期的库存数量</param>
    ''' <returns>错误コード</returns>
    Public Shared Function GetStock( _
                                     ByVal storeCode As Integer, _
                                     ByVal goodsCode As Double, _
                                     ByVal stockDay As DateTime, _
                                     ByRef calcStock As Double, _
                                     ByRef stockInputDay As DateTime, _
                                     ByRef stockInputDayStock As Double, _
                                     ByVal preStockDay As DateTime, _
                                     ByRef preSupply As Double, _
                                     ByRef preSold As Double, _
                                     ByVal putOn As Integer _
                                    ) As Integer
        ' Works out one item's stock for stockDay and, when preStockDay is set, the amounts
        ' received and sold in (preStockDay, stockDay]. Returns 0 on success, 13072 if any step
        ' throws (the message is logged), and -1 when objFlg is not 0, in which case nothing is
        ' read. The lock is needed because the slip DataViews are shared and their RowFilter is
        ' rewritten on every pass. Two callers running at once would read each other's filters and
        ' get wrong totals.
        SyncLock syncObject
            ' errorNum is declared inside the lock, so each call has its own copy. It starts at -1
            ' and is overwritten only inside the objFlg branch. The Try body sets it to 0 when it
            ' reaches its end, and the Catch sets it to 13072. The skipped case therefore reaches
            ' the caller with no assignment of its own.
            Dim errorNum As Integer = -1
            ' Holds the StockMaster rows for this store and goods pair. Only element 0 is read. An
            ' empty result leaves calcStock, stockInputDay and stockInputDayStock at the values
            ' reset below, so a goods code with no master row starts from 0 stock and has no lower
            ' date bound.
            Dim stockMasterRows() As DataRow
            ' Holds the StockMonthMaster rows for the same store and goods pair and for stockDay.
            ' A first row with a non-null Stock decides whether the four slip sources are totalled
            ' and whether anything is saved.
            Dim stockMonthMasterRows() As DataRow

            ' These four flags pick Case 1 or Case 2 for the window ending at stockDay, for
            ' supply, outstore, checked receipts and unchecked receipts in that order. They are
            ' assigned only inside the stockDay branch, so outside it they keep the Integer
            ' default of 0, which matches no Case.
            Dim supplyFlg As Integer
            Dim outFlg As Integer
            Dim receiptCheckedFlg As Integer
            Dim receiptUncheckedFlg As Integer

            ' The same four choices, for the prior window that runs from preStockDay to stockDay.
            ' They are set apart from the flags above, so the two windows can be totalled by
            ' different paths without touching each other's settings.
            Dim preSupplyFlg As Integer
            Dim preOutFlg As Integer
            Dim preReceiptCheckedFlg As Integer
            Dim preReceiptUncheckedFlg As Integer

            ' yetSupply collects units that came in after stockInputDay up to stockDay. yetOut
            ' collects units that went out in the same window. Both are Doubles fed from Integer
            ' counts, and both are folded into calcStock once all four sources have been read.
            Dim yetSupply As Double
            Dim yetOut As Double

            ' caseAmount is units per case for the slip row being read, and countQ is that row's
            ' parsed loose or case count. yetCount is the per-source total used by the Case 2
            ' paths. monthFlg records whether a StockMonthMaster snapshot supplied calcStock.
            Dim caseAmount As Integer
            Dim countQ As Integer
            Dim yetCount As Double
            Dim monthFlg As Integer

            ' The ByRef outputs are reset first, so a failed or skipped lookup returns 0 and
            ' DateTime.MinValue instead of the caller's old values.
            calcStock = 0
            ' stockInputDay is the lower bound of every slip filter in the stockDay window.
            ' Resetting it here stops a date left over from the caller from narrowing the totals
            ' when the master row has no ModifyDay.
            stockInputDay = Nothing
            ' stockInputDayStock is added into calcStock in the final sum. A stale caller value
            ' left here would be counted as stock even when no master row exists.
            stockInputDayStock = 0

            ' The running totals are locals, set to 0 before any branch. Each call therefore
            ' starts its sums from nothing, even when only some of the slip DataSets are loaded.
            yetSupply = 0
            yetOut = 0
            countQ = 0
            yetCount = 0
            caseAmount = 0
            ' monthFlg 0 means no usable snapshot was found. Only the StockMonthMaster check below
            ' can change it to 1.
            monthFlg = 0

            ' objFlg is shared state that is read while the lock is held. When it is not 0, none
            ' of the DataSets, views or the adapter are touched. The outputs keep the reset
            ' values, and preSupply and preSold keep what the caller passed.
            If (objFlg = 0) Then
                ' The master lookup, the snapshot lookup, every slip total and the database save
                ' all run inside this one Try. An exception at any of these steps lands in the
                ' single Catch below. That includes an expression error raised by Select, Compute
                ' or a RowFilter assignment from the concatenated filter text.
                Try

                    ' Store and goods codes are compared as quoted text. If several rows match,
                    ' only the first in GoodsCode order is used.
                    stockMasterRows = _stockDataSet.Tables("StockMaster").Select("StoreCode='" & storeCode & _
                                                                         "' AND GoodsCode='" & _
                                                                         goodsCode & "'", _
                                                                         "GoodsCode ASC")

                    ' DataTable.Select returns an empty array when no row matches. The length test
                    ' is what skips a missing master row, and the Nothing test is an extra guard.
                    If (Not stockMasterRows Is Nothing) AndAlso (stockMasterRows.Length > 0) Then
                        ' Each column is checked for DBNull separately. A master row with only
                        ' some fields filled still supplies those fields, and the others keep
                        ' their reset values.
                        If Not (stockMasterRows(0)("Stock") Is System.DBNull.Value) Then
                            ' Double.TryParse sets calcStock to 0 when Stock does not parse. The
                            ' same applies to InputStock below.
                            Double.TryParse(stockMasterRows(0)("Stock").ToString(), calcStock)
                        End If
                        ' ModifyDay becomes stockInputDay, the exclusive lower bound for the slip
                        ' filters of the stockDay window. Example: with ModifyDay at day 10 and
                        ' stockDay at day 20, slips from just after day 10 up to and including day
                        ' 20 are counted. A slip stamped exactly at day 10 is left out.
                        If Not (stockMasterRows(0)("ModifyDay") Is System.DBNull.Value) Then
                            ' A ModifyDay that does not parse leaves stockInputDay at
                            ' DateTime.MinValue, which the code below treats as having no input
                            ' date.
                            DateTime.TryParse(stockMasterRows(0)("ModifyDay").ToString(), _
                                              stockInputDay)
                        End If
                        ' InputStock is the quantity recorded at ModifyDay. The final sum adds it
                        ' to calcStock together with the Stock value read just above, so both
                        ' master fields count toward the result.
                        If Not (stockMasterRows(0)("InputStock") Is System.DBNull.Value) Then
                            Double.TryParse(stockMasterRows(0)("InputStock").ToString(), _
                                            stockInputDayStock)
                        End If
                    End If

                    ' The snapshot is matched on InputDay equal to stockDay as text. It is read
                    ' after the master, so its Stock wins when present.
                    stockMonthMasterRows = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & _
                                                                        "' AND GoodsCode='" & _
                                                                        goodsCode & "' AND InputDay='" & stockDay & _
                                                                        "'", _
                                                                        "GoodsCode ASC")
                    ' A snapshot row with a non-null Stock replaces the master Stock read above
                    ' and sets monthFlg. That skips every slip total and the save below, so
                    ' calcStock is returned as the stored snapshot value. stockInputDayStock is
                    ' still the master's value.
                    If (Not stockMonthMasterRows Is Nothing) AndAlso (stockMonthMasterRows.Length > 0) Then
                        ' Only Stock is taken from the snapshot row. ModifyDay and InputStock from
                        ' the master still stand, so stockInputDay and stockInputDayStock are
                        ' returned with master values even when the snapshot decides calcStock.
                        If Not (stockMonthMasterRows(0)("Stock") Is System.DBNull.Value) Then
                            ' If this Stock value fails to parse, TryParse leaves calcStock at 0.
                            ' monthFlg is still set on the next line, so 0 is returned as the
                            ' stock and no slip totals run.
                            Double.TryParse(stockMonthMasterRows(0)("Stock").ToString(), calcStock)
                            ' monthFlg is tested in just one place, the check that gates the four
                            ' slip sources and the save. The prior-window totals further down do
                            ' not look at it.
                            monthFlg = 1
                        End If
                    End If

                    ' When stockDay is Nothing (DateTime.MinValue), no slips are totalled and
                    ' nothing is saved. calcStock is then just the master or snapshot Stock, and
                    ' preSupply and preSold are left as the caller passed them.
                    If (Not stockDay = Nothing) Then

                        ' Each flag picks how its slip source is totalled. 1 filters the shared
                        ' RDataView and sums row by row. 2 sums the JoinSlip table with Compute
                        ' and adds case lines found with Select.
                        supplyFlg = 1
                        ' Outstore for the stockDay window uses the same Case 1 view pattern as
                        ' supply, but its totals go into yetOut.
                        outFlg = 1
                        ' The checked receipt source is read through
                        ' _receiptSlipSumCheckedRDataView when this flag is 1.
                        receiptCheckedFlg = 1
                        ' The unchecked receipt source is read through
                        ' _receiptSlipSumUncheckedRDataView when this flag is 1.
                        receiptUncheckedFlg = 1

                        ' The prior-window flags are assigned here too, so they hold 1 only when
                        ' stockDay is set. The prior window itself is reached only inside this
                        ' same branch.
                        preSupplyFlg = 1
                        preOutFlg = 1
                        preReceiptCheckedFlg = 1
                        preReceiptUncheckedFlg = 1

                        ' This test separates a stored snapshot from a computed value. With
                        ' monthFlg at 1, the four slip sources, the final sum and the save are all
                        ' skipped together, and the method goes straight on to the prior window.
                        If (monthFlg = 0) Then

                            ' 仕入合計
                            If (Not _supplySlipDataSet Is Nothing) Then
                                ' Only the values 1 and 2 have a branch. Any other flag value
                                ' totals nothing for supply and leaves yetSupply at 0 without
                                ' raising an error.
                                Select Case supplyFlg
                                    ' Case 1 reads through _supplySlipRDataView. Its RowFilter is
                                    ' set twice, once for loose units and once for cases, and each
                                    ' pass is summed before the filter changes.
                                    Case 1
                                        ' 仕入の合算
                                        If (Not stockInputDay = Nothing) Then
                                            ' The window is (stockInputDay, stockDay]. A slip
                                            ' stamped exactly at stockInputDay is left out, and
                                            ' one stamped exactly at stockDay is counted. Dates
                                            ' and codes are inserted with their default ToString
                                            ' into the filter expression.
                                            _supplySlipRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsQuantity>'0'" & _
                                                                               " AND SlipDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND SlipDateTime>'" & _
                                                                               stockInputDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        Else
                                            ' stockInputDay is Nothing when ModifyDay was null or
                                            ' failed to parse. Then there is no lower bound, and
                                            ' every slip up to stockDay is counted.
                                            _supplySlipRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsQuantity>'0'" & _
                                                                               " AND SlipDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        End If
                                        ' Loose units and cases are totalled in two passes with
                                        ' different filters. A slip row with both GoodsQuantity
                                        ' and GoodsCaseQuantity above 0 contributes to both
                                        ' passes.
                                        For Each rowView As DataRowView In _supplySlipRDataView
                                            ' Rows reach this loop only through the
                                            ' GoodsQuantity>'0' filter, so each quantity counted
                                            ' here is positive. Returns or corrections stored as
                                            ' negative quantities are not subtracted in this pass.
                                            If (Not rowView("GoodsQuantity") Is System.DBNull.Value) Then
                                                ' countQ is reset first, but Integer.TryParse also
                                                ' sets it to 0 on failure. A quantity that is not an
                                                ' integer, such as "1.5" or an empty string,
                                                ' therefore adds nothing.
                                                countQ = 0
                                                ' Example: slips with GoodsQuantity 5 and 3 inside
                                                ' the window add 8 to yetSupply. A third slip dated
                                                ' just before stockInputDay is outside the filter
                                                ' and adds nothing.
                                                Integer.TryParse(rowView("GoodsQuantity").ToString(), countQ)
                                                ' yetSupply is a Double, so each Integer countQ is
                                                ' widened on addition. No rounding takes place,
                                                ' because the value was already parsed as a whole
                                                ' number.
                                                yetSupply += countQ
                                            End If
                                        Next

                                        ' Assigning RowFilter again replaces the loose-unit
                                        ' filter, so the same view now lists the case rows. The
                                        ' order of the two passes does not change the sum, but the
                                        ' loose pass must finish iterating before this assignment.
                                        If (Not stockInputDay = Nothing) Then
                                            _supplySlipRDataView.RowFilter = "GoodsCode='" & _
                                                                              goodsCode & _
                                                                              "' AND GoodsCaseQuantity>'0'" & _
                                                                              " AND SlipDateTime<='" & _
                                                                              stockDay & "'" & _
                                                                              " AND SlipDateTime>'" & _
                                                                              stockInputDay & "'" & _
                                                                              " AND StoreCode='" & _
                                                                              storeCode & "'"
                                        Else
                                            ' With no stockInputDay, the case pass has no lower
                                            ' bound either. Both passes then cover the same span:
                                            ' every slip for this store and item up to stockDay.
                                            _supplySlipRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsCaseQuantity>'0'" & _
                                                                               " AND SlipDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        End If
                                        ' The view now holds only rows whose GoodsCaseQuantity is
                                        ' above 0 under the case filter. A row that was also
                                        ' counted in the loose pass is counted again here for its
                                        ' case part.
                                        For Each rowView As DataRowView In _supplySlipRDataView
                                            ' A null GoodsCaseQuantity cannot pass the >'0'
                                            ' filter, so this test does not change which rows are
                                            ' counted. It only decides whether the row is read at
                                            ' all.
                                            If Not rowView("GoodsCaseQuantity") Is System.DBNull.Value Then
                                                ' GoodsCaseQuantity counts cases, so it is
                                                ' multiplied by units per case. Example: 2 cases
                                                ' with CaseAmount 12 add 24. A null CaseAmount
                                                ' counts as 1, so 2 cases add 2. A CaseAmount that
                                                ' fails to parse becomes 0, because TryParse zeroes
                                                ' its result on failure, and the line adds nothing.
                                                countQ = 0
                                                ' countQ * caseAmount is an Integer product. With
                                                ' integer overflow checks on, which is the Visual
                                                ' Basic default, a product beyond Integer range
                                                ' raises OverflowException, and the call returns
                                                ' 13072 through the Catch.
                                                Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), countQ)
                                                ' caseAmount is set back to 1 for every row. One
                                                ' row's CaseAmount therefore never carries over to a
                                                ' later row whose CaseAmount is null.
                                                caseAmount = 1
                                                If Not rowView("CaseAmount") Is System.DBNull.Value Then
                                                    ' Only a non-null CaseAmount is parsed. A
                                                    ' non-integer value such as "2.5" fails to parse and
                                                    ' becomes 0, so that row adds nothing.
                                                    Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                End If
                                                ' Example: after 8 loose units from the first pass,
                                                ' rows of 2 cases times 12 and 1 case times 6 add
                                                ' 30, giving yetSupply 38.
                                                yetSupply += countQ * caseAmount
                                            End If
                                        Next

                                    ' Case 2 reads the JoinSlip table of the supply DataSet
                                    ' directly. It neither sets nor reads
                                    ' _supplySlipRDataView.RowFilter, so it leaves the shared view
                                    ' as it was.
                                    Case 2
                                        ' テーブルの読み取り
                                        yetCount = 0
                                        ' dr is assigned in both the If and the Else branch. The
                                        ' Nothing check after them covers the declared starting
                                        ' value.
                                        Dim dr As DataRow() = Nothing
                                        If (Not stockInputDay = Nothing) Then
                                            ' Compute returns DBNull when no row matches, and its
                                            ' empty string fails to parse, so yetCount is 0 for an
                                            ' empty window.
                                            Double.TryParse(_supplySlipDataSet.Tables("JoinSlip").Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND GoodsQuantity>'0'" & _
                                                                  " AND SlipDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND SlipDateTime>'" & _
                                                                  stockInputDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)
                                            ' Compute sums a single column here, while cases need
                                            ' a per-row product with CaseAmount. The case rows are
                                            ' therefore fetched and multiplied in the loop below,
                                            ' and the result is added to the loose sum already in
                                            ' yetCount.
                                            dr = _supplySlipDataSet.Tables("JoinSlip").Select("GoodsCode='" & _
                                                                                         goodsCode & _
                                                                                         "' AND GoodsCaseQuantity>'0'" & _
                                                                                         " AND SlipDateTime<='" & _
                                                                                         stockDay & "'" & _
                                                                                         " AND SlipDateTime>'" & _
                                                                                         stockInputDay & "'" & _
                                                                                         " AND StoreCode='" & _
                                                                                         storeCode & "'")
                                        Else
                                            Double.TryParse(_supplySlipDataSet.Tables("JoinSlip").Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND GoodsQuantity>'0'" & _
                                                                  " AND SlipDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)
                                            dr = _supplySlipDataSet.Tables("JoinSlip").Select("GoodsCode='" & _
                                                                                         goodsCode & _
                                                                                         "' AND GoodsCaseQuantity>'0'" & _
                                                                                         " AND SlipDateTime<='" & _
                                                                                         stockDay & "'" & _
                                                                                         " AND StoreCode='" & _
                                                                                         storeCode & "'")
                                        End If


                                        ' The loop uses the same rules as the view path: a null
                                        ' CaseAmount counts as 1, a failed parse counts as 0, and
                                        ' a null GoodsCaseQuantity row is skipped.
                                        If (Not dr Is Nothing) AndAlso (dr.Length > 0) Then
                                            For i As Integer = 0 To dr.Length - 1 Step 1
                                                If Not (dr(i)("GoodsCaseQuantity") Is System.DBNull.Value) Then
                                                    countQ = 0
                                                    Integer.TryParse(dr(i)("GoodsCaseQuantity").ToString(), countQ)
                                                    caseAmount = 1
                                                    If Not dr(i)("CaseAmount") Is System.DBNull.Value Then
                                                        Integer.TryParse(dr(i)("CaseAmount").ToString(), caseAmount)
                                                    End If
                                                    ' 数量&入数
                                                    yetCount = yetCount + countQ * caseAmount
                                                End If
                                            Next
                                        End If
                                        ' yetCount holds loose units plus cases times units per
                                        ' case for supply. It is reset at the start of each Case 2
                                        ' block, so totals from different sources do not mix.
                                        yetSupply += yetCount
                                End Select
                            End If

                            ' 出庫合算
                            If (Not _outstoreSlipDataSet Is Nothing) Then
                                ' Outstore totals follow the supply pattern step by step, but both
                                ' the loose and the cased amounts reduce stock, because they feed
                                ' yetOut.
                                Select Case outFlg
                                    ' The two passes on _outstoreSlipRDataView use the same window
                                    ' bounds. They differ only in whether GoodsQuantity or
                                    ' GoodsCaseQuantity must be above 0.
                                    Case 1
                                        ' The window rule is the same as for supply: after
                                        ' stockInputDay when it is set, otherwise everything up to
                                        ' stockDay. It is always limited to this store and goods
                                        ' code, and it is compared on SlipDateTime.
                                        If (Not stockInputDay = Nothing) Then
                                            _outstoreSlipRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsQuantity>'0'" & _
                                                                               " AND SlipDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND SlipDateTime>'" & _
                                                                               stockInputDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        Else
                                            ' Without a lower bound, every outstore slip up to
                                            ' stockDay is subtracted. Together with the supply
                                            ' branch, this rebuilds stock from all slips on
                                            ' record.
                                            _outstoreSlipRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsQuantity>'0'" & _
                                                                               " AND SlipDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        End If

                                        ' Outstore loose units go into yetOut, which is subtracted
                                        ' from calcStock below.
                                        For Each rowView As DataRowView In _outstoreSlipRDataView
                                            ' Example: outstore lines of 4 and 1 loose units
                                            ' inside the window add 5 to yetOut.
                                            If (Not rowView("GoodsQuantity") Is System.DBNull.Value) Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsQuantity").ToString(), countQ)
                                                yetOut += countQ
                                            End If
                                        Next

                                        ' Reassigning the filter switches the shared outstore view
                                        ' from loose rows to case rows for the second pass.
                                        If (Not stockInputDay = Nothing) Then
                                            _outstoreSlipRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsCaseQuantity>'0'" & _
                                                                               " AND SlipDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND SlipDateTime>'" & _
                                                                               stockInputDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        Else
                                            _outstoreSlipRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsCaseQuantity>'0'" & _
                                                                               " AND SlipDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        End If

                                        ' Outstore cases are converted to units the same way as
                                        ' supply cases, with CaseAmount defaulting to 1 when null.
                                        For Each rowView As DataRowView In _outstoreSlipRDataView
                                            ' Only rows passing GoodsCaseQuantity>'0' are listed,
                                            ' so cases of 0 or below never reduce stock here.
                                            If Not rowView("GoodsCaseQuantity") Is System.DBNull.Value Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), countQ)
                                                caseAmount = 1
                                                If Not rowView("CaseAmount") Is System.DBNull.Value Then
                                                    Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                End If
                                                ' Example: 1 case with CaseAmount 10 adds 10, taking
                                                ' yetOut from 5 to 15.
                                                yetOut += countQ * caseAmount
                                            End If
                                        Next
                                    ' Case 2 for outstore mirrors the supply Case 2 on the
                                    ' outstore DataSet's JoinSlip table. It sums loose units with
                                    ' Compute and adds the case rows multiplied by CaseAmount.
                                    Case 2
                                        ' テーブルの読み取り
                                        yetCount = 0
                                        Dim dr As DataRow() = Nothing
                                        If (Not stockInputDay = Nothing) Then
                                            Double.TryParse(_outstoreSlipDataSet.Tables("JoinSlip").Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND GoodsQuantity>'0'" & _
                                                                  " AND SlipDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND SlipDateTime>'" & _
                                                                  stockInputDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)

                                            dr = _outstoreSlipDataSet.Tables("JoinSlip").Select("GoodsCode='" & _
                                                                                             goodsCode & _
                                                                                             "' AND GoodsCaseQuantity>'0'" & _
                                                                                             " AND SlipDateTime<='" & _
                                                                                             stockDay & "'" & _
                                                                                             " AND SlipDateTime>'" & _
                                                                                             stockInputDay & "'" & _
                                                                                             " AND StoreCode='" & _
                                                                                             storeCode & "'")

                                        Else
                                            Double.TryParse(_outstoreSlipDataSet.Tables("JoinSlip").Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND GoodsQuantity>'0'" & _
                                                                  " AND SlipDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)

                                            dr = _outstoreSlipDataSet.Tables("JoinSlip").Select("GoodsCode='" & _
                                                                                             goodsCode & _
                                                                                             "' AND GoodsCaseQuantity>'0'" & _
                                                                                             " AND SlipDateTime<='" & _
                                                                                             stockDay & "'" & _
                                                                                             " AND StoreCode='" & _
                                                                                             storeCode & "'")

                                        End If

                                        ' The rules match the supply loop: the case count times
                                        ' CaseAmount, with a null CaseAmount read as 1.
                                        If (Not dr Is Nothing) AndAlso (dr.Length > 0) Then
                                            For i As Integer = 0 To dr.Length - 1 Step 1
                                                If Not (dr(i)("GoodsCaseQuantity") Is System.DBNull.Value) Then
                                                    countQ = 0
                                                    Integer.TryParse(dr(i)("GoodsCaseQuantity").ToString(), countQ)
                                                    caseAmount = 1
                                                    If Not dr(i)("CaseAmount") Is System.DBNull.Value Then
                                                        Integer.TryParse(dr(i)("CaseAmount").ToString(), caseAmount)
                                                    End If
                                                    ' 数量&入数
                                                    yetCount = yetCount + countQ * caseAmount
                                                End If
                                            Next
                                        End If
                                        ' yetCount for outstore is added to yetOut, not yetSupply.
                                        yetOut += yetCount
                                End Select
                            End If

                            ' 受入伝票合算(チェック)
                            If (Not _receiptSlipSumCheckedDataSet Is Nothing) Then
                                ' Receipt slips are filtered on ReceiptDateTime rather than
                                ' SlipDateTime. The lower bound at stockInputDay is still
                                ' exclusive and the upper bound at stockDay is inclusive.
                                Select Case receiptCheckedFlg
                                    ' Case 1 sets _receiptSlipSumCheckedRDataView.RowFilter twice,
                                    ' once for all loose quantities and once for positive case
                                    ' quantities.
                                    Case 1

                                        ' Both branches apply the store and goods code conditions.
                                        ' Only the presence of the ReceiptDateTime lower bound
                                        ' differs between them.
                                        If (Not stockInputDay = Nothing) Then
                                            _receiptSlipSumCheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND ReceiptDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND ReceiptDateTime>'" & _
                                                                               stockInputDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        Else
                                            _receiptSlipSumCheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND ReceiptDateTime<='" & _
                                                                               stockDay & _
                                                                               "' AND StoreCode='" & _
                                                                               storeCode & "'"
                                        End If

                                        ' Unlike the supply and outstore filters, this filter has
                                        ' no GoodsQuantity>'0' condition, so zero and negative
                                        ' receipt quantities are also summed.
                                        For Each rowView As DataRowView In _receiptSlipSumCheckedRDataView
                                            ' Each non-null GoodsQuantity in the window is parsed
                                            ' and summed, including values of 0 and below, as the
                                            ' filter allows them.
                                            If (Not rowView("GoodsQuantity") Is System.DBNull.Value) Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsQuantity").ToString(), countQ)
                                                ' Receipt slips are added to the outgoing total, so
                                                ' they reduce stock the same way as outstore slips.
                                                yetOut += countQ
                                            End If
                                        Next

                                        ' The case pass does require GoodsCaseQuantity>'0', so
                                        ' only the loose pass counts non-positive receipt
                                        ' quantities.
                                        If (Not stockInputDay = Nothing) Then
                                            _receiptSlipSumCheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsCaseQuantity>'0'" & _
                                                                               " AND ReceiptDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND ReceiptDateTime>'" & _
                                                                               stockInputDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        Else
                                            _receiptSlipSumCheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsCaseQuantity>'0'" & _
                                                                               " AND ReceiptDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        End If

                                        ' Case rows from checked receipts are converted to units
                                        ' with CaseAmount, then added to yetOut.
                                        For Each rowView As DataRowView In _receiptSlipSumCheckedRDataView
                                            If Not rowView("GoodsCaseQuantity") Is System.DBNull.Value Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), countQ)
                                                caseAmount = 1
                                                If Not rowView("CaseAmount") Is System.DBNull.Value Then
                                                    Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                End If
                                                ' Example: 2 cases of 5 add 10 to yetOut, on top of
                                                ' the outstore total already collected.
                                                yetOut += countQ * caseAmount
                                            End If
                                        Next
                                    Case 2
                                        ' テーブルの読み取り
                                        yetCount = 0
                                        Dim dr As DataRow() = Nothing
                                        If (Not stockInputDay = Nothing) Then
                                            Double.TryParse(_receiptSlipSumCheckedRDataView.Table.Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND ReceiptDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND ReceiptDateTime>'" & _
                                                                  stockInputDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)

                                            dr = _receiptSlipSumCheckedRDataView.Table.Select("GoodsCode='" & _
                                                                                         goodsCode & _
                                                                                         "' AND GoodsCaseQuantity>'0'" & _
                                                                                         " AND _receiptSlipSumCheckedRDataView<='" & _
                                                                                         stockDay & "'" & _
                                                                                         " AND _receiptSlipSumCheckedRDataView>'" & _
                                                                                         stockInputDay & "'" & _
                                                                                         " AND StoreCode='" & _
                                                                                         storeCode & "'")
                                        Else
                                            Double.TryParse(_receiptSlipSumCheckedRDataView.Table.Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND ReceiptDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)


                                            dr = _receiptSlipSumCheckedRDataView.Table.Select("GoodsCode='" & _
                                                                                         goodsCode & _
                                                                                         "' AND GoodsCaseQuantity>'0'" & _
                                                                                         " AND ReceiptDateTime<='" & _
                                                                                         stockDay & "'" & _
                                                                                         " AND StoreCode='" & _
                                                                                         storeCode & "'")
                                        End If

                                        If (Not dr Is Nothing) AndAlso (dr.Length > 0) Then
                                            For i As Integer = 0 To dr.Length - 1 Step 1
                                                If Not (dr(i)("GoodsCaseQuantity") Is System.DBNull.Value) Then
                                                    countQ = 0
                                                    Integer.TryParse(dr(i)("GoodsCaseQuantity").ToString(), countQ)
                                                    caseAmount = 1
                                                    If Not dr(i)("CaseAmount") Is System.DBNull.Value Then
                                                        Integer.TryParse(dr(i)("CaseAmount").ToString(), caseAmount)
                                                    End If
                                                    ' 数量&入数
                                                    yetCount = yetCount + countQ * caseAmount
                                                End If
                                            Next
                                        End If
                                        yetOut += yetCount
                                End Select
                            End If

                            ' 受入伝票合算(アンチェック)
                            If (Not _receiptSlipSumUncheckedDataSet Is Nothing) Then
                                ' Unchecked receipts come from a separate DataSet and view, but
                                ' they are filtered by the same rules as checked ones and feed the
                                ' same yetOut.
                                Select Case receiptUncheckedFlg
                                    ' Case 1 refilters _receiptSlipSumUncheckedRDataView twice,
                                    ' loose rows first and then case rows.
                                    Case 1
                                        ' The ReceiptDateTime window is bounded below by
                                        ' stockInputDay only when that date is set.
                                        If (Not stockInputDay = Nothing) Then
                                            _receiptSlipSumUncheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND ReceiptDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND ReceiptDateTime>'" & _
                                                                               stockInputDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"

                                        Else
                                            ' Without a lower bound, every unchecked receipt up to
                                            ' stockDay for this store and goods code is included.
                                            _receiptSlipSumUncheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND ReceiptDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"

                                        End If

                                        ' As with checked receipts, this loose pass has no
                                        ' GoodsQuantity>'0' condition, so zero and negative
                                        ' quantities also change yetOut.
                                        For Each rowView As DataRowView In _receiptSlipSumUncheckedRDataView
                                            If (Not rowView("GoodsQuantity") Is System.DBNull.Value) Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsQuantity").ToString(), countQ)
                                                ' Unchecked receipts are summed the same way as
                                                ' checked ones, and both are subtracted from stock.
                                                yetOut += countQ
                                            End If
                                        Next

                                        ' The second filter keeps only rows with a positive case
                                        ' quantity.
                                        If (Not stockInputDay = Nothing) Then
                                            _receiptSlipSumUncheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsCaseQuantity>'0'" & _
                                                                               " AND ReceiptDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND ReceiptDateTime>'" & _
                                                                               stockInputDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        Else
                                            _receiptSlipSumUncheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                               goodsCode & _
                                                                               "' AND GoodsCaseQuantity>'0'" & _
                                                                               " AND ReceiptDateTime<='" & _
                                                                               stockDay & "'" & _
                                                                               " AND StoreCode='" & _
                                                                               storeCode & "'"
                                        End If

                                        ' Case rows are multiplied by CaseAmount in the same way
                                        ' as in the other sources.
                                        For Each rowView As DataRowView In _receiptSlipSumUncheckedRDataView
                                            If Not rowView("GoodsCaseQuantity") Is System.DBNull.Value Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), countQ)
                                                caseAmount = 1
                                                If Not rowView("CaseAmount") Is System.DBNull.Value Then
                                                    Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                End If
                                                ' Example: checked receipts of 3 and unchecked
                                                ' receipts of 2 raise yetOut by 5, so an outstore
                                                ' total of 15 becomes 20.
                                                yetOut += countQ * caseAmount
                                            End If
                                        Next
                                    Case 2
                                        ' テーブルの読み取り
                                        yetCount = 0
                                        If (Not stockInputDay = Nothing) Then
                                            Double.TryParse(_receiptSlipSumUncheckedDataSet.Tables("JoinSlip").Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND ReceiptDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND ReceiptDateTime>'" & _
                                                                  stockInputDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)
                                        Else
                                            Double.TryParse(_receiptSlipSumUncheckedDataSet.Tables("JoinSlip").Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND ReceiptDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)
                                        End If

                                        ' 数量&入数

                                        yetOut += yetCount
                                End Select
                            End If

                            ' 該当商品の数量
                            calcStock = calcStock + stockInputDayStock + yetSupply - yetOut
                            ' putOn is an Integer used as a Boolean, so any non-zero value saves
                            ' the result. The save only happens when calcStock was computed from
                            ' slips, never when a snapshot already existed.
                            If putOn Then
                                ' The value written here is the sum just computed: master Stock
                                ' plus InputStock plus yetSupply minus yetOut. Example: Stock 10,
                                ' InputStock 40, 38 units supplied and 20 out give calcStock 68.
                                ' The save runs only when monthFlg was 0.
                                Dim stockRow As DataRow = Nothing
                                ' This query uses the same store, goods code and InputDay text as
                                ' the snapshot lookup. Because monthFlg is 0, a match here means
                                ' the first snapshot row had a null Stock. That row is filled in,
                                ' not duplicated.
                                Dim putOnRows() As DataRow = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & _
                                                                        "' AND GoodsCode='" & _
                                                                        goodsCode & "' AND InputDay='" & stockDay & _
                                                                        "'")
                                ' Only the first matching snapshot row is overwritten. When no row
                                ' matches, a new one is added for this store, item and day, so
                                ' repeated calls for the same day update one row instead of adding
                                ' more.
                                If (Not putOnRows Is Nothing) AndAlso (putOnRows.Length > 0) Then
                                    ' Assigning to an existing row marks it Modified, so the
                                    ' Update below sends an update for it instead of an insert.
                                    stockRow = putOnRows(0)
                                Else
                                    ' The row is added to the table before its key fields are set.
                                    ' StoreCode, GoodsCode and InputDay are filled in right after.
                                    stockRow = _stockMonthDataSet.Tables("StockMonthMaster").NewRow()
                                    ' Rows.Add gives the new row the Added state, so the Update
                                    ' below inserts it. Any other pending changes in
                                    ' StockMonthMaster are sent in the same Update call.
                                    _stockMonthDataSet.Tables("StockMonthMaster").Rows.Add(stockRow)
                                    ' The key fields are written from the call's own arguments.
                                    ' Later lookups match them as text in the same way, so the row
                                    ' is found again.
                                    stockRow("StoreCode") = storeCode
                                    stockRow("GoodsCode") = goodsCode
                                    ' InputDay is stored as stockDay. The next call for the same
                                    ' store, item and day finds this row in the snapshot lookup,
                                    ' returns its Stock and sets monthFlg to 1, so no slips are
                                    ' totalled.
                                    stockRow("InputDay") = stockDay
                                End If
                                ' Update sends this change to the database through commands
                                ' generated by OleDbCommandBuilder. The builder can only generate
                                ' them if the adapter's SelectCommand returns a key column. If
                                ' Update throws, the row stays changed or added in the DataSet and
                                ' 13072 is returned.
                                stockRow("Stock") = calcStock
                                ' 月次サマリー更新
                                Dim sqlBuilder As OleDbCommandBuilder = New OleDbCommandBuilder

                                ' DataAdapter の設定
                                sqlBuilder.DataAdapter = _stockMonthDataAdapter

                                ' OleDbCommandBuilder を使用して更新を行う
                                ' (UpdateCommand は OleDbCommandBuilder により自動生成される)
                                sqlBuilder.DataAdapter.Update(_stockMonthDataSet, "StockMonthMaster")
                            End If

                        End If

                        ' This section runs whether or not a snapshot was found, so a prior-period
                        ' total is returned even when calcStock came from the snapshot. preSupply
                        ' and preSold are only reset here. If preStockDay is Nothing, they keep
                        ' the caller's values.
                        If Not preStockDay = Nothing Then

                            ' These are reset only after preStockDay is confirmed set. The
                            ' returned values are totals from this call alone, not additions to
                            ' what the caller passed in.
                            preSupply = 0
                            ' preSold collects outstore and both kinds of receipt quantities for
                            ' the prior window. It mirrors what yetOut collects for the stockDay
                            ' window.
                            preSold = 0

                            ' 仕入合計
                            If (Not _supplySlipDataSet Is Nothing) Then
                                ' The prior window uses preStockDay as its exclusive lower bound
                                ' no matter what stockInputDay is. If preStockDay is on or after
                                ' stockDay, the filters match nothing and both outputs come back
                                ' 0.
                                Select Case preSupplyFlg
                                    ' The view is refiltered from scratch here. Any filter left by
                                    ' the stockDay window has no effect on these totals.
                                    Case 1
                                        ' 仕入の合算
                                        _supplySlipRDataView.RowFilter = "GoodsCode='" & _
                                                                           goodsCode & _
                                                                           "' AND GoodsQuantity>'0'" & _
                                                                           " AND SlipDateTime>'" & _
                                                                           preStockDay & "'" & _
                                                                           " AND SlipDateTime<='" & _
                                                                           stockDay & "'" & _
                                                                           " AND StoreCode='" & _
                                                                           storeCode & "'"

                                        ' Loose supply units for the prior window go into
                                        ' preSupply.
                                        For Each rowView As DataRowView In _supplySlipRDataView
                                            ' Rows here passed GoodsQuantity>'0', so only positive
                                            ' loose supply is counted.
                                            If (Not rowView("GoodsQuantity") Is System.DBNull.Value) Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsQuantity").ToString(), countQ)
                                                ' Example: loose supply lines of 5 and 3 after
                                                ' preStockDay give preSupply 8.
                                                preSupply += countQ
                                            End If
                                        Next

                                        ' The case filter has the same bounds as the loose one. A
                                        ' slip with both kinds of quantity therefore contributes
                                        ' to both.
                                        _supplySlipRDataView.RowFilter = "GoodsCode='" & _
                                                                           goodsCode & _
                                                                           "' AND GoodsCaseQuantity>'0'" & _
                                                                           " AND SlipDateTime>'" & _
                                                                           preStockDay & "'" & _
                                                                           " AND SlipDateTime<='" & _
                                                                           stockDay & "'" & _
                                                                           " AND StoreCode='" & _
                                                                           storeCode & "'"

                                        ' Supply cases are multiplied by CaseAmount, for example 3
                                        ' cases of 6 add 18 to preSupply.
                                        For Each rowView As DataRowView In _supplySlipRDataView
                                            If Not rowView("GoodsCaseQuantity") Is System.DBNull.Value Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), countQ)
                                                caseAmount = 1
                                                If Not rowView("CaseAmount") Is System.DBNull.Value Then
                                                    Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                End If
                                                ' Example: 3 cases of 6 add 18, so a preSupply of 8
                                                ' from the loose pass becomes 26.
                                                preSupply += countQ * caseAmount
                                            End If
                                        Next
                                    ' The prior-window Case 2 has no stockInputDay branch. Its
                                    ' window is fixed by preStockDay and stockDay alone.
                                    Case 2
                                        ' テーブルの読み取り

                                        yetCount = 0
                                        ' An empty window gives DBNull from Compute, which parses
                                        ' to 0.
                                        Double.TryParse(_supplySlipDataSet.Tables("JoinSlip").Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND SlipDateTime>'" & _
                                                                  preStockDay & _
                                                                  "' AND SlipDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)

                                        ' The case rows are selected on the same window as the
                                        ' Compute above, then multiplied row by row.
                                        Dim dr As DataRow() = _supplySlipDataSet.Tables("JoinSlip").Select("GoodsCode='" & _
                                                                                     goodsCode & _
                                                                                     "' AND GoodsCaseQuantity>'0'" & _
                                                                                     " AND SlipDateTime>'" & _
                                                                                     preStockDay & _
                                                                                     "' AND SlipDateTime<='" & _
                                                                                     stockDay & "'" & _
                                                                                     " AND StoreCode='" & _
                                                                                     storeCode & "'")

                                        ' Example: 2 case rows of 1 case times 12 add 24 to
                                        ' yetCount before it joins preSupply.
                                        If (Not dr Is Nothing) AndAlso (dr.Length > 0) Then
                                            For i As Integer = 0 To dr.Length - 1 Step 1
                                                If Not (dr(i)("GoodsCaseQuantity") Is System.DBNull.Value) Then
                                                    countQ = 0
                                                    Integer.TryParse(dr(i)("GoodsCaseQuantity").ToString(), countQ)
                                                    caseAmount = 1
                                                    If Not dr(i)("CaseAmount") Is System.DBNull.Value Then
                                                        Integer.TryParse(dr(i)("CaseAmount").ToString(), caseAmount)
                                                    End If
                                                    ' 数量&入数
                                                    yetCount = yetCount + countQ * caseAmount
                                                End If
                                            Next
                                        End If
                                        ' 数量&入数
                                        preSupply += yetCount
                                End Select
                            End If

                            ' 出庫合算
                            If (Not _outstoreSlipDataSet Is Nothing) Then
                                ' In the prior window, outstore totals go to preSold instead of
                                ' yetOut, and calcStock is not changed.
                                Select Case preOutFlg
                                    Case 1
                                        ' In the prior window, outstore slips count as sold and go
                                        ' into preSold.
                                        _outstoreSlipRDataView.RowFilter = "GoodsCode='" & _
                                                                           goodsCode & _
                                                                           "' AND GoodsQuantity>'0'" & _
                                                                           " AND SlipDateTime>'" & _
                                                                           preStockDay & "'" & _
                                                                           " AND SlipDateTime<='" & _
                                                                           stockDay & "'" & _
                                                                           " AND StoreCode='" & _
                                                                           storeCode & "'"
                                        ' Only positive loose outstore quantities pass the filter.
                                        For Each rowView As DataRowView In _outstoreSlipRDataView
                                            If (Not rowView("GoodsQuantity") Is System.DBNull.Value) Then

                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsQuantity").ToString(), countQ)
                                                ' Example: outstore lines of 4 and 1 give preSold 5.
                                                preSold += countQ
                                            End If
                                        Next


                                        ' The filter is swapped to case rows over the same
                                        ' preStockDay to stockDay window.
                                        _outstoreSlipRDataView.RowFilter = "GoodsCode='" & _
                                                                           goodsCode & _
                                                                           "' AND GoodsCaseQuantity>'0'" & _
                                                                           " AND SlipDateTime>'" & _
                                                                           preStockDay & "'" & _
                                                                           " AND SlipDateTime<='" & _
                                                                           stockDay & "'" & _
                                                                           " AND StoreCode='" & _
                                                                           storeCode & "'"
                                        ' Outstore cases are multiplied by CaseAmount before being
                                        ' added to preSold.
                                        For Each rowView As DataRowView In _outstoreSlipRDataView
                                            If Not rowView("GoodsCaseQuantity") Is System.DBNull.Value Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), countQ)
                                                caseAmount = 1
                                                If Not rowView("CaseAmount") Is System.DBNull.Value Then
                                                    Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                End If

                                                ' Example: 2 cases of 6 add 12 to the 5 loose units,
                                                ' giving preSold 17 from outstore alone.
                                                preSold += countQ * caseAmount
                                            End If
                                        Next
                                    ' This path reads the outstore JoinSlip table and leaves the
                                    ' shared outstore view untouched.
                                    Case 2
                                        ' テーブルの読み取り


                                        yetCount = 0
                                        ' For an empty window, Compute yields DBNull, which parses
                                        ' to 0, and the loop below adds nothing.
                                        Double.TryParse(_outstoreSlipDataSet.Tables("JoinSlip").Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND SlipDateTime>'" & _
                                                                  preStockDay & _
                                                                  "' AND SlipDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)

                                        Dim dr As DataRow() = _outstoreSlipDataSet.Tables("JoinSlip").Select("GoodsCode='" & _
                                                                                         goodsCode & _
                                                                                         "' AND GoodsCaseQuantity>'0'" & _
                                                                                         " AND SlipDateTime>'" & _
                                                                                         preStockDay & _
                                                                                         "' AND SlipDateTime<='" & _
                                                                                         stockDay & "'" & _
                                                                                         " AND StoreCode='" & _
                                                                                         storeCode & "'")

                                        If (Not dr Is Nothing) AndAlso (dr.Length > 0) Then
                                            For i As Integer = 0 To dr.Length - 1 Step 1
                                                If Not (dr(i)("GoodsCaseQuantity") Is System.DBNull.Value) Then
                                                    countQ = 0
                                                    Integer.TryParse(dr(i)("GoodsCaseQuantity").ToString(), countQ)
                                                    caseAmount = 1
                                                    If Not dr(i)("CaseAmount") Is System.DBNull.Value Then
                                                        Integer.TryParse(dr(i)("CaseAmount").ToString(), caseAmount)
                                                    End If
                                                    ' 数量&入数
                                                    yetCount = yetCount + countQ * caseAmount
                                                End If
                                            Next
                                        End If
                                        ' Outstore case and loose totals from this path join
                                        ' preSold together.
                                        preSold += yetCount
                                End Select
                            End If

                            ' 受入伝票合算(チェック)
                            If (Not _receiptSlipSumCheckedDataSet Is Nothing) Then
                                ' Checked receipts in the prior window are filtered on
                                ' ReceiptDateTime, as they are in the stockDay window.
                                Select Case preReceiptCheckedFlg
                                    Case 1
                                        ' The store and goods code conditions are the same as
                                        ' above. Only the lower bound moves from stockInputDay to
                                        ' preStockDay.
                                        _receiptSlipSumCheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                           goodsCode & _
                                                                           "' AND ReceiptDateTime>'" & _
                                                                           preStockDay & "'" & _
                                                                           " AND ReceiptDateTime<='" & _
                                                                           stockDay & "'" & _
                                                                           " AND StoreCode='" & _
                                                                           storeCode & "'"
                                        ' Receipt slips are also added to preSold, matching how
                                        ' they reduce stock above.
                                        For Each rowView As DataRowView In _receiptSlipSumCheckedRDataView
                                            ' As in the stockDay window, this loose pass has no
                                            ' GoodsQuantity>'0' condition, so non-positive receipt
                                            ' quantities also change preSold.
                                            If (Not rowView("GoodsQuantity") Is System.DBNull.Value) Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsQuantity").ToString(), countQ)
                                                preSold += countQ
                                            End If
                                        Next

                                        ' Only case rows with a positive case quantity are listed
                                        ' by this second filter.
                                        _receiptSlipSumCheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                           goodsCode & _
                                                                           "' AND GoodsCaseQuantity>'0'" & _
                                                                           " AND ReceiptDateTime>'" & _
                                                                           preStockDay & "'" & _
                                                                           " AND ReceiptDateTime<='" & _
                                                                           stockDay & "'" & _
                                                                           " AND StoreCode='" & _
                                                                           storeCode & "'"

                                        For Each rowView As DataRowView In _receiptSlipSumCheckedRDataView
                                            If Not rowView("GoodsCaseQuantity") Is System.DBNull.Value Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), countQ)
                                                caseAmount = 1
                                                If Not rowView("CaseAmount") Is System.DBNull.Value Then
                                                    Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                End If
                                                ' Example: 1 case of 4 adds 4 to preSold.
                                                preSold += countQ * caseAmount
                                            End If
                                        Next
                                    Case 2
                                        ' テーブルの読み取り


                                        yetCount = 0
                                        Double.TryParse(_receiptSlipSumCheckedDataSet.Tables("JoinSlip").Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND ReceiptDateTime>'" & _
                                                                  preStockDay & _
                                                                  "' AND ReceiptDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)
                                        ' 数量&入数
                                        preSold += yetCount
                                End Select
                            End If

                            ' 受入伝票合算(アンチェック)
                            If (Not _receiptSlipSumUncheckedDataSet Is Nothing) Then
                                ' Unchecked receipts for the prior window feed preSold in the same
                                ' way as checked ones.
                                Select Case preReceiptUncheckedFlg
                                    Case 1
                                        ' This filter is the checked-receipt filter applied to the
                                        ' unchecked view.
                                        _receiptSlipSumUncheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                           goodsCode & _
                                                                           "' AND ReceiptDateTime>'" & _
                                                                           preStockDay & "'" & _
                                                                           " AND ReceiptDateTime<='" & _
                                                                           stockDay & "'" & _
                                                                           " AND StoreCode='" & _
                                                                           storeCode & "'"
                                        ' Unchecked receipts are added to preSold the same way as
                                        ' checked ones.
                                        For Each rowView As DataRowView In _receiptSlipSumUncheckedRDataView
                                            If (Not rowView("GoodsQuantity") Is System.DBNull.Value) Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsQuantity").ToString(), countQ)
                                                ' Each non-null GoodsQuantity is added as parsed,
                                                ' with no sign check.
                                                preSold += countQ
                                            End If
                                        Next

                                        _receiptSlipSumUncheckedRDataView.RowFilter = "GoodsCode='" & _
                                                                           goodsCode & _
                                                                           "' AND GoodsCaseQuantity>'0'" & _
                                                                           " AND ReceiptDateTime>'" & _
                                                                           preStockDay & "'" & _
                                                                           " AND ReceiptDateTime<='" & _
                                                                           stockDay & "'" & _
                                                                           " AND StoreCode='" & _
                                                                           storeCode & "'"

                                        For Each rowView As DataRowView In _receiptSlipSumUncheckedRDataView
                                            If Not rowView("GoodsCaseQuantity") Is System.DBNull.Value Then
                                                countQ = 0
                                                Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), countQ)
                                                caseAmount = 1
                                                If Not rowView("CaseAmount") Is System.DBNull.Value Then
                                                    Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                End If
                                                ' Example: unchecked receipts of 2 loose units and 1
                                                ' case of 3 add 5 to preSold.
                                                preSold += countQ * caseAmount
                                            End If
                                        Next
                                    Case 2
                                        ' テーブルの読み取り


                                        yetCount = 0
                                        Double.TryParse(_receiptSlipSumUncheckedDataSet.Tables("JoinSlip").Compute( _
                                                                  "SUM(GoodsQuantity)", _
                                                                  "GoodsCode='" & _
                                                                  goodsCode & _
                                                                  "' AND ReceiptDateTime>'" & _
                                                                  preStockDay & _
                                                                  "' AND ReceiptDateTime<='" & _
                                                                  stockDay & "'" & _
                                                                  " AND StoreCode='" & _
                                                                  storeCode & "'").ToString(), yetCount)
                                        ' 数量&入数
                                        preSold += yetCount
                                End Select
                            End If
                        End If

                    End If

                    ' Only reached when every step above finished without throwing.
                    errorNum = 0
                Catch ex As Exception
                    ' Any exception in the lookups, filters or save ends up here. Outputs already
                    ' set before the throw keep their partial values.
                    errorNum = 13072
                    ' The message passed to MyLog.WriteLog is the error code and the exception
                    ' message joined by a colon, for example 13072 followed by the text of the
                    ' thrown exception.
                    MyLog.WriteLog(errorNum & ":" & ex.Message, MyLog.LogType.ERROR)
                End Try
            End If
            ' Returning from inside SyncLock releases the lock, and so does an exception leaving
            ' the block. A failed or skipped call does not keep other callers waiting.
            Return errorNum
        End SyncLock
    End Function

#End Region
End Class
