' Keeps price-change schedules in two in-memory DataSets, ChangePriceMaster for headers and
' ChangePriceGoods for per-goods lines, and writes them back through OleDb data adapters. Add,
' delete, exists and start-day methods edit or read these rows. UpdateChangePriceInfo applies
' every due schedule to GoodsMaster or to the per-store GoodsPrice table and stamps ActionDay so
' the schedule is not picked up again. ClearChangePriceActionDay removes that stamp. Every
' change-price method runs under syncObject and acts only when objFlg is 0; GetPriceRow uses the
' separate syncPrice lock and priceFlg. The integer methods return 0 on success, -1 when the gate
' fails or nothing matches, and a fixed code after logging an exception.
Option Explicit On

Imports System.Data.OleDb

Partial Public Class DB

#Region "価格変更（ChangePrice.xml）"

#Region "価格変更　マスター"

#Region "価格変更情報取得"

   ''' <summary>
   '''   価格変更情報取得
   ''' </summary>
   ''' <param name="changePriceCode">   [IN] 価格変更コード </param>
   ''' <param name="changePriceDR">     [OUT] 価格変更情報 </param>
   ''' <param name="changePriceItemDR">     [OUT] 価格変更情報（アイテム） </param>
   ''' <returns> 0=成功, 0以外=失敗 </returns>
   ''' <remarks> </remarks>
   Public Shared Function GetChangePriceInfo(changePriceCode As Double, ByRef changePriceDR As DataRow, ByRef changePriceItemDR() As DataRow) As Integer

      Dim retCode As Integer

      SyncLock syncObject

         ' -1 is returned when objFlg is not 0, a data set is not loaded, or no master row
         ' matches. In those cases neither ByRef output is assigned, so callers keep whatever they
         ' passed in.
         retCode = -1

         If objFlg = 0 AndAlso _changePriceDataSet IsNot Nothing AndAlso _changePriceItemDataSet IsNot Nothing Then
            Try
               ' The Double code is put into the filter as a quoted literal built with ToString,
               ' so code 101 gives the filter ChangePriceCode = '101'.
               Dim selectDataRow() As DataRow = _changePriceDataSet.Tables("ChangePriceMaster").Select("ChangePriceCode = '" + changePriceCode.ToString() + "'")

               If selectDataRow IsNot Nothing AndAlso selectDataRow.Length > 0 Then
                  ' Only the first matching master row is returned; any further rows with the same
                  ' code are ignored.
                  changePriceDR = selectDataRow(0)

                  ' Lines are sorted by Idx, which AddChangePriceInfo sets to each goods item's
                  ' array position, so callers get the lines in the order they were saved. Zero
                  ' matching lines gives an empty array and still counts as success.
                  Dim selectItmDataRow() As DataRow = _changePriceItemDataSet.Tables("ChangePriceGoods").Select("ChangePriceCode='" + changePriceCode.ToString + "'", "Idx ASC")

                  changePriceItemDR = selectItmDataRow
                  retCode = 0
               End If

            Catch ex As Exception
               ' Any exception gives 12325. If it is thrown after the master row was found,
               ' changePriceDR has already been set even though the call reports failure.
               retCode = 12325
               MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
            End Try
         End If

         Return retCode

      End SyncLock

   End Function

#End Region

#Region "価格変更情報追加"

   ''' <summary>
   '''   価格変更情報追加
   ''' </summary>
   ''' <returns> 0=成功, 0以外=失敗 </returns>
   ''' <remarks> </remarks>
   Public Shared Function AddChangePriceInfo(changePriceCode As Double, storeCode As Integer, startPeriod As DateTime, changePriceCaption As String,
                                             goodsCode() As Double, changePricePrice() As Double, changePriceCasePrice() As Double, changePricePoint() As Integer, changePriceCasePoint() As Integer,
                                             changePriceTaxConfig() As Integer, changePriceDel() As Boolean) As Integer

      ' Creates the master row or reuses an existing one, marks all of the code's current goods
      ' lines Deleted, and writes one line per goodsCode element. Both tables are then saved in
      ' order. Any failure rejects the unsaved in-memory edits of both tables.
      Dim retCode As Integer

      SyncLock syncObject

         retCode = -1

         ' A code of 0 or below returns -1 before any row is touched.
         If objFlg = 0 AndAlso _changePriceDataSet IsNot Nothing AndAlso changePriceCode > 0 AndAlso _changePriceItemDataSet IsNot Nothing Then
            Try
               Dim selectDataRow() As DataRow = _changePriceDataSet.Tables("ChangePriceMaster").Select("ChangePriceCode='" & changePriceCode.ToString & "'")
               Dim dataRow As DataRow

               ' An existing header is overwritten in place. Otherwise a new row is added and
               ' given the key, so one code keeps a single header.
               If selectDataRow IsNot Nothing AndAlso selectDataRow.Length > 0 Then
                  dataRow = selectDataRow(0)

               Else
                  dataRow = _changePriceDataSet.Tables("ChangePriceMaster").NewRow
                  _changePriceDataSet.Tables("ChangePriceMaster").Rows.Add(dataRow)
                  dataRow.Item("ChangePriceCode") = changePriceCode
               End If

               ' A negative storeCode is saved as DBNull. UpdateChangePriceInfo reads DBNull as
               ' store 0, so storeCode -1 and storeCode 0 both end up editing GoodsMaster instead
               ' of GoodsPrice.
               If storeCode >= 0 Then
                  dataRow.Item("StoreCode") = storeCode
               Else
                  dataRow.Item("StoreCode") = System.DBNull.Value
               End If

               ' ActionDay is not touched here. A schedule that was already applied keeps its
               ' stamp and is not applied again until ClearChangePriceActionDay runs.
               dataRow.Item("Disenabled") = False
               dataRow.Item("StartPeriod") = startPeriod
               dataRow.Item("Caption") = changePriceCaption

               Dim i As Integer
               Dim selectItmDataRow() As DataRow = _changePriceItemDataSet.Tables("ChangePriceGoods").Select("ChangePriceCode='" & changePriceCode & "'")

               If selectItmDataRow IsNot Nothing AndAlso selectItmDataRow.Length > 0 Then
                  ' 既存の行は削除状態にする
                  For i = 0 To selectItmDataRow.Length - 1
                     ' Deleted rows drop out of the default DataTable.Select view. The per-goods
                     ' lookup below therefore finds only rows added earlier in this same loop. For
                     ' a goodsCode repeated in the input, the later element overwrites that row,
                     ' including its Idx.
                     selectItmDataRow(i).Delete()
                  Next
               End If

               ' 明細情報を更新

               If goodsCode IsNot Nothing AndAlso goodsCode.Length > 0 Then
                  ' Lines are written only when the price array matches goodsCode in length. If it
                  ' does not, the old lines stay marked Deleted and the header is saved with no
                  ' lines. The other arrays are read at the same index, so a shorter one throws,
                  ' which gives 12326 and rolls back.
                  If changePricePrice IsNot Nothing AndAlso changePricePrice.Length = goodsCode.Length Then
                     Dim count As Integer
                     For count = 0 To goodsCode.Length - 1
                        selectItmDataRow = _changePriceItemDataSet.Tables("ChangePriceGoods").Select("ChangePriceCode='" & changePriceCode & "' AND GoodsCode='" & goodsCode(count) & "'")
                        If selectItmDataRow IsNot Nothing AndAlso selectItmDataRow.Length > 0 Then
                           dataRow = selectItmDataRow(0)
                        Else
                           dataRow = _changePriceItemDataSet.Tables("ChangePriceGoods").NewRow()
                           _changePriceItemDataSet.Tables("ChangePriceGoods").Rows.Add(dataRow)
                           dataRow.Item("ChangePriceCode") = changePriceCode
                           dataRow.Item("GoodsCode") = goodsCode(count)
                        End If

                        dataRow.Item("Price") = changePricePrice(count)
                        dataRow.Item("CasePrice") = changePriceCasePrice(count)
                        ' Idx is the array position, for example 0, 1 and 2 for three goods.
                        ' GetChangePriceInfo sorts by it.
                        dataRow.Item("Idx") = count
                        dataRow.Item("Point") = changePricePoint(count)
                        dataRow.Item("CasePoint") = changePriceCasePoint(count)
                        dataRow.Item("TaxConfig") = changePriceTaxConfig(count)
                        dataRow.Item("Del") = changePriceDel(count)
                     Next
                  End If
               End If

               ' The command builder attached to an adapter produces the insert, update and delete
               ' commands that Update needs. Reassigning its DataAdapter moves it to the
               ' goods-line adapter, which is saved after the master.
               Dim sqlBuilder As OleDbCommandBuilder = New OleDbCommandBuilder()
               sqlBuilder.DataAdapter = _changePriceDataAdapter
               _changePriceDataAdapter.Update(_changePriceDataSet, "ChangePriceMaster")
               sqlBuilder.DataAdapter = _changePriceItemDataAdapter
               _changePriceItemDataAdapter.Update(_changePriceItemDataSet, "ChangePriceGoods")

               retCode = 0

            Catch excep As OleDbException
               retCode = 12326
               MyLog.WriteLog(retCode & ":" & excep.Message, MyLog.LogType.ERROR_LOG)
               Exit Try
            Catch ex As Exception
               retCode = 12326
               MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
               Exit Try
            Finally
               ' RejectChanges returns both tables to their last accepted state. A table that a
               ' successful Update already accepted is not reverted in memory.
               If retCode <> 0 Then
                  _changePriceDataSet.Tables("ChangePriceMaster").RejectChanges()
                  _changePriceItemDataSet.Tables("ChangePriceGoods").RejectChanges()
               End If

            End Try
         End If

         Return retCode

      End SyncLock

   End Function

#End Region

#Region "価格変更情報削除"

   ''' <summary>
   '''   価格変更情報削除
   ''' </summary>
   ''' <param name="changePriceCode">   [IN] 価格変更コード </param>
   ''' <returns> 0=成功, 0以外=失敗 </returns>
   ''' <remarks> </remarks>
   Public Shared Function DeleteChangePriceInfo(changePriceCode As Double) As Integer

      ' Deletes every master row with the code and all of its goods lines, then saves each table
      ' only if it had matches. It returns 0 even when the code did not exist. There is no
      ' RejectChanges here, so rows marked Deleted before an exception stay marked in the data
      ' sets.
      Dim retCode As Integer

      SyncLock syncObject

         retCode = -1

         If objFlg = 0 AndAlso _changePriceDataSet IsNot Nothing AndAlso changePriceCode > 0 AndAlso _changePriceItemDataSet IsNot Nothing Then
            Try
               Dim i As Integer
               Dim selectDataRow() As DataRow
               Dim selectItmDataRow() As DataRow
               ' One builder serves both adapters, switched by reassigning DataAdapter before each
               ' Update.
               Dim sqlBuilder As OleDbCommandBuilder = New OleDbCommandBuilder()

               selectDataRow = _changePriceDataSet.Tables("ChangePriceMaster").Select("ChangePriceCode='" + changePriceCode.ToString() + "'")

               If selectDataRow IsNot Nothing AndAlso selectDataRow.Length > 0 Then
                  For i = 0 To selectDataRow.Length - 1
                     selectDataRow(i).Delete()
                  Next

                  sqlBuilder.DataAdapter = _changePriceDataAdapter
                  ' The master is saved before the lines. If this Update throws, the goods lines
                  ' are neither marked nor saved.
                  _changePriceDataAdapter.Update(_changePriceDataSet, "ChangePriceMaster")
               End If

               selectItmDataRow = _changePriceItemDataSet.Tables("ChangePriceGoods").Select("ChangePriceCode='" & changePriceCode & "'")

               If selectItmDataRow IsNot Nothing AndAlso selectItmDataRow.Length > 0 Then
                  For i = 0 To selectItmDataRow.Length - 1
                     selectItmDataRow(i).Delete()
                  Next

                  sqlBuilder.DataAdapter = _changePriceItemDataAdapter
                  _changePriceItemDataAdapter.Update(_changePriceItemDataSet, "ChangePriceGoods")
               End If

               retCode = 0

            Catch excep As OleDbException
               retCode = 12326
               MyLog.WriteLog(retCode & ":" & excep.Message, MyLog.LogType.ERROR_LOG)
               Exit Try
            Catch ex As Exception
               retCode = 12326
               MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
               Exit Try
            Finally

            End Try
         End If

         Return retCode

      End SyncLock

   End Function

#End Region

#Region "価格変更情報存在評価 "

   ''' <summary>
   '''   価格変更情報存在評価
   ''' </summary>
   ''' <param name="changePriceCode">   [IN] 価格変更コード </param>
   ''' <returns> True: 存在, False: 存在しない </returns>
   ''' <remarks> </remarks>
   Public Shared Function ExistsChangePriceInfo(changePriceCode As Double) As Boolean

      ' Returns True only when objFlg is 0, both data sets are loaded, the code is positive and a
      ' master row exists. Exceptions are logged with 12327 and give False. The goods-line data
      ' set must be loaded even though only the master is queried.
      Dim existCriteria As Boolean

      SyncLock syncObject

         existCriteria = False

         If objFlg = 0 AndAlso _changePriceDataSet IsNot Nothing AndAlso changePriceCode > 0 AndAlso _changePriceItemDataSet IsNot Nothing Then
            Try
               Dim selectDataRow() As DataRow = _changePriceDataSet.Tables("ChangePriceMaster").Select("ChangePriceCode='" + changePriceCode.ToString + "'")

               If selectDataRow IsNot Nothing AndAlso selectDataRow.Length > 0 Then
                  existCriteria = True
               End If

            Catch excep As OleDbException
               MyLog.WriteLog(12327 & ":" & excep.Message, MyLog.LogType.ERROR_LOG)
            Catch ex As Exception
               MyLog.WriteLog(12327 & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
            End Try
         End If

         Return existCriteria

      End SyncLock

   End Function

#End Region

#End Region

#Region "価格変更ファイル取得"

   ''' <summary>
   '''   価格変更ファイル取得
   ''' </summary>
   ''' <param name="buf">   [OUT] データセット格納変数 </param>
   ''' <returns> 0=成功, 0以外=失敗 </returns>
   ''' <remarks> </remarks>
   Public Shared Function GetChangePriceFile(ByRef buf As Byte()) As Integer
      ' Returns the raw bytes of the file at changePricePath(0) and does not check whether the
      ' data sets are loaded. On failure buf is left unchanged and 12328 is logged and returned.
      Dim retCode As Integer

      SyncLock syncObject

         retCode = -1

         If objFlg = 0 Then

            Try
               buf = FileIO.ReadFile(changePricePath(0), False)
               retCode = 0

            Catch ex As Exception
               retCode = 12328
               MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
            End Try
         End If

         Return retCode

      End SyncLock

   End Function

#End Region

#Region "価格変更情報更新"

   ''' <summary>
   '''   価格の変更日時を確認し、未更新の場合自動実行する
   ''' </summary>
   ''' <returns> ステータスコード </returns>
   ''' <remarks> </remarks>
   Public Shared Function UpdateChangePriceInfo(mainForm As BaseFButtonForm1) As Integer
      ' Applies every due schedule in StartPeriod order. Store schedules (storeCode > 0) edit or
      ' delete GoodsPrice rows. Other schedules edit GoodsMaster. Each goods change is saved
      ' immediately, and ActionDay is stamped on headers that produced at least one change.
      Dim retCode As Integer

      SyncLock syncObject

         retCode = -1

         If objFlg = 0 AndAlso _changePriceDataSet IsNot Nothing AndAlso _changePriceItemDataSet IsNot Nothing Then
            Try
               Dim sqlBuilder As OleDbCommandBuilder = New OleDbCommandBuilder() 'データアダプタのコマンド生成を行う

               ' A schedule is due when StartPeriod is at or before now, Disenabled is False and
               ' ActionDay is null; the current time goes into the filter as a string literal.
               ' Oldest-first order means a later schedule for the same goods overwrites an
               ' earlier one within one call.
               Dim dataRows() As DataRow

               ' 実行情報は日時で確認
               Dim selectDataRow() As DataRow = _changePriceDataSet.Tables("ChangePriceMaster").Select("StartPeriod<='" & DateAndTime.Now & "' AND Disenabled='False' AND ActionDay IS NULL", "StartPeriod ASC")

               ' With no due schedule retCode stays -1, so -1 here covers both "not loaded" and
               ' "nothing to apply".
               If selectDataRow IsNot Nothing AndAlso selectDataRow.Length > 0 Then
                  Dim changeFlg As Boolean = False
                  Dim changePriceCode As Double = 0
                  Dim storeCode As Integer = 0
                  Dim goodsCode As Double = 0
                  Dim changePrice As Double = 0
                  Dim changeCasePrice As Double = 0
                  Dim changePoint As Integer = 0
                  Dim changeTaxConfig As Integer = 0

                  Dim iCount As Integer
                  Dim iItemCount As Integer
                  Dim chkPriceFlg As Boolean = False
                  Dim chkCostFlg As Boolean = False
                  Dim chkMasterFlg As Boolean = False

                  ' The flags and codes are reset per schedule, so one header's changes never
                  ' stamp another header.
                  For iCount = 0 To selectDataRow.Length - 1
                     changePriceCode = 0
                     storeCode = 0
                     dataRows = Nothing
                     chkPriceFlg = False
                     chkCostFlg = False
                     chkMasterFlg = False

                     ' A null or unparsable StoreCode leaves storeCode at 0, because TryParse
                     ' yields 0 on failure. That selects GoodsMaster mode.
                     If selectDataRow(iCount).Item("StoreCode") IsNot DBNull.Value Then
                        Integer.TryParse(selectDataRow(iCount).Item("StoreCode").ToString, storeCode)
                     End If

                     ' A null ChangePriceCode leaves 0, and the line lookup then uses
                     ' ChangePriceCode='0'.
                     If selectDataRow(iCount).Item("ChangePriceCode") IsNot DBNull.Value Then
                        Double.TryParse(selectDataRow(iCount).Item("ChangePriceCode").ToString, changePriceCode)
                     End If

                     dataRows = _changePriceItemDataSet.Tables("ChangePriceGoods").Select("ChangePriceCode='" & changePriceCode & "'")

                     If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then
                        For iItemCount = 0 To dataRows.Length - 1
                           goodsCode = 0

                           ' Lines whose GoodsCode is null, unparsable or not positive are skipped
                           ' without counting as a change.
                           If dataRows(iItemCount).Item("GoodsCode") IsNot DBNull.Value AndAlso
                              Double.TryParse(dataRows(iItemCount).Item("GoodsCode").ToString, goodsCode) AndAlso goodsCode > 0 Then

                              ' Del is honoured only in store mode. With storeCode 0 a line with
                              ' Del True falls through to the update branch and rewrites the
                              ' GoodsMaster price. In store mode an existing GoodsPrice row is
                              ' deleted and saved at once. A missing row makes no change and sets
                              ' no flag.
                              If storeCode > 0 AndAlso dataRows(iItemCount).Item("Del") IsNot DBNull.Value AndAlso CType(dataRows(iItemCount).Item("Del"), Boolean) Then
                                 ' Storeモード＆削除時
                                 Dim selectPriceDataRow() As DataRow = _goodsPriceDataSet.Tables("GoodsPrice").
                                                Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")

                                 If selectPriceDataRow IsNot Nothing AndAlso selectPriceDataRow.Length > 0 Then
                                    selectPriceDataRow(0).Delete()
                                    chkPriceFlg = True
                                    sqlBuilder.DataAdapter = _goodsPriceDataAdapter
                                    ' Each goods change goes to the database at once. If a later
                                    ' line throws, earlier goods changes remain saved.
                                    sqlBuilder.DataAdapter.Update(_goodsPriceDataSet, "GoodsPrice")
                                 End If

                              Else
                                 ' 変更データ取得
                                 changePrice = 0
                                 ' Each value starts at 0, so a line with a null Price writes 0 as
                                 ' the new price.
                                 changeCasePrice = 0
                                 changePoint = 0
                                 changeTaxConfig = 0

                                 If dataRows(iItemCount).Item("Price") IsNot DBNull.Value Then
                                    Double.TryParse(dataRows(iItemCount).Item("Price").ToString, changePrice)
                                 End If

                                 If dataRows(iItemCount).Item("CasePrice") IsNot DBNull.Value Then
                                    Double.TryParse(dataRows(iItemCount).Item("CasePrice").ToString, changeCasePrice)
                                 End If

                                 If dataRows(iItemCount).Item("Point") IsNot DBNull.Value Then
                                    Integer.TryParse(dataRows(iItemCount).Item("Point").ToString, changePoint)
                                 End If

                                 If dataRows(iItemCount).Item("TaxConfig") IsNot DBNull.Value Then
                                    Integer.TryParse(dataRows(iItemCount).Item("TaxConfig").ToString, changeTaxConfig)
                                 End If

                                 ' Store mode writes a GoodsPrice row only when the goods exists
                                 ' in GoodsMaster; the lookup does not filter on DeletedDay. Only
                                 ' Price and CasePrice are written to GoodsPrice.
                                 If storeCode > 0 Then
                                    ' Storeモード時、マスタの存在確認
                                    Dim masterDataRows() As DataRow = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")

                                    If masterDataRows IsNot Nothing AndAlso masterDataRows.Length > 0 Then
                                       ' マスタが存在する場合

                                       ' インサートorアップデート実施
                                       Dim selectPriceDataRow() As DataRow = _goodsPriceDataSet.Tables("GoodsPrice").
                                                                  Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")

                                       ' An existing per-store row is updated, or a new one is
                                       ' inserted with the store and goods keys. Either way the
                                       ' change counts and is saved.
                                       If selectPriceDataRow IsNot Nothing AndAlso selectPriceDataRow.Length > 0 Then
                                          selectPriceDataRow(0).Item("Price") = changePrice
                                          selectPriceDataRow(0).Item("CasePrice") = changeCasePrice
                                       Else
                                          Dim selectPriceDataRow2 As DataRow = _goodsPriceDataSet.Tables("GoodsPrice").NewRow()
                                          selectPriceDataRow2.Item("StoreCode") = storeCode
                                          selectPriceDataRow2.Item("GoodsCode") = goodsCode
                                          selectPriceDataRow2.Item("Price") = changePrice
                                          selectPriceDataRow2.Item("CasePrice") = changeCasePrice
                                          _goodsPriceDataSet.Tables("GoodsPrice").Rows.Add(selectPriceDataRow2)
                                       End If

                                       chkCostFlg = True
                                       sqlBuilder.DataAdapter = _goodsPriceDataAdapter
                                       sqlBuilder.DataAdapter.Update(_goodsPriceDataSet, "GoodsPrice")
                                    End If
                                 Else
                                    ' Storeモードでない場合はマスタを変更
                                    Dim selectGoodsDataRow() As DataRow = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")

                                    If selectGoodsDataRow IsNot Nothing AndAlso selectGoodsDataRow.Length > 0 Then
                                       ' Master mode writes Price, CasePrice and TaxConfig, and
                                       ' sets ModifiedDay to the current time as text. Goods not
                                       ' found in GoodsMaster are skipped without setting a flag.
                                       selectGoodsDataRow(0).Item("Price") = changePrice
                                       selectGoodsDataRow(0).Item("CasePrice") = changeCasePrice
                                       selectGoodsDataRow(0).Item("TaxConfig") = changeTaxConfig
                                       ' 最終更新日更新
                                       selectGoodsDataRow(0).Item("ModifiedDay") = DateAndTime.Now.ToString()
                                       chkMasterFlg = True
                                       sqlBuilder.DataAdapter = _goodsDataAdapter
                                       sqlBuilder.DataAdapter.Update(_goodsDataSet, "GoodsMaster")
                                    End If
                                 End If
                              End If
                           End If
                        Next
                     End If

                     ' 集計設定の変更があったか確認
                     If chkPriceFlg OrElse chkCostFlg OrElse chkMasterFlg Then
                        ' The stamp is set only if some goods change happened. For example, a
                        ' store schedule whose goods are all missing from GoodsMaster stays due
                        ' and is retried on every call.
                        selectDataRow(iCount).Item("ActionDay") = DateAndTime.Now
                        changeFlg = True
                     End If
                  Next

                  ' 価格変更情報について行われたアクションを更新
                  If changeFlg Then
                     ' Saving the master persists the ActionDay stamps, so these schedules fail
                     ' the due filter next time. This is done once, after all schedules, and only
                     ' when at least one was stamped.
                     sqlBuilder.DataAdapter = _changePriceDataAdapter
                     sqlBuilder.DataAdapter.Update(_changePriceDataSet, "ChangePriceMaster")
                     sqlBuilder.DataAdapter = _changePriceItemDataAdapter
                     sqlBuilder.DataAdapter.Update(_changePriceItemDataSet, "ChangePriceGoods")
                  End If

                  ' 0 is returned when at least one schedule was due, even if none of its lines
                  ' changed anything.
                  retCode = 0
               End If

            Catch excep As OleDbException
               ' On an exception, goods changes already passed to Update stay written. ActionDay
               ' stamps set in memory but not yet saved remain in the data set, which keeps those
               ' schedules out of the due filter for later calls.
               retCode = 12326
               MyLog.WriteLog(retCode & ":" & excep.Message, MyLog.LogType.ERROR_LOG)
               Exit Try
            Catch ex As Exception
               retCode = 12326
               MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
               Exit Try
            Finally

            End Try
         End If

         Return retCode

      End SyncLock

   End Function

#End Region

#Region "価格変更情報開始日時取得"

   ''' <summary>
   '''   価格変更情報開始日時取得
   ''' </summary>
   ''' <param name="changePriceCode">   [IN] 価格変更コード </param>
   ''' <param name="startDay">     [OUT] 開始日時 </param>
   ''' <returns> 0=成功, 0以外=失敗 </returns>
   ''' <remarks> </remarks>
   Public Shared Function GetChangePriceStartDay(changePriceCode As Double, ByRef startDay As DateTime) As Integer

      ' When objFlg is 0, startDay is reset to Nothing, that is DateTime.MinValue, before anything
      ' else. A missing row or a null StartPeriod still returns 0, so callers detect "no date" by
      ' MinValue. A non-positive code returns -1 with startDay already reset.
      Dim retCode As Integer

      SyncLock syncObject

         retCode = -1

         If objFlg = 0 Then
            startDay = Nothing

            If _changePriceDataSet IsNot Nothing AndAlso changePriceCode > 0 Then
               Try
                  Dim selectDataRow() As DataRow = _changePriceDataSet.Tables("ChangePriceMaster").Select("ChangePriceCode='" & changePriceCode.ToString() & "'")

                  If selectDataRow IsNot Nothing AndAlso selectDataRow.Length > 0 Then
                     If selectDataRow(0).Item("StartPeriod") IsNot DBNull.Value Then
                        ' StartPeriod is cast directly to DateTime. A value of another type throws
                        ' and returns 12326.
                        startDay = CType(selectDataRow(0).Item("StartPeriod"), DateTime)
                     End If
                  End If

                  retCode = 0

               Catch excep As OleDbException
                  retCode = 12326
                  MyLog.WriteLog(retCode & ":" & excep.Message, MyLog.LogType.ERROR_LOG)
                  Exit Try
               Catch ex As Exception
                  retCode = 12326
                  MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
                  Exit Try
               Finally

               End Try
            End If
         End If

         Return retCode

      End SyncLock

   End Function

#End Region

#Region "価格変更情報実行済みフラグクリア処理"

   ''' <summary>
   '''   価格変更情報実行済みフラグクリア
   ''' </summary>
   ''' <param name="changePriceCode">   [IN] 価格変更コード </param>
   ''' <returns> 0=成功, 0以外=失敗 </returns>
   ''' <remarks> </remarks>
   Public Shared Function ClearChangePriceActionDay(changePriceCode As Double) As Integer

      ' Nulling ActionDay and saving makes the schedule due again for UpdateChangePriceInfo,
      ' provided StartPeriod has passed and Disenabled is False. Returns -1 when the code has no
      ' master row.
      Dim retCode As Integer

      SyncLock syncObject

         retCode = -1

         If objFlg = 0 AndAlso _changePriceDataSet IsNot Nothing AndAlso changePriceCode > 0 Then
            Try
               Dim selectDataRow() As DataRow = _changePriceDataSet.Tables("ChangePriceMaster").Select("ChangePriceCode='" & changePriceCode.ToString & "'")

               If selectDataRow IsNot Nothing AndAlso selectDataRow.Length > 0 Then
                  selectDataRow(0).Item("ActionDay") = DBNull.Value
                  Dim sqlBuilder As OleDbCommandBuilder = New OleDbCommandBuilder()
                  sqlBuilder.DataAdapter = _changePriceDataAdapter
                  _changePriceDataAdapter.Update(_changePriceDataSet, "ChangePriceMaster")
                  retCode = 0
               End If

            Catch excep As OleDbException
               retCode = 12326
               MyLog.WriteLog(retCode & ":" & excep.Message, MyLog.LogType.ERROR_LOG)
               Exit Try
            Catch ex As Exception
               retCode = 12326
               MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
               Exit Try
            Finally

            End Try
         End If

         Return retCode

      End SyncLock

   End Function

#End Region
#End Region


#Region "商品マスター より価格設定、税情報等を取得する関数"

#Region "商品マスター より価格設定、税情報等を取得する"

   ''' <summary>
   '''   商品マスター より価格設定、税情報等を取得する関数
   ''' </summary>
   ''' <param name="goodsCode">商品コード</param>
   ''' <param name="storeCode">店舗コード</param>
   ''' <param name="caseFlag">caseフラグ</param>
   ''' <param name="deleteSearchFlag">削除データも検索するフラグ</param>
   ''' <returns>0:成功, 0以外:失敗</returns>
   ''' <remarks></remarks>
   Public Shared Function GetPriceRow(goodsCode As Double, storeCode As Integer, caseFlag As Integer,
                                      deleteSearchFlag As Boolean, ByRef dataRow As DataRow,
                                      ByRef goodsPrice As Long, ByRef point As Integer, ByRef campaignFlag As Boolean,
                                      ByRef sectionName As String, ByRef sectionPoint As Double,
                                      ByRef mmtDR As DataRow(), ByRef regularGoodsPrice As Long, ByRef regularPoint As Integer, ByRef campaignGoodsPrice As Long, ByRef campaignPoint As Integer, ByRef memberGoodsPrice As Long, ByRef memberPoint As Integer, ByRef mailMemberGoodsPrice As Long, ByRef mailMemberPoint As Integer, ByRef proMemberGoodsPrice As Long, ByRef proMemberPoint As Integer, ByRef costPrice1 As Double, ByRef costPrice2 As Double, ByRef priceTaxConfig As Integer, ByRef costTaxConfig As Integer) As Integer

      ' Uses syncPrice and priceFlg instead of syncObject and objFlg, so it does not block on
      ' callers holding syncObject. It only selects the GoodsMaster rows for the goods and passes
      ' them, with every ByRef output, to the overload that takes a row array.
      Dim retCode As Integer

      SyncLock syncPrice

         retCode = -1

         If priceFlg = 0 AndAlso _goodsDataSet IsNot Nothing Then
            Try
               ' When deleteSearchFlag is False, rows with a DeletedDay are excluded. When it is
               ' True, deleted goods are included too.
               Dim sdr() As DataRow = Nothing

               '削除データ取得フラグがFalseの場合、削除データは取得しない
               If Not deleteSearchFlag Then
                  '商品マスタより対象データを取得
                  sdr = _goodsDataSet.Tables("GoodsMaster").Select("(GoodsCode='" & goodsCode & "') AND (DeletedDay IS NULL)")
               Else
                  '商品マスタより対象データを取得
                  sdr = _goodsDataSet.Tables("GoodsMaster").Select("(GoodsCode='" & goodsCode & "')")
               End If

               ' The result of this overload is returned to the caller as is.
               retCode = GetPriceRow(sdr, storeCode, caseFlag, deleteSearchFlag, dataRow, goodsPrice, point, campaignFlag,
                              sectionName, sectionPoint, mmtDR, regularGoodsPrice, regularPoint, campaignGoodsPrice, campaignPoint, memberGoodsPrice, memberPoint, mailMemberGoodsPrice, mailMemberPoint, proMemberGoodsPrice, proMemberPoint, costPrice1, costPrice2, priceTaxConfig, costTaxConfig)

            Catch ex As Exception
               ' An exception from the Select, or one coming out of the overload, gives 12310. The
               ' ByRef outputs then hold whatever the overload assigned before the exception was
               ' thrown.
               retCode = 12310
               '例外発生
               MyLog.WriteLog(retCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
            End Try
         End If
         Return retCode

      End SyncLock

   End Function

#End Region


#End Region
End Class
