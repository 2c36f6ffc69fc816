' Recomputes one store's stock of one goods item from its slip tables, saves it as dated snapshot
' rows, and then counts the quantity sold in a period. GetStock5 starts from the StockMaster row's
' counted stock and the date it was taken. It rolls that figure to stockDay by adding supply slips
' and subtracting outstore and receipt slips dated in between, and writes the result into the
' StockMonthMaster row for stockDay. It then rolls on from stockDay to endDay and writes a second
' row. Every pass reuses the same shared DataViews, re-filtering each one through RowFilter before
' it is enumerated, and each snapshot is written to the database through _stockMonthDataAdapter as
' soon as it is computed.
Partial Public Class DB
    ''' <summary>
    ''' Returns 0 on success, 13075 when an exception was caught and logged, and -1 when objFlg is
    ''' not DBObjType.Normal and nothing was done. On return, sold holds only the period sales from
    ''' startDay to endDay, not the stock-rolling outflow. stock holds the endDay stock, or 0 when
    ''' endDay is Nothing. For a Date, Nothing means Date.MinValue, and that value is how the
    ''' optional dates are switched off.
    ''' </summary>
    Public Shared Function GetStock5(ByVal storeCode As Integer, ByVal goodsCode As Double, ByVal stockDay As Date, ByVal startDay As Date, ByVal endDay As Date, ByRef sold As Double, ByRef stock As Double, ByVal caseAmount1 As Integer, ByVal baseGoodsCode As Double, ByVal baseAmount As Integer) As Integer
        ' The shared DataSets and DataViews are read and re-filtered under syncObject, so two
        ' calls of this method cannot interleave their RowFilter changes and read each other's
        ' rows.
        SyncLock syncObject
            GetStock5 = -1
            Dim modifyDay As Date = Nothing
            Dim inputStock As Double = 0
            Dim baseStock As Double = 0
            Dim monthStock As Double = 0
            ' Both ByRef outputs are zeroed before the objFlg check, so a caller gets 0 for each
            ' even when the method returns -1.
            sold = 0
            stock = 0
            Dim goodsQuantity As Integer = 0
            Dim SupplyPrice As Double = 0
            Dim slipNo As Integer = 0

            ' caseAmount1 is the number of units per case used to convert case quantities. A zero
            ' or negative value is treated as 1, so a case counts as one unit instead of wiping
            ' the quantity out.
            If caseAmount1 <= 0 Then caseAmount1 = 1
            If objFlg = DBObjType.Normal Then
                Try
                    ' The StockMaster row supplies the last counted stock (InputStock) and when it
                    ' was taken (ModifyDay), and only the first matching row is read. A null or
                    ' unparsable value leaves modifyDay as Nothing or inputStock as 0.
                    Dim rows() As DataRow = _stockDataSet.Tables("StockMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'", "GoodsCode ASC")
                    If Not (rows Is Nothing) AndAlso (rows.Length > 0) Then

                        If rows(0)("ModifyDay") IsNot DBNull.Value Then
                            Date.TryParse(rows(0)("ModifyDay").ToString, modifyDay)
                        End If
                        If rows(0)("InputStock") IsNot DBNull.Value Then
                            Double.TryParse(rows(0)("InputStock").ToString, inputStock)
                        End If
                    ElseIf baseGoodsCode > 0 Then
                        ' With no StockMaster row for this item, the baseGoodsCode row supplies
                        ' only the ModifyDay anchor. inputStock stays 0, so the rolled stock is
                        ' built purely from this item's own slips since that date.
                        rows = _stockDataSet.Tables("StockMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & baseGoodsCode & "'", "GoodsCode ASC")
                        If Not (rows Is Nothing) AndAlso (rows.Length > 0) AndAlso (rows(0)("ModifyDay") IsNot DBNull.Value) Then
                            Date.TryParse(rows(0)("ModifyDay").ToString, modifyDay)
                        End If
                    End If


                    ' First step, run only when stockDay is set: roll the counted stock to
                    ' stockDay.
                    If stockDay <> Nothing Then

                        '仕入伝票の集計
                        If _supplySlipDataSet IsNot Nothing Then
                            ' The range covers the days strictly between the counted day and
                            ' stockDay. It also includes stockDay itself when rolling forward, or
                            ' the counted day itself when rolling back. Example: modifyDay 3 May
                            ' and stockDay 10 May take slips from 4 May 00:00 up to but excluding
                            ' 11 May. Reversed, modifyDay 10 May and stockDay 3 May take 4 May
                            ' through 10 May. With no modifyDay, every slip up to the end of
                            ' stockDay counts.
                            If (modifyDay <> Nothing) Then
                                ' On the same calendar day nothing lies in between, so the filter
                                ' is left untouched and the loop below is skipped by the matching
                                ' test.
                                If modifyDay.Date = stockDay.Date Then
                                ElseIf modifyDay.Date < stockDay.Date Then
                                    _supplySlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime<'" & stockDay.Date.AddDays(1) & "' AND SlipDateTime>='" & modifyDay.Date.AddDays(1) & "'"
                                Else
                                    _supplySlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & stockDay.Date.AddDays(1) & "' AND SlipDateTime<'" & modifyDay.Date.AddDays(1) & "'"

                                End If
                            Else
                                _supplySlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime<'" & stockDay.Date.AddDays(1) & "'"
                            End If
                            ' This test must mirror the one above. When the days match, the view
                            ' still holds whatever filter was set last, and enumerating it would
                            ' count unrelated rows.
                            If (modifyDay = Nothing) OrElse modifyDay.Date <> stockDay.Date Then
                                For Each supplySlipRowView As DataRowView In _supplySlipRDataView
                                    goodsQuantity = 0
                                    ' A non-zero GoodsCaseQuantity takes priority and is
                                    ' multiplied by caseAmount1, so 3 cases at 12 units each add
                                    ' 36. A zero, null or unparsable case count falls back to
                                    ' GoodsQuantity taken as plain units. A row where neither
                                    ' value parses adds nothing.
                                    If supplySlipRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(supplySlipRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                        monthStock += goodsQuantity * caseAmount1
                                    ElseIf supplySlipRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(supplySlipRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                        monthStock += goodsQuantity
                                    End If
                                Next
                            End If
                        End If

                        '出荷伝票の集計
                        If _outstoreSlipDataSet IsNot Nothing Then
                            ' Outstore slips use the same day range as supply slips but accumulate
                            ' into sold, the quantity going out of stock.
                            If (modifyDay <> Nothing) Then
                                If modifyDay.Date = stockDay.Date Then
                                ElseIf modifyDay.Date < stockDay.Date Then
                                    _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime<'" & stockDay.Date.AddDays(1) & "' AND SlipDateTime>='" & modifyDay.Date.AddDays(1) & "'"
                                Else
                                    _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & stockDay.Date.AddDays(1) & "' AND SlipDateTime<'" & modifyDay.Date.AddDays(1) & "'"
                                End If
                            Else
                                _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime<'" & stockDay.Date.AddDays(1) & "'"
                            End If
                            If (modifyDay = Nothing) OrElse modifyDay.Date <> stockDay.Date Then
                                For Each outstoreSlipRowView As DataRowView In _outstoreSlipRDataView
                                    goodsQuantity = 0
                                    If outstoreSlipRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(outstoreSlipRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                        sold += goodsQuantity * caseAmount1
                                    ElseIf outstoreSlipRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(outstoreSlipRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                        sold += goodsQuantity
                                    End If
                                Next
                            End If
                        End If

                        '入荷伝票チェック済の集計
                        If _receiptSlipSumCheckedDataSet IsNot Nothing Then
                            ' Checked receipt slips are filtered on ReceiptDateTime rather than
                            ' SlipDateTime and, like outstore slips, count as quantity going out.
                            If (modifyDay <> Nothing) Then
                                If modifyDay.Date = stockDay.Date Then
                                ElseIf modifyDay.Date < stockDay.Date Then
                                    _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime<'" & stockDay.Date.AddDays(1) & "' AND ReceiptDateTime>='" & modifyDay.Date.AddDays(1) & "'"
                                Else
                                    _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & stockDay.Date.AddDays(1) & "' AND ReceiptDateTime<'" & modifyDay.Date.AddDays(1) & "'"
                                End If
                            Else
                                _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime<'" & stockDay.Date.AddDays(1) & "'"
                            End If
                            If (modifyDay = Nothing) OrElse modifyDay.Date <> stockDay.Date Then
                                For Each receiptSlipSumCheckedRowView As DataRowView In _receiptSlipSumCheckedRDataView
                                    goodsQuantity = 0
                                    If receiptSlipSumCheckedRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumCheckedRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                        sold += goodsQuantity * caseAmount1
                                    ElseIf receiptSlipSumCheckedRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumCheckedRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                        sold += goodsQuantity
                                    End If
                                Next
                            End If
                        End If

                        '入荷伝票未チェックの集計
                        If _receiptSlipSumUncheckedDataSet IsNot Nothing Then
                            ' Unchecked receipt slips are added to sold the same way, so checked
                            ' and unchecked receipts both reduce the rolled stock.
                            If (modifyDay <> Nothing) Then
                                If modifyDay.Date = stockDay.Date Then
                                ElseIf modifyDay.Date < stockDay.Date Then
                                    _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime<'" & stockDay.Date.AddDays(1) & "' AND ReceiptDateTime>='" & modifyDay.Date.AddDays(1) & "'"
                                Else
                                    _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & stockDay.Date.AddDays(1) & "' AND ReceiptDateTime<'" & modifyDay.Date.AddDays(1) & "'"
                                End If
                            Else
                                _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime<'" & stockDay.Date.AddDays(1) & "'"
                            End If
                            If (modifyDay = Nothing) OrElse modifyDay.Date <> stockDay.Date Then
                                For Each receiptSlipSumUncheckedRowView As DataRowView In _receiptSlipSumUncheckedRDataView
                                    goodsQuantity = 0
                                    If receiptSlipSumUncheckedRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumUncheckedRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                        sold += goodsQuantity * caseAmount1
                                    ElseIf receiptSlipSumUncheckedRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumUncheckedRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                        sold += goodsQuantity
                                    End If
                                Next
                            End If
                        End If

                        ' The snapshot row is keyed by store, goods and an InputDay equal to
                        ' stockDay.
                        Dim stockMonthMasterRow1 As DataRow = Nothing
                        Dim stockMonthMasterRow() As DataRow = Nothing
                        If baseGoodsCode > 0 Then
                            stockMonthMasterRow = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND InputDay='" & stockDay & "'")
                        Else
                            stockMonthMasterRow = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND InputDay='" & stockDay & "'")
                        End If
                        If stockMonthMasterRow IsNot Nothing AndAlso stockMonthMasterRow.Length > 0 Then
                            stockMonthMasterRow1 = stockMonthMasterRow(0)
                        Else
                            ' When no snapshot exists yet, the new row is added to the table
                            ' before it is filled. It is therefore in the Added state, and the
                            ' adapter update below inserts it rather than updating an existing
                            ' row.
                            stockMonthMasterRow1 = _stockMonthDataSet.Tables("StockMonthMaster").NewRow
                            _stockMonthDataSet.Tables("StockMonthMaster").Rows.Add(stockMonthMasterRow1)
                            stockMonthMasterRow1("StoreCode") = storeCode
                            stockMonthMasterRow1("GoodsCode") = goodsCode
                            stockMonthMasterRow1("InputDay") = stockDay
                        End If
                        ' The direction follows the anchor. A count taken after stockDay is undone
                        ' by removing later supplies and restoring later outflow; otherwise the
                        ' period is applied forward. Example: inputStock 100, supplies 20 and
                        ' outflow 30 give 90 forward and 110 backward. This test compares full
                        ' date-times, but when modifyDay falls on stockDay's calendar day both
                        ' sums are 0, so either formula yields inputStock.
                        If modifyDay <> Nothing AndAlso modifyDay > stockDay Then
                            baseStock = inputStock - monthStock + sold
                        Else
                            baseStock = inputStock + monthStock - sold
                        End If
                        stockMonthMasterRow1("Stock") = baseStock
                        If baseStock < -10 Then
                        End If

                        ' OleDbCommandBuilder derives INSERT and UPDATE commands from the
                        ' adapter's SelectCommand. Update needs those commands to write the added
                        ' or changed snapshot row back to the database.
                        Dim commandBuilder As New OleDb.OleDbCommandBuilder
                        commandBuilder.DataAdapter = _stockMonthDataAdapter
                        commandBuilder.DataAdapter.Update(_stockMonthDataSet, "StockMonthMaster")
                    End If


                    ' Second step, run when endDay is set: roll baseStock forward from stockDay to
                    ' endDay and store the result as the endDay snapshot.
                    If endDay <> Nothing Then
                        ' The step-one totals are cleared so that only slips after stockDay are
                        ' counted, and baseStock carries the step-one result across. If stockDay
                        ' is Nothing, baseStock is still 0 and the range starts on the day after
                        ' Date.MinValue.
                        monthStock = 0
                        sold = 0

                        If _supplySlipDataSet IsNot Nothing Then
                            ' The range runs from the day after stockDay through endDay inclusive.
                            ' For example, stockDay 10 May and endDay 31 May take slips from 11
                            ' May 00:00 up to but excluding 1 June.
                            _supplySlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & stockDay.Date.AddDays(1) & "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each supplySlipRowView As DataRowView In _supplySlipRDataView
                                goodsQuantity = 0
                                If supplySlipRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(supplySlipRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                    monthStock += goodsQuantity * caseAmount1
                                ElseIf supplySlipRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(supplySlipRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                    monthStock += goodsQuantity
                                End If
                            Next
                        End If

                        ' Outflow over the same range comes from the same three sources, with the
                        ' same case conversion, as in step one.
                        If _outstoreSlipDataSet IsNot Nothing Then
                            _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & stockDay.Date.AddDays(1) & "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each outstoreSlipRowView As DataRowView In _outstoreSlipRDataView
                                goodsQuantity = 0
                                If outstoreSlipRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(outstoreSlipRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                    sold += goodsQuantity * caseAmount1
                                ElseIf outstoreSlipRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(outstoreSlipRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                    sold += goodsQuantity
                                End If
                            Next
                        End If

                        If _receiptSlipSumCheckedDataSet IsNot Nothing Then
                            _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & stockDay.Date.AddDays(1) & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each receiptSlipSumCheckedRowView As DataRowView In _receiptSlipSumCheckedRDataView
                                goodsQuantity = 0
                                If receiptSlipSumCheckedRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumCheckedRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                    sold += goodsQuantity * caseAmount1
                                ElseIf receiptSlipSumCheckedRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumCheckedRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                    sold += goodsQuantity
                                End If
                            Next
                        End If

                        If _receiptSlipSumUncheckedDataSet IsNot Nothing Then
                            _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & stockDay.Date.AddDays(1) & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each receiptSlipSumUncheckedRowView As DataRowView In _receiptSlipSumUncheckedRDataView
                                goodsQuantity = 0
                                If receiptSlipSumUncheckedRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumUncheckedRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                    sold += goodsQuantity * caseAmount1
                                ElseIf receiptSlipSumUncheckedRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumUncheckedRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                    sold += goodsQuantity
                                End If
                            Next
                        End If

                        Dim stockMonthMasterRow1 As DataRow = Nothing
                        ' The endDay snapshot is found, or created and filled, exactly as the
                        ' stockDay one was.
                        Dim stockMonthMasterRow1s() As DataRow = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND InputDay='" & endDay & "'")
                        If stockMonthMasterRow1s IsNot Nothing AndAlso stockMonthMasterRow1s.Length > 0 Then
                            stockMonthMasterRow1 = stockMonthMasterRow1s(0)
                        Else
                            stockMonthMasterRow1 = _stockMonthDataSet.Tables("StockMonthMaster").NewRow
                            _stockMonthDataSet.Tables("StockMonthMaster").Rows.Add(stockMonthMasterRow1)
                            stockMonthMasterRow1("StoreCode") = storeCode
                            stockMonthMasterRow1("GoodsCode") = goodsCode
                            stockMonthMasterRow1("InputDay") = endDay
                        End If

                        ' Example: baseStock 90, supplies 10 and outflow 25 give a stock of 65.
                        ' That value is both stored in the snapshot and returned through the ByRef
                        ' parameter.
                        stock = baseStock + monthStock - sold
                        stockMonthMasterRow1("Stock") = stock

                        ' This is the second database write. The step-one write has already been
                        ' sent, so an exception here leaves the stockDay snapshot saved but not
                        ' the endDay one.
                        Dim commandBuilder As New OleDb.OleDbCommandBuilder
                        commandBuilder.DataAdapter = _stockMonthDataAdapter
                        commandBuilder.DataAdapter.Update(_stockMonthDataSet, "StockMonthMaster")
                    End If

                    ' Third step: sold is reused for the period sales, and its stock-rolling total
                    ' is discarded. Supply slips play no part in this count.
                    sold = 0
                    '売上
                    If startDay <> Nothing OrElse endDay <> Nothing Then
                        If _outstoreSlipDataSet IsNot Nothing Then
                            ' The sales range starts at the beginning of startDay and ends with
                            ' endDay inclusive. The stock ranges above instead start on the day
                            ' after stockDay.
                            _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & startDay.Date & "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each outstoreSlipRowView As DataRowView In _outstoreSlipRDataView
                                goodsQuantity = 0
                                If outstoreSlipRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(outstoreSlipRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                    ' A row with a positive GoodsPrice always counts, whatever the
                                    ' sign of its quantity. A row with no price or a non-positive
                                    ' price counts only when its quantity is positive. For
                                    ' example, −2 at price 500 subtracts 2, while −2 at price 0 is
                                    ' skipped. CType throws if GoodsPrice cannot convert to
                                    ' Double, which ends in the 13075 path.
                                    If outstoreSlipRowView("GoodsPrice") IsNot DBNull.Value AndAlso CType(outstoreSlipRowView("GoodsPrice"), Double) > 0 Then
                                    ElseIf goodsQuantity <= 0 Then
                                        Continue For
                                    End If
                                    sold += goodsQuantity * caseAmount1
                                ElseIf outstoreSlipRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(outstoreSlipRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                    ' Unit quantities follow the same price rule as case
                                    ' quantities.
                                    If outstoreSlipRowView("GoodsPrice") IsNot DBNull.Value AndAlso CType(outstoreSlipRowView("GoodsPrice"), Double) > 0 Then
                                    ElseIf goodsQuantity <= 0 Then
                                        Continue For
                                    End If
                                    sold += goodsQuantity
                                End If
                            Next
                        End If

                        ' Receipts, checked and unchecked, count as sales under the same price
                        ' rule, filtered on ReceiptDateTime.
                        If _receiptSlipSumCheckedDataSet IsNot Nothing Then
                            _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each receiptSlipSumCheckedRowView As DataRowView In _receiptSlipSumCheckedRDataView
                                goodsQuantity = 0
                                If receiptSlipSumCheckedRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumCheckedRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                    If receiptSlipSumCheckedRowView("GoodsPrice") IsNot DBNull.Value AndAlso CType(receiptSlipSumCheckedRowView("GoodsPrice"), Double) > 0 Then
                                    ElseIf goodsQuantity <= 0 Then
                                        Continue For
                                    End If
                                    sold += goodsQuantity * caseAmount1
                                ElseIf receiptSlipSumCheckedRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumCheckedRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                    If receiptSlipSumCheckedRowView("GoodsPrice") IsNot DBNull.Value AndAlso CType(receiptSlipSumCheckedRowView("GoodsPrice"), Double) > 0 Then
                                    ElseIf goodsQuantity <= 0 Then
                                        Continue For
                                    End If
                                    sold += goodsQuantity
                                End If
                            Next
                        End If

                        ' Unchecked receipts are counted exactly like checked ones, so both kinds
                        ' appear in the returned sales figure.
                        If _receiptSlipSumUncheckedDataSet IsNot Nothing Then
                            _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each receiptSlipSumUncheckedRowView As DataRowView In _receiptSlipSumUncheckedRDataView
                                goodsQuantity = 0
                                If receiptSlipSumUncheckedRowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumUncheckedRowView("GoodsCaseQuantity").ToString, goodsQuantity) AndAlso goodsQuantity <> 0 Then
                                    If receiptSlipSumUncheckedRowView("GoodsPrice") IsNot DBNull.Value AndAlso CType(receiptSlipSumUncheckedRowView("GoodsPrice"), Double) > 0 Then
                                    ElseIf goodsQuantity <= 0 Then
                                        Continue For
                                    End If
                                    sold += goodsQuantity * caseAmount1
                                ElseIf receiptSlipSumUncheckedRowView("GoodsQuantity") IsNot DBNull.Value AndAlso Integer.TryParse(receiptSlipSumUncheckedRowView("GoodsQuantity").ToString, goodsQuantity) Then
                                    If receiptSlipSumUncheckedRowView("GoodsPrice") IsNot DBNull.Value AndAlso CType(receiptSlipSumUncheckedRowView("GoodsPrice"), Double) > 0 Then
                                    ElseIf goodsQuantity <= 0 Then
                                        Continue For
                                    End If
                                    sold += goodsQuantity
                                End If
                            Next
                        End If

                    End If

                    ' This is reached only when every step has finished without an exception.
                    GetStock5 = 0

                Catch ex As Exception
                    ' Any exception, whether from a filter, a conversion or a database update,
                    ' returns 13075 and is logged with its message. sold and stock keep whatever
                    ' partial totals they held, and snapshot rows already written stay written.
                    GetStock5 = 13075
                    MyLog.WriteLog(GetStock5 & ":" & ex.Message, MyLog.LogType.Error)
                End Try
            End If

        End SyncLock
    End Function
End Class
