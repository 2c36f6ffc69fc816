''' <summary>
''' Builds one partner's bill from stored slips. It works out the billing period and carries over
''' the previous report's balance. It then walks each slip's item rows, sorting amounts into goods,
''' type-5, discount, fee and payment buckets, and writes printable lines into bill.line1 and
''' bill.line2. Tax is computed per slip or once on the totals, depending on infoDR's TaxCalc.
''' Per-slip accumulators are reset for every slip and folded into bill-wide totals. Those totals
''' give bill.total and set flag bits in bill.treat. Config supplies default rounding modes, and
''' infoDR can override the tax rounding.
''' </summary>
Public Class PrintString
    ''' <summary>
    ''' partnerCodeType selects the customer queries (1) or the supplier queries (2); any other
    ''' value skips both DB branches, so the period is set up but no slip is read. A default day2
    ''' (compared with Nothing) means "period ending at day1, starting after the last report"; a set
    ''' day2 means an explicit range.
    ''' </summary>
    Public Shared Sub Calc(ByVal storeCode As Integer, ByVal partnerCodeType As Double, ByVal partnerCode As Double, ByVal infoDR As DataRow, ByVal day1 As Date, ByVal day2 As Date, ByRef bill As VP880.billStructure)
        ' rd holds one row per slip, and ci(i) holds the item rows of slip rd(i), matched by
        ' index; preDR receives the previous report row.
        Dim rd() As DataRow = Nothing
        Dim ci()() As DataRow = Nothing
        Dim preDR As DataRow = Nothing
        ' Without partner info the bill is returned untouched, not even date-initialised.
        If infoDR Is Nothing Then
            Exit Sub
        End If
        ' Names prefixed with ex are per-slip working totals, cleared at the start of each slip;
        ' the matching unprefixed names hold the sums over all slips.
        Dim exT0000, exD, exDD, exT6000, exT8040, exTO As Double
        Dim exSP As Double

        Dim T0000, T7070, T8070, T6000, T8040, T7003 As Double
        Dim exR0000, exR7060, exR6040, exR6030, exR8040, exR7003 As Double
        Dim R0000, R7060, R6040, R6030, R8040, R7003 As Double

        Dim exGoodsType As Integer = 0
        Dim exGoodsName As String = ""
        Dim exGoodsPrice As Double = 0
        Dim exGoodsQuantity As Double = 0
        Dim exCaseQuantity As Double = 0

        Dim exTaxConfig As Integer = 0

        Dim exGoodsAmount As Double = 0
        Dim exCaseAmount As Double = 0

        ' These discount, fee and payment accumulators, along with tempIn and exSP, are never
        ' reset per slip, so they total across the whole bill.
        Dim exDiscountAmount, exDiscountTempIn, exFeeAmount As Double
        Dim exCapacity As Double

        Dim dscRounding As Integer
        Dim taxCal As Integer

        Dim tempIn As Double
        Dim exDay1, exDay2 As Date
        Dim calcTax As Double
        Dim lastTax As Double

        Dim tmpDiscountRounding As Integer

        Dim m_taxRounding As Integer

        Dim i As Integer
        Dim j As Integer

        Dim m_payDay1 As Integer = 0
        Dim preFound As Boolean = False

        exCapacity = 0
        tempIn = 0
        exDiscountTempIn = 0
        exDiscountAmount = 0
        exSP = 0
        exFeeAmount = 0

        T0000 = 0
        T7070 = 0
        T8070 = 0
        T6000 = 0
        T8040 = 0
        T7003 = 0

        exT0000 = 0
        exD = 0
        exDD = 0
        exT6000 = 0
        exT8040 = 0
        exTO = 0

        R0000 = 0
        R7060 = 0
        R6040 = 0
        R6030 = 0
        R8040 = 0
        R7003 = 0

        exR0000 = 0
        exR7060 = 0
        exR6040 = 0
        exR6030 = 0
        exR8040 = 0
        exR7003 = 0

        exDay1 = Nothing
        exDay2 = Nothing

        ' PayDay1 stays 0 when the column does not parse, which sends the no-previous-report case
        ' to the one-month-back rule.
        Integer.TryParse(infoDR("PayDay1").ToString, m_payDay1)

        '税計算の指定
        taxCal = 0

        ' These config defaults only hold until slips are found; the slip phase rereads the tax
        ' rounding and lets infoDR override it.
        m_taxRounding = Config.GetRegTaxRounding

        tmpDiscountRounding = Config.GetRegDiscountRounding()

        dscRounding = Config.GetRegTaxRounding

        '前回繰越金
        If day2 = Nothing Then
            exDay2 = day1
            If (partnerCodeType = 1 AndAlso DB.GetCustomerPreReport(storeCode, partnerCode, exDay2, preDR) = 0) OrElse _
                (partnerCodeType = 2 AndAlso DB.GetSupplierPreReport(storeCode, partnerCode, exDay2, preDR) = 0) Then
                If preDR IsNot Nothing Then
                    preFound = True
                    If Date.TryParse(preDR("FixedDay").ToString, exDay1) Then
                        exDay1 = exDay1.AddDays(1)
                    End If
                    If preDR("PreTotal") IsNot DBNull.Value Then
                        Double.TryParse(preDR("PreTotal").ToString, bill.preAmount)
                    End If
                    If preDR("PreIn") IsNot DBNull.Value Then
                        Double.TryParse(preDR("PreIn").ToString, bill.preIn)
                    End If
                    If preDR("PreDiscount") IsNot DBNull.Value Then
                        Double.TryParse(preDR("PreDiscount").ToString, bill.preDiscount)
                    End If
                    ' This provisional total is what the bill keeps when no slips are found; the
                    ' slip phase overwrites it.
                    bill.total = bill.preAmount - bill.preIn - bill.preDiscount
                    ' treat bit 1 marks a non-zero carry-over and later decides how payments and
                    ' discounts are split between the previous and current balance.
                    If bill.preAmount <> 0 OrElse bill.preIn <> 0 OrElse bill.preDiscount <> 0 Then
                        bill.treat = 1
                    End If
                End If
            End If
            ' With no previous report, the start falls back to the first of day1's month when
            ' PayDay1 is 33. Otherwise it is one month back plus one day, so a day1 on the 20th
            ' starts on the 21st of the previous month.
            If Not preFound Then
                If m_payDay1 = 33 Then
                    exDay1 = New Date(exDay2.Year, exDay2.Month, 1)
                Else
                    exDay1 = exDay2.AddMonths(-1).AddDays(1)
                End If
            End If
        Else
            exDay1 = day1
            exDay2 = day2
        End If

        ' The slip query is keyed by bill.code and fills rd and ci; only a zero return with at
        ' least one slip row enters the calculation.
        If (partnerCodeType = 1 AndAlso DB.GetCustomerReport(storeCode, bill.code, exDay1, exDay2, rd, ci) = 0) OrElse _
            (partnerCodeType = 2 AndAlso DB.GetSupplierReport(storeCode, bill.code, exDay1, exDay2, rd, ci) = 0) Then
            If rd IsNot Nothing AndAlso rd.Length > 0 Then

                m_taxRounding = Config.GetRegTaxRounding()

                ' infoDR's Rounding replaces the config tax rounding when present, and the type-5
                ' tax rounding (dscRounding) follows it from here on.
                If infoDR("Rounding") IsNot DBNull.Value Then
                    Integer.TryParse(infoDR("Rounding").ToString, m_taxRounding)
                End If
                dscRounding = m_taxRounding
                '税転嫁の取得
                taxCal = 0
                ' taxCal 0 taxes each slip separately; any other value defers tax to one
                ' calculation on the bill totals.
                If infoDR("TaxCalc") IsNot DBNull.Value Then
                    Integer.TryParse(infoDR("TaxCalc").ToString, taxCal)
                End If

                ' bill.item is rebuilt without Preserve, one entry per slip, so earlier items in
                ' the bill are discarded.
                ReDim bill.item(rd.Length - 1)
                For i = 0 To rd.Length - 1
                    ' SlipDateTime and SalesTotal are converted directly, so each slip row needs
                    ' both set; unlike item fields there is no DBNull fallback.
                    bill.item(i).dt = CDate(rd(i)("SlipDateTime"))
                    bill.item(i).total = CDbl(rd(i)("SalesTotal"))

                    calcTax = 0
                    ' Each slip gets the tax rate for its own date, so slips either side of a rate
                    ' change are taxed differently when taxCal is 0.
                    DB.GetTaxRate(calcTax, bill.item(i).dt)

                    exT0000 = 0
                    exD = 0
                    exDD = 0
                    exT6000 = 0
                    exT8040 = 0
                    exTO = 0
                    exR0000 = 0
                    exR7060 = 0
                    exR6040 = 0
                    exR6030 = 0
                    exR8040 = 0
                    exR7003 = 0

                    ' A slip with no item rows keeps only its date and total in bill.item and adds
                    ' no print lines apart from its Notes.
                    If ci IsNot Nothing AndAlso ci.Length > i AndAlso ci(i) IsNot Nothing AndAlso ci(i).Length > 0 Then
                        ReDim bill.item(i).item(ci(i).Length - 1)
                        For j = 0 To ci(i).Length - 1
                            ' A missing or unparsable GoodsType counts as type 1, an ordinary
                            ' goods row.
                            If ci(i)(j)("GoodsType") Is DBNull.Value OrElse Not Integer.TryParse(ci(i)(j)("GoodsType").ToString, exGoodsType) Then
                                exGoodsType = 1
                            End If

                            ' In period mode every item row is processed. With an explicit range
                            ' only type-5 rows are, and the other rows leave their
                            ' bill.item(i).item(j) entry at its default value.
                            If day2 = Nothing OrElse exGoodsType = 5 Then
                                '伝票毎消費税設定
                                If ci(i)(j)("TaxConfig") Is DBNull.Value OrElse Not Integer.TryParse(ci(i)(j)("TaxConfig").ToString, exTaxConfig) Then
                                    exTaxConfig = 1
                                End If

                                If ci(i)(j)("GoodsAmount") Is DBNull.Value OrElse Not Double.TryParse(ci(i)(j)("GoodsAmount").ToString, exGoodsAmount) Then
                                    exGoodsAmount = 0
                                End If

                                If ci(i)(j)("GoodsName") Is DBNull.Value Then
                                    exGoodsName = ""
                                Else
                                    exGoodsName = ci(i)(j)("GoodsName").ToString
                                End If
                                If ci(i)(j)("GoodsPrice") Is DBNull.Value OrElse Not Double.TryParse(ci(i)(j)("GoodsPrice").ToString, exGoodsPrice) Then
                                    exGoodsPrice = 0
                                End If

                                If ci(i)(j)("GoodsQuantity") Is DBNull.Value OrElse Not Double.TryParse(ci(i)(j)("GoodsQuantity").ToString, exGoodsQuantity) Then
                                    exGoodsQuantity = 0
                                End If

                                If ci(i)(j)("GoodsCaseQuantity") Is DBNull.Value OrElse Not Double.TryParse(ci(i)(j)("GoodsCaseQuantity").ToString, exCaseQuantity) Then
                                    exCaseQuantity = 0
                                End If

                                ' Any name containing 値引 is forced to type 8 whatever its stored
                                ' type, so the name decides the bucket.
                                If exGoodsName.IndexOf("値引") >= 0 Then '値引き
                                    exGoodsType = 8
                                End If
                                If exGoodsType = 8 Then
                                    ' Slip discounts (伝票値引) are grossed up by the tax rate when
                                    ' TaxConfig is 1 or 10. For example, an amount of 1000 at rate
                                    ' 0.1 adds -1100 to exSP. Mode 10 always uses rounding mode 9,
                                    ' while mode 1 uses the configured discount rounding.
                                    If exGoodsName.IndexOf("伝票値引") >= 0 Then  '値引き
                                        If exTaxConfig = 1 Then
                                            If tmpDiscountRounding = 1 Then
                                                exSP += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 0)
                                            ElseIf tmpDiscountRounding = 9 Then
                                                exSP += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 9)
                                            Else
                                                exSP += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 5)
                                            End If
                                        ElseIf exTaxConfig = 10 Then
                                            exSP += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 9)
                                        Else
                                            exSP += -exGoodsAmount
                                        End If
                                    ElseIf exGoodsName.IndexOf("値引") >= 0 Then  '値引き
                                        If exTaxConfig = 10 Then
                                            exDiscountAmount += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 9)
                                        ElseIf exTaxConfig = 1 Then
                                            If tmpDiscountRounding = 1 Then
                                                exDiscountAmount += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 0)
                                            ElseIf tmpDiscountRounding = 9 Then
                                                exDiscountAmount += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 9)
                                            Else
                                                exDiscountAmount += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 5)
                                            End If
                                        Else
                                            exDiscountAmount += -exGoodsAmount
                                        End If
                                    ElseIf exGoodsName.IndexOf("振り込み手数料") >= 0 Then  '振り込み手数料
                                        If exTaxConfig = 10 Then
                                            If tmpDiscountRounding = 1 Then
                                                exFeeAmount += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 0)
                                            ElseIf tmpDiscountRounding = 9 Then
                                                exFeeAmount += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 9)
                                            Else
                                                exFeeAmount += -MyRound.Round((exGoodsAmount) * (1 + calcTax), 5)
                                            End If
                                        Else
                                            exFeeAmount += -exGoodsAmount
                                        End If
                                    ElseIf exGoodsName.IndexOf("一部") >= 0 Then
                                        exDiscountTempIn += -exGoodsAmount
                                    Else
                                        tempIn += -exGoodsAmount
                                    End If
                                    ' Setting TaxConfig to -1 makes type-8 rows store -1 and print
                                    ' blank tax labels, since only 0, 1 and 2 get a label.
                                    exTaxConfig = -1
                                ElseIf exGoodsType = 5 Then
                                    If exTaxConfig = 1 Then
                                        exD += -exGoodsAmount
                                    ElseIf exTaxConfig = 2 Then
                                        exDD += -exGoodsAmount
                                    Else
                                        exTO += -exGoodsAmount
                                    End If
                                Else
                                    ' Ordinary goods keep their sign: TaxConfig 1 into exR7060, 2
                                    ' into exR6040, and anything else, including 0, into exR7003.
                                    If exTaxConfig = 1 Then
                                        exR7060 += exGoodsAmount
                                    ElseIf exTaxConfig = 2 Then
                                        exR6040 += exGoodsAmount
                                    Else
                                        exR7003 += exGoodsAmount
                                    End If
                                End If

                                If ci(i)(j)("CaseAmount") Is DBNull.Value OrElse Not Double.TryParse(ci(i)(j)("CaseAmount").ToString, exCaseAmount) Then
                                    exCaseAmount = 0
                                End If

                                If ci(i)(j)("Capacity") Is DBNull.Value OrElse Not Double.TryParse(ci(i)(j)("Capacity").ToString, exCapacity) Then
                                    exCapacity = 0
                                End If

                                '構造体に代入
                                bill.item(i).item(j).name = exGoodsName
                                bill.item(i).item(j).price = exGoodsPrice
                                ' taxConfig is stored after any type-8 override, so discount, fee
                                ' and payment items record -1.
                                bill.item(i).item(j).taxConfig = exTaxConfig

                                bill.item(i).item(j).quantity = exGoodsQuantity
                                bill.item(i).item(j).amount = exGoodsAmount

                                '構造体の代入はここまで
                                If bill.line1 IsNot Nothing AndAlso bill.line1.Length > 0 Then

                                    ReDim Preserve bill.line1(bill.line1.Length)
                                    ReDim Preserve bill.line2(bill.line2.Length)

                                Else

                                    ReDim bill.line1(0)
                                    ReDim bill.line2(0)

                                End If
                                '日付
                                If (day2 = Nothing AndAlso j = 0) OrElse (day2 <> Nothing AndAlso j >= 0) Then
                                    bill.line1(bill.line1.Length - 1) = CDate(rd(i)("SlipDateTime")).ToString("yyyy/MM/dd ")
                                    bill.line2(bill.line2.Length - 1) = CDate(rd(i)("SlipDateTime")).ToString(" MM/dd  ")

                                    ' Customers print OutStoreSlipCode and suppliers
                                    ' SupplySlipCode, as a ten-digit zero-padded number.
                                    If partnerCodeType = 1 Then
                                        bill.line1(bill.line1.Length - 1) &= CDbl(rd(i)("OutStoreSlipCode")).ToString("0000000000     ")
                                    ElseIf partnerCodeType = 2 Then
                                        bill.line1(bill.line1.Length - 1) &= CDbl(rd(i)("SupplySlipCode")).ToString("0000000000     ")
                                    End If
                                Else
                                    bill.line1(bill.line1.Length - 1) = "                          "
                                    bill.line2(bill.line2.Length - 1) = "        "
                                End If

                                Dim tax As String = "  "
                                Dim kubun As String = " "

                                ' tax feeds line1 and kubun feeds line2; TaxConfig 1 prints 外 on
                                ' line1 but leaves line2's column blank.
                                If exTaxConfig = 0 Then
                                    tax = "非"
                                    kubun = "非"
                                ElseIf exTaxConfig = 1 Then
                                    tax = "外"
                                    kubun = "  "
                                ElseIf exTaxConfig = 2 Then
                                    tax = "内"
                                    kubun = "内"
                                End If

                                Dim srcStr2 As String = "               "
                                Dim case2 As String = ""
                                ' A piece quantity wins over a case quantity. With quantity 0 and
                                ' 3 cases, line1 shows 3 padded to 10 plus ｹｰｽ, and line2 puts the
                                ' 3 in the left 8-wide field. A piece count goes in the right
                                ' 8-wide field instead.
                                If exGoodsQuantity = 0 Then
                                    If exCaseQuantity <> 0 Then
                                        srcStr2 = MyString.PadLeft(exCaseQuantity.ToString, 10) & "ｹｰｽ  "
                                        case2 = MyString.PadLeft(exCaseQuantity.ToString, 8) & "        "


                                    Else
                                        srcStr2 = "               "
                                        case2 = "                "
                                    End If
                                Else
                                    srcStr2 = MyString.PadLeft(exGoodsQuantity.ToString, 10) & "ｺ    "
                                    case2 = "        " & MyString.PadLeft(exGoodsQuantity.ToString, 8)
                                End If

                                Dim srcStr3 As String = "    "
                                ' Only a positive CaseAmount is printed; zero or negative values
                                ' leave four blanks.
                                If exCaseAmount > 0 Then
                                    srcStr3 = MyString.PadLeft(exCaseAmount.ToString, 4)
                                End If
                                ' Both lines are fixed-width column layouts built from MyString
                                ' padding. Changing any width or separator shifts every column
                                ' after it.
                                bill.line1(bill.line1.Length - 1) &= MyString.PadRight(exGoodsName, 20) & "   " & MyString.PadLeft(exGoodsPrice.ToString("#,0"), 10) & "円   " & tax & "   " & srcStr2 & MyString.PadLeft(exGoodsAmount.ToString("#,0"), 10)
                                bill.line2(bill.line2.Length - 1) &= MyString.PadRight(exGoodsName, 40) & "      " & srcStr3 & case2 & " " & MyString.PadLeft(exGoodsPrice.ToString("#,0"), 10) & "  " & MyString.PadLeft(exGoodsAmount.ToString("#,0"), 10) & "  " & kubun
                                ' The slip's SalesTotal is appended with 計 only to line1 of its
                                ' first item row.
                                If j = 0 Then

                                    bill.line1(bill.line1.Length - 1) &= "     計" & CDbl(rd(i)("SalesTotal")).ToString("#,0") & "円"

                                End If
                            End If

                        Next
                        ' Per-slip tax runs only for slips that have item rows, using that slip's
                        ' rate. For example, exR7060 = 1000 at 0.1 gives exR6030 = 100, and exDD =
                        ' -1100 gives exT8040 = -100, because the 8040 and R8040 figures extract
                        ' tax already included in the amount.
                        If taxCal = 0 Then
                            If dscRounding = 1 Then
                                exT6000 += MyRound.Round(exD * calcTax, 0)
                            ElseIf dscRounding = 9 Then
                                exT6000 += MyRound.Round(exD * calcTax, 9)

                            Else
                                exT6000 += MyRound.Round(exD * calcTax, 5)
                            End If
                            If dscRounding = 1 Then
                                exT8040 += MyRound.Round(exDD * calcTax / (1 + calcTax), 0)
                            ElseIf dscRounding = 9 Then
                                exT8040 += MyRound.Round(exDD * calcTax / (1 + calcTax), 9)

                            Else
                                exT8040 += MyRound.Round(exDD * calcTax / (1 + calcTax), 5)
                            End If

                            ' exT0000 sums the type-5 buckets plus exT6000, but not exT8040,
                            ' because the included tax is already inside exDD.
                            exT0000 += exD + exDD + exT6000 + exTO

                            If m_taxRounding = 1 Then
                                exR6030 += MyRound.Round(exR7060 * calcTax, 0)
                            ElseIf m_taxRounding = 9 Then
                                exR6030 += MyRound.Round(exR7060 * calcTax, 9)

                            Else
                                exR6030 += MyRound.Round(exR7060 * calcTax, 5)
                            End If

                            If m_taxRounding = 1 Then
                                exR8040 += MyRound.Round(exR6040 * calcTax / (1 + calcTax), 0)
                            ElseIf m_taxRounding = 9 Then
                                exR8040 += MyRound.Round(exR6040 * calcTax / (1 + calcTax), 9)

                            Else
                                exR8040 += MyRound.Round(exR6040 * calcTax / (1 + calcTax), 5)
                            End If

                            exR0000 += exR7060 + exR6040 + exR6030 + exR7003

                        End If
                    End If

                    ' Only customer bills print Notes, as one extra line1 entry. ReDim to -1 makes
                    ' an empty array so the Length-based growth also works on a null array. line2
                    ' is not extended.
                    If partnerCodeType = 1 _
                    AndAlso rd(i)("Notes") IsNot DBNull.Value _
                    AndAlso rd(i)("Notes").ToString.TrimEnd.Length > 0 Then

                        If bill.line1 Is Nothing Then
                            ReDim bill.line1(-1)
                        End If
                        If bill.line2 Is Nothing Then
                            ReDim bill.line2(-1)
                        End If
                        ReDim Preserve bill.line1(bill.line1.Length)
                        bill.line1(bill.line1.Length - 1) = "                 備考     " & rd(i)("Notes").ToString.TrimEnd

                    End If
                    ' total2 sums SalesTotal over every slip, whether or not its items were
                    ' processed.
                    bill.total2 += CDbl(rd(i)("SalesTotal"))

                    ' With deferred tax, only the untaxed buckets are carried up here; their tax
                    ' is added once after the loop.
                    If taxCal = 0 Then
                        T6000 += exT6000
                        T8040 += exT8040
                        T0000 += exT0000
                        T7070 += exD
                        T8070 += exDD
                        T7003 += exTO
                        R6030 += exR6030
                        R8040 += exR8040
                        R0000 += exR0000
                        R7060 += exR7060
                        R6040 += exR6040
                        R7003 += exR7003
                    Else
                        T7070 += exD
                        T8070 += exDD
                        T7003 += exTO
                        R7060 += exR7060
                        R6040 += exR6040
                        R7003 += exR7003
                    End If
                Next

                ' When a previous balance exists, tempIn payments go to preIn, while 一部 payments
                ' become bill.tempIn. Discounts, slip discounts and fees reduce the previous
                ' balance if it is still open, and count as current discounts only when it is
                ' already settled.
                If bill.treat = 1 Then
                    bill.preIn += tempIn
                    bill.tempIn = exDiscountTempIn

                    bill.preRemainder = bill.preAmount - bill.preIn - bill.preDiscount

                    If bill.preRemainder <> 0 Then
                        If exDiscountAmount <> 0 OrElse exSP <> 0 OrElse exFeeAmount <> 0 Then
                            bill.preDiscount += exDiscountAmount + exSP + exFeeAmount
                            bill.preRemainder = bill.preAmount - bill.preIn - bill.preDiscount
                        End If
                    Else
                        If exDiscountAmount <> 0 OrElse exSP <> 0 OrElse exFeeAmount <> 0 Then
                            bill.discount += exDiscountAmount + exSP + exFeeAmount
                        End If
                    End If
                Else
                    ' Without a carried-over balance, both payment kinds become bill.tempIn and
                    ' all discounts and fees go to bill.discount, which is added to rather than
                    ' replaced.
                    bill.tempIn = tempIn + exDiscountTempIn
                    bill.discount += exDiscountAmount + exSP + exFeeAmount

                End If

                ' Deferred tax uses the rate for the last slip's date. lastTax is primed with 0.05
                ' before DB.GetTaxRate is called, and the same formulas are then applied to the
                ' bill-wide buckets.
                If taxCal <> 0 Then
                    lastTax = 0.05
                    DB.GetTaxRate(lastTax, bill.item(bill.item.Length - 1).dt)
                    If dscRounding = 1 Then
                        T6000 += MyRound.Round(T7070 * lastTax, 0)
                    ElseIf dscRounding = 9 Then
                        T6000 += MyRound.Round(T7070 * lastTax, 9)

                    Else
                        T6000 += MyRound.Round(T7070 * lastTax, 5)
                    End If

                    If dscRounding = 1 Then
                        T8040 += MyRound.Round(T8070 * lastTax / (1 + lastTax), 0)
                    ElseIf dscRounding = 9 Then
                        T8040 += MyRound.Round(T8070 * lastTax / (1 + lastTax), 9)

                    Else
                        T8040 += MyRound.Round(T8070 * lastTax / (1 + lastTax), 5)
                    End If
                    T0000 += T7070 + T8070 + T6000 + T7003

                    If m_taxRounding = 1 Then
                        R6030 += MyRound.Round(R7060 * lastTax, 0)
                    ElseIf m_taxRounding = 9 Then
                        R6030 += MyRound.Round(R7060 * lastTax, 9)

                    Else
                        R6030 += MyRound.Round(R7060 * lastTax, 5)
                    End If

                    If m_taxRounding = 1 Then
                        R8040 += MyRound.Round(R6040 * lastTax / (1 + lastTax), 0)
                    ElseIf m_taxRounding = 9 Then
                        R8040 += MyRound.Round(R6040 * lastTax / (1 + lastTax), 9)

                    Else
                        R8040 += MyRound.Round(R6040 * lastTax / (1 + lastTax), 5)
                    End If
                    R0000 += R7060 + R6040 + R6030 + R7003
                End If


                ' amount excludes tax, and outTax is the tax added on TaxConfig 1 goods. tax nets
                ' the goods taxes against the type-5 taxes, whose signs are already negated.
                bill.amount = R7060 + R6040 + R7003
                bill.outTax = R6030
                bill.emptyContainer = T0000

                bill.tax = R6030 + R8040 - T6000 - T8040

                '請求額
                bill.total = bill.preRemainder + bill.outTax + bill.amount - bill.tempIn - bill.discount - bill.emptyContainer
                ' Bit 4 marks a zero bill and bit 2 a non-zero one; both are ORed in, so the
                ' carry-over bit 1 survives.
                If bill.total = 0 Then
                    '0
                    bill.treat = bill.treat Or 4
                Else
                    '0以外
                    bill.treat = bill.treat Or 2
                End If



            End If
        End If

    End Sub
End Class
