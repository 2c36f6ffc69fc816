' Totals how much of one goods code moved at one store over a range of days. It sums rows from up
' to three in-memory slip sources: outstore slips, checked receipt sums and unchecked receipt
' sums. A source is skipped when its DataSet is Nothing. Otherwise its shared DataView gets a
' RowFilter for store, goods and dates, and each matching row adds either a loose quantity or a
' case quantity times units per case. The total comes back through the ByRef sold argument, and
' the return value is a status code.
Imports Utility
Imports mshtml
Imports JRO
Imports JETCOMPACTLib
Imports System.Data.OleDb
Imports System.Threading.Thread

Partial Public Class DB

    ''' <summary>
    ''' Returns -1 when objFlg is not 0, 0 when summing finishes, and 13074 when an exception is
    ''' raised. sold is zeroed first, so a caller sees 0 on the -1 path but the partial sum on the
    ''' 13074 path. caseAmount1 is the units-per-case fallback that the Case 3 branches use when a
    ''' row's CaseAmount is missing, unparseable or not positive.
    ''' </summary>
    Public Shared Function GetSold(ByVal storeCode As Integer, ByVal goodsCode As Double, ByVal startDay As DateTime, ByVal endDay As DateTime, _
                                   ByRef sold As Double, ByVal caseAmount1 As Integer) As Integer
        ' Held for the whole call so another thread cannot change a shared view's RowFilter
        ' between setting it and enumerating the rows it selects. The filter stays set on each
        ' view after the call returns.
        SyncLock (syncObject)
            Dim retVal As Integer = -1
            sold = 0
            Dim itemp As Integer = 0
            Dim temp As Double = 0.0

            ' Reused across rows, but each Case 3 branch sets it on every counted case row before
            ' use, so one row's value never carries into the next.
            Dim caseAmount As Integer = 0
            ' Any objFlg other than 0 skips all summing and leaves retVal at -1 and sold at 0.
            If (objFlg = 0) Then
                ' Comparing a DateTime with Nothing compares it with the default DateTime, so
                ' summing runs when at least one bound is set. With both at default nothing is
                ' summed and the call still returns 0. With only endDay set, the window covers
                ' everything up to and including endDay. With only startDay set, the upper bound
                ' is the day after the minimum DateTime, so later rows do not match.
                Try
                    '出货
                    If startDay <> Nothing OrElse endDay <> Nothing Then
                        ' These selectors choose the summing method for each source and are all 3
                        ' here, so each source goes through its Case 3 branch. Case 1 sums loose
                        ' and case quantities in two filtered passes. Case 2 uses
                        ' DataTable.Compute on the JoinSlip table.
                        Dim Outstore_SlipSoldQuantity As Integer = 3
                        Dim Receipt_SlipSoldQuantity As Integer = 3
                        Dim ReceiptUnchecked_SlipSoldQuantity As Integer = 3

                        If Not (IsNothing(_outstoreSlipDataSet)) Then
                            Select Case Outstore_SlipSoldQuantity
                                Case 1
                                    ' The bounds are startDay.Date and the day after endDay.Date
                                    ' with a strict less-than, so whole calendar days count. Take
                                    ' a startDay late in one day and an endDay on that same day:
                                    ' every row from that day's midnight up to, but not including,
                                    ' the next midnight is still selected.
                                    _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND GoodsQuantity>'0'" & _
                                        " AND SlipDateTime>='" & startDay.Date & "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'"
                                    For Each rowView As DataRowView In _outstoreSlipRDataView
                                        If Not (IsDBNull(rowView("GoodsQuantity"))) Then
                                            itemp = 0
                                            Integer.TryParse(rowView("GoodsQuantity").ToString(), itemp)
                                            ' A GoodsQuantity that fails to parse adds 0.
                                            sold += itemp
                                        End If
                                    Next
                                    ' This is a second pass over the same view for cases, so a row
                                    ' holding both a loose and a case quantity contributes to both
                                    ' passes.
                                    _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND GoodsCaseQuantity>'0'" & _
                                        " AND SlipDateTime>='" & startDay.Date & "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'"
                                    For Each rowView As DataRowView In _outstoreSlipRDataView
                                        If Not (IsDBNull(rowView("GoodsCaseQuantity"))) Then
                                            itemp = 0
                                            Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), itemp)
                                            ' One unit per case applies when CaseAmount is DBNull.
                                            ' A present but unparseable CaseAmount becomes 0
                                            ' through TryParse, so that row adds nothing.
                                            caseAmount = 1
                                            If Not (IsDBNull(rowView("CaseAmount"))) Then
                                                Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                            End If
                                            sold += (itemp * caseAmount)
                                        End If
                                    Next
                                Case 2
                                    temp = 0
                                    ' If the summed object cannot be parsed as a Double, as when
                                    ' no row matches, TryParse leaves temp at 0.
                                    Double.TryParse(_outstoreSlipDataSet.Tables("JoinSlip").Compute("SUM(GoodsQuantity)", _
                                               "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & startDay.Date & "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'").ToString(), temp)
                                    ' Case rows are picked with Select on the table rather than
                                    ' the view. Their cases times units per case are added onto
                                    ' the Compute total before temp goes into sold.
                                    Dim t As DataRow() = _outstoreSlipDataSet.Tables("JoinSlip").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND GoodsCaseQuantity>'0'" _
                                         & " AND SlipDateTime>='" & startDay.Date & "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'")
                                    If (Not t Is Nothing) AndAlso t.Length > 0 Then
                                        For x As Integer = 0 To t.Length - 1
                                            If Not (IsDBNull(t(x)("GoodsCaseQuantity"))) Then
                                                itemp = 0
                                                Integer.TryParse(t(x)("GoodsCaseQuantity").ToString(), itemp)
                                                caseAmount = 1
                                                If Not (IsDBNull(t(x)("CaseAmount"))) Then
                                                    Integer.TryParse(t(x)("CaseAmount").ToString(), caseAmount)
                                                End If
                                                temp += (itemp * caseAmount)
                                            End If
                                        Next
                                    End If
                                    sold += temp
                                Case 3
                                    ' One pass with no quantity condition; each row is classified
                                    ' below as a case row or a loose row and counted once.
                                    _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & startDay.Date & "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'"
                                    For Each rowView As DataRowView In _outstoreSlipRDataView
                                        itemp = 0
                                        ' A row is a case row only when GoodsCaseQuantity is
                                        ' present, parses and is non-zero. Otherwise itemp is 0
                                        ' and the row falls through to the GoodsQuantity test.
                                        If Not (IsDBNull(rowView("GoodsCaseQuantity"))) AndAlso (Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), itemp)) AndAlso itemp <> 0 Then
                                            If Not (IsDBNull(rowView("CaseAmount"))) Then
                                                Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                ' A CaseAmount that is zero, negative or unparseable
                                                ' (TryParse leaves 0) is replaced by caseAmount1,
                                                ' and so is a DBNull one on the Else path.
                                                If caseAmount <= 0 Then
                                                    caseAmount = caseAmount1
                                                End If
                                            Else
                                                caseAmount = caseAmount1
                                            End If
                                            ' The empty Then branch lets a row with a positive
                                            ' GoodsPrice count whatever its sign; without one,
                                            ' rows at zero or below are skipped. Example with
                                            ' caseAmount1 = 12 and CaseAmount DBNull: 2 cases add
                                            ' 24, and -1 case adds -12 when GoodsPrice is 5 but is
                                            ' skipped when GoodsPrice is 0 or DBNull. A GoodsPrice
                                            ' that cannot convert to Double throws and ends the
                                            ' call with 13074.
                                            If Not (IsDBNull(rowView("GoodsPrice"))) AndAlso CType(rowView("GoodsPrice"), Double) > 0 Then
                                            ElseIf itemp <= 0 Then
                                                Continue For
                                            End If
                                            sold = sold + (itemp * caseAmount)
                                        ElseIf Not (IsDBNull(rowView("GoodsQuantity"))) AndAlso (Integer.TryParse(rowView("GoodsQuantity").ToString(), itemp)) Then
                                            If Not (IsDBNull(rowView("GoodsPrice"))) AndAlso CType(rowView("GoodsPrice"), Double) > 0 Then
                                            ElseIf itemp <= 0 Then
                                                Continue For
                                            End If
                                            sold = sold + itemp
                                        End If
                                    Next
                            End Select
                        End If
                        ' Checked receipt sums are filtered on ReceiptDateTime rather than
                        ' SlipDateTime, and their total adds onto the outstore total already in
                        ' sold.
                        If Not (IsNothing(_receiptSlipSumCheckedDataSet)) Then
                            Select Case Receipt_SlipSoldQuantity
                                Case 1
                                    _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                                    For Each rowView As DataRowView In _receiptSlipSumCheckedRDataView
                                        If Not (IsDBNull(rowView("GoodsQuantity"))) Then
                                            itemp = 0
                                            Integer.TryParse(rowView("GoodsQuantity").ToString(), itemp)
                                            ' Unlike the outstore Case 1 pass, this filter has no
                                            ' GoodsQuantity>'0' condition, so the positive-price
                                            ' rule alone decides whether non-positive quantities
                                            ' count.
                                            If Not (IsDBNull(rowView("GoodsPrice"))) AndAlso CType(rowView("GoodsPrice"), Double) > 0 Then
                                            ElseIf itemp <= 0 Then
                                                Continue For
                                            End If
                                            sold = sold + itemp
                                        End If
                                    Next

                                    ' The case pass has no price rule, so every non-null case
                                    ' quantity counts, with one unit per case when CaseAmount is
                                    ' DBNull.
                                    _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND GoodsCaseQuantity>'0'" & _
                                        " AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                                    For Each rowView As DataRowView In _receiptSlipSumCheckedRDataView
                                        If Not (IsDBNull(rowView("GoodsCaseQuantity"))) Then
                                            itemp = 0
                                            Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), itemp)
                                            caseAmount = 1
                                            If Not (IsDBNull(rowView("CaseAmount"))) Then
                                                Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                            End If
                                            sold += (itemp * caseAmount)
                                        End If
                                    Next
                                Case 2
                                    temp = 0
                                    ' This sums only loose GoodsQuantity; unlike the outstore Case
                                    ' 2, no case rows are added.
                                    Double.TryParse(_receiptSlipSumCheckedDataSet.Tables("JoinSlip").Compute("SUM(GoodsQuantity)", _
                                            "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'").ToString(), temp)
                                    sold += temp

                                Case 3
                                    ' Same one-pass classification as the outstore Case 3 branch,
                                    ' on the receipt date column. A change to the counting rules
                                    ' has to be repeated in all three Case 3 branches to keep the
                                    ' sources consistent.
                                    _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                                    For Each rowView As DataRowView In _receiptSlipSumCheckedRDataView
                                        itemp = 0
                                        If Not (IsDBNull(rowView("GoodsCaseQuantity"))) AndAlso (Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), itemp)) AndAlso itemp <> 0 Then
                                            If Not (IsDBNull(rowView("CaseAmount"))) Then
                                                Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                ' The caller's fallback also covers a zero or
                                                ' negative CaseAmount, so a case row never
                                                ' multiplies by a non-positive stored value.
                                                If caseAmount <= 0 Then
                                                    caseAmount = caseAmount1
                                                End If
                                            Else
                                                caseAmount = caseAmount1
                                            End If
                                            If Not (IsDBNull(rowView("GoodsPrice"))) AndAlso CType(rowView("GoodsPrice"), Double) > 0 Then
                                            ElseIf itemp <= 0 Then
                                                Continue For
                                            End If
                                            sold = sold + (itemp * caseAmount)
                                        ElseIf Not (IsDBNull(rowView("GoodsQuantity"))) AndAlso (Integer.TryParse(rowView("GoodsQuantity").ToString(), itemp)) Then
                                            If Not (IsDBNull(rowView("GoodsPrice"))) AndAlso CType(rowView("GoodsPrice"), Double) > 0 Then
                                            ElseIf itemp <= 0 Then
                                                Continue For
                                            End If
                                            sold = sold + itemp
                                        End If
                                    Next
                            End Select
                        End If
                        ' Unchecked receipt sums add onto the same sold total, so a quantity
                        ' present in both the checked and unchecked sets counts once per set.
                        If Not (IsNothing(_receiptSlipSumUncheckedDataSet)) Then
                            Select Case ReceiptUnchecked_SlipSoldQuantity
                                Case 1
                                    _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                                    For Each rowView As DataRowView In _receiptSlipSumUncheckedRDataView
                                        If Not (IsDBNull(rowView("GoodsQuantity"))) Then
                                            itemp = 0
                                            Integer.TryParse(rowView("GoodsQuantity").ToString(), itemp)
                                            ' Every non-null loose quantity is added here,
                                            ' negatives included, since neither the filter nor a
                                            ' price rule limits this pass.
                                            sold += itemp
                                        End If
                                    Next
                                    _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND GoodsCaseQuantity>'0'" & _
                                        " AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                                    For Each rowView As DataRowView In _receiptSlipSumUncheckedRDataView
                                        If Not (IsDBNull(rowView("GoodsCaseQuantity"))) Then
                                            itemp = 0
                                            Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), itemp)
                                            caseAmount = 1
                                            If Not (IsDBNull(rowView("CaseAmount"))) Then
                                                Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                            End If
                                            sold += (itemp * caseAmount)
                                        End If
                                    Next
                                Case 2
                                    temp = 0
                                    ' Loose-only sum, as in the checked receipt Case 2.
                                    Double.TryParse(_receiptSlipSumUncheckedDataSet.Tables("JoinSlip").Compute("SUM(GoodsQuantity)", _
                                            "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'").ToString(), temp)
                                    sold += temp

                                Case 3
                                    _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                                    For Each rowView As DataRowView In _receiptSlipSumUncheckedRDataView
                                        itemp = 0
                                        ' Same case-row test as the other Case 3 branches; a case
                                        ' quantity that parses to 0 sends the row to the
                                        ' loose-quantity test.
                                        If Not (IsDBNull(rowView("GoodsCaseQuantity"))) AndAlso (Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), itemp)) AndAlso itemp <> 0 Then
                                            If Not (IsDBNull(rowView("CaseAmount"))) Then
                                                Integer.TryParse(rowView("CaseAmount").ToString(), caseAmount)
                                                If caseAmount <= 0 Then
                                                    caseAmount = caseAmount1
                                                End If
                                            Else
                                                caseAmount = caseAmount1
                                            End If
                                            ' Same positive-price rule: with a price above 0 a
                                            ' negative case quantity reduces sold.
                                            If Not (IsDBNull(rowView("GoodsPrice"))) AndAlso CType(rowView("GoodsPrice"), Double) > 0 Then
                                            ElseIf itemp <= 0 Then
                                                Continue For
                                            End If
                                            sold = sold + (itemp * caseAmount)
                                        ElseIf Not (IsDBNull(rowView("GoodsQuantity"))) AndAlso (Integer.TryParse(rowView("GoodsQuantity").ToString(), itemp)) Then
                                            If Not (IsDBNull(rowView("GoodsPrice"))) AndAlso CType(rowView("GoodsPrice"), Double) > 0 Then
                                            ElseIf itemp <= 0 Then
                                                Continue For
                                            End If
                                            sold = sold + itemp
                                        End If
                                    Next
                            End Select
                        End If
                    End If

                    ' Reached whenever no exception occurred, including when the date check or
                    ' missing DataSets meant nothing was summed.
                    retVal = 0
                Catch ex As Exception
                    ' Exceptions from filtering, Compute or the GoodsPrice conversion land here,
                    ' and sold keeps whatever was added before the throw.
                    retVal = 13074
                    ' The log line joins the status code and the exception message with a colon.
                    MyLog.WriteLog(CStr(retVal) & ":" + ex.Message, MyLog.LogType.Error)
                End Try
            End If
            ' Returning inside the SyncLock block releases the lock as the function exits.
            Return retVal
        End SyncLock
    End Function

End Class
