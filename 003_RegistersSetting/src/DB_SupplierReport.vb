' Reads and updates supplier-specific purchase costs and per-supplier carried-over balances, which
' are kept in shared in-memory DataSets and queried with DataTable.Select filter strings. Each
' shared function follows the same pattern: it takes the syncObject lock, checks that objFlg is 0
' and that the DataSets it needs are loaded, and hands its results back through ByRef parameters.
' It returns 0 on success and -1 when that precondition fails. If an exception is thrown, it logs
' it and returns its own code between 14098 and 14106. The writers persist changes by attaching an
' OleDbCommandBuilder to the matching data adapter and calling Update, so the in-memory tables and
' the database change together.
Imports System.Data.OleDb

Partial Public Class DB

    '２４．発注先固有の原価

    ''' <summary>
    ''' 商品の原価リストを返します
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="goodsCode"></param>
    ''' <param name="month"></param>
    ''' <param name="supplierCode"></param>
    ''' <param name="quantity"></param>
    ''' <param name="caseQuantity"></param>
    ''' <param name="cost"></param>
    ''' <param name="caseCost"></param>
    ''' <returns></returns>
    ''' <remarks>戻り値が0のときは関数は成功です。</remarks>
    Public Shared Function GetSupplierCostLog3(ByVal storeCode As Integer, _
        ByVal goodsCode As Double, ByVal month As Integer, _
        ByRef supplierCode() As Double, _
        ByRef quantity() As Integer, ByRef caseQuantity() As Integer, _
        ByRef cost() As Double, ByRef caseCost() As Double, _
        ByRef salesDay() As Date) As Integer

        ' The lock serializes every function here over the shared DataSets and adapters, so one
        ' caller's Select never sees another caller's half-written rows.
        SyncLock syncObject

            ' Stays -1 when objFlg is not 0 or the slip DataSet is missing; in that case every
            ' output array is left as Nothing.
            Dim result As Integer = -1
            ' All outputs are cleared first, so "no purchase found" comes back as Nothing arrays
            ' with a result of 0, not as leftover caller data.
            supplierCode = Nothing
            quantity = Nothing
            caseQuantity = Nothing
            cost = Nothing
            caseCost = Nothing
            salesDay = Nothing
            ' objFlg must be 0 before any table is touched; this guard is repeated in every
            ' function of the class part shown.
            If objFlg = 0 AndAlso _supplySlipDataSet IsNot Nothing Then

                Try

                    'データ検索
                    Dim dataC As Double = 0
                    ' The window runs back from the current time by month months, newest slip
                    ' first; for example month=3 on the 20th of June keeps slips from the 20th of
                    ' March onward. The results are therefore ordered newest first.
                    Dim slipDR() As DataRow = _supplySlipDataSet.Tables("SupplySlipMaster").Select( _
                    "StoreCode='" & storeCode & _
                    "' AND SlipDateTime>='" & Now.AddMonths(0 - month) & "'" _
                    , "SlipDateTime DESC")

                    If slipDR IsNot Nothing AndAlso slipDR.Length > 0 Then

                        Dim itemDR() As DataRow
                        ' For each slip in the window, its lines are found by the slip's store,
                        ' register code and slip code, then read in SlipIndex order.
                        For i As Integer = 0 To slipDR.Length - 1

                            itemDR = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select( _
                             "StoreCode='" & storeCode & _
                             "' AND RegiCode='" & CInt(slipDR(i)("RegiCode")) & _
                             "' AND SupplySlipCode='" & CDbl(slipDR(i)("SupplySlipCode")) & _
                            "'", "SlipIndex ASC")

                            If itemDR IsNot Nothing AndAlso itemDR.Length > 0 Then

                                For j As Integer = 0 To itemDR.Length - 1

                                    ' GoodsCode is compared numerically after parsing, so a stored
                                    ' value such as "0123" still matches goodsCode 123; a null or
                                    ' unparsable code is skipped.
                                    If itemDR(j).IsNull("GoodsCode") = False AndAlso _
                                    Double.TryParse(itemDR(j)("GoodsCode").ToString, dataC) AndAlso dataC = goodsCode Then

                                        ' The six arrays are parallel, and each matching line adds
                                        ' exactly one element to every one of them. The first
                                        ' match creates length 1, and later matches grow each
                                        ' array by one while keeping earlier values. Index k in
                                        ' every array always describes the same slip line.
                                        If quantity Is Nothing OrElse quantity.Length = 0 Then
                                            ReDim supplierCode(0)
                                            ReDim quantity(0)
                                            ReDim caseQuantity(0)
                                            ReDim cost(0)
                                            ReDim caseCost(0)
                                            ReDim salesDay(0)
                                        Else
                                            ReDim Preserve supplierCode(supplierCode.Length)
                                            ReDim Preserve quantity(quantity.Length)
                                            ReDim Preserve caseQuantity(caseQuantity.Length)
                                            ReDim Preserve cost(cost.Length)
                                            ReDim Preserve caseCost(caseCost.Length)
                                            ReDim Preserve salesDay(salesDay.Length)
                                        End If

                                        ' SupplierCode and SlipDateTime come from the slip header;
                                        ' the quantity, case quantity and price come from the
                                        ' line. A null or unparsable field leaves that element at
                                        ' 0, because the new element starts at 0 and TryParse
                                        ' writes 0 when it fails.
                                        If slipDR(i).IsNull("SupplierCode") = False Then
                                            Double.TryParse( _
                                            slipDR(i)("SupplierCode").ToString, supplierCode(supplierCode.Length - 1))
                                        End If

                                        If itemDR(j).IsNull("GoodsQuantity") = False Then
                                            Integer.TryParse( _
                                            itemDR(j)("GoodsQuantity").ToString, quantity(quantity.Length - 1))
                                        End If
                                        If itemDR(j).IsNull("GoodsCaseQuantity") = False Then
                                            Integer.TryParse( _
                                            itemDR(j)("GoodsCaseQuantity").ToString, caseQuantity(caseQuantity.Length - 1))
                                        End If

                                        If itemDR(j).IsNull("GoodsPrice") = False Then
                                            Double.TryParse(itemDR(j)("GoodsPrice").ToString, cost(cost.Length - 1))
                                        End If

                                        ' A line with a non-zero case quantity is treated as a
                                        ' case purchase. Its price is moved into caseCost, and
                                        ' cost and quantity are zeroed. For example, case quantity
                                        ' 2 at price 1200 gives caseCost 1200, cost 0 and quantity
                                        ' 0. A piece line gives caseCost 0 and keeps its cost.
                                        If caseQuantity(caseQuantity.Length - 1) <> 0 Then
                                            caseCost(caseCost.Length - 1) = cost(cost.Length - 1)
                                            cost(cost.Length - 1) = 0
                                            quantity(quantity.Length - 1) = 0
                                        Else
                                            caseCost(caseCost.Length - 1) = 0
                                        End If

                                        salesDay(salesDay.Length - 1) = CDate(slipDR(i)("SlipDateTime"))

                                    End If
                                Next j

                            End If

                        Next i
                    End If
                    ' Success is reported even when no line matched, so callers must check the
                    ' arrays for Nothing as well as the return code.
                    result = 0

                Catch ex As Exception
                    ' If an exception is thrown part-way through, the arrays may already hold some
                    ' entries; callers should ignore them when the result is non-zero.
                    result = 14098
                    'エラーログ書込
                    MyLog.WriteLog(result & ":" & ex.Message, MyLog.LogType.Error)
                End Try

            End If

            Return result

        End SyncLock

    End Function

    ''' <summary>
    ''' 仮伝票出力用の原価を返します
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="supplierCode"></param>
    ''' <param name="goodsCode"></param>
    ''' <param name="dataRow"></param>
    ''' <param name="costPrice"></param>
    ''' <param name="costPrice2"></param>
    ''' <param name="costCasePrice"></param>
    ''' <param name="costCasePrice2"></param>
    ''' <param name="taxConfig"></param>
    ''' <returns></returns>
    ''' <remarks>戻り値が0のときは関数は成功です。</remarks>
    Public Shared Function GetSupplierCostRow(ByVal storeCode As Integer, _
                                              ByVal supplierCode As Double, ByVal goodsCode As Double, _
                                              ByRef dataRow As DataRow, _
                                              ByRef costPrice As Double, ByRef costPrice2 As Double, _
                                              ByRef costCasePrice As Double, ByRef costCasePrice2 As Double, _
                                              ByRef taxConfig As Integer, _
                                              ByRef sectionCode As Integer, ByRef sectionName As String, _
                                              ByRef specialCost As Double, _
                                              ByRef specialCaseCost As Double) As Integer

        ' Returns 0 only when the goods row exists and every step finished. If the goods code is
        ' not found, the result stays -1 and dataRow and every other output keep the values the
        ' caller passed in.
        SyncLock syncObject

            Dim result As Integer = -1

            If objFlg = 0 AndAlso _goodsDataSet IsNot Nothing Then

                Try

                    Dim goodsDR() As DataRow = _goodsDataSet.Tables("GoodsMaster").Select( _
                    "GoodsCode='" & goodsCode & "'")

                    If goodsDR IsNot Nothing AndAlso goodsDR.Length > 0 Then

                        ' The negative values set from here on are progress markers, not results.
                        ' If an exception occurs, the catch block logs the last marker reached,
                        ' which shows the stage that failed.
                        result = -2
                        ' The tax setting defaults to 1. It is then replaced by the goods master's
                        ' CostPriceTaxConfig, and after that by the supplier-specific TaxConfig,
                        ' so the supplier value wins when both exist.
                        taxConfig = 1
                        If goodsDR(0).IsNull("CostPriceTaxConfig") = False Then
                            Integer.TryParse(goodsDR(0)("CostPriceTaxConfig").ToString, taxConfig)
                        End If

                        result = -3
                        If _supplierCostDataSet IsNot Nothing Then

                            ' The supplier-specific row, matched by store, supplier and goods,
                            ' supplies the special piece and case costs. If there is no such row,
                            ' specialCost and specialCaseCost keep whatever the caller passed.
                            Dim specialDR() As DataRow = _supplierCostDataSet.Tables("SupplierCostMaster").Select( _
                            "StoreCode='" & storeCode & _
                            "' AND SupplierCode='" & supplierCode & _
                            "' AND GoodsCode='" & goodsCode & "'")

                            If specialDR IsNot Nothing AndAlso specialDR.Length > 0 Then
                                If specialDR(0).IsNull("Price") = False Then
                                    Double.TryParse(specialDR(0)("Price").ToString, specialCost)
                                End If
                                If specialDR(0).IsNull("CasePrice") = False Then
                                    Double.TryParse( _
                                    specialDR(0)("CasePrice").ToString, specialCaseCost)
                                End If
                                If specialDR(0).IsNull("TaxConfig") = False Then
                                    Integer.TryParse( _
                                    specialDR(0)("TaxConfig").ToString, taxConfig)
                                End If
                            End If
                            ' This marker is reached only when the supplier cost DataSet is
                            ' loaded; otherwise the code passes straight from -3 to -5.
                            result = -4
                        End If

                        result = -5

                        If _goodsCostPriceDataSet IsNot Nothing Then
                            ' The store-level cost table fills costPrice and costCasePrice only
                            ' when the caller passed 0. It overwrites costPrice2 and
                            ' costCasePrice2 unconditionally whenever it has a non-null value.
                            Dim costPriceDR() As DataRow = _goodsCostPriceDataSet.Tables("GoodsCostPrice").Select( _
                            "StoreCode='" & storeCode & _
                            "' AND GoodsCode='" & goodsCode & "'")

                            If costPriceDR IsNot Nothing AndAlso costPriceDR.Length > 0 Then
                                If costPriceDR(0).IsNull("CostPrice") = False AndAlso costPrice = 0 Then
                                    Double.TryParse(costPriceDR(0)("CostPrice").ToString, costPrice)
                                End If
                                If costPriceDR(0).IsNull("CostPrice2") = False Then
                                    Double.TryParse(costPriceDR(0)("CostPrice2").ToString, costPrice2)
                                End If
                                If costPriceDR(0).IsNull("CostCasePrice") = False AndAlso costCasePrice = 0 Then
                                    Double.TryParse( _
                                    costPriceDR(0)("CostCasePrice").ToString, costCasePrice)
                                End If
                                If costPriceDR(0).IsNull("CostCasePrice2") = False Then
                                    Double.TryParse( _
                                    costPriceDR(0)("CostCasePrice2").ToString, costCasePrice2)
                                End If
                            End If
                        End If

                        result = -6
                        ' The goods master is the last fallback and fills only costs that are
                        ' still 0. For example, with the caller passing 0, a store CostPrice of
                        ' 100 and a master CostPrice of 90, the result is 100; with no store row,
                        ' it is 90.
                        If goodsDR(0).IsNull("CostPrice") = False AndAlso costPrice = 0 Then
                            Double.TryParse(goodsDR(0)("CostPrice").ToString, costPrice)
                        End If
                        If goodsDR(0).IsNull("CostPrice2") = False AndAlso costPrice2 = 0 Then
                            Double.TryParse(goodsDR(0)("CostPrice2").ToString, costPrice2)
                        End If
                        If goodsDR(0).IsNull("CostCasePrice") = False AndAlso costCasePrice = 0 Then
                            Double.TryParse(goodsDR(0)("CostCasePrice").ToString, costCasePrice)
                        End If
                        If goodsDR(0).IsNull("CostCasePrice2") = False AndAlso costCasePrice2 = 0 Then
                            Double.TryParse(goodsDR(0)("CostCasePrice2").ToString, costCasePrice2)
                        End If

                        result = -7
                        ' If the goods row has no SectionCode, the caller's sectionCode is kept
                        ' and is used for the section lookup below.
                        If goodsDR(0).IsNull("SectionCode") = False Then
                            Integer.TryParse(goodsDR(0)("SectionCode").ToString, sectionCode)
                        End If
                        If _sectionDataSet IsNot Nothing Then
                            Dim sectionDR() As DataRow = _sectionDataSet.Tables("SectionMaster").Select( _
                            "SectionCode='" & sectionCode & "'")
                            If sectionDR IsNot Nothing AndAlso sectionDR.Length > 0 Then
                                ' sectionName changes only when a matching section row exists;
                                ' otherwise it keeps the caller's value.
                                sectionName = sectionDR(0)("SectionName").ToString
                            End If
                            result = -8
                        End If
                        result = -9

                        ' The goods master row itself is returned so callers can read fields not
                        ' copied into the other outputs.
                        dataRow = goodsDR(0)

                        result = 0

                    End If


                Catch ex As Exception
                    ' The stage marker is saved before result is overwritten, so the log line
                    ' reads like "14099(-5):message".
                    Dim tempResult As Integer = result
                    result = 14099
                    'エラーログ書込
                    MyLog.WriteLog(result & "(" & tempResult & "):" & ex.Message, MyLog.LogType.Error)
                End Try

            End If

            Return result

        End SyncLock

    End Function


    ''' <summary>
    ''' 発注先、商品の特売原価を更新します
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="supplierCode"></param>
    ''' <param name="goodsCode"></param>
    ''' <param name="price"></param>
    ''' <param name="special"></param>
    ''' <param name="casePrice"></param>
    ''' <param name="caseSpecial"></param>
    ''' <param name="taxConfig"></param>
    ''' <returns></returns>
    ''' <remarks>戻り値が0のときは関数は成功です。</remarks>
    Public Shared Function PutSupplierCost(ByVal storeCode As Integer, _
                                   ByVal supplierCode As Double, ByVal goodsCode As Double, _
                                   ByVal price As Double, ByVal special As Boolean, _
                                   ByVal casePrice As Double, ByVal caseSpecial As Boolean, _
                                   ByVal taxConfig As Integer) As Integer

        SyncLock syncObject

            Dim result As Integer = -1

            If objFlg = 0 AndAlso _supplierCostDataSet IsNot Nothing Then

                Try

                    ' All rows for the store, supplier and goods are fetched, newest
                    ' ModifyDateTime first. This lets the newest one be kept and any older
                    ' duplicates removed.
                    Dim dr() As DataRow = _supplierCostDataSet.Tables("SupplierCostMaster").Select( _
                    "StoreCode='" & storeCode & _
                    "' AND SupplierCode='" & supplierCode & _
                    "' AND GoodsCode='" & goodsCode & "'", _
                    "ModifyDateTime DESC")

                    Dim row As DataRow = Nothing

                    If dr Is Nothing OrElse dr.Length = 0 Then
                        ' A new row is added to the table before its fields are set. Both special
                        ' flags start as False so the branch logic below sees a defined value, and
                        ' RegisteredDay records today's date.
                        row = _supplierCostDataSet.Tables("SupplierCostMaster").NewRow
                        _supplierCostDataSet.Tables("SupplierCostMaster").Rows.Add(row)
                        row("StoreCode") = storeCode
                        row("SupplierCode") = supplierCode
                        row("GoodsCode") = goodsCode
                        row("RegisteredDay") = Now.Date
                        row("Special") = False
                        row("CaseSpecial") = False
                    Else
                        row = dr(0)

                        ' Older duplicate rows are marked deleted, so after Update at most one row
                        ' per store, supplier and goods remains.
                        If dr.Length > 1 Then
                            For i As Integer = 1 To dr.Length - 1
                                dr(i).Delete()
                            Next i
                        End If

                    End If

                    ' With special set, a non-zero price is stored and flagged as special. A price
                    ' of 0 only clears the special flag and leaves the old Price in place.
                    If special Then
                        If price <> 0 Then
                            row("Price") = price
                            row("Special") = True
                        Else
                            row("Special") = False
                        End If
                    Else
                        ' Without special, a row already flagged special keeps its special price
                        ' untouched. Otherwise a non-zero price overwrites Price, and a price of 0
                        ' leaves it unchanged.
                        If row("Special") Is DBNull.Value = False AndAlso CBool(row("Special")) Then
                        Else
                            If price <> 0 Then
                                row("Price") = price
                            End If
                        End If
                    End If

                    ' Case prices follow the same rules as piece prices, using CasePrice and the
                    ' CaseSpecial flag.
                    If caseSpecial Then
                        If casePrice <> 0 Then
                            row("CasePrice") = casePrice
                            row("CaseSpecial") = True
                        Else
                            row("CaseSpecial") = False
                        End If
                    Else
                        If row("CaseSpecial") Is DBNull.Value = False AndAlso CBool(row("CaseSpecial")) Then
                        Else
                            If casePrice <> 0 Then
                                row("CasePrice") = casePrice
                            End If
                        End If
                    End If

                    ' TaxConfig and ModifyDateTime are written on every call, even when neither
                    ' price changed. The new timestamp makes this row the one kept by the next
                    ' call's sort.
                    row("TaxConfig") = taxConfig
                    row("ModifyDateTime") = Now

                    ' The command builder generates the insert, update and delete commands for the
                    ' adapter. Update then writes new rows, changed rows and the rows deleted
                    ' above in one pass.
                    Dim comm1 As New OleDbCommandBuilder()
                    comm1.DataAdapter = _supplierCostDataAdapter
                    comm1.DataAdapter.Update(_supplierCostDataSet, "SupplierCostMaster")

                    result = 0

                Catch ex As Exception
                    result = 14100
                    'エラーログ書込
                    MyLog.WriteLog(result & ":" & ex.Message, MyLog.LogType.Error)
                End Try

            End If

            Return result

        End SyncLock

    End Function

    '２５．発注先の伝票


    ''' <summary>
    ''' 発注先の伝票を返します
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="supplierCode"></param>
    ''' <param name="startDay"></param>
    ''' <param name="terminalDay"></param>
    ''' <param name="slipDR"></param>
    ''' <param name="slipItemDR"></param>
    ''' <returns></returns>
    ''' <remarks>戻り値が0のときは関数は成功です。</remarks>
    Public Shared Function GetSupplierReport(ByVal storeCode As Integer, _
        ByVal supplierCode As Double, ByVal startDay As Date, ByVal terminalDay As Date, _
        ByRef slipDR() As DataRow, ByRef slipItemDR()() As DataRow) As Integer

        SyncLock syncObject

            Dim result As Integer = -1
            slipDR = Nothing
            slipItemDR = Nothing

            ' Both the slip DataSet and the balance DataSet must be loaded for this function to
            ' run.
            If objFlg = 0 AndAlso _supplySlipDataSet IsNot Nothing AndAlso _supplierPreDataSet IsNot Nothing Then

                Try

                    'データ検索
                    Dim dr() As DataRow = Nothing

                    ' Because the upper bound is strictly before the day after terminalDay, the
                    ' whole end day is included. For example, start 1 May and end 31 May selects
                    ' slips from 1 May 00:00 up to, but not including, 1 June 00:00, oldest first.
                    dr = _supplySlipDataSet.Tables("SupplySlipMaster").Select( _
                   "StoreCode='" & storeCode & _
                   "' AND SupplierCode='" & supplierCode & _
                   "' AND SlipDateTime>='" & startDay & _
                   "' AND SlipDateTime<'" & terminalDay.AddDays(1) & _
                    "'", "SlipDateTime ASC")

                    If dr IsNot Nothing AndAlso dr.Length > 0 Then

                        slipDR = dr

                        ' slipItemDR is a jagged array parallel to slipDR: element i holds the
                        ' lines of slip i in SlipIndex order.
                        ReDim slipItemDR(dr.Length - 1)

                        Dim itemDR() As DataRow
                        For i As Integer = 0 To dr.Length - 1

                            itemDR = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select( _
                            "StoreCode='" & storeCode & _
                            "' AND RegiCode='" & CInt(dr(i)("RegiCode")) & _
                            "' AND SupplySlipCode='" & CDbl(dr(i)("SupplySlipCode")) & _
                           "'", "SlipIndex ASC")

                            If itemDR IsNot Nothing AndAlso itemDR.Length > 0 Then
                                Dim temp(itemDR.Length - 1) As DataRow
                                slipItemDR(i) = temp
                                slipItemDR(i) = itemDR
                            Else
                                ' A slip with no lines gets a Nothing entry rather than an empty
                                ' array, so callers must check each element before looping over
                                ' it.
                                slipItemDR(i) = Nothing
                            End If
                        Next i

                    End If

                    ' No matching slips also gives 0, with both outputs left as Nothing.
                    result = 0

                Catch ex As Exception
                    result = 14101
                    'エラーログ書込
                    MyLog.WriteLog(result & ":" & ex.Message, MyLog.LogType.Error)
                End Try

            End If

            Return result

        End SyncLock

    End Function

    ''' <summary>
    ''' 指定日より前の発注先の前残を返します
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="supplierCode"></param>
    ''' <param name="fixedDay"></param>
    ''' <param name="preDR"></param>
    ''' <returns></returns>
    ''' <remarks>戻り値が0のときは関数は成功です。</remarks>
    Public Shared Function GetSupplierPreReport(ByVal storeCode As Integer, _
        ByVal supplierCode As Double, ByVal fixedDay As Date, _
        ByRef preDR As DataRow) As Integer

        SyncLock syncObject

            Dim result As Integer = -1
            preDR = Nothing

            If objFlg = 0 AndAlso _supplierPreDataSet IsNot Nothing Then

                Try

                    'データ検索
                    Dim dr() As DataRow = _supplierPreDataSet.Tables("Pre").Select( _
                    "StoreCode='" & storeCode & _
                    "' AND SupplierCode='" & supplierCode & _
                    "' AND FixedDay<'" & fixedDay & _
                    "'", "FixedDay DESC")

                    ' With no earlier row, preDR stays Nothing and the result is still 0.
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        preDR = dr(0)
                    End If

                    result = 0

                Catch ex As Exception
                    result = 14102
                    'エラーログ書込
                    MyLog.WriteLog(result & ":" & ex.Message, MyLog.LogType.Error)
                End Try

            End If

            Return result

        End SyncLock

    End Function

    ''' <summary>
    ''' 発注先の前残を全て返します
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="supplierCode"></param>
    ''' <param name="preDR"></param>
    ''' <returns></returns>
    ''' <remarks>戻り値が0のときは関数は成功です。</remarks>
    Public Shared Function GetSupplierPreReport(ByVal storeCode As Integer, _
        ByVal supplierCode As Double, _
        ByRef preDR() As DataRow) As Integer

        SyncLock syncObject

            Dim result As Integer = -1
            preDR = Nothing

            If objFlg = 0 AndAlso _supplierPreDataSet IsNot Nothing Then

                Try

                    'データ検索
                    Dim dr() As DataRow = _supplierPreDataSet.Tables("Pre").Select( _
                    "StoreCode='" & storeCode & _
                    "' AND SupplierCode='" & supplierCode & _
                    "'", "FixedDay DESC")

                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        preDR = dr
                    End If

                    result = 0

                Catch ex As Exception
                    result = 14103
                    'エラーログ書込
                    MyLog.WriteLog(result & ":" & ex.Message, MyLog.LogType.Error)
                End Try

            End If

            Return result

        End SyncLock

    End Function

    ''' <summary>
    ''' 発注先の前残を削除します
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="supplierCode"></param>
    ''' <param name="fixedDay"></param>
    ''' <returns></returns>
    ''' <remarks>戻り値が0のときは関数は成功です。</remarks>
    Public Shared Function DeleteSupplierPreReport(ByVal storeCode As Integer, _
        ByVal supplierCode As Double, ByVal fixedDay As Date) As Integer

        SyncLock syncObject

            Dim result As Integer = -1

            If objFlg = 0 AndAlso _supplierPreDataSet IsNot Nothing Then

                Try

                    ' Matches FixedDay exactly, including any time part that fixedDay carries.
                    Dim dr() As DataRow = _supplierPreDataSet.Tables("Pre").Select( _
                    "StoreCode='" & storeCode & _
                    "' AND SupplierCode='" & supplierCode & _
                    "' AND FixedDay='" & fixedDay & "'")

                    ' Only the first matching row is deleted. When nothing matches, the database
                    ' is not touched and the result is still 0.
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        dr(0).Delete()

                        Dim comm1 As New OleDbCommandBuilder()
                        comm1.DataAdapter = _supplierPreDataAdapter
                        comm1.DataAdapter.Update(_supplierPreDataSet, "Pre")
                    End If

                    result = 0

                Catch ex As Exception
                    result = 14104
                    'エラーログ書込
                    MyLog.WriteLog(result & ":" & ex.Message, MyLog.LogType.Error)
                End Try

            End If

            Return result

        End SyncLock

    End Function

    ''' <summary>
    ''' 発注先の前残を登録します
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="supplierCode"></param>
    ''' <param name="fixedDay"></param>
    ''' <param name="preTotal"></param>
    ''' <param name="preIn"></param>
    ''' <param name="preDiscount"></param>
    ''' <returns></returns>
    ''' <remarks>戻り値が0のときは関数は成功です。</remarks>
    Public Shared Function PutSupplierPreReport(ByVal storeCode As Integer, _
        ByVal supplierCode As Double, ByVal fixedDay As Date, _
        ByVal preTotal As Double, ByVal preIn As Double, ByVal preDiscount As Double) As Integer

        SyncLock syncObject

            Dim result As Integer = -1

            If objFlg = 0 AndAlso _supplierPreDataSet IsNot Nothing Then

                Try

                    Dim dr() As DataRow = _supplierPreDataSet.Tables("Pre").Select( _
                    "StoreCode='" & storeCode & _
                    "' AND SupplierCode='" & supplierCode & _
                    "' AND FixedDay='" & fixedDay & "'")

                    ' Works as insert-or-update on store, supplier and FixedDay. When no row
                    ' exists, a one-element array holding a new row is built so the code below can
                    ' always write through dr(0).
                    If dr Is Nothing OrElse dr.Length = 0 Then
                        ReDim dr(0)
                        dr(0) = _supplierPreDataSet.Tables("Pre").NewRow
                        _supplierPreDataSet.Tables("Pre").Rows.Add(dr(0))
                        dr(0)("StoreCode") = storeCode
                        dr(0)("SupplierCode") = supplierCode
                        dr(0)("FixedDay") = fixedDay
                    End If

                    ' The three totals replace any stored values; they are not added to them.
                    dr(0)("PreTotal") = preTotal
                    dr(0)("PreIn") = preIn
                    dr(0)("PreDiscount") = preDiscount

                    Dim comm1 As New OleDbCommandBuilder()
                    comm1.DataAdapter = _supplierPreDataAdapter
                    comm1.DataAdapter.Update(_supplierPreDataSet, "Pre")

                    result = 0

                Catch ex As Exception
                    result = 14105
                    'エラーログ書込
                    MyLog.WriteLog(result & ":" & ex.Message, MyLog.LogType.Error)
                End Try

            End If

            Return result

        End SyncLock

    End Function

    ''' <summary>
    ''' 伝票日以降の発注先の前残を修正します
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="supplierCode"></param>
    ''' <param name="slipDay"></param>
    ''' <param name="preSalesTotal"></param>
    ''' <returns></returns>
    ''' <remarks>戻り値が0のときは関数は成功です。</remarks>
    Public Shared Function ModifySupplierPreReport(ByVal storeCode As Integer, _
        ByVal supplierCode As Double, ByVal slipDay As Date, _
        ByVal preSalesTotal As Double) As Integer

        SyncLock syncObject

            Dim result As Integer = -1

            If objFlg = 0 AndAlso _supplierPreDataSet IsNot Nothing Then

                Try

                    ' Selects every balance row for the store and supplier dated on or after
                    ' slipDay, so a slip entered into a period that is already closed carries
                    ' forward into all later balances.
                    Dim dr() As DataRow = _supplierPreDataSet.Tables("Pre").Select( _
                    "StoreCode='" & storeCode & _
                    "' AND SupplierCode='" & supplierCode & _
                    "' AND FixedDay>='" & slipDay & "'")

                    If dr IsNot Nothing AndAlso dr.Length > 0 Then

                        Dim preTotal As Double = 0
                        ' Each row's PreTotal is increased by preSalesTotal, with a null or
                        ' unparsable total counted as 0. For example, rows at 5000 and 7000 with
                        ' preSalesTotal -300 become 4700 and 6700. A negative amount reverses an
                        ' earlier addition.
                        For j As Integer = 0 To dr.Length - 1
                            preTotal = 0
                            If dr(j).IsNull("PreTotal") = False Then
                                Double.TryParse(dr(j)("PreTotal").ToString, preTotal)
                            End If
                            dr(j)("PreTotal") = preTotal + preSalesTotal
                        Next j

                        ' Changes are saved only when at least one row was adjusted; with no
                        ' matching rows the result is still 0.
                        Dim comm1 As New OleDbCommandBuilder()
                        comm1.DataAdapter = _supplierPreDataAdapter
                        comm1.DataAdapter.Update(_supplierPreDataSet, "Pre")
                    End If

                    result = 0

                Catch ex As Exception
                    result = 14106
                    'エラーログ書込
                    MyLog.WriteLog(result & ":" & ex.Message, MyLog.LogType.Error)
                End Try

            End If

            Return result

        End SyncLock

    End Function

End Class
