' Keeps shared in-memory DataSets and their database tables in step for four kinds of records:
' per-type edit-holder rows in the Version table, point-connect store rows, campaign and MMT
' master rows with their goods rows, and change-price rows. Every function takes a shared lock
' (syncVersion for Version, syncObject for the rest). It returns -1 at once while the matching
' flag (versionFlg or objFlg) is nonzero, and otherwise works on rows found with DataTable.Select
' filter strings. Writers change rows in memory and then push them with OleDbDataAdapter.Update.
' The Integer results are 0 for success, -1 when nothing was done, or a fixed code per function
' after a caught exception, which is logged through MyLog. SetEditOn/SetEditOff call
' PutEditStoreCodeRegCode while already holding syncVersion, which works because SyncLock is
' re-entrant for the same thread.
Option Strict On
Option Explicit On

Imports System.Data.OleDb

Partial Public Class DB


#Region " パス "
    'ファイルのパス  
#End Region

#Region " データセット "

#End Region

#Region "取引情報取得"
    ''' <summary>
    ''' 編集店及びPOS番号 設定処理
    ''' </summary>
    ''' <param name="type">0:商品マスタ情報, 1:ポイント連動開始ファイル情報, 2:プリセットメールファイル情報</param>
    ''' <param name="editStoreCode"></param>
    ''' <param name="editRegCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PutEditStoreCodeRegCode(ByVal type As Integer, _
                                                   ByVal editStoreCode As Double, _
                                                   ByVal editRegCode As Integer) As Integer

        ' Assigning the function name sets the result without leaving, so -1 stays the answer when
        ' the flag is set, when _versionDataSet is Nothing, or when no later line changes it.
        PutEditStoreCodeRegCode = -1

        SyncLock syncVersion
            '未使用フラグがたっている場合、処理を行わない
            If versionFlg <> 0 Then
                Return -1
            End If

            If _versionDataSet IsNot Nothing Then
                Try

                    Dim dataRows() As DataRow
                    Dim dataRow As DataRow
                    ' The Version table is looked up by Type, which is quoted as text in the
                    ' filter. If more than one row matched, only the first would be changed by the
                    ' branch below.
                    dataRows = _versionDataSet.Tables("Version").Select("Type='" & type & "'")

                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then
                        ' An existing row for this type is overwritten in place, so the table
                        ' holds at most the one edit holder per type that this code creates.
                        dataRows(0)("EditStoreCode") = editStoreCode
                        dataRows(0)("EditTerminalCode") = editRegCode
                    Else
                        ' When no row exists for the type, a new row is added to the table first
                        ' and filled in afterwards. Because it is added before Update runs, the
                        ' adapter sees it as an insert.
                        dataRow = _versionDataSet.Tables("Version").NewRow()
                        _versionDataSet.Tables("Version").Rows.Add(dataRow)
                        dataRow("Type") = type
                        dataRow("EditStoreCode") = editStoreCode
                        dataRow("EditTerminalCode") = editRegCode
                    End If

                    'データベースを更新
                    Dim cb As New OleDbCommandBuilder
                    ' Binding the command builder to the adapter lets it generate INSERT and
                    ' UPDATE commands from the adapter's select command, so Update can write both
                    ' the changed and the newly added rows.
                    cb.DataAdapter = _versionDataAdapter
                    ' Only the "Version" table of the DataSet is sent, and the rows it writes are
                    ' accepted in memory afterwards.
                    _versionDataAdapter.Update(_versionDataSet, "Version")

                    PutEditStoreCodeRegCode = 0

                Catch ex As Exception
                    ' If Update throws, the row changes made above stay in the DataSet even though
                    ' 12296 is returned.
                    PutEditStoreCodeRegCode = 12296
                    MyLog.WriteLog(PutEditStoreCodeRegCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
                End Try
            End If

        End SyncLock
    End Function


    ''' <summary>
    ''' 編集店及びPOS番号 条件付き設定番号 設定処理
    ''' </summary>
    ''' <param name="type">0:商品マスタ情報, 1:ポイント連動開始ファイル情報, 2:プリセットメールファイル情報</param>
    ''' <param name="version"></param>
    ''' <param name="storeCode"></param>
    ''' <param name="regCode"></param>
    ''' <param name="editStoreCode"></param>
    ''' <param name="editRegCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetEditOnStoreCodeRegCode(ByVal type As Integer, _
                                                     ByVal version As Double, _
                                                     ByVal storeCode As Integer, _
                                                     ByVal regCode As Integer, _
                                                     ByRef editStoreCode As Integer, _
                                                     ByRef editRegCode As Integer) As Integer

        ' Claims editing for one type: it succeeds only when the caller's version equals the
        ' stored version and no editor is recorded (both codes 0). Otherwise -1 is returned and
        ' the ByRef codes keep whatever GetEditStoreCodeRegCode wrote, which is the current
        ' holder.
        SetEditOnStoreCodeRegCode = -1

        SyncLock syncVersion
            '未使用フラグがたっている場合、処理を行わない
            If versionFlg <> 0 Then
                Return -1
            End If

            If _versionDataSet IsNot Nothing Then
                Try

                    '現在の編集店及びPOS番号を取得
                    If GetEditStoreCodeRegCode(type, editStoreCode, editRegCode) = 0 Then

                        'バージョンを取得
                        Dim nowVersion As Double = 0
                        ' AndAlso evaluates left to right and stops at the first False, so
                        ' PutEditStoreCodeRegCode runs only after the version matched and the slot
                        ' was free. For example, with stored version 3, holder 0/0, and a call
                        ' with version 3, store 105, terminal 2, the table gets 105/2 and the
                        ' function returns 0. The same call while 105/2 holds the slot returns -1
                        ' and writes nothing. The versions are compared with exact Double
                        ' equality.
                        If GetVersion(type, nowVersion) = 0 AndAlso
                         nowVersion = version AndAlso
                         editStoreCode = 0 AndAlso
                         editRegCode = 0 AndAlso
                         PutEditStoreCodeRegCode(type, storeCode, regCode) = 0 Then
                            ' The ByRef outputs are switched to the caller's own codes only after
                            ' the write succeeded, so the caller can tell it is now the holder.
                            editStoreCode = storeCode
                            editRegCode = regCode
                            SetEditOnStoreCodeRegCode = 0
                        End If
                    End If

                Catch ex As Exception
                    ' 12297 covers exceptions raised here. Failures inside the nested Get/Put
                    ' calls come back as nonzero results and leave the result at -1.
                    SetEditOnStoreCodeRegCode = 12297
                    MyLog.WriteLog(SetEditOnStoreCodeRegCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
                End Try
            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' 編集店、POS番号をクリアする処理
    ''' </summary>
    ''' <param name="type">0:商品マスタ情報, 1:ポイント連動開始ファイル情報, 2:プリセットメールファイル情報</param>
    ''' <param name="storeCode"></param>
    ''' <param name="regCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetEditOffStoreCodeRegCode(ByVal type As Integer, _
                                                      ByVal storeCode As Integer, _
                                                      ByVal regCode As Integer) As Integer

        ' Releases the edit slot for a type, but only when the caller is the recorded holder. Any
        ' other holder is left in place and the call still returns 0.
        SetEditOffStoreCodeRegCode = -1

        SyncLock syncVersion
            '未使用フラグがたっている場合、処理を行わない
            If versionFlg <> 0 Then
                Return -1
            End If

            If _versionDataSet IsNot Nothing Then
                Try

                    ' These are read as outputs of GetEditStoreCodeRegCode. If it fails, the
                    ' result stays -1.
                    Dim editStoreCode As Integer = 0
                    Dim editRegCode As Integer = 0
                    '現在の編集店及びPOS番号を取得
                    If GetEditStoreCodeRegCode(type, editStoreCode, editRegCode) = 0 Then
                        ' For example, with holder 105/2, a call with 105/2 writes 0/0 through
                        ' PutEditStoreCodeRegCode. A call with 106/1 reaches the Else branch,
                        ' changes nothing, and returns 0.
                        If editStoreCode = storeCode AndAlso editRegCode = regCode Then    '店番が一致している場合
                            ' Writing 0/0 is the "no editor" state that SetEditOnStoreCodeRegCode
                            ' requires before it grants the slot again.
                            If PutEditStoreCodeRegCode(type, 0, 0) = 0 Then    '設定がゼロの場合
                                SetEditOffStoreCodeRegCode = 0
                            End If
                        Else
                            ' A mismatch, including a slot that is already 0/0 while the caller
                            ' passes non-zero codes, counts as success. Callers therefore cannot
                            ' use the result to learn whether a release happened.
                            SetEditOffStoreCodeRegCode = 0
                        End If
                    End If

                Catch ex As Exception
                    SetEditOffStoreCodeRegCode = 12298
                    MyLog.WriteLog(SetEditOffStoreCodeRegCode & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
                End Try
            End If

        End SyncLock
    End Function
#End Region


    ''' <summary>
    ''' 店番更新予約用店情報の取得
    ''' </summary>
    ''' <param name="connectCode"></param>
    ''' <param name="dataRow"></param>
    ''' <returns>0:処理成功, その他:処理失敗</returns>
    ''' <remarks></remarks>
    Public Shared Function GetStoreNameFromPointConnect(ByVal connectCode As Integer, ByRef dataRow As DataRow) As Integer

        ' Looks up the PointConnectConfig row whose StoreCode equals connectCode and hands it back
        ' through the ByRef row. It is guarded by syncObject/objFlg, not the version lock.
        GetStoreNameFromPointConnect = -1

        SyncLock syncObject
            '未使用フラグがたっている場合、処理を行わない
            If objFlg <> 0 Then
                Return -1
            End If

            If _pointConnectConfigDataSet IsNot Nothing Then
                Try

                    Dim dataRows() As DataRow
                    dataRows = _pointConnectConfigDataSet.Tables("PointConnectConfig").Select("StoreCode='" & connectCode & "'")

                    ' When no row matches, the ByRef row is left as the caller passed it, yet 0 is
                    ' still returned. Callers must check the row itself to know whether anything
                    ' was found.
                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then
                        dataRow = dataRows(0)
                    End If

                    GetStoreNameFromPointConnect = 0

                Catch ex As Exception
                    GetStoreNameFromPointConnect = 12299
                    MyLog.WriteLog(GetStoreNameFromPointConnect & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
                End Try
            End If

        End SyncLock
    End Function



#Region "特売管理"


    ''' <summary>
    ''' 特売のリスト取得
    ''' </summary>
    ''' <param name="campaignDR"></param>
    ''' <param name="itemCount"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCampaignList(ByRef campaignDR() As DataRow, ByRef itemCount() As Integer) As Integer

        ' Returns every campaign master row sorted by CampaignCode, plus a parallel array in which
        ' itemCount(i) is the number of CampaignGoods rows for campaignDR(i). An empty master
        ' table leaves both ByRef arrays untouched and returns -1.
        GetCampaignList = -1

        SyncLock syncObject
            '未使用フラグがたっている場合、処理を行わない
            If objFlg <> 0 Then
                Return -1
            End If

            ' Both DataSets are needed because the goods count for each master row comes from the
            ' second one.
            If _campaignDataSet IsNot Nothing AndAlso _campaignItemDataSet IsNot Nothing Then
                Try

                    Dim dataRows() As DataRow, dataRowsItem() As DataRow
                    ' A Nothing filter selects all current rows, and the second argument sorts
                    ' them by CampaignCode.
                    dataRows = _campaignDataSet.Tables("CampaignMaster").Select(Nothing, "CampaignCode ASC")

                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then

                        '取得したデータをセット
                        campaignDR = dataRows

                        '特売商品数を初期化
                        ReDim itemCount(dataRows.Length - 1)
                        ' The loop runs one Select per master row. For example, campaigns 10 and
                        ' 20 with three and zero goods give itemCount {3, 0}, index-aligned with
                        ' campaignDR.
                        For i As Integer = 0 To dataRows.Length - 1
                            ' The master row's CampaignCode is turned into text for the filter, so
                            ' it must print the same way the goods rows' codes compare.
                            dataRowsItem = _campaignItemDataSet.Tables("CampaignGoods").Select( _
                                "CampaignCode='" & dataRows(i).Item("CampaignCode").ToString _
                                & "'", "Idx ASC")
                            If dataRowsItem IsNot Nothing AndAlso dataRowsItem.Length > 0 Then
                                itemCount(i) = dataRowsItem.Length
                            Else
                                itemCount(i) = 0
                            End If
                        Next

                        '処理成功
                        GetCampaignList = 0
                    End If

                Catch ex As Exception
                    GetCampaignList = 12300
                    MyLog.WriteLog(GetCampaignList & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
                End Try
            End If

        End SyncLock
    End Function


    ''' <summary>
    ''' ポイント連動開始ファイル情報の取得
    ''' </summary>
    ''' <param name="campaignCode"></param>
    ''' <param name="campaignDR"></param>
    ''' <param name="campaignItemDR"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCampaignInfo(ByVal campaignCode As Double, ByRef campaignDR As DataRow, ByRef campaignItemDR() As DataRow) As Integer

        ' Fetches one campaign master row by code together with its goods rows ordered by Idx. The
        ' goods array can be empty when the campaign has no goods, and 0 is still returned.
        GetCampaignInfo = -1

        SyncLock syncObject
            '未使用フラグがたっている場合、処理を行わない
            If objFlg <> 0 Then
                Return -1
            End If

            If _campaignDataSet IsNot Nothing AndAlso _campaignItemDataSet IsNot Nothing Then
                Try

                    Dim dataRows() As DataRow, dataRowsItem() As DataRow
                    ' campaignCode is a Double and is formatted with ToString for the filter, e.g.
                    ' 1001 becomes "1001". Only the first matching master row is returned.
                    dataRows = _campaignDataSet.Tables("CampaignMaster").Select("CampaignCode = '" & campaignCode.ToString & "'")

                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then

                        'ポイント連動開始ファイル情報取得 
                        campaignDR = dataRows(0)

                        '特売商品情報取得
                        dataRowsItem = _campaignItemDataSet.Tables("CampaignGoods").Select("CampaignCode='" & campaignCode.ToString() & "'", "Idx ASC")
                        ' The goods array is assigned even when it is empty. Select returns an
                        ' empty array rather than Nothing, so callers can loop over it directly.
                        campaignItemDR = dataRowsItem

                        '処理成功
                        GetCampaignInfo = 0
                    End If

                Catch ex As Exception
                    GetCampaignInfo = 12301
                    MyLog.WriteLog(GetCampaignInfo & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
                End Try
            End If

        End SyncLock
    End Function


    ''' <summary>
    ''' ポイント連動開始ファイル情報の追加
    ''' </summary>
    ''' <param name="campaignCode"></param>
    ''' <param name="storeCode"></param>
    ''' <param name="startPeriod"></param>
    ''' <param name="endPeriod"></param>
    ''' <param name="dayOfWeek"></param>
    ''' <param name="startTime"></param>
    ''' <param name="endTime"></param>
    ''' <param name="campaignCaption"></param>
    ''' <param name="goodsCode"></param>
    ''' <param name="campaignPrice"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddCampaignInfo(ByVal campaignCode As Double, _
                                           ByVal storeCode As Integer, _
                                           ByVal startPeriod As Date, _
                                           ByVal endPeriod As Date, _
                                           ByVal dayOfWeek As Integer, _
                                           ByVal startTime As Date, _
                                           ByVal endTime As Date, _
                                           ByVal campaignCaption As String, _
                                           ByVal goodsCode() As Double, _
                                           ByVal campaignPrice() As Double, _
                                           ByVal campaignCasePrice() As Double, _
                                           ByVal campaignPoint() As Integer, _
                                           ByVal campaignCasePoint() As Integer) As Integer

        ' Inserts or replaces a campaign: it reuses or adds the master row for campaignCode,
        ' overwrites its fields, replaces all its goods rows with the given arrays, and then
        ' writes both tables. campaignCode must be greater than 0, otherwise -1 is returned with
        ' nothing changed.
        AddCampaignInfo = -1

        SyncLock syncObject
            '未使用フラグがたっている場合、処理を行わない
            If objFlg <> 0 Then
                Return -1
            End If

            ' The code check sits in the guard, so codes of 0 or below never reach the table or
            ' the database.
            If _campaignDataSet IsNot Nothing AndAlso campaignCode > 0 AndAlso _campaignItemDataSet IsNot Nothing Then
                Try

                    Dim dataRows() As DataRow, dataRow As DataRow
                    dataRows = _campaignDataSet.Tables("CampaignMaster").Select("CampaignCode='" & campaignCode.ToString() & "'")

                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then
                        dataRow = dataRows(0)
                    Else
                        ' A new master row is added before its fields are set. Its CampaignCode is
                        ' written only here, so an existing row keeps its key.
                        dataRow = _campaignDataSet.Tables("CampaignMaster").NewRow()
                        _campaignDataSet.Tables("CampaignMaster").Rows.Add(dataRow)

                        dataRow("CampaignCode") = campaignCode
                    End If

                    ' A negative storeCode is stored as DBNull instead of a number. 0 and above
                    ' are written as given.
                    If storeCode >= 0 Then
                        dataRow("StoreCode") = storeCode
                    Else
                        dataRow("StoreCode") = DBNull.Value
                    End If

                    ' Every save sets Disenabled back to False, whatever it was before.
                    dataRow("Disenabled") = False
                    dataRow("StartPeriod") = startPeriod
                    dataRow("EndPeriod") = endPeriod

                    ' -1 is the sentinel for "no day of week" and becomes DBNull. Any other value,
                    ' including values outside a weekday range, is stored as is.
                    If dayOfWeek <> -1 Then
                        dataRow("DayOfWeek") = dayOfWeek
                    Else
                        dataRow("DayOfWeek") = DBNull.Value
                    End If

                    ' Comparing a Date with Nothing tests for Date's default value, so a caller
                    ' passes Nothing to leave StartTime and EndTime empty (DBNull). StartPeriod
                    ' and EndPeriod above are always written, unlike in AddMmtInfo.
                    If startTime <> Nothing Then
                        dataRow("StartTime") = startTime
                    Else
                        dataRow("StartTime") = DBNull.Value
                    End If

                    If endTime <> Nothing Then
                        dataRow("EndTime") = endTime
                    Else
                        dataRow("EndTime") = DBNull.Value
                    End If

                    dataRow("Caption") = campaignCaption


                    '特売商品情報を削除する
                    dataRows = _campaignItemDataSet.Tables("CampaignGoods").Select("CampaignCode='" & campaignCode & "'")
                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then

                        For index As Integer = 0 To dataRows.Length - 1

                            ' Delete only marks the rows. Adapter Update later issues the DELETEs,
                            ' and Select with its default row state no longer returns these rows.
                            dataRows(index).Delete()

                        Next index

                    End If

                    '特売商品情報を追加する
                    If goodsCode IsNot Nothing AndAlso goodsCode.Length > 0 AndAlso campaignPrice IsNot Nothing AndAlso campaignPrice.Length = goodsCode.Length Then

                        For index As Integer = 0 To goodsCode.Length - 1

                            ' The old rows were deleted above, so this lookup can only find a row
                            ' added earlier in this same loop. A duplicate goods code therefore
                            ' updates that row instead of adding a second one.
                            dataRows = _campaignItemDataSet.Tables("CampaignGoods").Select("CampaignCode='" & campaignCode & "' AND GoodsCode='" & goodsCode(index) & "'")
                            If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then
                                dataRow = dataRows(0)
                            Else
                                dataRow = _campaignItemDataSet.Tables("CampaignGoods").NewRow()
                                _campaignItemDataSet.Tables("CampaignGoods").Rows.Add(dataRow)

                                dataRow("CampaignCode") = campaignCode
                                dataRow("GoodsCode") = goodsCode(index)
                            End If


                            dataRow("Price") = campaignPrice(index)
                            dataRow("CasePrice") = campaignCasePrice(index)
                            ' Idx records the position in the input, which later readers use to
                            ' sort. For goods {4901, 4902, 4901}, one row for 4901 ends with Idx 2
                            ' and 4902 has Idx 1, so Idx 0 is absent.
                            dataRow("Idx") = index
                            dataRow("Point") = campaignPoint(index)
                            dataRow("CasePoint") = campaignCasePoint(index)

                        Next index

                    End If

                    'データベースを更新
                    Dim cb As OleDbCommandBuilder
                    cb = New OleDbCommandBuilder()

                    ' One command builder is pointed at each adapter in turn. The master table is
                    ' written first, so if the goods Update throws, the master changes have
                    ' already been sent when 12302 is returned.
                    cb.DataAdapter = _campaignDataAdapter
                    _campaignDataAdapter.Update(_campaignDataSet, "CampaignMaster")

                    cb.DataAdapter = _campaignItemDataAdapter
                    _campaignItemDataAdapter.Update(_campaignItemDataSet, "CampaignGoods")

                    AddCampaignInfo = 0

                    '処理成功
                Catch ex As OleDbException
                    ' Both catch blocks log and return the same 12302. OleDbException is matched
                    ' first only because it is the more specific type.
                    AddCampaignInfo = 12302
                    MyLog.WriteLog(AddCampaignInfo & ":" & ex.Message, MyLog.LogType.ERROR_LOG)

                Catch ex As Exception
                    AddCampaignInfo = 12302
                    MyLog.WriteLog(AddCampaignInfo & ":" & ex.Message, MyLog.LogType.ERROR_LOG)

                Finally

                End Try

            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' ポイント連動開始ファイル情報確認
    ''' </summary>
    ''' <param name="campaignCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExistsCampaignInfo(ByVal campaignCode As Double) As Boolean
        ' Reports whether a campaign master row with this code exists. False also covers a code of
        ' 0 or below, a set objFlg, a missing DataSet, and a caught exception, which is logged
        ' under 12303.
        ExistsCampaignInfo = False
        SyncLock syncObject
            If objFlg <> 0 Then
                Return False
            End If

            ' _campaignItemDataSet is checked even though only the master table is searched, so a
            ' missing goods DataSet also yields False.
            If _campaignDataSet IsNot Nothing AndAlso campaignCode > 0 AndAlso _campaignItemDataSet IsNot Nothing Then
                Try
                    Dim dataRows() As DataRow
                    dataRows = _campaignDataSet.Tables("CampaignMaster").Select("CampaignCode='" & campaignCode.ToString() & "'")

                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then
                        ExistsCampaignInfo = True
                    End If

                Catch ex As OleDbException
                    MyLog.WriteLog(12303 & ":" & ex.Message, MyLog.LogType.ERROR_LOG)

                Catch ex As Exception
                    MyLog.WriteLog(12303 & ":" & ex.Message, MyLog.LogType.ERROR_LOG)

                Finally

                End Try
            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' Reads the file at campaignPath(0) as bytes into buf and returns 0. Any exception from the
    ''' read returns 12304 and leaves buf as it was. Unlike the other campaign functions, no DataSet
    ''' needs to be loaded, only objFlg must be 0.
    ''' </summary>
    Public Shared Function GetCampaignFile(ByRef buf() As Byte) As Integer
        GetCampaignFile = -1

        SyncLock syncObject
            '未使用フラグがたっている場合、処理を行わない
            If objFlg <> 0 Then
                Return -1
            End If

            Try
                buf = FileIO.ReadFile(campaignPath(0), False)
                GetCampaignFile = 0
            Catch ex As Exception
                GetCampaignFile = 12304
                MyLog.WriteLog(GetCampaignFile & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

#End Region

#Region "MMT管理"

    ''' <summary>
    ''' Same pattern as GetCampaignInfo but for MmtMaster/MmtGoods: the first master row with this
    ''' code and its goods sorted by Idx. The goods array may be empty.
    ''' </summary>
    Public Shared Function GetMmtInfo(ByVal code As Double, ByRef mmtDR As DataRow, ByRef mmtItemDR() As DataRow) As Integer

        GetMmtInfo = -1

        SyncLock syncObject
            '未使用フラグがたっている場合、処理を行わない
            If objFlg <> 0 Then
                Return -1
            End If

            If _mmtDataSet IsNot Nothing AndAlso _mmtItemDataSet IsNot Nothing Then
                Try

                    Dim dataRows() As DataRow, dataRowsItem() As DataRow
                    dataRows = _mmtDataSet.Tables("MmtMaster").Select("MmtCode = '" & code.ToString & "'")

                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then

                        'MMT情報取得 
                        mmtDR = dataRows(0)

                        'MMT商品情報取得
                        dataRowsItem = _mmtItemDataSet.Tables("MmtGoods").Select("MmtCode='" & code.ToString() & "'", "Idx ASC")
                        mmtItemDR = dataRowsItem

                        '処理成功
                        GetMmtInfo = 0
                    End If

                Catch ex As Exception
                    ' The log entry here is the bare exception message, without the 12305 prefix
                    ' that the other functions add.
                    GetMmtInfo = 12305
                    MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR_LOG)
                End Try
            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' Returns all MMT master rows sorted by MmtCode and a parallel array of goods counts per row.
    ''' The ByRef arrays are untouched and -1 is returned when there are no master rows.
    ''' </summary>
    Public Shared Function GetMmtList(ByRef dataRow() As DataRow, ByRef itemCount() As Integer) As Integer

        GetMmtList = -1

        SyncLock syncObject
            '未使用フラグがたっている場合、処理を行わない
            If objFlg <> 0 Then
                Return -1
            End If

            If _mmtDataSet IsNot Nothing AndAlso _mmtItemDataSet IsNot Nothing Then
                Try

                    Dim dataRows() As DataRow, dataRowsItem() As DataRow
                    dataRows = _mmtDataSet.Tables("MmtMaster").Select(Nothing, "MmtCode ASC")

                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then

                        '取得したデータをセット
                        dataRow = dataRows

                        'MMT商品数を初期化
                        ReDim itemCount(dataRows.Length - 1)
                        For i As Integer = 0 To dataRows.Length - 1
                            ' The count per master row is the length of a filtered Select. A row
                            ' with no goods gets 0 in the branch below.
                            dataRowsItem = _mmtItemDataSet.Tables("MmtGoods").Select("MmtCode='" & dataRows(i).Item("MmtCode").ToString & "'", "Idx ASC")
                            If dataRowsItem IsNot Nothing AndAlso dataRowsItem.Length > 0 Then
                                itemCount(i) = dataRowsItem.Length
                            Else
                                itemCount(i) = 0
                            End If
                        Next

                        '処理成功
                        GetMmtList = 0
                    End If

                Catch ex As Exception
                    GetMmtList = 12306
                    MyLog.WriteLog(GetMmtList & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
                End Try
            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' お買得商品管理ファイル情報の追加
    ''' </summary>
    ''' <param name="code"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddMmtInfo(ByVal code As Double, ByVal storeCode As Integer, ByVal amount As Integer, ByVal price As Double, ByVal taxConfig As Integer, ByVal mmtType As Integer, ByVal startPeriod As Date, ByVal endPeriod As Date, ByVal dayOfWeek As Integer, ByVal startTime As Date, ByVal endTime As Date, ByVal mmtPoint As Integer, ByVal caption As String, ByVal goodsCode() As Double) As Integer
        ' Inserts or replaces an MMT record: it reuses or adds the master row for code, overwrites
        ' its fields, replaces all its MmtGoods rows with goodsCode, and writes both tables master
        ' first. code must be greater than 0.
        AddMmtInfo = -1

        SyncLock syncObject
            '未使用フラグがたっている場合、処理を行わない
            If objFlg <> 0 Then
                Return -1
            End If

            If _mmtDataSet IsNot Nothing AndAlso code > 0 AndAlso _mmtItemDataSet IsNot Nothing Then
                Try

                    Dim dataRows As DataRow()
                    Dim dataRow As DataRow = Nothing
                    dataRows = _mmtDataSet.Tables("MmtMaster").Select("MmtCode='" & code.ToString() & "'")

                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then
                        dataRow = dataRows(0)
                    Else
                        dataRow = _mmtDataSet.Tables("MmtMaster").NewRow()
                        _mmtDataSet.Tables("MmtMaster").Rows.Add(dataRow)

                        dataRow("MmtCode") = code
                    End If

                    ' A negative storeCode becomes DBNull, as in AddCampaignInfo.
                    If storeCode >= 0 Then
                        dataRow("StoreCode") = storeCode
                    Else
                        dataRow("StoreCode") = DBNull.Value
                    End If

                    dataRow("Disenabled") = False
                    dataRow("Amount") = amount
                    dataRow("Price") = price
                    dataRow("TaxConfig") = taxConfig
                    dataRow("MmtType") = mmtType

                    ' Unlike AddCampaignInfo, the period dates also accept Nothing, meaning Date's
                    ' default value, and store DBNull for it.
                    If startPeriod <> Nothing Then
                        dataRow("StartPeriod") = startPeriod
                    Else
                        dataRow("StartPeriod") = DBNull.Value
                    End If

                    If endPeriod <> Nothing Then
                        dataRow("EndPeriod") = endPeriod
                    Else
                        dataRow("EndPeriod") = DBNull.Value
                    End If

                    ' -1 again means "no day of week" and is stored as DBNull.
                    If dayOfWeek <> -1 Then
                        dataRow("DayOfWeek") = dayOfWeek
                    Else
                        dataRow("DayOfWeek") = DBNull.Value
                    End If

                    If startTime <> Nothing Then
                        dataRow("StartTime") = startTime
                    Else
                        dataRow("StartTime") = DBNull.Value
                    End If

                    If endTime <> Nothing Then
                        dataRow("EndTime") = endTime
                    Else
                        dataRow("EndTime") = DBNull.Value
                    End If

                    dataRow("Point") = mmtPoint
                    dataRow("Caption") = caption


                    'MMT商品情報を削除する
                    dataRows = _mmtItemDataSet.Tables("MmtGoods").Select("MmtCode='" & code & "'")
                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then

                        For index As Integer = 0 To dataRows.Length - 1

                            dataRows(index).Delete()

                        Next index

                    End If

                    'MMT商品情報を追加する
                    If goodsCode IsNot Nothing AndAlso goodsCode.Length > 0 Then

                        For index As Integer = 0 To goodsCode.Length - 1

                            ' The lookup can only hit a row added earlier in this loop, because
                            ' the old ones are deleted. A repeated goods code keeps one row whose
                            ' Idx is its last position.
                            dataRows = _mmtItemDataSet.Tables("MmtGoods").Select( _
                                 "MmtCode='" & code & "' AND GoodsCode='" & goodsCode(index) & "'")
                            If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then
                                dataRow = dataRows(0)
                            Else
                                dataRow = _mmtItemDataSet.Tables("MmtGoods").NewRow()
                                _mmtItemDataSet.Tables("MmtGoods").Rows.Add(dataRow)

                                dataRow("MmtCode") = code
                                dataRow("GoodsCode") = goodsCode(index)
                            End If

                            ' Idx is the only per-goods field here. It follows the input order and
                            ' is what GetMmtInfo and GetMmtList sort by.
                            dataRow("Idx") = index

                        Next index

                    End If


                    'データベースを更新
                    Dim cb As OleDbCommandBuilder
                    cb = New OleDbCommandBuilder()

                    ' The master table is sent before the goods table with the same command
                    ' builder re-bound. A failure in the second Update still returns 12307 after
                    ' the first one has run.
                    cb.DataAdapter = _mmtDataAdapter
                    _mmtDataAdapter.Update(_mmtDataSet, "MmtMaster")

                    cb.DataAdapter = _mmtItemDataAdapter
                    _mmtItemDataAdapter.Update(_mmtItemDataSet, "MmtGoods")

                    AddMmtInfo = 0
                    '処理成功

                Catch ex As OleDbException
                    AddMmtInfo = 12307
                    MyLog.WriteLog(AddMmtInfo & ":" & ex.Message, MyLog.LogType.ERROR_LOG)

                Catch ex As Exception
                    AddMmtInfo = 12307
                    MyLog.WriteLog(AddMmtInfo & ":" & ex.Message, MyLog.LogType.ERROR_LOG)

                Finally

                End Try

            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' お買得商品管理ファイル情報確認
    ''' </summary>
    ''' <param name="code"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExistsMmtInfo(ByVal code As Double) As Boolean
        ' Reports whether an MMT master row with this code exists. Any guard failure or caught
        ' exception gives False, with exceptions logged under 12308.
        ExistsMmtInfo = False
        SyncLock syncObject
            If objFlg <> 0 Then
                Return False
            End If

            If _mmtDataSet IsNot Nothing AndAlso code > 0 AndAlso _mmtItemDataSet IsNot Nothing Then
                Try
                    Dim dataRows() As DataRow
                    dataRows = _mmtDataSet.Tables("MmtMaster").Select("MmtCode='" & code.ToString() & "'")

                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then
                        ExistsMmtInfo = True
                    End If

                Catch ex As OleDbException
                    MyLog.WriteLog(12308 & ":" & ex.Message, MyLog.LogType.ERROR_LOG)

                Catch ex As Exception
                    MyLog.WriteLog(12308 & ":" & ex.Message, MyLog.LogType.ERROR_LOG)

                Finally

                End Try
            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' Reads the file at mmtPath(0) into buf. The error code is 12309, and only objFlg is checked,
    ''' not the MMT DataSets.
    ''' </summary>
    Public Shared Function GetMmtFile(ByRef buf() As Byte) As Integer

        GetMmtFile = -1

        SyncLock syncObject
            '未使用フラグがたっている場合、処理を行わない
            If objFlg <> 0 Then
                Return -1
            End If

            Try
                buf = FileIO.ReadFile(mmtPath(0), False)
                GetMmtFile = 0
            Catch ex As Exception
                GetMmtFile = 12309
                MyLog.WriteLog(GetMmtFile & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
            End Try
        End SyncLock
    End Function

#End Region

#Region " 値下げマスタ関連 "

    ''' <summary>
    ''' Returns all ChangePriceMaster rows sorted by ChangePriceCode and, for each, the count of its
    ''' ChangePriceGoods rows in the same index order. An empty master table gives -1 with both
    ''' ByRef arrays untouched.
    ''' </summary>
    Public Shared Function GetChangePriceList(ByRef changePriceDR() As DataRow, ByRef itemCount() As Integer) As Integer

        GetChangePriceList = -1

        SyncLock syncObject
            '未使用フラグがたっている場合、処理を行わない
            If objFlg <> 0 Then
                Return -1
            End If

            If _changePriceDataSet IsNot Nothing AndAlso _changePriceItemDataSet IsNot Nothing Then
                Try

                    Dim dataRows() As DataRow, dataRowsItem() As DataRow
                    dataRows = _changePriceDataSet.Tables("ChangePriceMaster").Select(Nothing, "ChangePriceCode ASC")

                    If dataRows IsNot Nothing AndAlso dataRows.Length > 0 Then

                        '取得したデータをセット
                        changePriceDR = dataRows

                        '商品数を初期化
                        ReDim itemCount(dataRows.Length - 1)
                        For i As Integer = 0 To dataRows.Length - 1
                            ' The count uses the master row's ChangePriceCode as text in the
                            ' filter, the same way the campaign and MMT lists do.
                            dataRowsItem = _changePriceItemDataSet.Tables("ChangePriceGoods").Select("ChangePriceCode='" & dataRows(i).Item("ChangePriceCode").ToString & "'", "Idx ASC")
                            If dataRowsItem IsNot Nothing AndAlso dataRowsItem.Length > 0 Then
                                itemCount(i) = dataRowsItem.Length
                            Else
                                itemCount(i) = 0
                            End If
                        Next

                        '処理成功
                        GetChangePriceList = 0
                    End If

                Catch ex As Exception
                    ' 12324 is returned for any exception raised while reading or counting rows.
                    ' The ByRef arrays may already have been replaced when the exception happens.
                    GetChangePriceList = 12324
                    MyLog.WriteLog(GetChangePriceList & ":" & ex.Message, MyLog.LogType.ERROR_LOG)
                End Try
            End If

        End SyncLock
    End Function

#End Region

End Class
