' Loads the StockMaster table of a Jet .mdb file into a shared DataSet and lets callers read, add,
' edit, delete and clear its rows, writing each change straight back through the shared OleDb
' adapter. Open starts a background thread that loads the table and raises Opened with the result
' code. Every read and write runs under syncObject, so only one thread at a time works on the
' shared adapter and DataSet. The row methods do nothing until a load has succeeded. CompactMdbP
' compacts a database file through JRO and copies the result over the original.
Imports System.Data.OleDb
Imports dao
Imports JRO
Imports System.IO

''' <summary>
''' データベース関連の処理をするクラス
''' </summary>
''' <remarks></remarks>
Public Class DB
#Region "イベント定義"
	''' <summary>DBがオープンされた時に発生</summary>
	''' <param name="ret">-1:リトライ.0:成功.それ以外:異常発生</param>
	Public Shared Event Opened(ByVal ret As Integer)

	''' <summary>
	''' OpenedEvetntハンドラ（派生クラスでOpenedEventをカスタマイズする時に使用）
	''' </summary>
	''' <param name="ret"></param>
	''' <remarks></remarks>
	Protected Shared Sub OnOpened(ByVal ret As Integer)
		'イベントの発生
		RaiseEvent Opened(ret)
	End Sub
#End Region

#Region "メンバー定数"
	''' <summary>
	''' Guards _stockDataAdapter and _stockDataSet; the public methods take it and then call openDB,
	''' which takes it again, which works because a Monitor lock can be re-entered by the thread
	''' that holds it.
	''' </summary>
	Private Shared ReadOnly syncObject As New Object
	'在庫マスターDB
	Public Shared stockPath() As String = {".\..\data\db\" & "tana.mdb"}
	''' <summary>
	''' Connection string prefixes that get a file path appended: cnStringP is used only for
	''' compaction, cnString2 for every table load.
	''' </summary>
	Private Shared cnStringP As String = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source="
	Private Shared cnString2 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
#End Region

#Region "メンバー変数"
	'マスターデータＤＢ用
	Private Shared _stockDataAdapter As OleDb.OleDbDataAdapter = Nothing
	''' <summary>
	''' Stays Nothing until the first successful load; GetStock, PutStock, EditStock, DeleteStock
	''' and ClearStock all skip their work while it is Nothing.
	''' </summary>
	Private Shared _stockDataSet As DataSet = Nothing
	'在庫商品マスタ
	Private Shared _stockGoodsDataAdapter As OleDb.OleDbDataAdapter = Nothing
	Private Shared _stockGoodsDataSet As DataSet = Nothing
#End Region

#Region "パブリックメソッド"
	''' <summary>
	''' DBをオープンする（非同期）
	''' </summary>
	''' <remarks></remarks>
	Public Overloads Shared Sub Open()
		'DBのオープン
		Dim thread As New Threading.Thread(AddressOf OpenThread)
		' The load runs on its own thread so the caller is not blocked, and IsBackground stops it
		' from keeping the process alive at exit.
		thread.Name = "DbOpen"
		thread.IsBackground = True
		thread.Start()
	End Sub

	Private Overloads Shared Sub OpenThread()
		'DBのオープン
		Dim ret As Integer = OpenDB()
		' Opened is raised on this worker thread, so a handler that updates controls has to
		' marshal to the UI thread itself.
		OnOpened(ret)
	End Sub

	''' <summary>
	''' DBを再オープンする
	''' </summary>
	''' <returns>0:成功</returns>
	''' <remarks></remarks>
	Public Overloads Shared Function reopenDB() As Integer
		' Unlike Open, this loads synchronously and returns the code (0 or 10001) to the caller.
		Return openDB()
	End Function
#End Region

#Region "私有メソッド"
	''' <summary>
	''' Loads StockMaster from the given file into the shared fields, replacing whatever was loaded
	''' before.
	''' </summary>
	Public Overloads Shared Function OpenStockMaster(ByVal filePath As String) As Integer
		Return openDB( _
		 cnString2 + filePath _
		, "StockMaster" _
		, _stockDataAdapter, _stockDataSet _
		)
	End Function

	'データベースをオープンする
	Private Overloads Shared Function openDB() As Integer
		Dim ret As Integer = 0

		SyncLock syncObject
			' Only stockPath(0) is loaded; an empty array would throw here, outside openDB's error
			' handling.
			If stockPath IsNot Nothing Then
				If ret = 0 Then
					'在庫マスター
					ret = OpenStockMaster(stockPath(0))

				End If
			End If
		End SyncLock
		Return ret
	End Function

	'データベースとデータセットをオープンする
	Private Overloads Shared Function openDB( _
	 ByVal strSource As String _
	, ByVal strTableName As String _
	, ByRef dataAdapter As OleDb.OleDbDataAdapter _
	, ByRef dataSet As DataSet _
	) As Integer
		Dim ret As Integer = 0

		' Fill opens and closes the connection itself, so no explicit Open or Close is needed.
		Try
			'ＤＢの接続
			Dim dbConnection As New OleDb.OleDbConnection(strSource)

			'データアダプタにデータベースへの接続を設定し、SELECTコマンドを指定する
			Dim da As New OleDb.OleDbDataAdapter("SELECT * FROM " + strTableName, dbConnection)

			'データセットを作成する
			Dim ds As New DataSet()

			'データセットにデータをフェッチする
			da.Fill(ds, strTableName)
			' オブジェクトをロック
			SyncLock syncObject
				' The shared fields are assigned only after Fill succeeds, so a failed reload
				' keeps the previous adapter and data.
				dataAdapter = da
				dataSet = ds
			End SyncLock
		Catch ex As Exception
			MyLog.WriteLog(ex.Message, MyLog.LogType.err)
			' Any load failure, such as a missing file or table, is logged and reported as 10001.
			ret = 10001
		Finally
		End Try
		Return ret
	End Function
#End Region

#Region "在庫マスター関連"
	''' <summary>
	''' 在庫マスター取得
	''' </summary>
	''' <returns>0:成功</returns>
	''' <remarks></remarks>
	Public Shared Overloads Function GetStock(ByRef dataRow() As DataRow) As Integer
		Dim result As Integer = 0

		Dim dr() As DataRow
		Try
			SyncLock syncObject
				' The table is reloaded from disk before each read, but only once a first load has
				' succeeded; before that the method returns 0 and leaves dataRow unchanged.
				If _stockDataSet IsNot Nothing Then
					'オープン
					result = openDB( _
					 cnString2 + stockPath(0) _
					, "StockMaster" _
					, _stockDataAdapter, _stockDataSet _
					)
					' Select with no filter returns every row, including when the reload just
					' failed, in which case the previous data is returned alongside code 10001.
					dr = _stockDataSet.Tables("StockMaster").Select()
					If dr IsNot Nothing Then
						dataRow = dr
					End If
				End If
			End SyncLock
		Catch ex As Exception
			MyLog.WriteLog(ex.Message, MyLog.LogType.err)
			' Any exception, such as a missing StockMaster table, is logged and reported as 10008.
			result = 10008
		End Try
		Return result
	End Function
	''' <summary>
	''' 在庫マスター追加
	''' </summary>
	''' <returns>0:成功</returns>
	''' <remarks></remarks>
	Public Shared Function PutStock( _
	ByVal goodsCode As Double, ByVal num As Double, ByVal pluCode As Double, ByVal goodsPrice As Double, ByVal dr As DataRow, ByVal dt As DateTime _
	) As Integer
		' The value stays -1 when nothing has been loaded yet.
		Dim result As Integer = -1

		Try
			SyncLock syncObject
				If _stockDataSet IsNot Nothing Then

					Dim mydatarow As DataRow

					mydatarow = _stockDataSet.Tables("StockMaster").NewRow

					' A positive goodsCode copies the product fields from dr; zero or a negative
					' value sets only the shelf price.
					If goodsCode > 0 Then

						mydatarow("商品コード") = goodsCode
						mydatarow("商品名") = dr("GoodsName")
						mydatarow("容量") = dr("Capacity")
						mydatarow("メーカー") = dr("MakerCode")
						mydatarow("入数") = dr("CaseAmount")
						mydatarow("仕入単価") = dr("CostPrice")
						' The section code is padded to three digits, for example 7 becomes "007";
						' a value that is not numeric throws and the call returns 10009.
						mydatarow("部門コード") = CInt(dr("SectionCode")).ToString("000")
					Else
						mydatarow("店頭売価") = goodsPrice

					End If
					mydatarow("在庫数") = num
					mydatarow("ＪＡＮコード") = pluCode

					mydatarow("DT") = dt
					_stockDataSet.Tables("StockMaster").Rows.Add(mydatarow)
					'更新用に１つ用意
					Dim stockcb As New System.Data.OleDb.OleDbCommandBuilder
					'データを更新する
					stockcb.DataAdapter = _stockDataAdapter
					' Assigning the adapter to the command builder makes it generate INSERT,
					' UPDATE and DELETE from the adapter's SELECT, which Update needs in order to
					' write the new row.
					_stockDataAdapter.Update(_stockDataSet, "StockMaster")
					result = 0
				End If
			End SyncLock
		Catch ex As Exception
			MyLog.WriteLog(ex.Message, MyLog.LogType.err)
			result = 10009
		End Try

		Return result
	End Function

	''' <summary>
	''' 在庫マスタ編集
	''' </summary>
	''' <param name="num">更新後の在庫量</param>
	''' <param name="goodsPrice">店頭売価</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function EditStock( _
	  ByVal id As String, ByVal num As Double, ByVal goodsPrice As Double, ByVal goodsCode As Double) As Integer
		Dim result As Integer = -1

		Try
			SyncLock syncObject
				If _stockDataSet IsNot Nothing Then
					'更新用に１つ用意
					Dim stockcb As New System.Data.OleDb.OleDbCommandBuilder
					' Single quotes are doubled for the filter expression, so an id of O'K becomes
					' ID1='O''K'.
					Dim datarows() As DataRow = _stockDataSet.Tables("StockMaster").Select("ID1='" & Replace(id, "'", "''") & "'")
					' The row is changed only when exactly one row matches; no match or several
					' matches leave the result at -1.
					If datarows IsNot Nothing _
					AndAlso 0 < datarows.Length _
					AndAlso datarows.Length = 1 Then

						' The price is written only for a negative goodsCode, while the quantity
						' is always written.
						If goodsCode < 0 Then
							datarows(0).Item("店頭売価") = goodsPrice
						End If
						datarows(0).Item("在庫数") = num

						'データを更新する
						stockcb.DataAdapter = _stockDataAdapter
						_stockDataAdapter.Update(_stockDataSet, "StockMaster")
						result = 0
					End If
				End If
			End SyncLock
		Catch ex As Exception
			MyLog.WriteLog(ex.Message, MyLog.LogType.err)
			result = 10009
		End Try

		Return result
	End Function

	''' <summary>
	''' 在庫マスター削除
	''' </summary>
	''' <returns>0:成功</returns>
	''' <remarks></remarks>
	Public Shared Function DeleteStock(ByVal goodsCode As Double) As Integer
		Dim result As Integer = 0

		Try
			SyncLock syncObject
				If _stockDataSet IsNot Nothing Then
					' The number is matched as text through CStr, so 12345 gives 商品コード='12345'.
					Dim datarows() As DataRow = _stockDataSet.Tables("StockMaster").Select("商品コード='" & CStr(goodsCode) & "'")
					' Only the first matching row is deleted, and the method returns 0 whether or
					' not a row was found.
					If datarows IsNot Nothing _
					AndAlso 0 < datarows.Length Then

						'更新対象のデータセットの行を削除する
						datarows(0).Delete()
						'更新用に１つ用意
						Dim stockcb As New System.Data.OleDb.OleDbCommandBuilder
						'データを更新する
						stockcb.DataAdapter = _stockDataAdapter
						_stockDataAdapter.Update(_stockDataSet, "StockMaster")
						result = 0
					End If
				End If
			End SyncLock
		Catch ex As Exception
			MyLog.WriteLog(ex.Message, MyLog.LogType.err)
			result = 10010
		End Try

		Return result
	End Function

	''' <summary>
	''' 在庫マスター全クリア
	''' </summary>
	''' <returns>0:成功</returns>
	''' <remarks></remarks>
	Public Shared Function ClearStock() As Integer
		Dim result As Integer = 0

		Try

			SyncLock syncObject
				If _stockDataSet IsNot Nothing Then
					Dim db As DAO.Database
					' DAO runs the DELETE directly against the file on disk, bypassing the OleDb
					' adapter.
					db = New DAO.DBEngine().Workspaces(0).OpenDatabase(stockPath(0))

					Try
						db.Execute("DELETE * FROM StockMaster")
						db.TableDefs.Item("StockMaster").Fields.Refresh()
					Finally
						db.Close()
					End Try

					' The table is reloaded so that the shared DataSet matches the now empty
					' table.
					result = openDB( _
					 cnString2 + stockPath(0) _
					, "StockMaster" _
					, _stockDataAdapter, _stockDataSet _
					)
				End If
			End SyncLock
		Catch ex As Exception
			MyLog.WriteLog(ex.Message, MyLog.LogType.err)
			result = 10010 ' DB クローズしているのか、関数の引数が不適切なのか、原因が分からない
		End Try

		Return result
	End Function

	'【JETエンジン】ＭＤＢにコンパクトを掛けてオープンする
	Public Shared Function CompactMdbP(ByVal sourceDB As String) As Integer
		' Every path through the Try sets the result to 0 on success or to 2 when compacting or
		' copying fails.
		Dim result As Integer = 1 '正常値

		Dim engine As New JRO.JetEngine '新しいインスタンスを作成

		' The suffix is appended to the full name, so data.mdb is compacted into data.mdbtmp.mdb.
		Dim tmpDB As String = sourceDB & "tmp.mdb" 'コンパクトを掛けたMDBを一時的に保存するファイルのパス

		SyncLock syncObject
			Try
				Try

					' A temporary file left over from an earlier run is removed first, so
					' compaction writes to a fresh destination.
					If File.Exists(tmpDB) Then '一時的な保存ファイルがあったら削除
						File.Delete(tmpDB)
					End If
				Catch ex As Exception
					'無視
				End Try

				'コンパクトを掛ける（第1引数:元のファイル,第2引数:コンパクトを掛けたファイルの保存先）
				engine.CompactDatabase(cnStringP & sourceDB, cnStringP & tmpDB)

				'古いＭＤＢを削除してコンパクトを掛けたＭＤＢに置き換える
				File.Copy(tmpDB, sourceDB, True)
				'オープンできたら
				result = 0
			Catch ex2 As Exception
				' The failure is not logged, and the original file is left unchanged when
				' compaction fails.
				result = 2 '異常値を返す
			Finally
				' The temporary file is removed whether or not the copy succeeded.
				If File.Exists(tmpDB) Then '一時的な保存ファイルがあったら削除
					File.Delete(tmpDB)
				End If
			End Try
		End SyncLock
		Return result
	End Function

#End Region
End Class
