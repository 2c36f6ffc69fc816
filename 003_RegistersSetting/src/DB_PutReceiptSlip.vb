Imports System.Collections.Generic
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class DB

    '単一オブジェクトの排他制御用キー

#Region "レシートデータセットの変数"

#End Region

#Region "レシート1件の売上データ転送"

    ''' <summary>
    ''' レシート1件の売上データをファイルに書き出す
    ''' </summary>
    ''' <param name="storeCode">店舗コード</param>
    ''' <param name="regiCode">レジ小計コード</param>
    ''' <param name="receiptSlipCode">レシート伝票番号</param>
    ''' <param name="receiptDateTime">レシート書込日時</param>
    ''' <param name="header">レシートヘッダー情報</param>
    ''' <param name="item">レシート商品情報</param>
    ''' <param name="stopCheck">ストップ処理チェック</param>
    ''' <returns>0:成功、以外はエラーコード</returns>
    Public Overloads Shared Function PutReceiptSlip(ByVal trainingMode As Boolean, ByVal storeCode As Integer, _
                                                    ByVal regiCode As Integer, ByRef receiptSlipCode As Double, _
                                                    ByVal receiptDateTime As DateTime, _
                                                    ByVal header() As String, ByVal item()() As String, _
                                                    ByVal giftItem()() As String, ByVal stopCheck As Boolean) As Integer

        ' This stays -1 when objFlg is not 0 or a required DataSet is Nothing. In that case
        ' nothing is written and receiptSlipCode is unchanged. The result is 0 on success and
        ' 13828 on any exception.
        Dim retCode As Integer = -1
        ' All callers share one lock, so two receipts cannot both read the same highest code and
        ' get the same number before either row is added.
        SyncLock syncObject
            If objFlg = 0 Then
                ' Every row this call adds to a DataTable is recorded here in the order header,
                ' items, gifts, so the Catch can walk them backwards and undo each one.
                Dim addedRows As New List(Of DataRow)

                ' Exit Try below jumps past End Try without entering the Catch. No row exists yet
                ' at that point, so nothing needs undoing and retCode stays -1.
                Try

                    ' Four routes are used throughout. Normal mode writes to the unchecked
                    ' DataSets, training mode writes to the T DataSets, and stopCheck True sends
                    ' both modes to the stop DataSets instead. Every NewRow, Rows.Add, Update and
                    ' copy below repeats this same choice, so a change to the routing has to be
                    ' made in each block.
                    If Not trainingMode Then

                        If _receiptSlipUncheckedDataSet Is Nothing OrElse _
                           _receiptSlipItemUncheckedDataSet Is Nothing Then Exit Try
                    Else
                        If _receiptSlipTDataSet Is Nothing OrElse _
                           _receiptSlipItemTDataSet Is Nothing Then Exit Try
                    End If

                    ' Both arrays start as Nothing. unCheckedRow is filled only in normal mode
                    ' without stop, so in stop mode and in training mode the next number depends
                    ' on masterRow alone.
                    Dim masterRow() As DataRow = Nothing
                    Dim unCheckedRow() As DataRow = Nothing


                    If Not trainingMode Then
                        'レシート伝票番号の取得
                        If Not stopCheck Then
                            ' Selecting ">= '0'" sorted DESC puts the highest existing code at
                            ' index 0. In suspend mode only the suspend table is read.
                            masterRow = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode>='" & 0 & "'", "ReceiptSlipCode DESC")
                            unCheckedRow = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode>='" & 0 & "'", "ReceiptSlipCode DESC")
                        Else
                            ' In stop mode only the stop table is read and unCheckedRow stays
                            ' Nothing, so the stop table's highest code plus 1 becomes the number.
                            ' For example, 37 gives 38.
                            masterRow = _receiptSlipStopDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode>='" & 0 & "'", "ReceiptSlipCode DESC")
                        End If

                        ' When the unchecked table has any row, its highest code + 1 is used even
                        ' if the master table holds a higher one. The master table is read only
                        ' when the unchecked table is empty. Example: unchecked highest 1024 gives
                        ' 1025.
                        If Not unCheckedRow Is Nothing AndAlso unCheckedRow.Length > 0 Then
                            ' If no table has a row, receiptSlipCode keeps the value the caller
                            ' passed in, and that becomes the first number. CInt rounds the Double
                            ' and throws OverflowException past Integer.MaxValue, which ends in
                            ' 13828.
                            receiptSlipCode = CInt(unCheckedRow(0).Item("ReceiptSlipCode")) + 1
                        ElseIf Not masterRow Is Nothing AndAlso masterRow.Length > 0 Then
                            ' Example: the unchecked table is empty and the master table's highest
                            ' code is 500, so the new slip gets 501.
                            receiptSlipCode = CInt(masterRow(0).Item("ReceiptSlipCode")) + 1
                        End If

                    Else
                        ' Stop mode reads the same stop table in both branches, so training and
                        ' normal slips written in stop mode draw from one shared sequence.
                        If Not stopCheck Then
                            ' Training mode numbers from the training table only, so training
                            ' slips do not move the normal sequence.
                            masterRow = _receiptSlipTDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode>='" & 0 & "'", "ReceiptSlipCode DESC")
                        Else
                            masterRow = _receiptSlipStopDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode>='" & 0 & "'", "ReceiptSlipCode DESC")
                        End If

                        If Not masterRow Is Nothing AndAlso masterRow.Length > 0 Then
                            ' An empty training table leaves receiptSlipCode at the value the
                            ' caller passed in, just as in normal mode.
                            receiptSlipCode = CInt(masterRow(0).Item("ReceiptSlipCode")) + 1
                        End If
                    End If

                    ' One variable holds the header row first and is then reassigned to each new
                    ' item and gift row. Only addedRows keeps references to the earlier rows.
                    Dim row As DataRow = Nothing

                    If Not trainingMode Then
                        If Not stopCheck Then
                            ' NewRow gives a row with the table's columns and defaults that is not
                            ' yet in the table. It joins the table only at Rows.Add below, which
                            ' must target this same table.
                            row = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").NewRow()
                        Else
                            ' Stop rows go to the stop DataSet whatever trainingMode is, which
                            ' matches the stop table read for numbering.
                            row = _receiptSlipStopDataSet.Tables("ReceiptSlipMaster").NewRow()
                        End If
                    Else

                        If Not stopCheck Then
                            row = _receiptSlipTDataSet.Tables("ReceiptSlipMaster").NewRow()
                        Else
                            row = _receiptSlipStopDataSet.Tables("ReceiptSlipMaster").NewRow()
                        End If
                    End If

                    ' StoreCode, RegiCode and ReceiptSlipCode are repeated on each item and gift
                    ' row, and the gift lookup later selects rows by exactly these three values.
                    row.Item("StoreCode") = storeCode
                    row.Item("RegiCode") = regiCode
                    ' receiptSlipCode now holds the new number and goes back to the caller through
                    ' ByRef, even when a later step fails.
                    row.Item("ReceiptSlipCode") = receiptSlipCode
                    row.Item("ReceiptDateTime") = receiptDateTime
                    ' header needs at least 13 entries (0-12). A shorter array throws and returns
                    ' 13828 before anything is saved.
                    row.Item("Type") = header(0)
                    ' Each string is converted to the column's type when it is assigned. A value
                    ' the column cannot take throws here, and the call returns 13828 before any
                    ' row has been added.
                    row.Item("MemberCode") = header(1)
                    row.Item("Point") = header(2)
                    row.Item("UserName") = header(3)

                    row.Item("SalesTotal") = header(4)
                    row.Item("Accept") = header(5)
                    row.Item("Charge") = header(6)
                    row.Item("Credit1") = header(7)
                    row.Item("Credit2") = header(8)
                    row.Item("Giftcard") = header(9)
                    row.Item("Coupon") = header(10)
                    row.Item("PointChange") = header(11)
                    row.Item("TaxAmount") = header(12)

                    ' These two counters get fixed starting values, 0 and -1, whatever the header
                    ' holds. Nothing in this method changes them later.
                    row.Item("ReceiptPrintTimes") = 0
                    row.Item("ReprintTimes") = -1

                    ' Rows.Add sets the row's state to Added, and that state is what makes the
                    ' Update below insert it.
                    If Not trainingMode Then
                        If Not stopCheck Then
                            _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Rows.Add(row)
                        Else
                            _receiptSlipStopDataSet.Tables("ReceiptSlipMaster").Rows.Add(row)
                        End If
                    Else
                        If Not stopCheck Then
                            _receiptSlipTDataSet.Tables("ReceiptSlipMaster").Rows.Add(row)
                        Else
                            _receiptSlipStopDataSet.Tables("ReceiptSlipMaster").Rows.Add(row)
                        End If
                    End If
                    addedRows.Add(row)




                    ' One builder is reused. Pointing DataAdapter at each adapter in turn makes it
                    ' supply the insert command for that adapter's Update.
                    Dim oldBuilder As New OleDbCommandBuilder

                    If Not trainingMode Then
                        If Not stopCheck Then
                            ' Update inserts the Added rows and, on success, marks them Unchanged.
                            ' The Catch relies on that state to tell a saved row from one never
                            ' sent. Update also sends any other pending change in this table, not
                            ' only this header.
                            oldBuilder.DataAdapter = _receiptSlipUncheckedDataAdapter
                            ' The header is committed before any item row is built. A later
                            ' failure returns 13828 and the header is deleted again in Catch.
                            oldBuilder.DataAdapter.Update(_receiptSlipUncheckedDataSet, "ReceiptSlipMaster")
                            ' After each Update, copy gets the receiptPath entry paired with that
                            ' table set: 6 for unchecked, 7 for stop, 5 for training. The item
                            ' save and the Catch use the same pairing.
                            copy(receiptPath(6))
                        Else
                            oldBuilder.DataAdapter = _receiptSlipStopDataAdapter
                            ' Stop mode uses the stop adapter and entry 7 in both trainingMode
                            ' branches, which matches the stop DataSet chosen above.
                            oldBuilder.DataAdapter.Update(_receiptSlipStopDataSet, "ReceiptSlipMaster")
                            copy(receiptPath(7))
                        End If
                    Else
                        If Not stopCheck Then
                            oldBuilder.DataAdapter = _receiptSlipTDataAdapter
                            oldBuilder.DataAdapter.Update(_receiptSlipTDataSet, "ReceiptSlipMaster")
                            copy(receiptPath(5))
                        Else
                            oldBuilder.DataAdapter = _receiptSlipStopDataAdapter
                            oldBuilder.DataAdapter.Update(_receiptSlipStopDataSet, "ReceiptSlipMaster")
                            copy(receiptPath(7))
                        End If
                    End If

                    ' headerOK starts False and becomes True only at the end of a loop that ran at
                    ' least once, so it marks that there are item or gift rows to save.
                    Dim headerOK As Boolean = False

                    ' A Nothing or empty item array skips this loop entirely. Gift rows below are
                    ' still written, and they can still set headerOK.
                    If Not item Is Nothing AndAlso item.Length > 0 Then
                        Dim i As Integer

                        ' Item rows get ReceiptIndex 1..n in array order, so three items give 1,
                        ' 2, 3.
                        For i = 0 To item.Length - 1
                            ' Each item gets a fresh row from the item table on the same route as
                            ' the header, so the header and its items land in matching table sets.
                            If Not trainingMode Then
                                If Not stopCheck Then
                                    row = _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").NewRow()
                                Else
                                    row = _receiptSlipItemStopDataSet.Tables("ReceiptSlipItemMaster").NewRow()
                                End If
                            Else
                                If Not stopCheck Then
                                    row = _receiptSlipItemTDataSet.Tables("ReceiptSlipItemMaster").NewRow()
                                Else
                                    row = _receiptSlipItemStopDataSet.Tables("ReceiptSlipItemMaster").NewRow()
                                End If
                            End If

                            ' The item row copies the header's store, register and slip code,
                            ' which ties it to the header row saved above.
                            row.Item("StoreCode") = storeCode
                            row.Item("RegiCode") = regiCode
                            row.Item("ReceiptSlipCode") = receiptSlipCode
                            row.Item("ReceiptIndex") = i + 1

                            ' Entries 0-7 are assigned without a check, unlike the optional
                            ' entries below.
                            row.Item("GoodsCode") = item(i)(0)
                            row.Item("GoodsName") = item(i)(1)
                            row.Item("GoodsPrice") = item(i)(2)
                            row.Item("GoodsQuantity") = item(i)(3)
                            row.Item("GoodsCaseQuantity") = item(i)(4)
                            row.Item("DiscountAmount") = item(i)(5)
                            row.Item("DiscountType") = item(i)(6)
                            row.Item("GoodsAmount") = item(i)(7)

                            ' Entries 8-28 are optional: Nothing or "" leaves the column at its
                            ' default. Each item array still needs 29 entries, or indexing throws
                            ' and the call returns 13828.
                            If Not item(i)(8) Is Nothing AndAlso item(i)(8) <> "" Then row.Item("SectionCode") = item(i)(8)
                            ' Only these optional entries are guarded. An empty string in entries
                            ' 0-7 is still assigned as it stands, and a value its column cannot
                            ' take ends the call with 13828.
                            If Not item(i)(9) Is Nothing AndAlso item(i)(9) <> "" Then row.Item("SectionName") = item(i)(9)
                            If Not item(i)(10) Is Nothing AndAlso item(i)(10) <> "" Then row.Item("NonReadCode") = item(i)(10)
                            ' Only "3" sets NonDiscount True and only "2" sets NonPoint True. Any
                            ' other non-empty value stores False.
                            If Not item(i)(11) Is Nothing AndAlso item(i)(11) <> "" Then row.Item("NonDiscount") = CBool(IIf(item(i)(11) = "3", True, False))
                            If Not item(i)(12) Is Nothing AndAlso item(i)(12) <> "" Then row.Item("NonPoint") = CBool(IIf(item(i)(12) = "2", True, False))

                            If Not item(i)(13) Is Nothing AndAlso item(i)(13) <> "" Then row.Item("NetGoodsPrice") = item(i)(13)
                            If Not item(i)(14) Is Nothing AndAlso item(i)(14) <> "" Then row.Item("NetCostPrice") = item(i)(14)
                            If Not item(i)(15) Is Nothing AndAlso item(i)(15) <> "" Then row.Item("NetCostPrice2") = item(i)(15)

                            If Not item(i)(16) Is Nothing AndAlso item(i)(16) <> "" Then row.Item("UnitAmount") = item(i)(16)
                            If Not item(i)(17) Is Nothing AndAlso item(i)(17) <> "" Then row.Item("PreGoodsPrice") = item(i)(17)

                            If Not item(i)(18) Is Nothing AndAlso item(i)(18) <> "" Then row.Item("MmtCode") = item(i)(18)
                            If Not item(i)(19) Is Nothing AndAlso item(i)(19) <> "" Then row.Item("MmtAmount") = item(i)(19)
                            If Not item(i)(20) Is Nothing AndAlso item(i)(20) <> "" Then row.Item("MmtPrice") = item(i)(20)
                            If Not item(i)(21) Is Nothing AndAlso item(i)(21) <> "" Then row.Item("MmtType") = item(i)(21)

                            If Not item(i)(22) Is Nothing AndAlso item(i)(22) <> "" Then row.Item("TaxConfig") = item(i)(22)
                            If Not item(i)(23) Is Nothing AndAlso item(i)(23) <> "" Then row.Item("NetCostPriceTaxConfig") = item(i)(23)
                            If Not item(i)(24) Is Nothing AndAlso item(i)(24) <> "" Then row.Item("NetCostPrice2TaxConfig") = item(i)(24)
                            If Not item(i)(25) Is Nothing AndAlso item(i)(25) <> "" Then row.Item("Tax") = item(i)(25)
                            If Not item(i)(26) Is Nothing AndAlso item(i)(26) <> "" Then row.Item("Capacity") = item(i)(26)
                            If Not item(i)(27) Is Nothing AndAlso item(i)(27) <> "" Then row.Item("CaseAmount") = item(i)(27)
                            If Not item(i)(28) Is Nothing AndAlso item(i)(28) <> "" Then row.Item("SectionPoint") = item(i)(28)


                            If Not trainingMode Then
                                If Not stopCheck Then
                                    ' Rows.Add marks the item row Added. It reaches the database
                                    ' only at the item Update after both loops.
                                    _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row)
                                Else
                                    _receiptSlipItemStopDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row)
                                End If
                            Else
                                If Not stopCheck Then
                                    _receiptSlipItemTDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row)
                                Else
                                    _receiptSlipItemStopDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row)
                                End If
                            End If


                            ' The row is recorded after Rows.Add, so the Catch sees it either as
                            ' Added and unsent, or as Unchanged once the item Update has saved it.
                            addedRows.Add(row)
                        Next
                        headerOK = True
                    End If

                    ' Gift rows go into the same item table as the items, after them, and one
                    ' Update saves them together with the items.
                    If Not giftItem Is Nothing AndAlso giftItem.Length > 0 Then
                        'アイテムマスタを検索
                        Dim itemRow() As DataRow = Nothing
                        ' Select sees rows still in the Added state, so the item rows added
                        ' earlier in this call are found even though they are not saved yet.
                        If Not trainingMode Then
                            If Not stopCheck Then
                                ' Filtering on the three key columns finds the rows just added for
                                ' this slip, ordered by ReceiptIndex.
                                itemRow = _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & _
                                                                                                   storeCode.ToString & "' AND RegiCode='" & _
                                                                                                   regiCode.ToString & "' AND ReceiptSlipCode='" & _
                                                                                                   receiptSlipCode.ToString & "'", "ReceiptIndex ASC")
                            Else
                                ' This is the same lookup against the stop item table, used in
                                ' both trainingMode branches when stopCheck is True.
                                itemRow = _receiptSlipItemStopDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & _
                                                                                                   storeCode.ToString & "' AND RegiCode='" & _
                                                                                                   regiCode.ToString & "' AND ReceiptSlipCode='" & _
                                                                                                   receiptSlipCode.ToString & "'", "ReceiptIndex ASC")
                            End If
                        Else
                            If Not stopCheck Then
                                ' In training mode without stop, the lookup runs on the training
                                ' item table.
                                itemRow = _receiptSlipItemTDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & _
                                                                                                   storeCode.ToString & "' AND RegiCode='" & _
                                                                                                   regiCode.ToString & "' AND ReceiptSlipCode='" & _
                                                                                                   receiptSlipCode.ToString & "'", "ReceiptIndex ASC")
                            Else
                                itemRow = _receiptSlipItemStopDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & _
                                                                                                   storeCode.ToString & "' AND RegiCode='" & _
                                                                                                   regiCode.ToString & "' AND ReceiptSlipCode='" & _
                                                                                                   receiptSlipCode.ToString & "'", "ReceiptIndex ASC")
                            End If
                        End If

                        ' giftStartIndex stays 0 when no row matches. When a row does match,
                        ' TryParse fills it with the lowest ReceiptIndex, and text that does not
                        ' parse also leaves 0.
                        Dim giftStartIndex As Integer = 0

                        ' itemRow(0) is read only when this slip already has item rows in the
                        ' chosen item table.
                        If itemRow.Length > 0 Then Integer.TryParse(itemRow(0)("ReceiptIndex").ToString, giftStartIndex)

                        Dim j As Integer
                        ' Gifts are numbered only by their position j in giftItem, however many
                        ' items came before them.
                        For j = 0 To giftItem.Length - 1

                            ' Each gift row comes from the item table on the current route, the
                            ' same table the items of this slip went into.
                            If Not trainingMode Then
                                If Not stopCheck Then
                                    row = _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").NewRow()
                                Else
                                    row = _receiptSlipItemStopDataSet.Tables("ReceiptSlipItemMaster").NewRow()
                                End If
                            Else
                                If Not stopCheck Then
                                    row = _receiptSlipItemTDataSet.Tables("ReceiptSlipItemMaster").NewRow()
                                Else
                                    row = _receiptSlipItemStopDataSet.Tables("ReceiptSlipItemMaster").NewRow()
                                End If
                            End If

                            row.Item("StoreCode") = storeCode
                            row.Item("RegiCode") = regiCode
                            row.Item("ReceiptSlipCode") = receiptSlipCode
                            ' Gift rows count down from -1, so two gifts get -1 and -2. They never
                            ' share a ReceiptIndex with the item rows, which count up from 1.
                            row.Item("ReceiptIndex") = 0 - j - 1

                            ' Unlike item rows, every gift column is optional, GoodsCode included.
                            If Not giftItem(j)(0) Is Nothing AndAlso giftItem(j)(0) <> "" Then row.Item("GoodsCode") = giftItem(j)(0)
                            ' Each giftItem entry still needs 29 elements. Indexing past the end
                            ' of a shorter array throws, and the call returns 13828.
                            If Not giftItem(j)(1) Is Nothing AndAlso giftItem(j)(1) <> "" Then row.Item("GoodsName") = giftItem(j)(1)
                            If Not giftItem(j)(2) Is Nothing AndAlso giftItem(j)(2) <> "" Then row.Item("GoodsPrice") = giftItem(j)(2)
                            If Not giftItem(j)(3) Is Nothing AndAlso giftItem(j)(3) <> "" Then row.Item("GoodsQuantity") = giftItem(j)(3)
                            If Not giftItem(j)(4) Is Nothing AndAlso giftItem(j)(4) <> "" Then row.Item("GoodsCaseQuantity") = giftItem(j)(4)
                            If Not giftItem(j)(5) Is Nothing AndAlso giftItem(j)(5) <> "" Then row.Item("DiscountAmount") = giftItem(j)(5)
                            If Not giftItem(j)(6) Is Nothing AndAlso giftItem(j)(6) <> "" Then row.Item("DiscountType") = giftItem(j)(6)
                            If Not giftItem(j)(7) Is Nothing AndAlso giftItem(j)(7) <> "" Then row.Item("GoodsAmount") = giftItem(j)(7)

                            If Not giftItem(j)(8) Is Nothing AndAlso giftItem(j)(8) <> "" Then row.Item("SectionCode") = giftItem(j)(8)
                            If Not giftItem(j)(9) Is Nothing AndAlso giftItem(j)(9) <> "" Then row.Item("SectionName") = giftItem(j)(9)
                            If Not giftItem(j)(10) Is Nothing AndAlso giftItem(j)(10) <> "" Then row.Item("NonReadCode") = giftItem(j)(10)
                            ' NonDiscount and NonPoint follow the same rule as for items: only "3"
                            ' and "2" give True.
                            If Not giftItem(j)(11) Is Nothing AndAlso giftItem(j)(11) <> "" Then row.Item("NonDiscount") = CBool(IIf(giftItem(j)(11) = "3", True, False))

                            If Not giftItem(j)(12) Is Nothing AndAlso giftItem(j)(12) <> "" Then row.Item("NonPoint") = CBool(IIf(giftItem(j)(12) = "2", True, False))
                            If Not giftItem(j)(13) Is Nothing AndAlso giftItem(j)(13) <> "" Then row.Item("NetGoodsPrice") = giftItem(j)(13)
                            If Not giftItem(j)(14) Is Nothing AndAlso giftItem(j)(14) <> "" Then row.Item("NetCostPrice") = giftItem(j)(14)
                            If Not giftItem(j)(15) Is Nothing AndAlso giftItem(j)(15) <> "" Then row.Item("NetCostPrice2") = giftItem(j)(15)

                            If Not giftItem(j)(16) Is Nothing AndAlso giftItem(j)(16) <> "" Then row.Item("UnitAmount") = giftItem(j)(16)
                            If Not giftItem(j)(17) Is Nothing AndAlso giftItem(j)(17) <> "" Then row.Item("PreGoodsPrice") = giftItem(j)(17)

                            If Not giftItem(j)(18) Is Nothing AndAlso giftItem(j)(18) <> "" Then row.Item("MmtCode") = giftItem(j)(18)
                            If Not giftItem(j)(19) Is Nothing AndAlso giftItem(j)(19) <> "" Then row.Item("MmtAmount") = giftItem(j)(19)
                            If Not giftItem(j)(20) Is Nothing AndAlso giftItem(j)(20) <> "" Then row.Item("MmtPrice") = giftItem(j)(20)
                            If Not giftItem(j)(21) Is Nothing AndAlso giftItem(j)(21) <> "" Then row.Item("MmtType") = giftItem(j)(21)

                            If Not giftItem(j)(22) Is Nothing AndAlso giftItem(j)(22) <> "" Then row.Item("TaxConfig") = giftItem(j)(22)
                            If Not giftItem(j)(23) Is Nothing AndAlso giftItem(j)(23) <> "" Then row.Item("NetCostPriceTaxConfig") = giftItem(j)(23)
                            If Not giftItem(j)(24) Is Nothing AndAlso giftItem(j)(24) <> "" Then row.Item("NetCostPrice2TaxConfig") = giftItem(j)(24)
                            If Not giftItem(j)(25) Is Nothing AndAlso giftItem(j)(25) <> "" Then row.Item("Tax") = giftItem(j)(25)
                            If Not giftItem(j)(26) Is Nothing AndAlso giftItem(j)(26) <> "" Then row.Item("Capacity") = giftItem(j)(26)
                            If Not giftItem(j)(27) Is Nothing AndAlso giftItem(j)(27) <> "" Then row.Item("CaseAmount") = giftItem(j)(27)
                            If Not giftItem(j)(28) Is Nothing AndAlso giftItem(j)(28) <> "" Then row.Item("SectionPoint") = giftItem(j)(28)


                            If Not trainingMode Then
                                If Not stopCheck Then
                                    _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row)
                                Else
                                    _receiptSlipItemStopDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row)
                                End If
                            Else
                                If Not stopCheck Then
                                    _receiptSlipItemTDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row)
                                Else
                                    _receiptSlipItemStopDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row)
                                End If
                            End If

                            ' Gift rows are recorded like the item rows, so a failed item Update
                            ' can remove or delete the gift rows as well.
                            addedRows.Add(row)
                        Next
                        headerOK = True
                    End If

                    ' headerOK is set only when item or gift rows were added. With both arrays
                    ' empty, the item table is not updated or copied and the call still returns 0.
                    If headerOK Then

                        If Not trainingMode Then
                            If Not stopCheck Then
                                ' The header is already saved here. If this Update throws, the
                                ' Catch deletes the header and any item rows that were stored, and
                                ' removes the rest from the DataSets.
                                oldBuilder.DataAdapter = _receiptSlipItemUncheckedDataAdapter
                                oldBuilder.DataAdapter.Update(_receiptSlipItemUncheckedDataSet, "ReceiptSlipItemMaster")
                                copy(receiptPath(6))
                            Else
                                oldBuilder.DataAdapter = _receiptSlipItemStopDataAdapter
                                ' Stop items are saved through the stop item adapter in both
                                ' trainingMode branches, followed by copy with entry 7, as for the
                                ' stop header.
                                oldBuilder.DataAdapter.Update(_receiptSlipItemStopDataSet, "ReceiptSlipItemMaster")
                                copy(receiptPath(7))
                            End If
                        Else
                            If Not stopCheck Then
                                oldBuilder.DataAdapter = _receiptSlipItemTDataAdapter
                                oldBuilder.DataAdapter.Update(_receiptSlipItemTDataSet, "ReceiptSlipItemMaster")
                                copy(receiptPath(5))
                            Else
                                oldBuilder.DataAdapter = _receiptSlipItemStopDataAdapter
                                oldBuilder.DataAdapter.Update(_receiptSlipItemStopDataSet, "ReceiptSlipItemMaster")
                                copy(receiptPath(7))
                            End If
                        End If

                    End If

                    ' retCode becomes 0 only after every Update and copy has returned without
                    ' throwing.
                    retCode = 0

                Catch ex As Exception
                    ' Rows added by this call are taken out of the DataSets, and those already
                    ' saved are deleted again, so the next Update does not send them.
                    retCode = 13828
                    ' The first error is logged before the undo begins, so it is kept even if the
                    ' undo itself fails.
                    MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.Warning)
                    Try
                        ' Walking backwards handles gift rows first, then item rows, and the
                        ' header last, so the header's DELETE is sent after the DELETEs for its
                        ' item rows.
                        For k As Integer = addedRows.Count - 1 To 0 Step -1
                            Dim addedRow As DataRow = addedRows(k)
                            ' An Added row was never sent, so removing it from its table is enough
                            ' and needs no database call.
                            If addedRow.RowState = DataRowState.Added Then
                                addedRow.Table.Rows.Remove(addedRow)
                            ElseIf addedRow.RowState = DataRowState.Unchanged Then
                                ' The adapter is picked with stopCheck first and then
                                ' trainingMode, which gives the same table set as the routing used
                                ' to add the row.
                                Dim undoAdapter As OleDbDataAdapter = CType(IIf(addedRow.Table.TableName = "ReceiptSlipMaster", _
                                    IIf(stopCheck, _receiptSlipStopDataAdapter, IIf(trainingMode, _receiptSlipTDataAdapter, _receiptSlipUncheckedDataAdapter)), _
                                    IIf(stopCheck, _receiptSlipItemStopDataAdapter, IIf(trainingMode, _receiptSlipItemTDataAdapter, _receiptSlipItemUncheckedDataAdapter))), OleDbDataAdapter)
                                ' A new builder is attached to the chosen adapter so that it can
                                ' supply the DELETE command for this Update.
                                Dim undoBuilder As New OleDbCommandBuilder
                                undoBuilder.DataAdapter = undoAdapter
                                ' Delete only marks the row Deleted. The Update on the next line
                                ' sends the DELETE and then drops the row from the table.
                                addedRow.Delete()
                                ' This Update sends every pending change in this table, not just
                                ' this row.
                                undoBuilder.DataAdapter.Update(addedRow.Table.DataSet, addedRow.Table.TableName)
                                ' copy follows each undo with the same receiptPath pairing: 7 for
                                ' stop, 5 for training and 6 otherwise.
                                copy(receiptPath(CInt(IIf(stopCheck, 7, IIf(trainingMode, 5, 6)))))
                            End If
                        Next
                    Catch undoEx As Exception
                        ' An error during the undo stops the remaining undo steps and is logged
                        ' with the same code. retCode stays 13828, and rows not yet handled keep
                        ' their current state in the DataSets.
                        MyLog.WriteLog(retCode & ":" & undoEx.Message, MyLog.LogType.Warning)
                    End Try
                End Try
            End If
        End SyncLock

        ' End SyncLock has already released the lock before this return, also when the Catch ran.
        Return retCode
    End Function


#End Region

End Class
