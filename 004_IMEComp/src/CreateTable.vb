' Maintains Jet .mdb databases by running schema and data changes through either an OleDb
' connection or a DAO database opened with the same password, and compacts files through JRO. Each
' method opens the database itself, usually from a path argument, does one job and closes the
' database in a Finally block. The jobs are running SQL, emptying a table, renaming or adding a
' column, moving a column's ordinal position, seeding rows and compacting. After DAO schema
' changes the methods refresh the affected table's Fields collection so later lookups by name see
' the new state. Most methods show failures in a message box instead of throwing; ModifyColumnPos
' and CreateTable3 have no Catch, so their errors reach the caller. Calls share no state.
Imports System
Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices


Public Class CreateTable


    ''' <summary>
    ''' create table
    ''' </summary>
    ''' <param name="path">database path</param>
    ''' <param name="commandText">command text</param>
    ''' <remarks></remarks>
    Public Sub ExecuteCommand(ByVal path As String, ByVal commandText As String)
        ' Both objects are declared before the Try so the Finally block can close whatever was
        ' created. Any error, including a bad path or bad SQL, is shown in a message box and not
        ' rethrown, so callers cannot tell success from failure.
        Dim connection As OleDbConnection = Nothing
        Dim command As OleDbCommand = Nothing

        Try
            ' The connection string is provider, password and path joined, so path "C:\d\a.mdb"
            ' ends the string with "Data Source=C:\d\a.mdb".
            connection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;" & "Data Source=" & path)
            command = New OleDbCommand()
            'SET command property values.
            command.Connection = connection
            command.CommandText = commandText
            'connect to db and execute query.
            connection.Open()
            ' ExecuteNonQuery suits DDL such as CREATE or ALTER TABLE as well as INSERT, UPDATE
            ' and DELETE; the affected-row count it returns is discarded.
            command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Not command Is Nothing Then
                command = Nothing
            End If
            If Not connection Is Nothing Then
                ' Close runs whether or not Open succeeded; closing a connection that never opened
                ' does not throw.
                connection.Close()
                connection = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' alter table (the upgrade steps of UtilityMenuForm)
    ''' </summary>
    Public Sub AlterTable(ByVal path As String, ByVal commandText As String)
        ' Only delegates, so it has the same message-box error handling as ExecuteCommand.
        ExecuteCommand(path, commandText)
    End Sub

    ''' <summary>
    ''' Compacts an .mdb into a sibling temporary file and copies that file back over the source.
    ''' Returns 0 when both compaction and copy finish, and 2 when either throws.
    ''' </summary>
    Public Function CompactMdb(ByVal sourceDB As String) As Integer
        ' comores_01.3 2009/12/13 Add Start -------------------------------------------------------------------------
        ' Return
        ' 0 : 正常
        ' 1 : sourceDBがない（パスが間違えている）
        ' 2 : 例外発生
        ' comores_01.3 2009/12/13 Add End ---------------------------------------------------------------------------
        Dim je As JRO.JetEngine
        ' comores_01.3 2009/12/13 Add Start -------------------------------------------------------------------------
        Dim retValue As Integer = -1
        ' comores_01.3 2009/12/13 Add End ---------------------------------------------------------------------------

        je = New JRO.JetEngineClass
        Const cnnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source="
        Dim destDB As String
        ' Example: sourceDB "C:\data\a.mdb" gives destDB "C:\data\a.mdb.cmp".
        destDB = sourceDB & ".cmp"

        Try
            ' destDBが存在している場合は削除
            Try
                ' CompactDatabase refuses an existing destination, so a leftover file from an
                ' earlier run is removed first. A failed delete is ignored here and surfaces later
                ' through CompactDatabase.
                If File.Exists(destDB) Then
                    File.Delete(destDB)
                End If
            Catch ex As Exception
            End Try

            'You can put the destination Data Source anywhere you have write permission
            je.CompactDatabase(cnnStr & sourceDB, cnnStr & destDB)
            ' Overwrite is True so the compacted copy replaces the original file in place; if this
            ' copy throws, 2 is returned.
            File.Copy(destDB, sourceDB, True)

            ' comores_01.3 2009/12/13 Add Start -------------------------------------------------------------------------
            retValue = 0
            ' comores_01.3 2009/12/13 Add End ---------------------------------------------------------------------------
        Catch ex As Exception
            ' comores_01.3 2009/12/13 Add Start -------------------------------------------------------------------------
            retValue = 2    ' 例外発生
            ' comores_01.3 2009/12/13 Add End ---------------------------------------------------------------------------
        Finally
            ' comores_01.3 2009/12/13 Add Start -------------------------------------------------------------------------
            Try
                ' destDBが存在している場合は削除
                If File.Exists(destDB) Then
                    ' The temporary file is removed on both the success and failure paths, so
                    ' repeated calls start clean.
                    File.Delete(destDB)
                End If
            Catch ex As Exception
            End Try
            ' comores_01.3 2009/12/13 Add End ---------------------------------------------------------------------------

            If Not je Is Nothing Then
                ' Dropping the reference leaves release of the COM object to the runtime.
                je = Nothing
            End If
        End Try
        ' comores_01.3 2009/12/13 Add Start -------------------------------------------------------------------------
        Return retValue
        ' comores_01.3 2009/12/13 Add End ---------------------------------------------------------------------------
    End Function

    ''' <summary>
    ''' Deletes every row from the table through DAO but keeps its structure. Empty or Nothing
    ''' arguments only show a message and return; for example, tableName "Stock" runs "DELETE * FROM
    ''' Stock".
    ''' </summary>
    Public Sub ClearTable(ByVal path As String, ByVal tableName As String)

        If path Is Nothing OrElse path.Length <= 0 OrElse tableName Is Nothing OrElse tableName.Length <= 0 Then
            MsgBox("失敗 テーブルクリア ない")
            Return
        End If

        Dim db As dao.Database = Nothing
        Try
            ' Workspaces(0) is the default workspace; the two False arguments open the file shared
            ' rather than exclusive and read-write, and the password goes in the connect string.
            db = New dao.DBEngine().Workspaces(0).OpenDatabase(path, False, False, ";pwd=YOUR_DB_PASSWORD")
            db.Execute("DELETE * FROM " & tableName)
            ' Refreshing makes the cached Fields collection match the table after the statement.
            db.TableDefs(tableName).Fields.Refresh()
        Catch ex As Exception
            MsgBox("失敗 テーブルクリア" & vbCrLf & ex.Message & vbCrLf & path & vbCrLf & tableName)
        Finally
            If Not db Is Nothing Then
                db.Close()
                db = Nothing
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Renames a column by setting the DAO Field's Name directly, which changes the stored table at
    ''' once; all four arguments must be non-empty.
    ''' </summary>
    Public Sub RenameColumn(ByVal path As String, ByVal tableName As String, ByVal column As String, ByVal newName As String)
        ' 必ず、path, tableName, columnに値が入っていると想定されます。
        If path Is Nothing OrElse path.Length <= 0 OrElse tableName Is Nothing OrElse tableName.Length <= 0 OrElse column Is Nothing OrElse column.Length <= 0 OrElse newName Is Nothing OrElse newName.Length <= 0 Then
            MsgBox("失敗 列の名前変更 ない")
            Return
        End If

        Dim db As dao.Database = Nothing
        Try
            db = New dao.DBEngine().Workspaces(0).OpenDatabase(path, False, False, ";pwd=YOUR_DB_PASSWORD")
            db.TableDefs(tableName).Fields(column).Name = newName
            db.TableDefs(tableName).Fields.Refresh()
        Catch ex As Exception
            MsgBox("失敗 列の名前変更" & vbCrLf & ex.Message & vbCrLf & path & vbCrLf & tableName & vbCrLf & column & vbCrLf & newName)
        Finally
            If Not db Is Nothing Then
                db.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Adds a BIT column with ALTER TABLE, then sets the new field's DisplayControl and Format
    ''' properties. For example, tableName "Items" and column "Active" build "ALTER TABLE [Items]
    ''' ADD COLUMN [Active] BIT"; the brackets let names that contain spaces work.
    ''' </summary>
    Public Sub CreateTableBit(ByVal path As String, ByVal tableName As String, ByVal column As String)
        ' 必ず、path, tableName, columnに値が入っていると想定されます。
        If path Is Nothing OrElse path.Length <= 0 OrElse tableName Is Nothing OrElse tableName.Length <= 0 OrElse column Is Nothing OrElse column.Length <= 0 Then
            MsgBox("失敗 位置 パスか問合分がない")
            Return
        End If
        Dim sql As String = "ALTER TABLE [" & tableName & "] ADD COLUMN [" & column & "] BIT"
        Dim db As dao.Database = Nothing
        Try
            db = New dao.DBEngine().Workspaces(0).OpenDatabase(path, False, False, ";pwd=YOUR_DB_PASSWORD")
            db.Execute(sql)
            ' The refresh comes before the field is looked up by name on the next line, so the
            ' cached collection lists the new column.
            db.TableDefs(tableName).Fields.Refresh()

            ' チェックボックスの設定
            Dim field As dao.Field = db.TableDefs(tableName).Fields(column)
            Dim prop As dao.Property
            Dim hasDisplay As Boolean = False
            Dim hasFormat As Boolean = False
            ' In DAO these properties do not exist on a field until they are created, and reading
            ' a missing one raises an error, so the loop checks for them first.
            For Each prop In field.Properties
                If prop.Name = "DisplayControl" Then
                    hasDisplay = True
                End If
                If prop.Name = "Format" Then
                    hasFormat = True
                End If
            Next

            ' An existing property is overwritten; a missing one is created with an explicit type
            ' and then appended.
            If hasDisplay Then
                field.Properties("DisplayControl").Value = 106
            Else
                prop = field.CreateProperty
                prop.Name = "DisplayControl"
                prop.Type = dao.DataTypeEnum.dbInteger
                prop.Value = 106
                field.Properties.Append(prop)
                prop = Nothing
            End If
            If hasFormat Then
                field.Properties("Format").Value = "Yes/No"
            Else
                prop = field.CreateProperty
                prop.Name = "Format"
                prop.Type = dao.DataTypeEnum.dbText
                prop.Value = "Yes/No"
                field.Properties.Append(prop)
                prop = Nothing
            End If

            db.TableDefs(tableName).Fields.Refresh()
        Catch ex As Exception
            MsgBox("失敗 位置" & vbCrLf & ex.Message & vbCrLf & path & vbCrLf & sql)
        Finally
            If Not db Is Nothing Then
                db.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Runs any statement through DAO. Only path and query are required; a non-empty tableName adds
    ''' a refresh of that table's fields, and a column as well moves that column to ordinal pos.
    ''' </summary>
    Public Sub CreateTable1(ByVal path As String, ByVal query As String, ByVal tableName As String, ByVal column As String, ByVal pos As Integer)
        ' 必ず、pathとqueryに値が入っていると想定されます。
        If path Is Nothing OrElse path.Length <= 0 OrElse query Is Nothing OrElse query.Length <= 0 Then
            MsgBox("失敗 位置 パスか問合分がない")
            Return
        End If
        Dim db As dao.Database = Nothing
        Try
            db = New dao.DBEngine().Workspaces(0).OpenDatabase(path, False, False, ";pwd=YOUR_DB_PASSWORD")
            db.Execute(query)
            ' 引数にテーブル名が渡された場合（CREATE TABLEの場合、TableDefsの作成を行う）
            If Not tableName Is Nothing AndAlso tableName.Length > 0 Then
                db.TableDefs.Item(tableName).Fields.Refresh()
            End If

            ' 引数にカラム名と0以上の数値が渡された場合(ALTER TABLE ADD COLUMNの場合、カラムの位置変更を行う)
            If Not tableName Is Nothing AndAlso tableName.Length > 0 Then
                ' Example: query "ALTER TABLE T ADD COLUMN C TEXT", tableName "T", column "C" and
                ' pos 1 set the OrdinalPosition of C to 1. A pos below -1 or an empty column skips
                ' the move.
                If Not column Is Nothing AndAlso column.Length > 0 AndAlso pos >= -1 Then
                    ' OrdinalPosition changes only the order in which fields are listed, not the
                    ' stored data.
                    db.TableDefs.Item(tableName).Fields(column).OrdinalPosition = pos
                    db.TableDefs.Item(tableName).Fields.Refresh()
                End If
            End If
        Catch ex As Exception
            MsgBox("失敗 位置" & vbCrLf & ex.Message & vbCrLf & path & vbCrLf & query)
        Finally
            If Not db Is Nothing Then
                db.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' カラムの位置を変更する
    ''' </summary>
    ''' <param name="path">データベースファイルのパス</param>
    ''' <param name="tableName">テーブル名</param>
    ''' <param name="column">カラム名</param>
    ''' <param name="pos">位置</param>
    ''' <remarks></remarks>
    Public Sub ModifyColumnPos(ByVal path As String, ByVal tableName As String, ByVal column As String, ByVal pos As Integer)
        ' 必ず、path, tableName, columnに値が入っていると想定されます。
        If path Is Nothing OrElse path.Length <= 0 OrElse tableName Is Nothing OrElse tableName.Length <= 0 OrElse column Is Nothing OrElse column.Length <= 0 OrElse pos < -1 Then
            ' Invalid arguments return silently, with no message, unlike the other methods.
            Return
        End If
        ' Access
        Dim db As dao.Database = New dao.DBEngine().Workspaces(0).OpenDatabase(path, False, False, ";pwd=YOUR_DB_PASSWORD")
        Try
            db.TableDefs.Item(tableName).Fields(column).OrdinalPosition = pos
            db.TableDefs.Item(tableName).Fields.Refresh()
            MsgBox("完了 位置")
        Finally
            db.Close()
        End Try
    End Sub


    ''' <summary>
    ''' テーブルの作成をする
    ''' </summary>
    ''' <param name="path">データベースファイルのパス</param>
    ''' <param name="commandText">SQL文字列</param>
    ''' <param name="tableName">テーブル名</param>
    ''' <param name="column">カラム名</param>
    ''' <param name="pos">位置</param>
    ''' <remarks></remarks>
    Public Sub CreateTable3(ByVal path As String, ByVal commandText As String, ByVal tableName As String, ByVal column As String, ByVal pos As Integer)
        ' Access
        Dim access As dao.DBEngine = New dao.DBEngine
        ' Follows the same sequence as CreateTable1 but checks no arguments and has no Catch, so a
        ' failing statement or a missing table or column throws to the caller after the database
        ' is closed.
        Dim strQuery As String

        Dim workspace As dao.Workspace
        workspace = access.Workspaces(0)

        Dim db As dao.Database
        strQuery = ""

        db = workspace.OpenDatabase(path, False, False, ";pwd=YOUR_DB_PASSWORD")
        Try
            strQuery = commandText

            db.Execute(strQuery)
            db.TableDefs.Item(tableName).Fields.Refresh()
            db.TableDefs.Item(tableName).Fields(column).OrdinalPosition = pos
            db.TableDefs.Item(tableName).Fields.Refresh()

            MsgBox("完了 位置")
        Finally
            db.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs a statement over OleDb and, when tableName is given, seeds that table with two rows
    ''' through a DataSet. The seeding expects StoreCode and StoreName columns; if they are absent
    ''' the error appears in the message box.
    ''' </summary>
    Public Sub CreateTable20110404(ByVal path As String, ByVal commandText As String, ByVal tableName As String)
        Dim connection As OleDbConnection = Nothing
        Dim command As OleDbCommand = Nothing

        Try
            Const ProviderString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
            connection = New OleDbConnection(ProviderString & "Data Source=" & path)
            command = New OleDbCommand()

            'SET command property values.
            command.Connection = connection

            command.CommandText = commandText

            'connect to db and execute query.
            connection.Open()
            command.ExecuteNonQuery()

            ' パラメータにテーブル名が与えられている場合初期データを入れます
            If Not tableName Is Nothing AndAlso tableName.Length > 0 Then

                ' データの登録
                Dim myAdapter1 As New OleDbDataAdapter("SELECT * FROM " & tableName, connection)
                Dim myDataSet1 As New DataSet()   ' DataSetオブジェクトの生成
                ' Fill on the open connection loads the current rows and builds the DataTable
                ' schema, so NewRow gives a row with the table's columns.
                myAdapter1.Fill(myDataSet1, tableName)

                If Not myDataSet1 Is Nothing Then
                    ' 1行追加　田原店
                    Dim myDataRow1 As DataRow = myDataSet1.Tables(tableName).NewRow()
                    ' The row is added before its values are set; this works because it stays in
                    ' the Added state, so Update still inserts it.
                    myDataSet1.Tables(tableName).Rows.Add(myDataRow1)

                    ' 列への値の設定
                    myDataRow1("StoreCode") = 1
                    myDataRow1("StoreName") = "田原店"
                    myDataRow1 = myDataSet1.Tables(tableName).NewRow()
                    myDataSet1.Tables(tableName).Rows.Add(myDataRow1)
                    myDataRow1("StoreCode") = 2
                    myDataRow1("StoreName") = "赤石店"

                    ' Attaching the builder lets it generate the INSERT command that Update needs
                    ' for the added rows.
                    Dim myCommandBuilder1 As New OleDbCommandBuilder()
                    myCommandBuilder1.DataAdapter = myAdapter1
                    ' Update sends one INSERT for each added row, here the rows with StoreCode 1
                    ' and 2.
                    myAdapter1.Update(myDataSet1, tableName)
                End If
            End If

            MsgBox("完了")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Not connection Is Nothing Then
                connection.Close()
            End If
        End Try
    End Sub

#Region "2013/09/20 名称変更"


    ''' <summary>
    ''' Makes a fixed change to OutStoreSlipMaster in outstore.mdb. It turns on UnicodeCompression
    ''' for Notes, trims trailing whitespace from every Notes value, writes the rows back, then
    ''' compacts the file. The relative path resolves against the process's current directory.
    ''' </summary>
    Public Sub modfy20130920()
        Dim db As dao.Database = Nothing
        Try
            Dim path As String = ".\..\data\db\outstore.mdb"
            Dim tableName As String = "OutStoreSlipMaster"
            db = New dao.DBEngine().Workspaces(0).OpenDatabase(path, False, False, ";pwd=YOUR_DB_PASSWORD")

            ' UnicodeCompressionの設定
            Dim field As dao.Field = db.TableDefs(tableName).Fields("Notes")
            Dim prop As dao.Property
            Dim hasDisplay As Boolean = False
            ' As in CreateTableBit, the property may not exist yet, so it is found by scanning
            ' before it is set or created.
            For Each prop In field.Properties
                If prop.Name = "UnicodeCompression" Then
                    hasDisplay = True
                    Exit For
                End If
            Next

            If hasDisplay Then
                field.Properties("UnicodeCompression").Value = True
            Else
                prop = field.CreateProperty
                prop.Name = "UnicodeCompression"
                prop.Type = dao.DataTypeEnum.dbBoolean
                prop.Value = True
                field.Properties.Append(prop)
                prop = Nothing
            End If
            db.TableDefs(tableName).Fields.Refresh()
            ' The DAO database is closed before the OleDb work and compaction below, which need
            ' the file free of that open handle.
            db.Close()
            db = Nothing


            ' 既存データの空白が入っているため、スペースを引く
            ' ブログに登録する場合にエラー
            Dim myConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source=" & path)
            Dim myAdapter As New OleDbDataAdapter("SELECT * FROM " & tableName, myConnection)
            Dim myDataSet As New DataSet()   ' DataSetオブジェクトの生成
            ' Fill and, later, Update open and close myConnection themselves because it starts
            ' closed, so no connection stays open during compaction.
            myAdapter.Fill(myDataSet, tableName)

            If Not myDataSet Is Nothing Then
                Dim row As DataRow() = myDataSet.Tables("OutStoreSlipMaster").Select()
                If row Is Nothing = False AndAlso row.Length > 0 Then
                    For i As Integer = 0 To row.Length - 1
                        ' Nulls become empty strings and other values lose trailing whitespace, so
                        ' "ABC  " becomes "ABC".
                        If row(i).Item("Notes") Is System.DBNull.Value Then
                            row(i).Item("Notes") = ""
                        Else
                            row(i).Item("Notes") = row(i).Item("Notes").ToString.TrimEnd()
                        End If
                    Next

                    ' The builder derives the UPDATE command from the SELECT, which it can do only
                    ' when the result includes a primary key.
                    Dim myCommandBuilder As New OleDbCommandBuilder()
                    myCommandBuilder.DataAdapter = myAdapter
                    myAdapter.Update(myDataSet, tableName)

                    ' *** comores_01.3 2009/12/13 Add Start ---------------------------------------------------------------------------
                    ' <MDB_COMPACT> データベースをコンパクト
                    Dim je As JRO.JetEngine = New JRO.JetEngineClass()
                    Const cnnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Data Source="
                    Dim destDB As String = path & ".cmp"
                    Try
                        ' destDBが存在している場合は削除
                        Try
                            If File.Exists(destDB) Then File.Delete(destDB)
                        Catch ex As Exception
                        End Try

                        '元のデータベースをコンパクトし、destDBとしてコピーする
                        je.CompactDatabase(cnnStr & path, cnnStr & destDB)

                        'コピーしたデータベースで元のデータベースを上書きする
                        File.Copy(destDB, path, True)

                    Catch ex As Exception
                    Finally
                        Try
                            If File.Exists(destDB) Then File.Delete(destDB)
                        Catch ex As Exception
                        End Try
                    End Try
                    ' *** comores_01.3 2009/12/13 Add End ---------------------------------------------------------------------------
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' This Close runs only when an error came before the earlier Close, because db is set
            ' to Nothing after that Close.
            If Not db Is Nothing Then
                db.Close()
            End If
        End Try
    End Sub

#End Region

    Private Sub temp()
    End Sub

End Class
