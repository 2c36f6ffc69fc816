' Looks up single receipts and copies receipt master and line rows between the in-memory receipt
' DataSets and the Access files at the receiptPath entries. GetReceiptSlipSum reads one receipt
' from the checked summary set, falling back to the unchecked one. The two Make functions replace
' the whole contents of the send file at receiptPath(2) with a selected batch.
' AddCheckedReceiptSlip moves rows read from receiptPath(1) into the checked summary set and
' deletes the matching rows from the unchecked summary set. Every method holds the shared
' syncObject lock and does nothing while objFlg is nonzero; the two getters return "-1" when
' nothing is found, a value the Make functions accept as input.
Imports System.Threading.Thread
Imports System.Windows.Forms.Application
Imports Microsoft.VisualBasic.DateAndTime

Partial Public Class DB
    ' 200813_230459 すぐに値が取得できなくなるバグを修正
    ' レシートタブレットの課題の中で発生

    '   レシートファイル  Dataset

    ' レシート作成日別一覧取得
    ' 引数　　：storeCode　レジ部店舗コード
    '　　　　　regiCode　　レジ機番
    '　　　　　receiptSlipCode レシートコード   
    '　　　　　header　　レシートマスタ　出力先配列
    '　　　　　itemList　　レシート商品　出力先配列
    ' 戻り値　：結果
    '           0：receiptSlipSum.mdbから取得成功
    '           0以外：取得失敗
    '                   （13831:receiptSlipSum.mdbから取得失敗）

    ' < 注意事項 >
    '　　なし

    Public Shared Function GetReceiptSlipSum(ByVal itemIdx As Boolean, ByVal storeCode As Integer, ByVal regiCode As Integer, ByVal receiptSlipCode As Double, _
                                             ByRef header() As String, ByRef item()() As String) As Integer

        ' Result code: -1 when objFlg is set, when a summary set is missing or when the receipt is
        ' in neither set; 0 when found; 13831 on any exception.
        Dim rtn As Integer
        Dim wk As Integer
        Dim row() As DataRow
        Dim row2() As DataRow
        Dim idx1 As Integer
        Dim idx2 As Integer
        Dim rowItems() As DataRow
        ' All methods here lock the same syncObject, so their reads and writes of the shared
        ' DataSets and adapters never interleave across threads.
        SyncLock syncObject

            rtn = -1

            ' With objFlg nonzero the method returns -1 at once, without logging and without
            ' touching header or item.
            If objFlg <> 0 Then
                Return rtn
            End If

            ' 確認済みレシート
            If Not _receiptSlipSumCheckedDataSet Is Nothing AndAlso Not _receiptSlipSumUncheckedDataSet Is Nothing Then
                ' Both summary sets must exist, even when the receipt is in the checked one;
                ' otherwise the result is -1.
                Try
                    ' The checked set is searched first, so a code present in both sets is read
                    ' from the checked one. Only the first matching master row is used. The Double
                    ' code is turned into text for the filter.
                    row = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode='" & receiptSlipCode & "'")
                    If Not row Is Nothing AndAlso row.Length > 0 Then
                        ' wk is reset to 1 for each receipt and passed by reference to both Set
                        ' helpers, so any change the header call makes to it is seen by every line
                        ' call after it.
                        wk = 1
                        SetReceiptSlipSum1(row(0), wk, header)
                        row2 = Nothing
                        ' itemIdx False picks lines with ReceiptIndex above zero in ascending
                        ' order. True picks lines below zero in descending order, so on a numeric
                        ' column -1 comes before -2.
                        If itemIdx = False Then
                            row2 = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode='" & receiptSlipCode.ToString & "' AND ReceiptIndex>'0'", "ReceiptIndex ASC")
                        Else
                            row2 = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode='" & receiptSlipCode.ToString & "' AND ReceiptIndex<'0'", "ReceiptIndex DESC")
                        End If
                        ' A receipt with no matching lines still counts as found: header is
                        ' filled, item is left as the helpers had it, and the result is 0.
                        If Not row2 Is Nothing AndAlso row2.Length > 0 Then
                            For idx1 = 0 To row2.Length - 1
                                SetReceiptSlipSum2(row(0), row2(idx1), wk, item)
                            Next
                        End If
                        ' Setting 0 here is what skips the unchecked lookup below.
                        rtn = 0
                    End If

                    ' 未確認レシート
                    If rtn <> 0 Then
                        ' Same master filter as above, applied to the unchecked set only when the
                        ' checked set had no match.
                        row = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode='" & receiptSlipCode & "'")
                        If Not row Is Nothing AndAlso row.Length > 0 Then
                            wk = 1
                            SetReceiptSlipSum1(row(0), wk, header)

                            ' Same line selection as for the checked set, now taken from the
                            ' unchecked set.
                            rowItems = Nothing
                            If itemIdx = False Then
                                rowItems = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode='" & receiptSlipCode.ToString & "' AND ReceiptIndex>'0'", "ReceiptIndex ASC")
                            Else
                                rowItems = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode='" & receiptSlipCode.ToString & "' AND ReceiptIndex<'0'", "ReceiptIndex DESC")
                            End If
                            If Not rowItems Is Nothing AndAlso rowItems.Length > 0 Then
                                For idx2 = 0 To rowItems.Length - 1
                                    SetReceiptSlipSum2(row(0), rowItems(idx2), wk, item)
                                Next
                            End If
                            rtn = 0
                        End If
                    End If

                Catch ex As Exception
                    ' header and item may already be partly filled when an exception arrives here.
                    rtn = 13831
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Error_)
                End Try
            End If

            ' Returning from inside SyncLock still releases the lock.
            Return rtn
        End SyncLock
    End Function

    '   未確認レシートファイル確定関数（バックグラウンドから確定する）
    ' < パラメータ >
    '   storeCode       : 店舗コード                        < I :         >
    '   regiCode        : レジ機番                          < I :         >
    '   receiptSlipCode : レシートデータテーブルキー（レシート伝票№） < I :         >
    ' < 戻り値 >
    '   0               :                                   <   : 正常終了 >
    '   上記以外         :                                  <   : エラー   >
    ' < 記述 >
    '
    ' < 注意事項 >
    Public Shared Function MakeUnCheckedReceiptSlipFile(ByVal storeCode As Integer, ByVal regiCode As Integer, ByVal receiptSlipCode As String) As Integer

        ' Stays -1 unless both send tables were rewritten. An empty selection or a failed openDB
        ' also leaves -1, with nothing logged.
        Dim rtn As Integer
        Dim row() As DataRow
        Dim row2() As DataRow
        Dim idx As Integer
        Dim oleDbCmdBd As OleDb.OleDbCommandBuilder = Nothing

        SyncLock syncObject
            rtn = -1

            ' Unlike the lookup above, this failure is logged, with suffix :0.
            If objFlg <> 0 Then
                MyLog.WriteLog(13832 & ":0", MyLog.LogType.Error_)
                Return rtn
            End If

            '   データセットオブジェクト未生成
            If _receiptSlipUncheckedDataSet Is Nothing OrElse _receiptSlipItemUncheckedDataSet Is Nothing OrElse _receiptSlipSndDataSet Is Nothing OrElse _receiptSlipItemSndDataSet Is Nothing Then
                ' All four sets must exist; suffix :1 tells this case apart from the objFlg case.
                MyLog.WriteLog(13832 & ":1", MyLog.LogType.Error_)
                Return rtn
            End If

            Try

                row = Nothing
                ' "-1" picks the receipts with no SalesDateTime. Any other value picks codes
                ' greater than it, so "1005" picks 1006, 1007 and so on. The bound itself is
                ' excluded.
                If receiptSlipCode = "-1" Then
                    row = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND SalesDateTime IS NULL", "ReceiptSlipCode ASC")
                Else
                    row = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode > '" & receiptSlipCode & "'", "ReceiptSlipCode ASC")
                End If

                ' With no rows selected the send file is left untouched.
                If Not row Is Nothing AndAlso row.Length > 0 Then

                    ' Lines are picked by this store and register and by the code range from the
                    ' first to the last selected master row, so this relies on the ascending sort above.
                    row2 = _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode>='" & row(0)("ReceiptSlipCode").ToString & "' AND ReceiptSlipCode<='" & row(row.Length - 1)("ReceiptSlipCode").ToString & "'", "ReceiptSlipCode ASC")

                    ' openDB reloads the send master table from receiptPath(2) into the shared
                    ' adapter and DataSet before it is rewritten.
                    If openDB(0, receiptPath(2), "ReceiptSlipMaster", _receiptSlipSndDataAdapter, _receiptSlipSndDataSet) = 0 Then

                        '   処理中レシート削除
                        Dim rcvRows() As DataRow
                        ' Every row already in the send table is marked deleted, so after Update
                        ' the file holds only this batch, not the old rows plus the new ones.
                        rcvRows = _receiptSlipSndDataSet.Tables("ReceiptSlipMaster").Select()
                        If Not rcvRows Is Nothing AndAlso rcvRows.Length > 0 Then
                            For idx = 0 To rcvRows.Length - 1
                                rcvRows(idx).Delete()
                            Next
                        End If

                        '   処理中レシート追加
                        If Not row Is Nothing AndAlso row.Length > 0 Then
                            For idx = 0 To row.Length - 1
                                ' ItemArray copies the values into new Added rows; the source rows
                                ' in the unchecked set keep their state.
                                _receiptSlipSndDataSet.Tables("ReceiptSlipMaster").Rows.Add(row(idx).ItemArray)
                            Next
                        End If
                        ' The command builder derives the INSERT and DELETE commands that Update
                        ' needs from the adapter's select command.
                        oleDbCmdBd = New OleDb.OleDbCommandBuilder
                        oleDbCmdBd.DataAdapter = _receiptSlipSndDataAdapter
                        ' Update sends the deletions and the additions to the file in one call.
                        _receiptSlipSndDataAdapter.Update(_receiptSlipSndDataSet, "ReceiptSlipMaster")

                        ' The line table is opened only after the master table is saved. If this
                        ' openDB fails, the new masters stay in the file and the result stays -1.
                        If openDB(0, receiptPath(2), "ReceiptSlipItemMaster", _receiptSlipItemSndDataAdapter, _receiptSlipItemSndDataSet) = 0 Then

                            '   処理中レシート明細削除
                            Dim rcvItemRows() As DataRow
                            rcvItemRows = _receiptSlipItemSndDataSet.Tables("ReceiptSlipItemMaster").Select()
                            If Not rcvItemRows Is Nothing AndAlso rcvItemRows.Length > 0 Then
                                For idx = 0 To rcvItemRows.Length - 1
                                    rcvItemRows(idx).Delete()
                                Next
                            End If

                            '   処理中レシート明細追加
                            If Not row2 Is Nothing AndAlso row2.Length > 0 Then
                                For idx = 0 To row2.Length - 1
                                    _receiptSlipItemSndDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row2(idx).ItemArray)
                                Next
                            End If
                            ' The same builder is moved to the line adapter, so the line table
                            ' gets commands for its own table.
                            oleDbCmdBd.DataAdapter = _receiptSlipItemSndDataAdapter
                            _receiptSlipItemSndDataAdapter.Update(_receiptSlipItemSndDataSet, "ReceiptSlipItemMaster")

                            ' The CompactMdb result is not checked, so the method returns 0 once
                            ' both updates finish.
                            CompactMdb(receiptPath(2))
                            rtn = 0
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Any exception from a filter, openDB or Update ends here as 13832.
                rtn = 13832
                MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Error_)
            End Try
        End SyncLock

        Return rtn

    End Function

    '   確認済みレシートファイル確定関数（バックグラウンドから確定する）
    ' < パラメータ >
    '   storeCode       : 店舗コード                   < I :         >
    '   regiCode        : レジ機番                     < I :         >
    '   dt              : レシート作成日(yyyyMMdd)     < I :         >
    ' < 戻り値 >
    '   0               :                              <   : 正常終了 >
    '   上記以外         :                             <   : エラー   >
    ' < 記述 >
    '   レシード作成日の当日以降のデータを更新する
    ' < 注意事項 >
    Public Shared Function MakeCheckedReceiptSlipFile(ByVal storeCode As Integer, ByVal regiCode As Integer, ByVal dt As String) As Integer

        ' -1 by default, 2 only inside this method to mark that both send tables opened, 0 on
        ' success, 13833 on exception. The value 2 is never returned.
        Dim rtn As Integer
        Dim row() As DataRow
        Dim row2() As DataRow
        Dim idx As Integer
        Dim oleDbCmdBd As OleDb.OleDbCommandBuilder = Nothing
        ' Update is called only when a table has rows deleted or added.
        Dim updFlag As Boolean
        Dim sndRow() As DataRow
        Dim sndRow2() As DataRow

        SyncLock syncObject
            rtn = -1

            If objFlg <> 0 Then
                MyLog.WriteLog(13833 & ":0", MyLog.LogType.Error_)
                Return rtn
            End If

            '   データセットオブジェクト未生成
            If _receiptSlipDataSet Is Nothing OrElse _receiptSlipItemDataSet Is Nothing OrElse _receiptSlipSndDataSet Is Nothing OrElse _receiptSlipItemSndDataSet Is Nothing Then
                MyLog.WriteLog(13833 & ":1", MyLog.LogType.Error_)
                Return rtn
            End If

            Try

                row = Nothing
                row2 = Nothing
                ' "-1" picks every receipt that has a SalesDateTime. Otherwise dt is parsed as
                ' yyyyMMdd to midnight of that day, so a sale at 09:30 on that day is later and is
                ' included. A malformed dt throws and gives 13833.
                If dt = "-1" Then
                    row = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND SalesDateTime IS NOT NULL", "ReceiptSlipCode ASC")
                Else
                    row = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND SalesDateTime > '" & CDate(Date.ParseExact(dt, "yyyyMMdd", New System.Globalization.DateTimeFormatInfo)) & "'", "ReceiptSlipCode ASC")
                End If

                If Not row Is Nothing AndAlso row.Length > 0 Then

                    ' As in the unchecked version, lines are picked by the code range from the
                    ' first to the last selected master, which relies on the ascending sort above.
                    row2 = _receiptSlipItemDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode>='" & row(0)("ReceiptSlipCode").ToString & "' AND ReceiptSlipCode<='" & row(row.Length - 1)("ReceiptSlipCode").ToString & "'", "ReceiptSlipCode ASC")

                    ' AndAlso means the line table is not opened when the master table fails to
                    ' open. Both must open before anything is written, unlike the unchecked
                    ' version.
                    If openDB(0, receiptPath(2), "ReceiptSlipMaster", _receiptSlipSndDataAdapter, _receiptSlipSndDataSet) = 0 AndAlso _
                        openDB(0, receiptPath(2), "ReceiptSlipItemMaster", _receiptSlipItemSndDataAdapter, _receiptSlipItemSndDataSet) = 0 Then

                        ' Reached only when rows were selected and both tables opened; otherwise
                        ' the result stays -1.
                        rtn = 2
                    End If
                End If

                If rtn = 2 Then
                    oleDbCmdBd = New OleDb.OleDbCommandBuilder

                    ' One flag is used for both tables and is reset after the master update, so
                    ' each table decides for itself.
                    updFlag = False

                    '   処理中レシート削除
                    sndRow = _receiptSlipSndDataSet.Tables("ReceiptSlipMaster").Select()
                    If Not sndRow Is Nothing AndAlso sndRow.Length > 0 Then
                        For idx = 0 To sndRow.Length - 1
                            ' Clearing the old send rows first makes the file hold only this
                            ' batch.
                            sndRow(idx).Delete()
                        Next
                        updFlag = True
                    End If

                    '   処理中レシート追加
                    If Not row Is Nothing AndAlso row.Length > 0 Then
                        For idx = 0 To row.Length - 1
                            ' Row values are copied; the source rows stay unchanged.
                            _receiptSlipSndDataSet.Tables("ReceiptSlipMaster").Rows.Add(row(idx).ItemArray)
                        Next
                        updFlag = True
                    End If

                    If updFlag = True Then
                        ' The builder is attached to the master adapter only when there is
                        ' something to write.
                        oleDbCmdBd.DataAdapter = _receiptSlipSndDataAdapter
                        _receiptSlipSndDataAdapter.Update(_receiptSlipSndDataSet, "ReceiptSlipMaster")
                        ' Reset so the line table's update depends only on its own changes.
                        updFlag = False
                    End If


                    '   処理中レシート明細削除
                    sndRow2 = _receiptSlipItemSndDataSet.Tables("ReceiptSlipItemMaster").Select()
                    If Not sndRow2 Is Nothing AndAlso sndRow2.Length > 0 Then
                        For idx = 0 To sndRow2.Length - 1
                            ' Old send lines are cleared the same way as the masters.
                            sndRow2(idx).Delete()
                        Next
                        updFlag = True
                    End If

                    '   処理中レシート明細追加
                    If Not row2 Is Nothing AndAlso row2.Length > 0 Then
                        For idx = 0 To row2.Length - 1
                            ' Only lines in the selected code range are added.
                            _receiptSlipItemSndDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row2(idx).ItemArray)
                        Next
                        updFlag = True
                    End If

                    If updFlag = True Then
                        ' The builder is moved to the line adapter before its update.
                        oleDbCmdBd.DataAdapter = _receiptSlipItemSndDataAdapter
                        _receiptSlipItemSndDataAdapter.Update(_receiptSlipItemSndDataSet, "ReceiptSlipItemMaster")
                    End If

                    ' The send file is compacted whenever this block runs, even if neither table
                    ' changed.
                    CompactMdb(receiptPath(2))
                    rtn = 0

                End If

            Catch ex As Exception
                ' Exceptions from the date parse, openDB or Update end here as 13833.
                rtn = 13833
                MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Error_)
            End Try
        End SyncLock

        Return rtn

    End Function

    '   未確認レシートテーブルのレシート伝票№最終取得
    ' < パラメータ >
    '   regist_id                  : レジコード                        < I :         >
    '   receiptSlipCode             : 受信伝票№                        <   :         >
    ' < 戻り値 >
    '   0                            : 正常終了                   <   : 正常終了 >
    '                              : 0以外                          <   : エラー   >
    ' < 記述 >
    '
    ' < 注意事項 >
    Public Shared Function GetUnCheckedReceiptSlipReceiptSlipCode(ByVal storeCode As String, ByVal regiCode As String, ByRef receiptSlipCode As String) As Integer

        ' -1 for objFlg or a missing set, 0 on success even with no rows, 13834 on exception.
        Dim rtn As Integer
        Dim row() As DataRow

        SyncLock syncObject
            rtn = -1

            ' The output is set to "-1" before any check, so every early return and error path
            ' also reports "-1".
            receiptSlipCode = "-1"
            If objFlg <> 0 Then
                Return rtn
            End If

            ' If the unchecked summary set is missing, the result is -1 and no log is written.
            If Not _receiptSlipSumUncheckedDataSet Is Nothing Then
                Try
                    ' Sorting by code in descending order puts the highest code for this store and
                    ' register first.
                    row = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "'", "ReceiptSlipCode DESC")
                    ' With no rows, the result is 0 and the code stays "-1".
                    ' MakeUnCheckedReceiptSlipFile treats "-1" as "pick receipts without a sales
                    ' date".
                    If Not row Is Nothing AndAlso row.Length > 0 Then receiptSlipCode = row(0)("ReceiptSlipCode").ToString
                    rtn = 0
                Catch ex As Exception
                    rtn = 13834
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Error_)
                End Try
            End If

            Return rtn
        End SyncLock
    End Function

    '   確認済みレシートテーブルのレジ日付の最終取得
    ' < パラメータ >
    '   regist_id                  : レジコード                        < I :         >
    '   dt                          :                        <   :         >
    ' < 戻り値 >
    '   0                            : 正常終了                   <   : 正常終了 >
    '                              : 0以外                          <   : エラー   >
    ' < 記述 >
    '
    ' < 注意事項 >
    Public Shared Function GetCheckedReceiptSlipDay(ByVal storeCode As String, ByVal regiCode As String, ByRef dt As String) As Integer

        ' -1 for objFlg or a missing set, 0 on success, 13835 on exception.
        Dim rtn As Integer
        Dim row() As DataRow

        SyncLock syncObject
            rtn = -1

            ' Preset so that every path that finds no date reports "-1".
            dt = "-1"
            If objFlg <> 0 Then
                Return rtn
            End If

            If Not _receiptSlipSumCheckedDataSet Is Nothing Then
                Try
                    ' The row taken is the one with the highest receipt code, not the latest
                    ' SalesDateTime; the two give the same row only when codes rise with time.
                    row = _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "'", "ReceiptSlipCode DESC")
                    ' The date is written as yyyyMMdd, the format MakeCheckedReceiptSlipFile
                    ' parses. A null SalesDateTime makes CDate throw, which gives 13835.
                    If Not row Is Nothing AndAlso row.Length > 0 Then dt = CDate(row(0)("SalesDateTime")).ToString("yyyyMMdd")
                    rtn = 0
                Catch ex As Exception
                    rtn = 13835
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Error_)
                End Try
            End If

            Return rtn
        End SyncLock
    End Function

    '   確認済みレシートデータテーブルにレシート追加
    ' < パラメータ >
    '   regist_id                : レジコード       < I :                           >
    ' < 戻り値 >
    '   0                        : 正常終了       <   : 正常終了                    >
    '                            : 0以外    <   : エラー                        >
    ' < 記述 >
    '
    ' < 注意事項 >
    Public Shared Function AddCheckedReceiptSlip(ByVal storeCode As Integer, ByVal regiCode As Integer) As Integer

        ' -2 objFlg set, -3 a set missing, -4 master open failed, -5 line open failed, -1 compact
        ' of receiptPath(4) failed, 0 success, 13836 exception. The Select Case at the end turns
        ' every other negative value into 13836.
        Dim addFlg As Integer
        Dim addCnt As Integer
        Dim idx As Integer
        Dim ii As Integer
        Dim jj As Integer
        Dim oleDbCmdBd As OleDb.OleDbCommandBuilder
        Dim row() As DataRow
        Dim row2() As DataRow
        Dim rc As Integer
        Dim delRow() As DataRow
        Dim delRow2() As DataRow
        Dim idx2 As Integer
        Dim idx3 As Integer
        SyncLock syncObject
            addFlg = -1

            If objFlg = 0 Then

                ' The received sets are reloaded by openDB below, but they and both summary sets
                ' must already exist.
                If Not _receiptSlipRcvDataSet Is Nothing AndAlso Not _receiptSlipItemRcvDataSet Is Nothing AndAlso Not _receiptSlipSumCheckedDataSet Is Nothing AndAlso Not _receiptSlipSumUncheckedDataSet Is Nothing Then

                    Try
                        '   レシートマスタデータ
                        rc = openDB(0, receiptPath(1), "ReceiptSlipMaster", _receiptSlipRcvDataAdapter, _receiptSlipRcvDataSet)
                        If rc = 0 Then
                            '   ウェイト
                            For ii = 0 To 10
                                ' Eleven rounds of 100 ms, about 1.1 s, while DoEvents keeps the
                                ' window message loop running. Because the lock is held, other
                                ' threads wait, but the lock is re-entrant, so a message handler
                                ' on this same thread can enter DB methods.
                                Sleep(100)
                                DoEvents()
                            Next
                            '   ガーベージコレクション
                            GC.Collect()
                            ' Thirty-one rounds of 100 ms, about 3.1 s, after the forced
                            ' collection; each open is followed by roughly 4.2 s of pauses in
                            ' total.
                            For jj = 0 To 30
                                Sleep(100)
                                DoEvents()
                            Next
                            ' The line table is read from the same received file only after the
                            ' master table opened.
                            rc = openDB(0, receiptPath(1), "ReceiptSlipItemMaster", _receiptSlipItemRcvDataAdapter, _receiptSlipItemRcvDataSet)
                            If rc = 0 Then
                                '   ウェイト
                                For ii = 0 To 10
                                    ' Same 1.1 s pause as after the master open.
                                    Sleep(100)
                                    DoEvents()
                                Next
                                '   ガーベージコレクション
                                GC.Collect()
                                For jj = 0 To 30
                                    Sleep(100)
                                    DoEvents()
                                Next

                                ' One builder is reused and attached to each adapter just before
                                ' its update.
                                oleDbCmdBd = New OleDb.OleDbCommandBuilder

                                addCnt = 0
                                ' Every received master for this store and register is taken, with
                                ' no code range or sort.
                                row = _receiptSlipRcvDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "'")
                                If Not row Is Nothing AndAlso row.Length > 0 Then
                                    For idx = 0 To row.Length - 1
                                        ' Received rows are appended to the checked summary set as
                                        ' new rows; any exception from Add or Update gives 13836.
                                        _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipMaster").Rows.Add(row(idx).ItemArray)
                                    Next
                                    oleDbCmdBd.DataAdapter = _receiptSlipSumCheckedDataAdapter
                                    ' The checked master table is saved before the lines are read.
                                    _receiptSlipSumCheckedDataAdapter.Update(_receiptSlipSumCheckedDataSet, "ReceiptSlipMaster")
                                    addCnt = 1
                                End If

                                row2 = _receiptSlipItemRcvDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "'")
                                If Not row2 Is Nothing AndAlso row2.Length > 0 Then
                                    For idx = 0 To row2.Length - 1
                                        _receiptSlipSumCheckedDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(row2(idx).ItemArray)
                                    Next
                                    ' The line adapter updates the same checked summary DataSet,
                                    ' but only its line table.
                                    oleDbCmdBd.DataAdapter = _receiptSlipItemSumCheckedDataAdapter
                                    _receiptSlipItemSumCheckedDataAdapter.Update(_receiptSlipSumCheckedDataSet, "ReceiptSlipItemMaster")
                                    ' addCnt is only tested for nonzero; 2 does not mean masters
                                    ' were added too.
                                    addCnt = 2
                                End If

                                If addCnt > 0 Then
                                    ' A failed compact of receiptPath(3) is only logged, and
                                    ' processing continues.
                                    rc = CompactMdb(receiptPath(3))
                                    If rc <> 0 Then
                                        MyLog.WriteLog("DB.AddCheckedReceiptSlip:8", MyLog.LogType.Error_)
                                    End If
                                    '   ウェイト
                                    For ii = 0 To 30
                                        ' About 3.1 s pause, then a collection and another 3.1 s.
                                        Sleep(100)
                                        DoEvents()
                                    Next
                                    '   ガーベージコレクション
                                    GC.Collect()
                                    For jj = 0 To 30
                                        Sleep(100)
                                        DoEvents()
                                    Next
                                End If

                                ' Removal from the unchecked set is driven only by received
                                ' masters. Because the Select above has no sort, the bound is the
                                ' code of the last row in the received table's own order.
                                If Not row Is Nothing AndAlso row.Length > 0 Then
                                    ' Deletes unchecked masters up to and including the bound, so
                                    ' a bound of 1010 removes 1001 to 1010 and keeps 1011.
                                    delRow = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode<='" & row(row.Length - 1)("ReceiptSlipCode").ToString & "'")
                                    If Not delRow Is Nothing AndAlso delRow.Length > 0 Then
                                        For idx2 = 0 To delRow.Length - 1
                                            delRow(idx2).Delete()
                                        Next
                                        oleDbCmdBd.DataAdapter = _receiptSlipSumUncheckedDataAdapter
                                        _receiptSlipSumUncheckedDataAdapter.Update(_receiptSlipSumUncheckedDataSet, "ReceiptSlipMaster")
                                    End If

                                    ' Unchecked lines use the same bound and are removed even if
                                    ' no lines were received.
                                    delRow2 = _receiptSlipSumUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & regiCode & "' AND ReceiptSlipCode<='" & row(row.Length - 1)("ReceiptSlipCode").ToString & "'")
                                    If Not delRow2 Is Nothing AndAlso delRow2.Length > 0 Then
                                        For idx3 = 0 To delRow2.Length - 1
                                            delRow2(idx3).Delete()
                                        Next
                                        oleDbCmdBd.DataAdapter = _receiptSlipItemSumUncheckedDataAdapter
                                        _receiptSlipItemSumUncheckedDataAdapter.Update(_receiptSlipSumUncheckedDataSet, "ReceiptSlipItemMaster")
                                    End If

                                    ' A failed compact of receiptPath(4) returns -1 at once, which
                                    ' skips the Select Case below and so writes no log.
                                    rc = CompactMdb(receiptPath(4))
                                    If rc <> 0 Then
                                        Return addFlg
                                    End If
                                End If
                                ' Success also covers the case where nothing was received.
                                addFlg = 0
                            Else
                                ' Line open failed after the master open succeeded.
                                addFlg = -5
                            End If
                        Else
                            ' The master table of the received file could not be opened.
                            addFlg = -4
                        End If
                    Catch ex As Exception
                        ' rc keeps the code held before the exception, normally -1, so the log
                        ' shows both values.
                        rc = addFlg
                        addFlg = 13836
                        MyLog.WriteLog(addFlg & "(" & rc & "):" & ex.Message, MyLog.LogType.Error_)
                    End Try
                Else
                    ' A required DataSet is missing.
                    addFlg = -3
                End If
            Else
                addFlg = -2
            End If

            ' 0 and 13836 pass through. Any other code is turned into 13836 and logged as
            ' information, so -2 is logged as "13836.1(-2)" and 13836 is returned.
            Select Case addFlg
                Case 0
                Case 13836
                Case Else
                    rc = addFlg
                    addFlg = 13836
                    MyLog.WriteLog(addFlg & ".1(" & rc & ")", MyLog.LogType.Information)
            End Select

            ' Returning inside SyncLock still releases the lock.
            Return addFlg
        End SyncLock
    End Function
End Class
