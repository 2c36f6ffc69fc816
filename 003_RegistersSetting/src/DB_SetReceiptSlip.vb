Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Partial Public Class DB

    ''' <summary>
    ''' Copies every slip and item row of the received file into the sum-unchecked tables and writes
    ''' them through their adapters. Returns 0 on success. Every other outcome (busy -2, not loaded
    ''' -3, load failures -4 and -5, exception) reaches the caller as 13837, with the specific code
    ''' only in the log.
    ''' </summary>
    Public Shared Function AddUncheckedReceiptSlip(ByVal storeCode As Integer, ByVal regiCode As Integer) As Integer
        SyncLock syncObject
            Dim ret As Integer = -1
            If objFlg = 0 Then
                If _receiptSlipRcvDataSet IsNot Nothing AndAlso _receiptSlipItemRcvDataSet IsNot Nothing AndAlso _receiptSlipSumUncheckedDataSet IsNot Nothing Then
                    Try
                        'ﾚｼｰﾄﾃﾞｰﾀのロード
                        If openDB(0, receiptPath(1), "ReceiptSlipMaster", _receiptSlipRcvDataAdapter, _receiptSlipRcvDataSet) <> 0 Then
                            ret = -4
                            Exit Try
                        End If

                        'ﾚｼｰﾄ内訳データのロード
                        If openDB(0, receiptPath(1), "ReceiptSlipItemMaster", _receiptSlipItemRcvDataAdapter, _receiptSlipItemRcvDataSet) <> 0 Then
                            ret = -5
                            Exit Try
                        End If

                        ' One builder serves both tables. Reassigning DataAdapter before each
                        ' Update makes it generate the insert commands for that adapter instead of
                        ' the previous one.
                        Dim ocbU As New OleDb.OleDbCommandBuilder

                        Dim updateFlg As Integer = 0
                        'ﾚｼｰﾄﾃﾞｰﾀの追加
                        Dim rowsU As DataRow() = _receiptSlipRcvDataSet.Tables("ReceiptSlipMaster").Select()
                        If rowsU IsNot Nothing AndAlso rowsU.Length > 0 Then
                            For i As Integer = 0 To rowsU.Length - 1
                                ' ItemArray copies the values into a new row in Added state, so
                                ' Update inserts it. The source row itself cannot be added because
                                ' it already belongs to another table.
                                _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipMaster").Rows.Add(rowsU(i).ItemArray)
                            Next
                            ocbU.DataAdapter = _receiptSlipSumUncheckedDataAdapter
                            _receiptSlipSumUncheckedDataAdapter.Update(_receiptSlipSumUncheckedDataSet, "ReceiptSlipMaster")
                            ' Only whether updateFlg is above zero matters; 1 or 2 just records
                            ' which table was written last.
                            updateFlg = 1
                        End If

                        'ﾚｼｰﾄ内訳データの追加
                        Dim rowItems As DataRow() = _receiptSlipItemRcvDataSet.Tables("ReceiptSlipItemMaster").Select()
                        If rowItems IsNot Nothing AndAlso rowItems.Length > 0 Then
                            For i As Integer = 0 To rowItems.Length - 1
                                _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(rowItems(i).ItemArray)
                            Next
                            ocbU.DataAdapter = _receiptSlipItemSumUncheckedDataAdapter
                            _receiptSlipItemSumUncheckedDataAdapter.Update(_receiptSlipSumUncheckedDataSet, "ReceiptSlipItemMaster")
                            updateFlg = 2
                        End If

                        If updateFlg > 0 Then
                            ' A compaction failure is only logged. The slips are already written
                            ' and ret still becomes 0.
                            If (CompactMdb(receiptPath(4)) <> 0) Then
                                MyLog.WriteLog(CStr(13837) & "(6)", MyLog.LogType.ERR)
                            End If
                        End If

                        ret = 0

                    Catch Exp As System.Exception
                        ' rtn keeps the code held when the exception hit, which is -1 for any
                        ' failure inside the steps above.
                        Dim rtn As Integer = ret
                        ret = 13837

                        MyLog.WriteLog(ret & "(" & rtn & "):" & Exp.Message, MyLog.LogType.ERR)
                    End Try
                Else
                    '初期化されていない
                    ret = -3
                End If
            Else
                'DB更新中
                ret = -2
            End If

            ' Collapses every nonzero code to 13837, so callers only ever see 0 or 13837. The code
            ' that caused it goes to the debug log with the ".1" suffix.
            If ret <> 0 AndAlso ret <> 13837 Then
                Dim retCp As Integer = ret
                ret = 13837
                MyLog.WriteLog(ret & ".1(" & retCp & ")", MyLog.LogType.DBG)
            End If
            AddUncheckedReceiptSlip = ret
        End SyncLock
    End Function

    '=========================================================================
    '機能：レシート印字回数更新
    '
    '
    '引数：ReceiptSlipCode (I)　レシート伝票コード
    '
    '戻値：0  正常終了
    '      1以上  エラー
    '=========================================================================
    Public Shared Function PutReceiptPrintTimes(ByRef receiptSlipCode As Double) As Integer
        ' Adds one to ReceiptPrintTimes of the first slip matching the code. It looks in the
        ' checked store first and in the unchecked store only if the checked one has no match.
        ' Returns -1, not a positive code, when the slip is in neither store or the stores are
        ' busy or not loaded.
        SyncLock syncObject
            Dim ret As Integer = -1
            If objFlg = 0 Then

                If _receiptSlipDataSet IsNot Nothing AndAlso _receiptSlipItemDataSet IsNot Nothing AndAlso _receiptSlipUncheckedDataSet IsNot Nothing AndAlso _receiptSlipItemUncheckedDataSet IsNot Nothing Then
                    Try

                        ' The Double code is turned into text and quoted in the filter. A whole
                        ' code such as 1234 becomes '1234'.
                        Dim rows As DataRow() = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode='" & receiptSlipCode & "'")
                        Dim rowsU As DataRow() = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode='" & receiptSlipCode & "'")

                        ' When a code exists in both stores, only the checked copy is updated.
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            Dim printTimes As Integer = 0
                            If rows(0)("ReceiptPrintTimes") IsNot System.DBNull.Value Then
                                ' A count that is DBNull or not an integer is treated as 0, so
                                ' such a slip ends at 1. A stored 4 becomes 5.
                                Integer.TryParse(rows(0)("ReceiptPrintTimes").ToString(), printTimes)
                            End If
                            rows(0)("ReceiptPrintTimes") = printTimes + 1

                            Dim ocb As New OleDb.OleDbCommandBuilder
                            ocb.DataAdapter = _receiptSlipDataAdapter

                            ocb.DataAdapter.Update(_receiptSlipDataSet, "ReceiptSlipMaster")

                            ret = 0
                        ElseIf rowsU IsNot Nothing AndAlso rowsU.Length > 0 Then
                            Dim printTimes As Integer = 0
                            If rowsU(0)("ReceiptPrintTimes") IsNot System.DBNull.Value Then
                                Integer.TryParse(rowsU(0)("ReceiptPrintTimes").ToString(), printTimes)
                            End If
                            rowsU(0)("ReceiptPrintTimes") = printTimes + 1

                            Dim ocbU As New OleDb.OleDbCommandBuilder
                            ocbU.DataAdapter = _receiptSlipUncheckedDataAdapter

                            ocbU.DataAdapter.Update(_receiptSlipUncheckedDataSet, "ReceiptSlipMaster")

                            ret = 0
                        End If
                    Catch Exp As System.Exception
                        ret = 13838
                        MyLog.WriteLog(ret & ":" & Exp.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            PutReceiptPrintTimes = ret
        End SyncLock
    End Function

    '=========================================================================
    '機能：再レシート発行回数更新
    '
    '
    '引数：ReceiptSlipCode (I)　レシート伝票コード
    '
    '戻値：0  正常終了
    '      1以上  エラー
    '=========================================================================
    Public Shared Function PutReprintTimes(ByRef receiptSlipCode As Double) As Integer
        ' Uses the same lookup order and return values as PutReceiptPrintTimes, applied to
        ' ReprintTimes.
        SyncLock syncObject
            Dim ret As Integer = -1
            If objFlg = 0 Then
                If _receiptSlipDataSet IsNot Nothing AndAlso _receiptSlipItemDataSet IsNot Nothing AndAlso _receiptSlipUncheckedDataSet IsNot Nothing AndAlso _receiptSlipItemUncheckedDataSet IsNot Nothing Then
                    Try
                        Dim rows As DataRow() = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode='" & receiptSlipCode & "'")
                        Dim rowsU As DataRow() = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode='" & receiptSlipCode & "'")

                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            Dim reprintTimes As Integer = 0
                            If rows(0)("ReprintTimes") IsNot System.DBNull.Value Then
                                Integer.TryParse(rows(0)("ReprintTimes").ToString(), reprintTimes)
                            End If
                            rows(0)("ReprintTimes") = reprintTimes + 1

                            Dim ocb As New OleDb.OleDbCommandBuilder
                            ocb.DataAdapter = _receiptSlipDataAdapter

                            ocb.DataAdapter.Update(_receiptSlipDataSet, "ReceiptSlipMaster")

                            ret = 0
                        ElseIf rowsU IsNot Nothing AndAlso rowsU.Length > 0 Then
                            Dim reprintTimes As Integer = 0
                            If rowsU(0)("ReprintTimes") IsNot System.DBNull.Value Then
                                Integer.TryParse(rowsU(0)("ReprintTimes").ToString(), reprintTimes)
                            End If
                            rowsU(0)("ReprintTimes") = reprintTimes + 1

                            Dim ocbU As New OleDb.OleDbCommandBuilder
                            ocbU.DataAdapter = _receiptSlipUncheckedDataAdapter

                            ocbU.DataAdapter.Update(_receiptSlipUncheckedDataSet, "ReceiptSlipMaster")

                            ret = 0
                        End If
                    Catch Exp As System.Exception
                        ret = 13839
                        MyLog.WriteLog(ret & ":" & Exp.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            PutReprintTimes = ret

        End SyncLock
    End Function

    '=========================================================================
    '機能：再レシート発行回数取得
    '
    '
    '引数：ReceiptSlipCode (I)　レシート伝票コード
    '
    '戻値：0  正常終了
    '      1以上  エラー
    '=========================================================================
    Public Shared Function GetReprintTimes(ByVal receiptSlipCode As Double, ByRef count As Integer) As Integer
        ' Returns 0 whenever the lookup runs, even when the slip is missing; in that case count is
        ' -2, so callers must check count as well. When the stores are busy or not loaded it
        ' returns -1 and leaves count as passed in. A DBNull or non-integer stored value reads as
        ' 0.
        SyncLock syncObject
            Dim ret As Integer = -1
            If objFlg = 0 Then
                If _receiptSlipDataSet IsNot Nothing AndAlso _receiptSlipItemDataSet IsNot Nothing AndAlso _receiptSlipUncheckedDataSet IsNot Nothing AndAlso _receiptSlipItemUncheckedDataSet IsNot Nothing Then
                    Try
                        Dim rows As DataRow() = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode='" & receiptSlipCode & "'")
                        Dim rowsU As DataRow() = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode='" & receiptSlipCode & "'")

                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            If rows(0)("ReprintTimes") IsNot System.DBNull.Value Then
                                Integer.TryParse(rows(0)("ReprintTimes").ToString(), count)
                            Else
                                count = 0
                            End If
                        ElseIf rowsU IsNot Nothing AndAlso rowsU.Length > 0 Then
                            If rowsU(0)("ReprintTimes") IsNot System.DBNull.Value Then
                                Integer.TryParse(rowsU(0)("ReprintTimes").ToString(), count)
                            Else
                                count = 0
                            End If
                        Else
                            count = -2
                        End If

                        ret = 0

                    Catch Exp As System.Exception
                        ret = 13840
                        MyLog.WriteLog(ret & ":" & Exp.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            GetReprintTimes = ret

        End SyncLock
    End Function

    ''' <summary>
    ''' Only the daily close (type 1) takes the lock and honours objFlg, because only it moves rows
    ''' between stores; other types total without the lock. When type 1 finds objFlg set, it returns
    ''' -1 and leaves every output untouched.
    ''' </summary>
    Public Shared Function SetReceiptSlip( _
                                                filePath As String, _
                                                type As Integer, _
                                                dt As DateTime, _
                                                checked As Integer, _
                                                ByRef sales As Integer, _
                                                ByRef customCount As Integer, _
                                                ByRef goodsCount As Integer, _
                                                ByRef returnMoney As Integer, _
                                                ByRef returnCount As Integer, _
                                                ByRef inputMoney As Integer, _
                                                ByRef inputMoneyCount As Integer, _
                                                ByRef outputMoney As Integer, _
                                                ByRef outputMoneyCount As Integer, _
                                                ByRef bottleReturnAmount As Integer, _
                                                ByRef bottleReturnCount As Integer, _
                                                ByRef giftcardAmount As Integer, _
                                                ByRef giftcardCount As Integer, _
                                                ByRef credit1Amount As Integer, _
                                                ByRef credit1Count As Integer, _
                                                ByRef credit2Amount As Integer, _
                                                ByRef credit2Count As Integer, _
                                                ByRef couponAmount As Integer, _
                                                ByRef couponCount As Integer, _
                                                ByRef pointChangeAmount As Integer, _
                                                ByRef pointChangeCount As Integer, _
                                                ByRef nonTaxSales As Double, _
                                                ByRef sectionNon() As Double, _
                                                ByRef sectionOut() As Double, _
                                                ByRef sectionIn() As Double _
                                                ) As Integer

        Dim ret As Integer = -1
        '日計の場合、排他制御を行う
        If type = 1 Then            '日計処理 
            SyncLock syncObject
                If objFlg = 0 Then
                    ' dt.Date drops the time of day. Type 1 stamps moved slips with this value and
                    ' types 3 and 4 select by equality on it, so both paths must keep passing the
                    ' date alone.
                    ret = SetReceiptSlip( _
                                            type, _
                                            dt.Date, _
                                            checked, _
                                            sales, _
                                            customCount, _
                                            goodsCount, _
                                            returnMoney, _
                                            returnCount, _
                                            inputMoney, _
                                            inputMoneyCount, _
                                            outputMoney, _
                                            outputMoneyCount, _
                                            bottleReturnAmount, _
                                            bottleReturnCount, _
                                            giftcardAmount, _
                                            giftcardCount, _
                                            credit1Amount, _
                                            credit1Count, _
                                            credit2Amount, _
                                            credit2Count, _
                                            couponAmount, _
                                            couponCount, _
                                            pointChangeAmount, _
                                            pointChangeCount, _
                                            nonTaxSales, _
                                            sectionNon, _
                                            sectionOut, _
                                            sectionIn _
                                            )
                End If
            End SyncLock
        Else
            ret = SetReceiptSlip( _
                                    type, _
                                    dt.Date, _
                                    checked, _
                                    sales, _
                                    customCount, _
                                    goodsCount, _
                                    returnMoney, _
                                    returnCount, _
                                    inputMoney, _
                                    inputMoneyCount, _
                                    outputMoney, _
                                    outputMoneyCount, _
                                    bottleReturnAmount, _
                                    bottleReturnCount, _
                                    giftcardAmount, _
                                    giftcardCount, _
                                    credit1Amount, _
                                    credit1Count, _
                                    credit2Amount, _
                                    credit2Count, _
                                    couponAmount, _
                                    couponCount, _
                                    pointChangeAmount, _
                                    pointChangeCount, _
                                    nonTaxSales, _
                                    sectionNon, _
                                    sectionOut, _
                                    sectionIn _
                                    )
        End If
        Return ret
    End Function

    '=========================================================================
    '機能：売掛金データ内容取得  
    '
    '引数：type            　(I)1:当日売掛金の取得 2:当伝票の売掛金の取得
    '      dt          　    (I)処理日時　
    '      checked       　  (I)0以外:検収完了した伝票を処理日時で更新
    '      sales             (O)売上
    '      customCount       (O)客数
    '      goodsCount        (O)商品数
    '      returnMoney       (O)返品金額
    '      returnCount       (O)返品数
    '      inputMoney        (O)入金額
    '      inputMoneyCount   (O)入金数
    '      outputMoney       (O)出金額
    '      outputMoneyCount  (O)出金数
    '      bottleReturnAmount　(O)自販機返金金額
    '      bottleReturnCount　  (O)自販機返金数()
    '      giftcardAmount    (O)ギフトカード金額
    '      giftcardCount     (O)ギフトカード数
    '      credit1Amount     (O)クレジット金額
    '      credit1Count      (O)クレジット数
    '      credit2Amount          (O)ICカード金額
    '      credit2Count           (O)ICカード数
    '      couponAmount      (O)クーポン金額
    '      couponCount       (O)クーポン数
    '      pointChangeAmount  (Ｏ)ポイント交換金額
    '      pointChangeCount   (Ｏ)ポイント交換数
    '      nonTaxSales       (O)非課税売上
    '      sectionNon()      (O)部門別総売上(非課税)
    '      sectionOut()      (Ｏ)部門別総売上(外税)
    '      sectionIn()       (O)部門別総売上(内税)
    '戻値：0  正常終了
    '      1以上  エラー
    '=========================================================================
    Private Shared Function SetReceiptSlip( _
                                        type As Integer, _
                                        dt As DateTime, _
                                        checked As Integer, _
                                        ByRef sales As Integer, _
                                        ByRef customCount As Integer, _
                                        ByRef goodsCount As Integer, _
                                        ByRef returnMoney As Integer, _
                                        ByRef returnCount As Integer, _
                                        ByRef inputMoney As Integer, _
                                        ByRef inputMoneyCount As Integer, _
                                        ByRef outputMoney As Integer, _
                                        ByRef outputMoneyCount As Integer, _
                                        ByRef bottleReturnAmount As Integer, _
                                        ByRef bottleReturnCount As Integer, _
                                        ByRef giftcardAmount As Integer, _
                                        ByRef giftcardCount As Integer, _
                                        ByRef credit1Amount As Integer, _
                                        ByRef credit1Count As Integer, _
                                        ByRef credit2Amount As Integer, _
                                        ByRef credit2Count As Integer, _
                                        ByRef couponAmount As Integer, _
                                        ByRef couponCount As Integer, _
                                        ByRef pointChangeAmount As Integer, _
                                        ByRef pointChangeCount As Integer, _
                                        ByRef nonTaxSales As Double, _
                                        ByRef sectionNon() As Double, _
                                        ByRef sectionOut() As Double, _
                                        ByRef sectionIn() As Double _
                                        ) As Integer

        ' Totals the slips chosen by type into the ByRef outputs. Only sales is reset here; every
        ' other count and amount is added onto the value passed in, so callers must start them at
        ' zero. Returns 0 when totals ran or no slip matched, 2 when the day is already closed,
        ' 13841 on any exception, and -1 when the base datasets are not loaded.
        Dim ret As Integer = -1

        sales = 0
        If _receiptSlipDataSet IsNot Nothing AndAlso _receiptSlipItemDataSet IsNot Nothing AndAlso _receiptSlipSumUncheckedDataSet IsNot Nothing Then
            Dim rows As DataRow()
            Dim rowsU As DataRow()
            Dim rowItems() As DataRow = Nothing
            Try
                rows = Nothing
                rowsU = Nothing
                If type = 1 Then            '日計処理
                    ' Type 1 takes every unchecked slip not yet stamped with a close date, lowest
                    ' code first, so rows(0) holds the lowest pending code.
                    rows = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("SalesDateTime IS NULL", "ReceiptSlipCode ASC")
                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        ' Items are taken for every code at or above the lowest pending one, not
                        ' only for the listed slips. These are the rows copied into the permanent
                        ' item table below.
                        rowItems = _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode>='" & rows(0)("ReceiptSlipCode").ToString() & "'", "ReceiptSlipCode ASC")
                    End If

                    ' The newest stamped slip in the permanent store tells when the last close
                    ' ran.
                    rowsU = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("SalesDateTime IS NOT NULL", "ReceiptSlipCode DESC")

                    If rowsU IsNot Nothing AndAlso rowsU.Length > 0 AndAlso checked <> 0 Then
                        ' If the last close is dated on or after dt, the day is already closed.
                        ' Checked is cleared so nothing moves, and ret = 2 also skips the totals
                        ' below, so the call returns 2 with only sales reset.
                        If CDate(rowsU(0)("SalesDateTime")).Date >= dt.Date Then
                            checked = 0
                            ret = 2
                        End If
                    End If
                ElseIf type = 2 Then      '当伝票日計
                    rows = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipMaster").Select("SalesDateTime IS NULL", "ReceiptSlipCode ASC")
                ElseIf type = 3 Then      '集計完了日付が一致するﾚｼｰﾄﾃﾞｰﾀを読込み 
                    ' dt is formatted into the filter as text. Only slips stamped with exactly
                    ' that value match, which holds because the close stamps dt.Date.
                    rows = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("SalesDateTime='" & dt & "'", "ReceiptSlipCode ASC")   '2012.10.31 add
                ElseIf type = 4 Then      '集計完了日付が一致するﾚｼｰﾄﾃﾞｰﾀを読込み ﾚｼｰﾄ内訳 
                    rows = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipMaster").Select("SalesDateTime='" & dt & "'", "ReceiptSlipCode ASC")                '2012.10.31 add
                End If

                ' ret is still -1 here unless the already-closed case set it to 2.
                If rows IsNot Nothing AndAlso rows.Length > 0 AndAlso ret < 0 Then
                    Dim sectionInfo() As DataRow = Nothing
                    If GetSectionInfo(sectionInfo) = 0 AndAlso sectionInfo IsNot Nothing AndAlso sectionInfo.Length > 0 Then
                        ' ReDim without Preserve replaces the caller's arrays, so section totals
                        ' start from zero on each call, unlike the other outputs. There is one
                        ' slot per row of GetSectionInfo, in that order. If no section info comes
                        ' back, the arrays are left as passed.
                        ReDim sectionNon(sectionInfo.Length - 1)
                        ReDim sectionOut(sectionInfo.Length - 1)
                        ReDim sectionIn(sectionInfo.Length - 1)
                    Else
                        sectionInfo = Nothing
                    End If

                    For i As Integer = 0 To rows.Length - 1
                        ' Type 0 and type 1 slips both count as sales and customers. Type 1 is
                        ' also counted as a return below, so its SalesTotal enters sales with its
                        ' own sign.
                        If rows(i)("Type").ToString() = "0" OrElse rows(i)("Type").ToString() = "1" Then
                            '売上
                            sales = sales + CInt(rows(i)("SalesTotal"))
                        End If
                        '客数
                        If rows(i)("Type").ToString() = "0" OrElse rows(i)("Type").ToString() = "1" Then
                            customCount = customCount + 1
                        End If

                        '商品数、非課税売上、部門別売上
                        If rows(i)("Type").ToString() = "0" OrElse rows(i)("Type").ToString() = "1" Then
                            Dim rowsI() As DataRow = Nothing
                            If type = 1 Then            '日計処理(あらかじめ自動集計を行っているので、未検収の伝票は無い)
                                rowsI = _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode='" & rows(i)("ReceiptSlipCode").ToString() & "'")
                            ElseIf type = 2 Then      '当伝票日計
                                ' Types 2 and 4 narrow item rows by StoreCode and RegiCode as
                                ' well; types 1 and 3 match the code alone.
                                rowsI = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode='" & rows(i)("ReceiptSlipCode").ToString() & "' AND StoreCode='" & rows(i)("StoreCode").ToString() & "' AND RegiCode='" & rows(i)("RegiCode").ToString() & "'")
                            ElseIf type = 3 Then      '集計完了日付が一致するﾚｼｰﾄﾃﾞｰﾀのﾚｼｰﾄ内訳ﾃﾞｰﾀを読込み
                                rowsI = _receiptSlipItemDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode='" & rows(i)("ReceiptSlipCode").ToString() & "'")
                            ElseIf type = 4 Then      '集計完了日付が一致するﾚｼｰﾄﾃﾞｰﾀのﾚｼｰﾄ内訳ﾃﾞｰﾀを読込み
                                rowsI = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode='" & rows(i)("ReceiptSlipCode").ToString() & "' AND StoreCode='" & rows(i)("StoreCode").ToString() & "' AND RegiCode='" & rows(i)("RegiCode").ToString() & "'")
                            End If
                            If rowsI IsNot Nothing AndAlso rowsI.Length > 0 Then
                                For j As Integer = 0 To rowsI.Length - 1
                                    Dim tmp As Double = 0
                                    ' Only items whose GoodsCode parses as a number of 0 or more
                                    ' count toward goods, non-tax and section totals.
                                    If Double.TryParse(rowsI(j)("GoodsCode").ToString(), tmp) AndAlso tmp >= 0 Then
                                        ''2013.04.15 ﾎﾞﾄﾙﾘﾀｰﾝｺｰﾄﾞをカウントしないように修正
                                        Dim qw As Integer = 0
                                        If rowsI(j)("GoodsQuantity") IsNot System.DBNull.Value Then
                                            ' A DBNull or non-integer quantity counts as 0.
                                            Integer.TryParse(rowsI(j)("GoodsQuantity").ToString(), qw)
                                        End If
                                        goodsCount = goodsCount + qw                            '商品数
                                        ' A missing TaxConfig stays -1. It adds nothing to
                                        ' nonTaxSales and falls to Case Else below, so the amount
                                        ' lands in sectionIn.
                                        Dim taxConfig As Integer = -1
                                        If rowsI(j)("TaxConfig") IsNot System.DBNull.Value Then
                                            Integer.TryParse(rowsI(j)("TaxConfig").ToString(), taxConfig)
                                        End If
                                        Dim goodsAmount As Double = 0
                                        If rowsI(j)("GoodsAmount") IsNot System.DBNull.Value Then
                                            Double.TryParse(rowsI(j)("GoodsAmount").ToString(), goodsAmount)
                                        End If
                                        ' Only tax-exempt amounts reach nonTaxSales. TaxConfig 1
                                        ' adds nothing here; outside-tax amounts appear only in
                                        ' sectionOut.
                                        Select Case taxConfig
                                            Case 0        '非課税
                                                nonTaxSales = nonTaxSales + goodsAmount
                                            Case 1        '外税
                                        End Select
                                        Dim index As Double = -1
                                        If rowsI(j)("SectionCode") IsNot System.DBNull.Value AndAlso sectionInfo IsNot Nothing Then
                                            ' Sections match by string equality of SectionCode. An
                                            ' item whose code matches no section still counts in
                                            ' goodsCount and nonTaxSales, but in no section slot.
                                            For k As Integer = 0 To sectionInfo.Length - 1
                                                If sectionInfo(k)("SectionCode").ToString() = rowsI(j)("SectionCode").ToString Then
                                                    Select Case taxConfig
                                                        Case 0        '非課税
                                                            sectionNon(k) = sectionNon(k) + goodsAmount
                                                            Exit For
                                                        Case 1        '外税
                                                            sectionOut(k) = sectionOut(k) + goodsAmount
                                                            Exit For
                                                        Case Else
                                                            sectionIn(k) = sectionIn(k) + goodsAmount
                                                            Exit For
                                                    End Select
                                                End If
                                            Next
                                        End If
                                    End If

                                    '返品金額
                                    If tmp = DB.BOTTLE_RETURN_CODE Then  '自販機返金ﾎﾞﾄﾙﾘﾀｰﾝｺｰﾄﾞの場合
                                        bottleReturnAmount = bottleReturnAmount + (0 - CInt(rowsI(j)("GoodsAmount")))
                                        bottleReturnCount = bottleReturnCount + 1
                                    End If
                                Next
                            End If
                        End If

                        '返品
                        If rows(i)("Type").ToString() = "1" Then
                            ' The negated SalesTotal is added, so a return slip with SalesTotal
                            ' -500 adds 500 to returnMoney.
                            returnMoney = returnMoney + (0 - CInt(rows(i)("SalesTotal")))   '返品金額
                            returnCount = returnCount + 1                                   '返品数
                        End If

                        '出金
                        If rows(i)("Type").ToString() = "3" OrElse rows(i)("Type").ToString() = "5" Then
                            ' Paid-out types 3 and 5 are negated the same way: a SalesTotal of
                            ' -2000 adds 2000. Paid-in types 2 and 4 below keep their sign.
                            outputMoney = outputMoney + (0 - CInt(rows(i)("SalesTotal")))   '出金額
                            outputMoneyCount = outputMoneyCount + 1                         '出金数
                        End If

                        '入金
                        If rows(i)("Type").ToString() = "2" OrElse rows(i)("Type").ToString() = "4" Then
                            inputMoney = inputMoney + CInt(rows(i)("SalesTotal"))               '入金額
                            inputMoneyCount = inputMoneyCount + 1                           '入金数
                        End If

                        'ギフトカード金額
                        giftcardAmount = giftcardAmount + CInt(rows(i)("Giftcard"))
                        If CInt(rows(i)("Giftcard")) <> 0 Then giftcardCount = giftcardCount + 1

                        'クレジット金額1
                        credit1Amount = credit1Amount + CInt(rows(i)("Credit1"))
                        If CInt(rows(i)("Credit1")) <> 0 Then credit1Count = credit1Count + 1

                        'クレジット金額2
                        credit2Amount = credit2Amount + CInt(rows(i)("Credit2"))
                        If CInt(rows(i)("Credit2")) <> 0 Then credit2Count = credit2Count + 1

                        'クーポン金額
                        couponAmount = couponAmount + CInt(rows(i)("Coupon"))
                        If CInt(rows(i)("Coupon")) <> 0 Then couponCount = couponCount + 1

                        'ポイント交換金額
                        If CInt(rows(i)("PointChange")) <> 0 Then
                            ' Each slip with a nonzero PointChange counts as one exchange, and its
                            ' amount keeps its sign.
                            pointChangeCount = pointChangeCount + 1
                            pointChangeAmount = pointChangeAmount + CInt(rows(i)("PointChange"))
                        End If

                        '未検収伝票を削除
                        If type = 1 AndAlso checked <> 0 Then                'checkedが0の場合は検収完了していない場合なので残す
                            ' The row is stamped before copying so the permanent row carries the
                            ' close date. Delete comes only after the copy, because a deleted
                            ' row's values can no longer be read. The row stays in the table as
                            ' Deleted, and the Update further down removes it from the unchecked
                            ' store.
                            rows(i)("SalesDateTime") = dt
                            _receiptSlipDataSet.Tables("ReceiptSlipMaster").Rows.Add(rows(i).ItemArray)
                            rows(i).Delete()
                        End If
                    Next
                    ' Each step sets ret first, so the exception log shows through rtn which step
                    ' failed. All negative codes become 0 at the end.
                    ret = -2
                    If type = 1 AndAlso checked <> 0 Then       'checkedが0の場合は検収完了していない場合なので残す
                        ret = -3

                        Dim ocb As New OleDb.OleDbCommandBuilder
                        ocb.DataAdapter = _receiptSlipDataAdapter

                        ' Each Update commits on its own. Slips are written to the permanent store
                        ' before they are removed from the unchecked one, so an exception in
                        ' between leaves them in both stores. The print and reprint lookups then
                        ' use the permanent copy.
                        ocb.DataAdapter.Update(_receiptSlipDataSet, "ReceiptSlipMaster")
                        ret = -4
                        '検収完了したデータを追加
                        If rowItems IsNot Nothing AndAlso rowItems.Length > 0 Then
                            For i As Integer = 0 To rowItems.Length - 1
                                _receiptSlipItemDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(rowItems(i).ItemArray)
                            Next
                            ret = -5
                            ocb.DataAdapter = _receiptSlipItemDataAdapter

                            ocb.DataAdapter.Update(_receiptSlipItemDataSet, "ReceiptSlipItemMaster")
                            ret = -6
                        End If

                        ret = -7
                        '検収完了一覧から削除
                        If rows IsNot Nothing AndAlso rows.Length > 0 AndAlso ret < 0 Then
                            ocb.DataAdapter = _receiptSlipUncheckedDataAdapter

                            ' Sends the deletes marked in the loop above.
                            ocb.DataAdapter.Update(_receiptSlipUncheckedDataSet, "ReceiptSlipMaster")
                        End If

                        ret = -8
                        '検収完了一覧から取り込んだデータを削除するため
                        If rowItems IsNot Nothing AndAlso rowItems.Length > 0 Then
                            'アクセスの場合データベースのコンパクトを持たないため、削除した後に古いをために一旦ACCESS自体を閉じて再度オープンする
                            Dim mdb As DAO.Database = _
                                    New DAO.DBEngineClass() _
                                             .Workspaces(0) _
                                             .OpenDatabase(receiptPath(6), False, False, ";pwd=PASSWORD")
                            ' The whole item table in the file at receiptPath(6) is emptied here
                            ' through DAO, not only the copied rows. Items with codes below the
                            ' lowest pending slip are removed as well.
                            Try
                                mdb.Execute("DELETE * FROM ReceiptSlipItemMaster")
                                ' After emptying, the dataset still holds the old rows, so it is
                                ' reloaded from the file next.
                                mdb.TableDefs("ReceiptSlipItemMaster").Fields.Refresh()
                            Finally
                                mdb.Close()
                            End Try
                            '検収完了一覧を読み込みなおし
                            ret = openDB(0, receiptPath(6), "ReceiptSlipItemMaster", _receiptSlipItemUncheckedDataAdapter, _receiptSlipItemUncheckedDataSet)
                            If ret <> 0 Then Exit Try
                        End If
                        ret = -9
                    End If
                End If

                ' Any step code left after a normal pass means success.
                If ret < 0 Then
                    ret = 0
                End If
            Catch Exp As System.Exception
                Dim rtn As Integer = ret
                ret = 13841
                MyLog.WriteLog(ret & "(" & rtn & "):" & Exp.Message, MyLog.LogType.ERR)
            End Try
        End If

        SetReceiptSlip = ret

    End Function

End Class
