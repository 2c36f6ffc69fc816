' Builds the register's itemized sale list and the running totals behind it. DisplayOrder either
' zeroes every accumulator and replays each tableItem entry through DisplayOrderGoodsItemOne, or
' adds one goods item to the totals kept from earlier calls. Each item call adds its amount into
' per-tax-kind buckets (non-tax, outside tax, inside tax) or into a tender total, and writes one
' row. DisplaySubTotalDiscount then turns the discountable buckets into the subtotal discount row.
' DisplayOrder finally derives tax, totals, cash and change, point-eligible amounts and the point,
' and passes the texts to SetDisplayText and DisplayCustomerSub, so the order zero, accumulate,
' discount, derive must hold.
Partial Public Class Register

    '売上データ

    ''' <summary>
    ''' Adds one stored entry into the totals for its kind and writes its row. itemType is the
    ''' DataType of the entry's row.
    ''' </summary>
    Private Sub DisplayOrderGoodsItemOne(ByVal itemType As Integer, ByVal item As goodsItemStructure)

        Dim goodsName As String
        ' The attribute stays none unless the entry is all-zero, which gives returned, or it is a
        ' goods entry with a mixture-match or campaign marker.
        Dim goodsAttribute As RegisterGoodsRow.AttributeType = RegisterGoodsRow.AttributeType.none
        Dim goodsUnitPrice As Long = 0
        Dim goodsQuantity As Integer = 0
        Dim goodsDiscountType As RegisterGoodsRow.DiscountAmountType
        Dim goodsDiscount As Long = 0
        Dim goodsTaxType As RegisterGoodsRow.TaxType = RegisterGoodsRow.TaxType.none

        '値段の計算
        If itemType = DataType.goods OrElse itemType = DataType.mmt Then

            ' Entries with goodsType 8 add nothing to the goods, bottle-return, point or sales
            ' buckets. They can still count toward the discountable base below and still get a
            ' row.
            If item.goodsType <> 8 Then
                ' A goods or mmt entry with goodsType 5 goes to the same bottle-return buckets as
                ' a DataType.bottleReturn entry, so it is neither point-eligible nor counted in
                ' the item quantity.
                If item.goodsType = 5 Then
                    'ビン返却の場合
                    If item.taxConfig = 0 Then
                        ' 非課税
                        bottleReturnTotalNonTaxSum += item.goodsAmount
                    ElseIf item.taxConfig = 1 Then
                        ' 外税
                        bottleReturnTotalOutTaxSum += item.goodsAmount
                    Else
                        ' 内税
                        bottleReturnTotalInTaxSum += item.goodsAmount
                    End If
                Else
                    '商品の場合
                    If item.taxConfig = 0 Then
                        ' 非課税
                        goodsTotalNonTaxSum += item.goodsAmount         '非課税額の場合は、入力値段をそのまま値段表示
                        ' nonPoint 2 keeps the amount out of both point buckets while it still
                        ' counts toward goods and sales totals. The X bucket weighs each amount by
                        ' sectionPoint and Base does not: goodsAmount 500 with sectionPoint 2 adds
                        ' 1000 to X and 500 to Base.
                        If item.nonPoint <> 2 Then
                            pointableTotalNonTaxSumX += item.goodsAmount * item.sectionPoint '小数点以下の対象額（非課税額）
                            pointableTotalNonTaxSumBase += item.goodsAmount     '商品の金額ベースのポイント対象額（非課税額）
                        End If
                        ' The money buckets grow with the goods buckets here, but DisplayOrder
                        ' later folds discounts, returns and tenders only into the money and point
                        ' figures, never into goodsTotal.
                        moneyTotalNonTaxSum += item.goodsAmount         '売上高（非課税額）
                    ElseIf item.taxConfig = 1 Then
                        ' 外税
                        goodsTotalOutTaxSum += item.goodsAmount         '外税額の場合は、入力値段の合計をそのまま値段表示
                        ' Outside-tax amounts are stored without tax; DisplayOrder later adds rate
                        ' times these sums on top for the tax-included figures.
                        If item.nonPoint <> 2 Then
                            pointableTotalOutTaxSumX += item.goodsAmount * item.sectionPoint  '小数点以下の対象額（外税額）
                            pointableTotalOutTaxSumBase += item.goodsAmount  '商品の金額ベースのポイント対象額（外税額）
                        End If
                        moneyTotalOutTaxSum += item.goodsAmount         '売上高（外税額）
                    Else
                        ' 内税
                        goodsTotalInTaxSum += item.goodsAmount
                        ' Inside-tax amounts already contain tax; DisplayOrder backs it out with
                        ' rate / (1 + rate) for the tax-excluded figures.
                        If item.nonPoint <> 2 Then
                            pointableTotalInTaxSumX += item.goodsAmount * item.sectionPoint  '小数点以下の対象額（内税額）
                            pointableTotalInTaxSumBase += item.goodsAmount  '商品の金額ベースのポイント対象額（内税額）
                        End If
                        moneyTotalInTaxSum += item.goodsAmount         '売上高（内税額）
                    End If

                    'ビン返却以外の場合に個数を足し込み
                    If itemType = DataType.goods AndAlso item.goodsName IsNot Nothing AndAlso item.goodsQuantity <> 0 Then
                        ' The local goodsQuantity declared at the top of this method hides this field, so Me is
                        ' required here; without it the count would go into the local and the
                        ' shown item count would stay 0.
                        Me.goodsQuantity += item.goodsQuantity
                    End If
                End If
            End If

            '値引対象額の計算
            'nonDiscount 0:消費税で値引き 1,2:消費税・非課税値引き 3:割引対象外
            If item.nonDiscount <> 3 Then
                ' Only entries with no item discount (discountAmount 0) and nonDiscount other than
                ' 3 feed the subtotal discount base, so an individually discounted item is not
                ' discounted again by a percentage subtotal discount.
                If item.discountAmount = 0 Then

                    ' As in the buckets above, taxConfig 0 is non-tax, 1 is outside tax, and every
                    ' other value is treated as inside tax.
                    If item.taxConfig = 0 Then
                        ' 非課税
                        discountableTotalNonTax += item.goodsAmount
                    ElseIf item.taxConfig = 1 Then
                        ' 外税
                        discountableTotalOutTax += item.goodsAmount
                    Else
                        ' 内税
                        discountableTotalInTax += item.goodsAmount
                    End If
                End If
            End If

        ElseIf itemType = DataType.bottleReturn Then
            'ビン返却の場合
            If item.taxConfig = 0 Then
                ' 非課税
                bottleReturnTotalNonTaxSum += item.goodsAmount
            ElseIf item.taxConfig = 1 Then
                ' 外税
                bottleReturnTotalOutTaxSum += item.goodsAmount
            Else
                ' 内税
                bottleReturnTotalInTaxSum += item.goodsAmount
            End If

        ElseIf itemType = DataType.giftCard Then
            'ギフトの場合
            giftcardTotal += item.goodsAmount

        ElseIf itemType = DataType.creditData Then
            'クレジット・売掛の場合
            If (item.goodsCode = DB.CREDIT_CODE1) Then
                ' Any creditData entry whose code is not DB.CREDIT_CODE1 falls into credit2Total,
                ' so there are exactly two credit buckets.
                credit1Total += item.goodsAmount
            Else
                credit2Total += item.goodsAmount
            End If

        ElseIf itemType = DataType.couponPointChange Then
            'クーポン・ポイントの場合
            If (item.goodsCode = DB.COUPON_CODE) Then
                ' A couponPointChange entry that matches neither code adds to no total but still
                ' gets its row below.
                couponTotal += item.goodsAmount
            ElseIf (item.goodsCode = DB.POINTCHANGE_CODE) Then
                pointChangeTotal += item.goodsAmount
            End If
        End If


        '商品名等を表示
        '点数0但し、お会計修正の所属性変更

        If item.goodsQuantity = 0 AndAlso item.goodsCaseQuantity = 0 AndAlso item.goodsAmount = 0 Then
            ' An entry whose quantity, case quantity and amount are all zero gets the returned
            ' attribute whatever its data type, ahead of any campaign or mixture-match attribute.
            goodsAttribute = RegisterGoodsRow.AttributeType.returned
        Else

            If itemType = DataType.goods Then
                '商品データの場合のみ、属性を表示
                If item.mmtCode > 0 Then
                    ' mmtCode above 0 marks a mixture-match item; campaignFlag then picks the
                    ' plain or campaign variant. Without mmtCode, a nonzero campaignFlag alone
                    ' gives the campaign attribute.
                    If item.campaignFlag = 0 Then
                        goodsAttribute = RegisterGoodsRow.AttributeType.mixturematch
                    Else
                        goodsAttribute = RegisterGoodsRow.AttributeType.mixturematchcampaign
                    End If
                ElseIf item.campaignFlag <> 0 Then
                    goodsAttribute = RegisterGoodsRow.AttributeType.campaign
                End If
            End If
        End If

        goodsName = item.goodsName
        ' Gift card and coupon or point rows show the negated unit price after the name: a
        ' goodsPrice of -500 appends (500円).
        If itemType = DataType.giftCard OrElse itemType = DataType.couponPointChange Then
            goodsName += "(" & CStr(-item.goodsPrice) & "円)"
        End If

        'データ種類ごとに表示属性を制御
        goodsUnitPrice = 0
        ' Only goods and mmt rows show a unit price; every other kind shows 0.
        If itemType = DataType.goods OrElse itemType = DataType.mmt Then
            goodsUnitPrice = item.goodsPrice
        End If
        goodsQuantity = 0
        ' Quantity and item discount are shown only when itemType has the numeric value 1, 4 or 6;
        ' rows of any other kind show 0 in both columns.
        Select Case itemType
            Case 1, 4, 6
                goodsQuantity = item.goodsQuantity
        End Select
        goodsDiscount = 0
        goodsDiscountType = RegisterGoodsRow.DiscountAmountType.priceOff
        ' discountType 1 shows the item discount as a percentage; any other value shows it as a
        ' price-off.
        If item.discountType = 1 Then
            goodsDiscountType = RegisterGoodsRow.DiscountAmountType.percentOff
        End If
        Select Case itemType
            Case 1, 4, 6
                goodsDiscount = item.discountAmount
        End Select
        ' Goods, mmt and bottle-return rows show a tax type. A taxConfig outside 0 to 2 leaves it
        ' none here, although the buckets above count such a value as inside tax.
        If itemType = DataType.goods OrElse itemType = DataType.mmt OrElse itemType = DataType.bottleReturn Then
            Select Case item.taxConfig
                Case 0
                    goodsTaxType = RegisterGoodsRow.TaxType.exemption
                Case 1
                    goodsTaxType = RegisterGoodsRow.TaxType.outside
                Case 2
                    goodsTaxType = RegisterGoodsRow.TaxType.included
            End Select
        End If

        ' The amount column always shows the stored goodsAmount unchanged, whatever the row's
        ' kind.
        RegisterGoodsTable1.WriteRowText(goodsAttribute, goodsName, goodsUnitPrice, goodsQuantity, goodsDiscountType, goodsDiscount, item.goodsAmount, goodsTaxType)

    End Sub

    ''' <summary>
    ''' DisplayOrder calls this after the item rows are written and the discountable buckets are
    ''' filled. It turns subtotalDiscount into a negated amount, adds it to one subtotal-discount
    ''' bucket chosen by taxConfig, and writes its row. A goodsPrice of 0 only resets the amount to
    ''' 0, so no row is written and the later point adjustment in DisplayOrder adds nothing.
    ''' </summary>
    Private Sub DisplaySubTotalDiscount()
        '小計割引額や消費税額、合計額を表示
        If subtotalDiscount.goodsPrice <> 0 Then

            Dim taxRate As Double = 0
            ' The rate is looked up with the current time on each call.
            DB.GetTaxRate(taxRate, Now)
            Dim taxRegType As RegisterGoodsRow.TaxType = RegisterGoodsRow.TaxType.none    '消費税外内書きに指定
            Dim round As Integer = 0
            Dim discountRounding As Integer

            '割引の丸め処理指定を読み込む
            discountRounding = Config.GetRegDiscountRounding()
            ' Discount rounding maps setting 1 to MyRound mode 0, setting 9 to mode 9, and any
            ' other value, including none, to mode 5.
            If discountRounding = 1 Then   '切捨て
                round = 0   '切り捨て
            ElseIf discountRounding = 9 Then   '00
                round = 9   '有効桁数
            Else    '四捨五入か設定がない場合
                round = 5   '四捨五入
            End If

            ' For the percentage code goodsPrice holds the percent, for example 10 for 10%, and
            ' the row label is built from it.
            If subtotalDiscount.goodsCode = DB.SUBTOTAL_DISCOUNT_PERCENT_CODE Then
                'パーセントの場合

                subtotalDiscount.goodsAmount = -MyRound.Round((discountableTotalNonTax * (subtotalDiscount.goodsPrice / 100)), round)

                '非課税売上に関して、全ての対象額をまとめ、端数処理を行う
                If subtotalDiscount.taxConfig = 0 Then
                    ' Non-tax and inside-tax percentage discounts use a tax-included base. With
                    ' non-tax 0, outside tax 1000, inside tax 1100, rate 0.1 and 10%, (1000 × 1.1
                    ' + 1100) × 0.1 = 220, stored as -220 in the non-tax bucket.
                    subtotalDiscount.goodsAmount = -MyRound.Round(((discountableTotalNonTax + discountableTotalOutTax * (1 + taxRate) + discountableTotalInTax) * (subtotalDiscount.goodsPrice / 100)), round)
                    subtotalDiscountNonTaxSum += subtotalDiscount.goodsAmount
                ElseIf subtotalDiscount.taxConfig = 1 Then
                    ' An outside-tax percentage discount uses a tax-excluded base instead. With
                    ' the same numbers, (1000 + 1100 / 1.1) × 0.1 = 200, stored as -200, and the
                    ' outside tax in goodsTotalOutTax is then taken after this reduction.
                    subtotalDiscount.goodsAmount = -MyRound.Round(((discountableTotalNonTax + discountableTotalOutTax + discountableTotalInTax / (1 + taxRate)) * (subtotalDiscount.goodsPrice / 100)), round)
                    ' Only this branch marks the discount row as outside tax. The other percentage
                    ' branches and the fixed-amount rows leave the tax type none.
                    taxRegType = RegisterGoodsRow.TaxType.outside
                    subtotalDiscountOutTaxSum += subtotalDiscount.goodsAmount
                Else
                    ' This uses the same tax-included base as the non-tax branch, but the result
                    ' goes to the inside-tax bucket, so it also reduces the inside tax
                    ' DisplayOrder backs out.
                    subtotalDiscount.goodsAmount = -MyRound.Round(((discountableTotalNonTax + discountableTotalOutTax * (1 + taxRate) + discountableTotalInTax) * (subtotalDiscount.goodsPrice / 100)), round)
                    subtotalDiscountInTaxSum += subtotalDiscount.goodsAmount
                End If

                ' The discount row shows the negative amount both as unit price and as amount,
                ' with quantity and item discount 0, labelled for example 小計割引10%.
                RegisterGoodsTable1.WriteRowText(RegisterGoodsRow.AttributeType.none, _
                                                "小計割引" & subtotalDiscount.goodsPrice & "%", _
                                                subtotalDiscount.goodsAmount, 0, RegisterGoodsRow.DiscountAmountType.priceOff, 0, _
                                                subtotalDiscount.goodsAmount, taxRegType)

            ElseIf subtotalDiscount.goodsCode = DB.SUBTOTAL_DISCOUNT_CODE Then
                'マイナス金額の場合

                If subtotalDiscount.taxConfig = 1 Then
                    Dim round2 As Integer = 5
                    Dim taxConfig As Integer '消費税設定
                    '消費税の丸め処理指定を読み込む
                    taxConfig = Config.GetRegTaxRounding()
                    If taxConfig = 1 Then       '切捨て
                        round2 = 0   '切り捨て
                    ElseIf taxConfig = 9 Then  '00
                        round2 = 9   '有効桁数
                    End If
                    ' For the fixed code the amount is goodsPrice times goodsQuantity, negated:
                    ' goodsPrice 100 with goodsQuantity 2 gives -200. CInt limits the product to
                    ' the Integer range.
                    subtotalDiscount.goodsAmount = -CInt(subtotalDiscount.goodsPrice * subtotalDiscount.goodsQuantity)
                    ' An outside-tax fixed discount lowers the base on which DisplayOrder computes
                    ' outside tax.
                    subtotalDiscountOutTaxSum += subtotalDiscount.goodsAmount
                Else
                    ' Any taxConfig other than 1, including non-tax, puts the fixed discount in
                    ' the tax-included bucket, so it lowers the inside tax in goodsTotalInTax.
                    subtotalDiscount.goodsAmount = -CInt(subtotalDiscount.goodsPrice * subtotalDiscount.goodsQuantity)
                    subtotalDiscountInTaxSum += subtotalDiscount.goodsAmount
                End If

                RegisterGoodsTable1.WriteRowText(RegisterGoodsRow.AttributeType.none, _
                                                "小計値引" & subtotalDiscount.goodsPrice & "円", _
                                                subtotalDiscount.goodsAmount, _
                                                0, RegisterGoodsRow.DiscountAmountType.priceOff, 0, _
                                                 subtotalDiscount.goodsAmount, taxRegType)
            End If
            ' The selected row moves forward by one whenever goodsPrice is nonzero, even if
            ' goodsCode matches neither discount code and no row was written.
            RegisterGoodsTable1.SelectedRow += 1
        Else
            'ID:30269 小計割引ゼロはクリア追加
            subtotalDiscount.goodsAmount = 0
        End If

    End Sub

    ''' <summary>
    ''' With allDisplay True every accumulator is zeroed and the table is rebuilt from tableItem.
    ''' With False, goods is added to the totals from earlier calls as a goods entry, after the
    ''' discount row and, with oneRowDelete, the last filled row are cleared. Both modes then
    ''' recompute the subtotal discount, tax, totals, points and display texts from the
    ''' accumulators. goodsType1 is only passed on to DisplayCustomerSub.
    ''' </summary>
    Private Sub DisplayOrder(ByVal goods As goodsItemStructure, Optional ByVal goodsType1 As Integer = 1, Optional ByVal allDisplay As Boolean = True, Optional ByVal oneRowDelete As Boolean = False)
        'すべて表示に対してallDisplayは1,0は該当を再表示
        Try
            Dim cashTotalText As String      '小計・支払額の表示値
            Dim cashChangeText As String      '釣り銭の表示値
            Dim goodsQuantityText As String      '小計・商品数の表示値
            Dim pointablePriceText As String
            Dim pointText As String
            Dim y10000Text As String

            Dim Index1, Index2 As Integer
            Dim taxRate As Double

            Dim round As Integer '消費税の端数処理
            Dim taxConfig As Integer '消費税設定

            If allDisplay = True Then

                ' The scroll bar is hidden while rows are rebuilt and shown again at the end only when
                ' no exception occurs.
                Me.RegisterGoodsTable1.VScrollVisible = False

                ' Rows are cleared and RowLength is cut back to VisibleRow, so a longer previous
                ' order leaves no extra rows behind.
                RegisterGoodsTable1.SelectedRow = 0
                RegisterGoodsTable1.ClearRowTextAll()
                If RegisterGoodsTable1.RowLength > RegisterGoodsTable1.VisibleRow Then
                    RegisterGoodsTable1.RowLength = RegisterGoodsTable1.VisibleRow
                End If

                '計算する前に変数を初期化    'ID:1274
                discountableTotalNonTax = 0
                ' Each bucket that DisplayOrderGoodsItemOne or DisplaySubTotalDiscount adds into
                ' must be reset here, or a rebuild would count every entry twice. A new bucket
                ' needs its reset added to this list.
                discountableTotalOutTax = 0
                discountableTotalInTax = 0
                pointableTotalNonTaxSumX = 0
                pointableTotalOutTaxSumX = 0
                pointableTotalInTaxSumX = 0
                pointableTotalNonTaxSumBase = 0
                pointableTotalOutTaxSumBase = 0
                pointableTotalInTaxSumBase = 0
                moneyTotalNonTaxSum = 0
                moneyTotalOutTaxSum = 0
                moneyTotalInTaxSum = 0

                sumTotal = 0

                goodsQuantity = 0

                goodsTotal = 0
                goodsTotalNonTaxSum = 0
                goodsTotalOutTaxSum = 0
                goodsTotalInTaxSum = 0

                goodsTotalOutTax = 0
                goodsTotalInTax = 0

                subtotalDiscountNonTaxSum = 0
                subtotalDiscountOutTaxSum = 0
                subtotalDiscountInTaxSum = 0

                pointableTotalTaxIncludeX = 0
                pointableTotalTaxExcludeX = 0
                pointableTotalTaxIncludeBase = 0
                pointableTotalTaxExcludeBase = 0
                moneyTotalTaxInclude = 0
                moneyTotalTaxExclude = 0

                cashTotal = 0
                bottleReturnTotal = 0
                bottleReturnTotalNonTaxSum = 0
                bottleReturnTotalOutTaxSum = 0
                bottleReturnTotalInTaxSum = 0

                bottleReturnTotalOutTax = 0
                bottleReturnTotalInTax = 0

                giftcardTotal = 0
                credit1Total = 0
                credit2Total = 0
                couponTotal = 0
                pointChangeTotal = 0

                ' mmtIndex is rebuilt below from the mmt entries, in table order.
                mmtIndex = Nothing
            End If

            ' All six texts start empty and stay empty when there are no items and no subtotal
            ' discount, so SetDisplayText then receives only empty strings.
            cashTotalText = ""
            cashChangeText = ""
            pointText = ""
            pointablePriceText = ""
            goodsQuantityText = ""
            y10000Text = ""

            '商品データがある場合
            If ((Not tableItem Is Nothing AndAlso tableItem.Length > 0) _
                    OrElse (subtotalDiscount.goodsCode <> 0)) Then

                If allDisplay = True Then
                    '既存の商品リストに商品を追加して、集計
                    '配列に番地が入っているので、配列を順番に見ていく
                    For Index1 = 0 To tableItem.Length - 1
                        ' Each tableItem entry names a data type and an index into that type's own
                        ' array, and entries are replayed in table order. An entry of any other
                        ' type is skipped, so it adds nothing and writes no row.
                        If tableItem(Index1).type = DataType.goods Then
                            '商品リストから検索
                            Call Me.DisplayOrderGoodsItemOne(tableItem(Index1).type, goodsItem(tableItem(Index1).index))
                        ElseIf tableItem(Index1).type = DataType.mmt Then
                            '組み合わせリストから検索
                            Call Me.DisplayOrderGoodsItemOne(tableItem(Index1).type, mmtItem(tableItem(Index1).index))
                            '組み合わせの配列に商品登録時のタッチキー番地を記憶
                            If mmtIndex Is Nothing OrElse mmtIndex.Length = 0 Then
                                ReDim mmtIndex(0)
                            Else
                                ' ReDim Preserve to the current Length grows the array by one:
                                ' with 2 entries it becomes 3, and the new last slot gets this
                                ' entry's index.
                                ReDim Preserve mmtIndex(mmtIndex.Length)
                            End If
                            mmtIndex(mmtIndex.Length - 1) = tableItem(Index1).index
                        ElseIf tableItem(Index1).type = DataType.bottleReturn Then
                            '返品リストから検索
                            Call Me.DisplayOrderGoodsItemOne(tableItem(Index1).type, bottleReturnItem(tableItem(Index1).index))
                        ElseIf tableItem(Index1).type = DataType.giftCard Then 'ギフト券
                            Call Me.DisplayOrderGoodsItemOne(tableItem(Index1).type, giftCardItem(tableItem(Index1).index))
                        ElseIf tableItem(Index1).type = DataType.creditData Then
                            'クレジットの処理
                            Call Me.DisplayOrderGoodsItemOne(tableItem(Index1).type, creditItem(tableItem(Index1).index))
                        ElseIf tableItem(Index1).type = DataType.couponPointChange Then
                            'クーポン・ポイントの処理
                            Call Me.DisplayOrderGoodsItemOne(tableItem(Index1).type, couponPointItem(tableItem(Index1).index))
                        End If
                    Next Index1
                Else

                    ' In incremental mode the row at FilledRow is cleared before the new item is
                    ' written, and the subtotal discount row is written again by DisplaySubTotalDiscount below.
                    subtotalDiscountNonTaxSum = 0
                    ' These are zeroed because DisplaySubTotalDiscount adds its amount into them
                    ' again below. Without the reset, each incremental call would add the discount
                    ' once more.
                    subtotalDiscountOutTaxSum = 0
                    subtotalDiscountInTaxSum = 0

                    If subtotalDiscount.goodsCode <> 0 Then
                        RegisterGoodsTable1.ClearRowText(RegisterGoodsTable1.FilledRow)
                    End If

                    ' This clear happens whether or not the discount row was cleared just above.
                    If oneRowDelete = True Then
                        '削除のみの場合
                        RegisterGoodsTable1.ClearRowText(RegisterGoodsTable1.FilledRow)
                    End If

                    ' goods is always treated as DataType.goods here, whatever goodsType1 holds.
                    ' It adds into the totals kept from earlier calls, and mmtIndex is not
                    ' extended in this mode.
                    Call Me.DisplayOrderGoodsItemOne(DataType.goods, goods)
                End If

                ' SelectedRow is set to the number of table entries before the subtotal discount
                ' row is written.
                RegisterGoodsTable1.SelectedRow = tableItem.Length

                '小計割引を最後に表示
                Call Me.DisplaySubTotalDiscount()

                taxRate = 0
                DB.GetTaxRate(taxRate, Now)

                ' Tax rounding uses the same mapping as discount rounding: setting 1 gives mode 0,
                ' 9 gives mode 9, and any other value keeps mode 5.
                round = 5
                taxConfig = Config.GetRegTaxRounding() '1253

                If taxConfig = 1 Then
                    round = 0   '切り捨て
                ElseIf taxConfig = 9 Then   '00の場合
                    round = 9   '有効桁数
                End If

                '表示のための処理
                goodsTotalOutTax = MyRound.Round((goodsTotalOutTaxSum + subtotalDiscountOutTaxSum) * taxRate, round)
                ' Outside tax is the rate times the discounted outside-tax base: 1000 with a -200
                ' discount at 0.1 gives 80. Inside tax is the tax share of the discounted
                ' inside-tax base: 1100 gives 1100 × 0.1 / 1.1 = 100.
                goodsTotalInTax = MyRound.Round((goodsTotalInTaxSum + subtotalDiscountInTaxSum) * taxRate / (1 + taxRate), round)
                ' goodsTotal adds outside tax on top but not inside tax, which is already in the
                ' inside sum, and leaves out subtotal discounts. With non-tax 0, outside 1000 with
                ' tax 100, and inside 1100, it is 2200.
                goodsTotal = goodsTotalNonTaxSum + goodsTotalOutTaxSum + goodsTotalOutTax + goodsTotalInTaxSum
                ' Each point and sales figure comes in a tax-included form, which adds rounded
                ' outside tax, and a tax-excluded form, which subtracts rounded inside tax. For
                ' example, inside-tax 1100 at 0.1 gives 1100 included and 1000 excluded. None of
                ' these figures includes the subtotal discount yet.
                pointableTotalTaxIncludeX = CLng(pointableTotalNonTaxSumX + pointableTotalOutTaxSumX + MyRound.Round(pointableTotalOutTaxSumX * taxRate, round) + pointableTotalInTaxSumX)
                pointableTotalTaxExcludeX = CLng(pointableTotalNonTaxSumX + pointableTotalOutTaxSumX + pointableTotalInTaxSumX - MyRound.Round(pointableTotalInTaxSumX * taxRate / (1 + taxRate), round))
                pointableTotalTaxIncludeBase = CLng(pointableTotalNonTaxSumBase + pointableTotalOutTaxSumBase + MyRound.Round(pointableTotalOutTaxSumBase * taxRate, round) + pointableTotalInTaxSumBase)
                pointableTotalTaxExcludeBase = CLng(pointableTotalNonTaxSumBase + pointableTotalOutTaxSumBase + pointableTotalInTaxSumBase - MyRound.Round(pointableTotalInTaxSumBase * taxRate / (1 + taxRate), round))
                moneyTotalTaxInclude = CLng(moneyTotalNonTaxSum + moneyTotalOutTaxSum + MyRound.Round(moneyTotalOutTaxSum * taxRate, round) + moneyTotalInTaxSum)
                moneyTotalTaxExclude = CLng(moneyTotalNonTaxSum + moneyTotalOutTaxSum + moneyTotalInTaxSum - MyRound.Round(moneyTotalInTaxSum * taxRate / (1 + taxRate), round))
                ' Bottle returns get their tax the same way as goods, but no subtotal discount
                ' applies to them.
                bottleReturnTotalOutTax = MyRound.Round(bottleReturnTotalOutTaxSum * taxRate, round)
                bottleReturnTotalInTax = MyRound.Round(bottleReturnTotalInTaxSum * taxRate / (1 + taxRate), round)
                bottleReturnTotal = bottleReturnTotalNonTaxSum + bottleReturnTotalOutTaxSum + bottleReturnTotalOutTax + bottleReturnTotalInTaxSum

                ' Each customer code is written as its own row, zero-padded to ten digits, so
                ' 12345 shows as 0000012345. SelectedRow then moves past all of them.
                If (Not orderCustomerCode Is Nothing AndAlso orderCustomerCode.Length > 0) Then
                    For Index2 = 0 To orderCustomerCode.Length - 1
                        '★応急処置：明細用のお客様番号を表示
                        Me.RegisterGoodsTable1.WriteRowText(RegisterGoodsRow.AttributeType.none, "お客様番号：" & orderCustomerCode(Index2).ToString("0000000000"), 0, 0, RegisterGoodsRow.DiscountAmountType.priceOff, 0, 0, RegisterGoodsRow.TaxType.none)
                    Next Index2
                    RegisterGoodsTable1.SelectedRow += orderCustomerCode.Length
                End If

                ' y10000Flag is shown as a count followed by 万円; 0 or below leaves the text empty.
                If y10000Flag > 0 Then
                    y10000Text = y10000Flag.ToString & "万円"
                End If

                'テーブルから計算し直してもよいが、データが間違っていた場合すべて間違う可能性有り
                sumTotal = goodsTotal + bottleReturnTotal + _
                    CLng(subtotalDiscountNonTaxSum + subtotalDiscountOutTaxSum + subtotalDiscountInTaxSum)
                ' sumTotal adds the subtotal discount sums, which hold negated amounts, because
                ' goodsTotal left them out; cashTotal then adds every tender total to it.
                cashTotal = sumTotal + giftcardTotal + credit1Total + credit2Total + couponTotal + pointChangeTotal
                If Config.GetGiftCardChangeFlag() = False Then
                    ' When gift cards are set to give no change and they exceed the sale excluding
                    ' returns, the excess becomes the change text and cashTotal keeps only the
                    ' return total. Example: sumTotal 800, returns 0, gift card -1000: 800 < 1000,
                    ' the change text is -200, and cashTotal becomes 0.
                    If sumTotal - bottleReturnTotal < -giftcardTotal Then
                        cashChangeText = (cashTotal - bottleReturnTotal).ToString
                        cashTotal = bottleReturnTotal
                    End If
                End If

                '設定に応じてポイント対象額を減算
                '開店時・閉店時 は全部対象外
                If opeModeFlag = 0 OrElse _
                   opeModeFlag = 1 OrElse _
                   opeModeFlag = 6 Then
                    ' Only opeModeFlag 0, 1 and 6 get point figures adjusted and a point computed.
                    ' For other values pointText stays empty and point keeps its previous value.
                    ' The subtotal discount amount, negated when set, lowers all six figures.
                    pointableTotalTaxIncludeX += subtotalDiscount.goodsAmount
                    pointableTotalTaxExcludeX += subtotalDiscount.goodsAmount
                    pointableTotalTaxIncludeBase += subtotalDiscount.goodsAmount
                    pointableTotalTaxExcludeBase += subtotalDiscount.goodsAmount
                    moneyTotalTaxInclude += subtotalDiscount.goodsAmount
                    moneyTotalTaxExclude += subtotalDiscount.goodsAmount
                    ' Each flag left false folds that total into the point and sales figures. For
                    ' bottle returns, the tax-excluded figures get the return total minus its
                    ' outside and inside tax. The tender totals below are added unchanged to both
                    ' forms.
                    If Config.GetPointBRFlag() = False Then
                        pointableTotalTaxIncludeX += bottleReturnTotal
                        pointableTotalTaxExcludeX += bottleReturnTotal - bottleReturnTotalOutTax - bottleReturnTotalInTax
                        pointableTotalTaxIncludeBase += bottleReturnTotal
                        pointableTotalTaxExcludeBase += bottleReturnTotal - bottleReturnTotalOutTax - bottleReturnTotalInTax
                        moneyTotalTaxInclude += bottleReturnTotal
                        moneyTotalTaxExclude += bottleReturnTotal - bottleReturnTotalOutTax - bottleReturnTotalInTax
                    End If
                    If Config.GetPointGCFlag() = False Then
                        pointableTotalTaxIncludeX += giftcardTotal
                        pointableTotalTaxExcludeX += giftcardTotal
                        pointableTotalTaxIncludeBase += giftcardTotal
                        pointableTotalTaxExcludeBase += giftcardTotal
                        moneyTotalTaxInclude += giftcardTotal
                        moneyTotalTaxExclude += giftcardTotal
                    End If
                    If Config.GetPointCCFlag() = False Then
                        pointableTotalTaxIncludeX += credit1Total
                        pointableTotalTaxExcludeX += credit1Total
                        pointableTotalTaxIncludeBase += credit1Total
                        pointableTotalTaxExcludeBase += credit1Total
                        moneyTotalTaxInclude += credit1Total
                        moneyTotalTaxExclude += credit1Total
                    End If
                    If Config.GetPointACFlag() = False Then
                        pointableTotalTaxIncludeX += credit2Total
                        pointableTotalTaxExcludeX += credit2Total
                        pointableTotalTaxIncludeBase += credit2Total
                        pointableTotalTaxExcludeBase += credit2Total
                        moneyTotalTaxInclude += credit2Total
                        moneyTotalTaxExclude += credit2Total
                    End If
                    If Config.GetPointPCFlag() = False Then
                        pointableTotalTaxIncludeX += pointChangeTotal
                        pointableTotalTaxExcludeX += pointChangeTotal
                        pointableTotalTaxIncludeBase += pointChangeTotal
                        pointableTotalTaxExcludeBase += pointChangeTotal
                        moneyTotalTaxInclude += pointChangeTotal
                        moneyTotalTaxExclude += pointChangeTotal
                    End If
                    If Config.GetPointCPFlag() = False Then
                        pointableTotalTaxIncludeX += couponTotal
                        pointableTotalTaxExcludeX += couponTotal
                        pointableTotalTaxIncludeBase += couponTotal
                        pointableTotalTaxExcludeBase += couponTotal
                        moneyTotalTaxInclude += couponTotal
                        moneyTotalTaxExclude += couponTotal
                    End If

                    Dim ret As Integer = 0
                    '割引が無い場合ポイント再計算、小数点以下の考慮は停止
                    If Config.GetBuyPointTaxTreatFlag() <> "True" Then
                        ' The setting is compared with the string True: any other value bases the
                        ' point on the tax-included X figure, and True bases it on the
                        ' tax-excluded one.
                        ret = DB.GetPoint(pointableTotalTaxIncludeX, point)
                    Else
                        ret = DB.GetPoint(pointableTotalTaxExcludeX, point)
                    End If
                    '-------------------------------------------------------------------------
                    ' 引数：対象金額
                    '　　：取得したポイント数(前回からの加算減算）
                    ' 戻値：ポイント計算を行った場合０、計算を行わなかった場合１、エラーの場合２以上
                    '-------------------------------------------------------------------------
                    If ret = 0 Then
                        ' With ret 0, a negative point, for example after discounts, is shown as
                        ' 0P. A positive ret shows a blank point, and a negative ret shows 0P.
                        If point < 0 Then   '値引きなどでマイナスになる場合
                            'まずは0としておく
                            point = 0
                        End If
                        pointText = point.ToString("0") & "P"

                    ElseIf ret > 0 Then
                        point = 0
                        pointText = " "
                        pointablePriceText = ""
                    Else
                        point = 0
                        pointText = point.ToString("0") & "P"
                    End If

                End If
                If isTrial = True Then
                    ' Trial mode masks each amount with one asterisk per character of its grouped
                    ' form, padded to 10: 12345 formats as 12,345, so six asterisks are shown.
                    cashTotalText = "".PadRight(cashTotal.ToString("#,0").Length, "*"c).PadLeft(10)

                    If touchKey = True Then
                        ' With touchKey, the tax-excluded and tax-included point-eligible amounts
                        ' are shown on two lines; otherwise they are shown on one line.
                        pointablePriceText = "ﾎﾟｲﾝﾄ " & "".PadRight(pointableTotalTaxExcludeX.ToString("#,0").Length, "*"c).PadLeft(10) & "(外)" & vbNewLine & "対象額" & _
                               "".PadRight(pointableTotalTaxIncludeX.ToString("#,0").Length, "*"c).PadLeft(10) & "(込)"
                    Else
                        pointablePriceText = "ﾎﾟｲﾝﾄ" & "対象額" & "".PadRight(pointableTotalTaxExcludeX.ToString("#,0").Length, "*"c).PadLeft(10) & "(外) " & _
                                "".PadRight(pointableTotalTaxIncludeX.ToString("#,0").Length, "*"c).PadLeft(10) & "(込) "
                    End If

                Else
                    ' The amount is grouped with commas and right-aligned to 10 characters, so
                    ' 12345 shows as 12,345 after four spaces.
                    cashTotalText = cashTotal.ToString("#,0").PadLeft(10)

                    If touchKey = True Then
                        pointablePriceText = "ﾎﾟｲﾝﾄ " & pointableTotalTaxExcludeX.ToString("#,0").PadLeft(10) & "(外)" & vbNewLine & "対象額" & pointableTotalTaxIncludeX.ToString("#,0").PadLeft(10) & "(込)"
                    Else
                        pointablePriceText = " ﾎﾟｲﾝﾄ" & "対象額" & pointableTotalTaxExcludeX.ToString("#,0").PadLeft(10) & "(外) " & pointableTotalTaxIncludeX.ToString("#,0").PadLeft(10) & "(込)  "
                    End If
                End If

                ' goodsQuantity here is the class field summed in DisplayOrderGoodsItemOne. With
                ' touchKey only the number is shown; otherwise a labelled fixed-width text is
                ' shown, with a blank count when it is 0.
                If goodsQuantity > 0 Then
                    If touchKey = True Then
                        goodsQuantityText = goodsQuantity.ToString("#,0")
                    Else
                        goodsQuantityText = "商品数 " & goodsQuantity.ToString("#,0").PadLeft(5) & " "
                    End If
                Else
                    If touchKey = True Then
                        goodsQuantityText = ""  '半角
                    Else
                        goodsQuantityText = "商品数 " & " ".PadLeft(5) & " "
                    End If
                End If
            End If

            Call SetDisplayText(cashTotalText, cashChangeText, pointText, pointablePriceText, goodsQuantityText, y10000Text)
            ' DisplayCustomerSub gets the same goods and goodsType1 in both modes, and runs even
            ' when there is nothing to show.
            Me.DisplayCustomerSub(goods, goodsType1)
            Me.RegisterGoodsTable1.VScrollVisible = True
        Catch ex As Exception

        End Try
    End Sub

End Class
