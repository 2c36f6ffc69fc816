' Gives shared, lock-guarded access to in-memory copies of several master tables: goods-sub,
' section, liquor section, stock and monthly stock. These copies are held in DataSets that are
' filled elsewhere in the DB class. Every method takes syncObject and returns its failure value at
' once when objFlg is non-zero or the DataSet it needs is Nothing. Lookups use DataTable.Select
' with string filters built from the arguments. Writes change the cached rows first and then push
' them to the database through the matching OleDbDataAdapter, with an OleDbCommandBuilder bound to
' that adapter to supply the insert, update and delete commands.
Option Explicit On
Option Strict On

Imports System.Data.SqlTypes


Partial Public Class DB
    'ニーズNo.-------------------------------------------------------------------
    'ニーズNo.-------------------------------------------------------------------

    '部門マスタ
    '酒部門マスタ
    '在庫マスタ
    '在庫月マスタ

    '------------------------------------------------------------------------------
    '機能  :商品補助マスタチェック
    '引数  :goodssubCode :商品補助CD
    '戻り値: True:ある　False:ない
    '備考  : スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function ExistsGoodsSubInfo( _
         ByVal goodssubCode As Double) As Boolean

        ' The result is set by assigning to the function name inside the Try. It stays False for
        ' codes of zero or less, when either goods-sub DataSet is missing, when no GoodsSubMaster
        ' row matches, and when the lookup throws; exceptions are logged under 12874 and
        ' swallowed.
        Dim dRet As Boolean = False

        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return False
            'データセットの取得を確認する
            If _goodsSubDataSet Is Nothing Then Return False

            'コード
            If goodssubCode <= 0 Then
                Return False
            End If

            'データセットの取得を確認する
            If _goodsSubItemDataSet Is Nothing Then Return False

            Try
                Dim dataRow() As DataRow
                ' The Double is turned into text for the filter, e.g. 1234 gives
                ' GoodsSubCode='1234'; any number of matching rows counts as existing.
                dataRow = _goodsSubDataSet.Tables("GoodsSubMaster").Select("GoodsSubCode='" & goodssubCode.ToString & "'")
                If Not dataRow Is Nothing AndAlso dataRow.Length > 0 Then
                    ExistsGoodsSubInfo = True
                End If

            Catch ex As System.Data.OleDb.OleDbException
                MyLog.WriteLog(12874 & ":" & ex.Message, MyLog.LogType.Error)
            Catch ex As Exception
                MyLog.WriteLog(12874 & ":" & ex.Message, MyLog.LogType.Error)
            Finally
            End Try

        End SyncLock

    End Function
    '==============================================================================
    ' 部門マスタ操作
    '==============================================================================
    '------------------------------------------------------------------------------
    '機能  :部門マスタ取得
    '引数  :dataRow部門変数
    '戻り値:0:成功　0以外:エラー
    '備考  :部門マスタ全件を取得する
    ' スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function GetSectionInfo( _
        ByRef dataRow() As DataRow) As Integer

        ' Returns -1 when a guard stops it, 0 on success even if the table is empty, and 13057 if
        ' Select throws. On an empty table dataRow stays Nothing rather than becoming an empty
        ' array, so callers must test for Nothing.
        Dim dRet As Integer = -1
        '部門マスタ取得
        dataRow = Nothing

        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If _sectionDataSet Is Nothing Then Return dRet

            Try
                Dim tmpdataRow() As DataRow
                ' Nothing as the filter takes every row, and the sort string orders them by
                ' SectionCode ascending.
                tmpdataRow = _sectionDataSet.Tables("SectionMaster").Select(Nothing, "SectionCode ASC")
                If Not tmpdataRow Is Nothing AndAlso tmpdataRow.Length > 0 Then
                    dataRow = tmpdataRow
                End If
                dRet = 0

            Catch ex As Exception
                dRet = 13057 : MyLog.WriteLog(dRet & ":" & ex.Message, MyLog.LogType.Error)

            End Try

            GetSectionInfo = dRet
        End SyncLock
    End Function
    '------------------------------------------------------------------------------
    '機能  :部門マスタ取得
    '引数  :sectionCode:部門コード
    '戻り値:部門名(失敗なら空)
    '備考   : スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function GetSectionInfo( _
        ByRef sectionCode As Integer) As String

        ' Returns the SectionName of the first row whose SectionCode matches. An empty string
        ' comes back when nothing matches, a guard stops it, or the lookup throws (logged as
        ' 13058), so an empty result cannot tell a missing code from a failure; the ByRef
        ' parameter is only read.
        Dim dRet As String = ""
        '部門マスタ取得
        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If _sectionDataSet Is Nothing Then Return dRet

            Try
                Dim tmpdataRow() As DataRow
                tmpdataRow = _sectionDataSet.Tables("SectionMaster").Select("SectionCode='" & CStr(sectionCode) & "'", "SectionCode ASC")
                If Not tmpdataRow Is Nothing AndAlso tmpdataRow.Length > 0 Then
                    dRet = tmpdataRow(0)("SectionName").ToString
                End If

            Catch ex As Exception
                MyLog.WriteLog(13058 & ":" & ex.Message, MyLog.LogType.Error)
            End Try

            GetSectionInfo = dRet
        End SyncLock
    End Function
    '------------------------------------------------------------------------------
    '機能  :部門マスタ新規行取得
    '引数  :dataRow新規行
    '戻り値:0:成功　負の値:エラー
    '備考  : スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function GetSectionInfoNewDR( _
        ByRef dataRow As DataRow) As Integer

        ' Hands out a detached row with the SectionMaster schema. The row is not added to the
        ' table here, so PutSectionInfo can add it later. Returns 0 on success and -1 otherwise,
        ' with any exception logged as 13059.
        Dim dRet As Integer = -1

        dataRow = Nothing
        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If _sectionDataSet Is Nothing Then Return dRet

            Try
                dataRow = _sectionDataSet.Tables("SectionMaster").NewRow()
                dRet = 0

            Catch ex As Exception
                MyLog.WriteLog(13059 & ":" & ex.Message, MyLog.LogType.Error)
            End Try

            GetSectionInfoNewDR = dRet
        End SyncLock
    End Function

    '------------------------------------------------------------------------------
    '機能  :部門マスタ更新
    '引数  :dataRow部門変数
    '戻り値:0:成功　負の値:エラー
    '説明  :部門マスタ全件を消去して新しくデータを登録する
    '備考  : スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function PutSectionInfo( _
        ByRef dataRow() As DataRow) As Integer

        ' Replaces the whole cached SectionMaster with the given rows and saves the result. An
        ' array that is Nothing or empty changes nothing and still returns 0. On any exception the
        ' method logs 13060 and returns -1, and rows already deleted or added in the cache stay
        ' that way.
        Dim dRet As Integer = -1

        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If (_sectionDataSet Is Nothing) Then Return dRet

            Try
                'データの入れ替え
                If Not dataRow Is Nothing AndAlso dataRow.Length > 0 Then
                    Dim deleterow() As DataRow
                    ' Select with no arguments takes every current row. Delete marks each one as
                    ' Deleted rather than removing it, so the adapter's Update later issues a
                    ' DELETE for each.
                    deleterow = _sectionDataSet.Tables("SectionMaster").Select()
                    If Not deleterow Is Nothing AndAlso deleterow.Length > 0 Then
                        Dim i As Integer
                        For i = 0 To deleterow.Length - 1
                            deleterow(i).Delete()
                        Next
                        If Not dataRow Is Nothing AndAlso dataRow.Length > 0 Then
                            Dim j As Integer
                            For j = 0 To dataRow.Length - 1
                                ' Rows.Add throws if a row already belongs to a table, so each
                                ' supplied row must be a detached row built from this table's
                                ' schema, such as one from GetSectionInfoNewDR.
                                _sectionDataSet.Tables("SectionMaster").Rows.Add(dataRow(j))
                            Next
                        End If
                    Else
                        ' With an empty table there is nothing to mark deleted, so the supplied
                        ' rows are simply added.
                        If Not dataRow Is Nothing AndAlso dataRow.Length > 0 Then
                            For Each wkR As DataRow In dataRow
                                _sectionDataSet.Tables("SectionMaster").Rows.Add(wkR)
                            Next
                        End If
                    End If
                    Dim cb As System.Data.OleDb.OleDbCommandBuilder
                    ' Once bound, the builder derives INSERT, UPDATE and DELETE commands from the
                    ' adapter's SelectCommand. Update then writes both the deleted and the added
                    ' rows in one call.
                    cb = New System.Data.OleDb.OleDbCommandBuilder

                    cb.DataAdapter = _sectionDataAdapter
                    cb.DataAdapter.Update(_sectionDataSet, "SectionMaster")
                End If
                dRet = 0

            Catch ex As Exception
                MyLog.WriteLog(13060 & ":" & ex.Message, MyLog.LogType.Error)
            End Try

            PutSectionInfo = dRet
        End SyncLock
    End Function

    '==============================================================================
    ' 酒部門マスタ操作
    '==============================================================================
    '------------------------------------------------------------------------------
    '機能  :酒部門マスタ取得
    '引数  :dataRow部門変数
    '戻り値:0:成功　0以外:エラー
    '備考  :部門マスタ全件を取得する
    '　　スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function GetLiquorSectionInfo( _
        ByRef dataRow() As DataRow) As Integer

        ' Same contract as the SectionMaster version, but over the LiquorSection table: -1 from
        ' the guards, 0 on success and 13061 on an exception. dataRow is left Nothing when the
        ' table holds no rows.
        Dim dRet As Integer = -1

        '部門マスタ取得
        dataRow = Nothing

        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If _liquorSectionDataSet Is Nothing Then Return dRet

            Try
                Dim tmpdataRow() As DataRow
                tmpdataRow = _liquorSectionDataSet.Tables("LiquorSection").Select(Nothing, "SectionCode ASC")
                If Not tmpdataRow Is Nothing AndAlso tmpdataRow.Length > 0 Then
                    dataRow = tmpdataRow
                End If
                dRet = 0

            Catch ex As Exception
                dRet = 13061 : MyLog.WriteLog(dRet & ":" & ex.Message, MyLog.LogType.Error)
            End Try

            GetLiquorSectionInfo = dRet
        End SyncLock
    End Function
    '------------------------------------------------------------------------------
    '機能  :酒部門マスタ取得
    '引数  :部門コード
    '戻り値:酒部門
    '備考  :部門マスタ全件を取得する
    '　　スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function GetLiquorSectionInfo( _
        ByRef sectionCode As Integer) As String

        ' Looks up the first LiquorSection row by SectionCode and returns its LiquorSection column
        ' as text. An empty string means no match, a failed guard, or an exception logged as
        ' 13062.
        Dim dRet As String = ""
        '部門マスタ取得
        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If _liquorSectionDataSet Is Nothing Then Return dRet

            Try
                Dim tmpdataRow() As DataRow
                tmpdataRow = _liquorSectionDataSet.Tables("LiquorSection").Select("SectionCode='" & CStr(sectionCode) & "'", "SectionCode ASC")
                If Not tmpdataRow Is Nothing AndAlso tmpdataRow.Length > 0 Then
                    dRet = tmpdataRow(0)("LiquorSection").ToString
                End If

            Catch ex As Exception
                MyLog.WriteLog(13062 & ":" & ex.Message, MyLog.LogType.Error)

            End Try

            GetLiquorSectionInfo = dRet
        End SyncLock
    End Function

    '------------------------------------------------------------------------------
    '機能  :酒部門マスタ新規行取得
    '引数  :dataRow酒部門変数
    '戻り値:0:成功　負の値:エラー
    '備考  : スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function GetLiquorSectionInfoNewDR( _
        ByRef dataRow As DataRow) As Integer

        ' Returns a detached LiquorSection row for PutLiquorSectionInfo to add later. Gives 0 on
        ' success and -1 on failure, with any exception logged as 13063.
        Dim dRet As Integer = -1

        dataRow = Nothing
        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If _liquorSectionDataSet Is Nothing Then Return dRet

            Try
                dataRow = _liquorSectionDataSet.Tables("LiquorSection").NewRow()
                dRet = 0

            Catch ex As Exception
                MyLog.WriteLog(13063 & ":" & ex.Message, MyLog.LogType.Error)

            End Try

            GetLiquorSectionInfoNewDR = dRet
        End SyncLock
    End Function

    '------------------------------------------------------------------------------
    '機能  :部門マスタ更新
    '引数  :dataRow酒部門変数
    '戻り値:0:成功　負の値:エラー
    '説明  :部門マスタ全件を消去して新しくデータを登録する
    '備考  : スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function PutLiquorSectionInfo( _
        ByRef dataRow() As DataRow) As Integer

        ' Follows the same replace-all steps as PutSectionInfo, applied to LiquorSection and saved
        ' through _liquorSectionDataAdapter. Empty input returns 0 without touching anything; an
        ' exception logs 13064 and returns -1.
        Dim dRet As Integer = -1

        ' 排他制御を行う。
        SyncLock syncObject

            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If (_liquorSectionDataSet Is Nothing) Then Return dRet

            Try
                'データの入れ替え
                If Not dataRow Is Nothing AndAlso dataRow.Length > 0 Then
                    Dim deleterow() As DataRow
                    deleterow = _liquorSectionDataSet.Tables("LiquorSection").Select()

                    If Not deleterow Is Nothing AndAlso deleterow.Length > 0 Then
                        Dim i As Integer
                        For i = 0 To deleterow.Length - 1
                            deleterow(i).Delete()
                        Next

                        If Not dataRow Is Nothing AndAlso dataRow.Length > 0 Then
                            Dim j As Integer
                            For j = 0 To dataRow.Length - 1
                                ' Each row must be detached and built from the LiquorSection
                                ' schema, e.g. by GetLiquorSectionInfoNewDR; otherwise Rows.Add
                                ' throws and the save never runs.
                                _liquorSectionDataSet.Tables("LiquorSection").Rows.Add(dataRow(j))
                            Next

                        End If
                    Else
                        If Not dataRow Is Nothing AndAlso dataRow.Length > 0 Then
                            For Each wkR As DataRow In dataRow
                                _liquorSectionDataSet.Tables("LiquorSection").Rows.Add(wkR)
                            Next
                        End If
                    End If

                    Dim cb As System.Data.OleDb.OleDbCommandBuilder
                    cb = New System.Data.OleDb.OleDbCommandBuilder

                    cb.DataAdapter = _liquorSectionDataAdapter
                    cb.DataAdapter.Update(_liquorSectionDataSet, "LiquorSection")
                End If
                dRet = 0

            Catch ex As Exception
                MyLog.WriteLog(13064 & ":" & ex.Message, MyLog.LogType.Error)

            End Try

            PutLiquorSectionInfo = dRet
        End SyncLock
    End Function
    '----20140605　ニーズNo.22_商品マスタにおいて、部門コードだけを更新---------
    '------------------------------------------------------------------------------
    '機能  :部門マスタ取得 0
    '引数  :datarow部門変数
    '戻り値:0:成功　0以外:エラー
    '備考  :部門マスタ全件を取得する
    '　　スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function GetLiquorSectionInfo0( _
        ByRef datarow() As DataRow, _
        ByVal min As Integer, _
        ByVal max As Integer _
    ) As Integer

        ' Returns SectionMaster rows whose SectionCode lies between min and max inclusive, sorted
        ' ascending. It proceeds only when the liquor-section DataSet is loaded. Returns 0 on
        ' success, -1 from the guards, and 13065 on an exception, with datarow left Nothing when
        ' no rows match.
        Dim dRet As Integer = -1
        '部門マスタ取得
        datarow = Nothing

        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If _liquorSectionDataSet Is Nothing Then Return dRet

            Try
                Dim tmpdataRow() As DataRow
                ' The bounds are written as quoted literals, e.g. min 10 and max 19 give
                ' SectionCode>='10' AND SectionCode<='19'. How the quoted values compare depends
                ' on the column's data type.
                tmpdataRow = _sectionDataSet.Tables("SectionMaster").Select("SectionCode>='" & CStr(min) & "' AND SectionCode<='" & max & "'", "SectionCode ASC")
                If Not tmpdataRow Is Nothing AndAlso tmpdataRow.Length > 0 Then
                    datarow = tmpdataRow
                End If
                dRet = 0

            Catch ex As Exception
                dRet = 13065 : MyLog.WriteLog(dRet & ":" & ex.Message, MyLog.LogType.Error)

            End Try

            GetLiquorSectionInfo0 = dRet

        End SyncLock
    End Function
    '==============================================================================
    ' 在庫履歴マスタ
    '==============================================================================
    '------------------------------------------------------------------------------
    '機能  :在庫マスタ在庫取得
    '引数  :dataRow在庫変数
    '戻り値:0:成功　0以外:エラー
    '備考  :在庫マスタ全件を取得する
    '　　スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function GetStock( _
        ByRef dataRow() As DataRow) As Integer

        ' Returns every StockMaster row whose GoodsCode compares greater than '0', sorted by
        ' GoodsCode. There is no length check, so an empty match yields an empty array rather than
        ' Nothing. Returns 0 on success, -1 from the guards, and 13067 on an exception.
        Dim dRet As Integer = -1
        '部門マスタ取得
        dataRow = Nothing

        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If _stockDataSet Is Nothing Then Return dRet

            Try
                Dim tmpdataRow() As DataRow
                tmpdataRow = _stockDataSet.Tables("StockMaster").Select("GoodsCode>'0'", "GoodsCode ASC")
                If Not tmpdataRow Is Nothing Then
                    dataRow = tmpdataRow
                End If
                dRet = 0

            Catch ex As Exception
                dRet = 13067 : MyLog.WriteLog(dRet & ":" & ex.Message, MyLog.LogType.Error)
            End Try

            GetStock = dRet
        End SyncLock
    End Function
    '------------------------------------------------------------------------------
    '機能  :在庫マスタ在庫取得
    '引数  :店コード
    '      :商品コード
    '      :dataRow在庫変数
    '戻り値:0:成功　0以外:エラー
    '備考  :在庫マスタ全件を取得する
    '　　スレッドセーフ対応済み
    '------------------------------------------------------------------------------
    Public Shared Function GetStock( _
        ByVal storeCode As Integer, _
        ByVal goodsCode As Double, _
        ByRef dataRow1 As DataRow) As Integer

        ' Finds the stock row for one store and goods code and hands back the first match. It
        ' returns 0 whether or not a row was found, so callers must test dataRow1 for Nothing; an
        ' exception gives 13068.
        Dim dRet As Integer = -1
        '部門マスタ取得
        dataRow1 = Nothing

        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If _stockDataSet Is Nothing Then Return dRet

            Try
                Dim tmpdataRow() As DataRow
                ' CStr of the Double goods code supplies the literal, e.g. 4901 gives
                ' GoodsCode='4901'.
                tmpdataRow = _stockDataSet.Tables("StockMaster").Select("StoreCode='" & CStr(storeCode) & "' AND GoodsCode='" & CStr(goodsCode) & "'", "GoodsCode ASC")
                If Not tmpdataRow Is Nothing AndAlso tmpdataRow.Length > 0 Then
                    dataRow1 = tmpdataRow(0)
                End If
                dRet = 0

            Catch ex As Exception
                dRet = 13068 : MyLog.WriteLog(dRet & ":" & ex.Message, MyLog.LogType.Error)

            End Try

            GetStock = dRet
        End SyncLock
    End Function

    '------------------------------------------------------------------------------
    '機能  :在庫マスタ在庫書き込み
    '引数  : 商品コード
    '        在庫数
    '戻り値:0:成功　0以外:エラー
    '説明  :
    '------------------------------------------------------------------------------
    Public Shared Function SetStock( _
        ByVal goodsCode As Double, _
        ByVal num As Double, _
        ByRef ok As Integer) As Integer

        ' Subtracts num from the stored stock of a goods code without letting it drop below zero.
        ' Returns 0 on success, -1 from the guards, and 13069 on an exception. ok is set to 1 only
        ' when the value is clamped and is otherwise left untouched, so the caller must set it
        ' beforehand.
        Dim dRet As Integer = -1
        Dim tmpdataRow() As DataRow
        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If (_stockDataSet Is Nothing) Then Return dRet

            Try
                ' The filter uses only GoodsCode, so when several stores hold rows for the code,
                ' the first row Select returns is the one changed.
                tmpdataRow = _stockDataSet.Tables("StockMaster").Select("GoodsCode='" & CStr(goodsCode) & "'")
                'データの入れ替え
                If Not tmpdataRow Is Nothing AndAlso tmpdataRow.Length > 0 Then
                    Dim tmp As Double
                    ' Starts from minus the amount and adds the stored value when there is one.
                    ' Stock 5 and num 3 give 2; Stock 2 and num 5 give -3, clamped to 0 with ok =
                    ' 1; a DBNull Stock with num 3 gives -3, also clamped.
                    tmp = -num
                    If tmpdataRow(0)("Stock") IsNot DBNull.Value Then tmp += CDbl(tmpdataRow(0)("Stock"))
                    If tmp < 0 Then 'ニーズNo.-----
                        tmp = 0
                        ok = 1
                    End If
                    ' The database is written only when the value actually changes or was DBNull,
                    ' so an unchanged stock causes no Update call.
                    If tmpdataRow(0)("Stock") Is DBNull.Value OrElse CDbl(tmpdataRow(0)("Stock")) <> tmp Then
                        tmpdataRow(0)("Stock") = tmp

                        Dim cb As System.Data.OleDb.OleDbCommandBuilder
                        cb = New System.Data.OleDb.OleDbCommandBuilder
                        cb.DataAdapter = _stockDataAdapter
                        _stockDataAdapter.Update(_stockDataSet, "StockMaster")
                    End If
                    dRet = 0
                Else
                    ' With no row for this goods code, a new row is added holding the goods code
                    ' with num as its stock, then saved; its other columns keep their defaults.
                    Dim nR As DataRow = _stockDataSet.Tables("StockMaster").NewRow()
                    nR("GoodsCode") = goodsCode
                    nR("Stock") = num
                    _stockDataSet.Tables("StockMaster").Rows.Add(nR)

                    Dim cb As System.Data.OleDb.OleDbCommandBuilder
                    cb = New System.Data.OleDb.OleDbCommandBuilder

                    cb.DataAdapter = _stockDataAdapter
                    _stockDataAdapter.Update(_stockDataSet, "StockMaster")
                    dRet = 0
                End If

            Catch ex As Exception
                dRet = 13069 : MyLog.WriteLog(dRet & ":" & ex.Message, MyLog.LogType.Error)

            End Try
            SetStock = dRet
        End SyncLock
    End Function

    '------------------------------------------------------------------------------
    '機能  :商品削除
    '引数  :商品コード
    '戻り値:0:成功　0以外:エラー
    '------------------------------------------------------------------------------
    Public Shared Function DeleteStock(ByVal goodsCode As Integer) As Integer
        ' Deletes the first StockMaster row for the goods code and saves. Returns 0 only when a
        ' row was found and removed. No match leaves -1, and an exception gives 13070.
        Dim tmpdataRow() As DataRow
        Dim dRet As Integer = -1

        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet

            'データセットの取得を確認する
            If _stockDataSet Is Nothing Then Return dRet

            Try
                tmpdataRow = _stockDataSet.Tables("StockMaster").Select("GoodsCode='" & CStr(goodsCode) & "'")
                If Not tmpdataRow Is Nothing AndAlso tmpdataRow.Length > 0 Then
                    ' Delete marks the row so that Update sends a DELETE; rows with the same code
                    ' beyond the first match stay as they are.
                    tmpdataRow(0).Delete()

                    Dim cb As System.Data.OleDb.OleDbCommandBuilder
                    cb = New System.Data.OleDb.OleDbCommandBuilder

                    cb.DataAdapter = _stockDataAdapter
                    _stockDataAdapter.Update(_stockDataSet, "StockMaster")
                    dRet = 0
                End If

            Catch ex As Exception
                dRet = 13070 : MyLog.WriteLog(dRet & ":" & ex.Message, MyLog.LogType.Error)

            End Try
            DeleteStock = dRet
        End SyncLock
    End Function

    '------------------------------------------------------------------------------
    '機能  :商品の在庫数設定
    '引数  :stock:在庫数
    '戻り値:0:成功　0以外:エラー
    '--------------------------------------------------------------------------------
    Public Shared Function PutStock( _
        ByVal storeCode As Integer, _
        ByVal goodsCode As Double, _
        ByVal stock As Double, _
        ByRef inputDay As DateTime, _
        ByVal dif As Double) As Integer


        Dim cb As System.Data.OleDb.OleDbCommandBuilder

        ' Records an input quantity and day on the stock row of a store and goods, then adjusts
        ' StockMonthMaster. Monthly rows for the input day get the stock value, and rows for other
        ' days are shifted by the difference between stock and dif. Returns 0 on success, -1 from
        ' the guards, and 13071 on an exception; any writes saved before the exception stay saved.
        Dim dRet As Integer = -1
        'データセットの追加
        ' 排他制御を行う。
        SyncLock syncObject
            'オブジェクト生成フラグ
            If objFlg <> 0 Then Return dRet
            'データセットの取得を確認する
            If (_stockDataSet Is Nothing) Then Return dRet

            Try
                Dim sDL() As DataRow
                Dim srr As DataRow = Nothing
                Dim totalBefore As Double = 0 '既存の入庫総数

                ' Matches either this store's row or a store-0 row for the same goods; whichever
                ' of these Select lists first is the one updated.
                sDL = _stockDataSet.Tables("StockMaster").Select("(StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "') OR (StoreCode='0' AND GoodsCode='" & goodsCode & "')")
                If Not sDL Is Nothing AndAlso sDL.Length > 0 Then
                    srr = sDL(0)
                    ' totalBefore takes the stored InputStock only when the row was last modified
                    ' on exactly inputDay.
                    If Not sDL(0)("ModifyDay") Is DBNull.Value AndAlso CDate(sDL(0)("ModifyDay")) = inputDay Then
                        If sDL(0)("InputStock") IsNot DBNull.Value Then Double.TryParse(sDL(0)("InputStock").ToString, totalBefore)
                    End If
                Else
                    ' The new row is added to the table before its columns are set; its fields are
                    ' all filled before Update runs.
                    srr = _stockDataSet.Tables("StockMaster").NewRow()
                    _stockDataSet.Tables("StockMaster").Rows.Add(srr)
                    srr("StoreCode") = storeCode
                    srr("GoodsCode") = goodsCode
                End If

                '入庫数
                srr("InputStock") = stock
                srr("ModifyDay") = inputDay

                cb = New System.Data.OleDb.OleDbCommandBuilder
                cb.DataAdapter = _stockDataAdapter
                ' StockMaster is saved before the monthly rows are touched, so a later failure
                ' leaves this change in the database.
                _stockDataAdapter.Update(_stockDataSet, "StockMaster")

                Dim stockAfter As Double = 0 '入庫した時点の実数
                Dim sMDR() As DataRow
                ' The date is joined into the filter by DateTime's default string conversion, so
                ' matching depends on the current culture's date format. Rows for the same store,
                ' goods and day take the new stock, and stockAfter ends up with the previous value
                ' of the last such row.
                sMDR = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND InputDay='" & inputDay & "'", "GoodsCode ASC")
                If Not sMDR Is Nothing AndAlso sMDR.Length > 0 Then
                    For i As Integer = 0 To sMDR.Length - 1
                        If sMDR(i)("Stock") IsNot DBNull.Value Then Double.TryParse(sMDR(i)("Stock").ToString, stockAfter)
                        sMDR(i)("Stock") = stock
                    Next
                    ' The same builder is rebound to the monthly adapter so that Update gets
                    ' commands for StockMonthMaster.
                    cb.DataAdapter = _stockMonthDataAdapter
                    cb.DataAdapter.Update(_stockMonthDataSet, "StockMonthMaster")
                    sMDR = Nothing
                End If

                '各月在庫の更新
                Dim difDR() As DataRow
                Dim sx As Double = 0
                ' Every monthly row for another day is shifted by stock minus dif; e.g. a stored
                ' 10 with dif 8 and stock 5 gives 10 - (8 - 5) = 7. A DBNull stock counts as 0.
                difDR = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND InputDay<>'" & inputDay & "'", "GoodsCode ASC")
                If Not difDR Is Nothing AndAlso difDR.Length > 0 Then
                    For i As Integer = 0 To difDR.Length - 1
                        sx = 0
                        If difDR(i)("Stock") IsNot DBNull.Value Then Double.TryParse(difDR(i)("Stock").ToString, sx)
                        difDR(i)("Stock") = sx - (dif - stock)
                    Next
                    cb.DataAdapter = _stockMonthDataAdapter
                    cb.DataAdapter.Update(_stockMonthDataSet, "StockMonthMaster")
                    difDR = Nothing
                End If

                dRet = 0
            Catch ex As Exception
                dRet = 13071 : MyLog.WriteLog(dRet & ":" & ex.Message, MyLog.LogType.Error)

            End Try
            PutStock = dRet
        End SyncLock
    End Function


End Class
