' Stand-in for the Jet/Access engine behind System.Data.OleDb (no Jet on Linux; Mono's OleDb throws).
' The classes the code calls, with the members it calls, hand the work on to SQLite through
' Mono.Data.Sqlite: one SQLite file at each .mdb path, columns filled with Jet's CLR types.
' Friend, so the copies compiled into several assemblies do not clash; Public in MailSend, whose
' public forms take an adapter (JET_PUBLIC, set by stubs/Jet.targets).
Imports System.Data
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

#If JET_PUBLIC Then
    Public Class OleDbConnection
#Else
    Friend Class OleDbConnection
#End If
        Implements IDisposable

        Private _connectionString As String = ""
        Friend Sqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>Jet's keys: Data Source is kept (a Windows path, resolved against the working folder); Provider, Mode, Jet OLEDB:* are dropped.</summary>
        Public Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                _connectionString = value
                Dim source As String = ""
                For Each part As String In value.Split(";"c)
                    Dim i As Integer = part.IndexOf("="c)
                    If i > 0 AndAlso String.Equals(part.Substring(0, i).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                        source = part.Substring(i + 1).Trim()
                    End If
                Next
                Dim fullPath As String = Path.GetFullPath(Path.Combine(Environment.CurrentDirectory, source.Replace("\"c, "/"c)))
                Sqlite = New SqliteConnection("Data Source=" & fullPath & ";FailIfMissing=True;Journal Mode=Delete;Pooling=False")
            End Set
        End Property

        Public Sub Open()
            Try
                Sqlite.Open()
                Using cmd As New SqliteCommand("PRAGMA busy_timeout=10000", Sqlite)
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Sub

        ''' <summary>Opens a closed connection for Fill and Update; True when it did.</summary>
        Friend Function OpenIfClosed() As Boolean
            If Sqlite.State = ConnectionState.Open Then Return False
            Open()
            Return True
        End Function

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

#If JET_PUBLIC Then
    Public Class OleDbCommand
#Else
    Friend Class OleDbCommand
#End If
        Public Property Connection As OleDbConnection
        Public Property CommandText As String

        Public Sub New()
        End Sub

        Public Sub New(commandText As String, connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        ''' <summary>ALTER DATABASE PASSWORD changes nothing (SQLite files have none); ALTER TABLE ... ALTER COLUMN rebuilds the table with the column's new type.</summary>
        Public Function ExecuteNonQuery() As Integer
            Try
                If Regex.IsMatch(CommandText, "^\s*ALTER\s+DATABASE\s+PASSWORD\b", RegexOptions.IgnoreCase) Then
                    If Connection.Sqlite.State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
                    Return 0
                End If
                Dim m As Match = Regex.Match(CommandText, "^\s*ALTER\s+TABLE\s+\[?([^\]\s]+)\]?\s+ALTER\s+COLUMN\s+\[?([^\]\s]+)\]?\s+(.+?)\s*;?\s*$", RegexOptions.IgnoreCase)
                If m.Success Then Return AlterColumn(m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value)
                Using cmd As New SqliteCommand(CommandText, Connection.Sqlite)
                    Return cmd.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Private Function AlterColumn(table As String, column As String, newType As String) As Integer
            Dim createSql As String
            Using cmd As New SqliteCommand("SELECT sql FROM sqlite_master WHERE type='table' AND name=@name", Connection.Sqlite)
                cmd.Parameters.AddWithValue("@name", table)
                createSql = TryCast(cmd.ExecuteScalar(), String)
            End Using
            If createSql Is Nothing Then Throw New OleDbException("Table '" & table & "' does not exist.", Nothing)
            Dim columnDef As New Regex("(?<=[(,]\s*)(\[" & Regex.Escape(column) & "\]|""" & Regex.Escape(column) & """|" & Regex.Escape(column) & "\b)\s+\w+(\s*\(\s*\d+\s*\))?", RegexOptions.IgnoreCase)
            If Not columnDef.IsMatch(createSql) Then Throw New OleDbException("Column '" & column & "' does not exist.", Nothing)
            createSql = columnDef.Replace(createSql, "$1 " & newType, 1)
            createSql = Regex.Replace(createSql, "^\s*CREATE\s+TABLE\s+(\[[^\]]+\]|""[^""]+""|\S+)", "CREATE TABLE [" & table & "_alter]", RegexOptions.IgnoreCase)
            Using tx As SqliteTransaction = Connection.Sqlite.BeginTransaction()
                For Each sql As String In {createSql, "INSERT INTO [" & table & "_alter] SELECT * FROM [" & table & "]", "DROP TABLE [" & table & "]", "ALTER TABLE [" & table & "_alter] RENAME TO [" & table & "]"}
                    Using cmd As New SqliteCommand(sql, Connection.Sqlite, tx)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                tx.Commit()
            End Using
            Return 0
        End Function
    End Class

#If JET_PUBLIC Then
    Public Class OleDbDataAdapter
#Else
    Friend Class OleDbDataAdapter
#End If
        Private ReadOnly _selectText As String
        Private ReadOnly _connection As OleDbConnection
        Friend HasBuilder As Boolean

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            _selectText = selectCommandText
            _connection = selectConnection
        End Sub

        ''' <summary>Fills the table with Jet's column types; opens and closes a closed connection.</summary>
        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            Dim opened As Boolean = _connection.OpenIfClosed()
            Dim count As Integer = 0
            Try
                Using cmd As New SqliteCommand(_selectText, _connection.Sqlite)
                    Using reader As SqliteDataReader = cmd.ExecuteReader()
                        Dim table As DataTable = If(dataSet.Tables(srcTable), dataSet.Tables.Add(srcTable))
                        Dim types(reader.FieldCount - 1) As Type
                        For i As Integer = 0 To reader.FieldCount - 1
                            types(i) = ColumnType(reader, i)
                            If Not table.Columns.Contains(reader.GetName(i)) Then table.Columns.Add(reader.GetName(i), types(i))
                        Next
                        Dim values(reader.FieldCount - 1) As Object
                        table.BeginLoadData()
                        While reader.Read()
                            For i As Integer = 0 To reader.FieldCount - 1
                                values(i) = ToJet(reader.GetValue(i), types(i))
                            Next
                            table.LoadDataRow(values, True)
                            count += 1
                        End While
                        table.EndLoadData()
                    End Using
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            Finally
                If opened Then _connection.Close()
            End Try
            Return count
        End Function

        ''' <summary>Writes the changed rows through the builder's commands, keyed on the table's primary key.</summary>
        Public Function Update(dataSet As DataSet, srcTable As String) As Integer
            Dim opened As Boolean = _connection.OpenIfClosed()
            Try
                Using adapter As New SqliteDataAdapter(_selectText, _connection.Sqlite)
                    Dim builder As SqliteCommandBuilder = Nothing
                    If HasBuilder Then builder = New SqliteCommandBuilder(adapter) With {.ConflictOption = ConflictOption.OverwriteChanges}
                    Return adapter.Update(dataSet, srcTable)
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            Finally
                If opened Then _connection.Close()
            End Try
        End Function

        ''' <summary>Jet's CLR type for a declared column type; aggregates (no declared type) take their source column's.</summary>
        Private Function ColumnType(reader As SqliteDataReader, i As Integer) As Type
            Dim declared As String = reader.GetDataTypeName(i)
            Dim aggregate As Match = Regex.Match(_selectText, "\b(MAX|MIN)\s*\(\s*\[?([^\])]+?)\]?\s*\)\s+AS\s+\[?" & Regex.Escape(reader.GetName(i)) & "\b", RegexOptions.IgnoreCase)
            If aggregate.Success Then
                Dim from As Match = Regex.Match(_selectText, "\bFROM\s+\[?([^\]\s]+)", RegexOptions.IgnoreCase)
                Using cmd As New SqliteCommand("SELECT type FROM pragma_table_info(@t) WHERE name=@c", _connection.Sqlite)
                    cmd.Parameters.AddWithValue("@t", from.Groups(1).Value)
                    cmd.Parameters.AddWithValue("@c", aggregate.Groups(2).Value)
                    declared = Convert.ToString(cmd.ExecuteScalar())
                End Using
            End If
            Select Case Regex.Replace(declared, "\(.*$", "").Trim().ToUpperInvariant()
                Case "BYTE", "TINYINT" : Return GetType(Byte)
                Case "SHORT", "SMALLINT" : Return GetType(Short)
                Case "LONG", "INT", "INTEGER", "COUNTER", "AUTOINCREMENT" : Return GetType(Integer)
                Case "SINGLE", "REAL" : Return GetType(Single)
                Case "DOUBLE", "FLOAT", "NUMBER" : Return GetType(Double)
                Case "CURRENCY", "MONEY", "DECIMAL", "NUMERIC" : Return GetType(Decimal)
                Case "DATETIME", "DATE", "TIME" : Return GetType(DateTime)
                Case "BIT", "YESNO", "LOGICAL", "BOOLEAN" : Return GetType(Boolean)
                Case "TEXT", "MEMO", "VARCHAR", "CHAR", "LONGTEXT" : Return GetType(String)
            End Select
            Return reader.GetFieldType(i)
        End Function

        ''' <summary>Jet's Yes/No is never Null.</summary>
        Private Shared Function ToJet(value As Object, type As Type) As Object
            If value Is DBNull.Value Then Return If(type Is GetType(Boolean), False, value)
            If value.GetType() Is type Then Return value
            If type Is GetType(DateTime) AndAlso TypeOf value Is String Then Return DateTime.Parse(CStr(value), CultureInfo.InvariantCulture)
            Return Convert.ChangeType(value, type, CultureInfo.InvariantCulture)
        End Function
    End Class

#If JET_PUBLIC Then
    Public Class OleDbCommandBuilder
#Else
    Friend Class OleDbCommandBuilder
#End If
        Private _adapter As OleDbDataAdapter

        ''' <summary>The adapter whose Update then writes inserts, updates and deletes.</summary>
        Public Property DataAdapter As OleDbDataAdapter
            Get
                Return _adapter
            End Get
            Set(value As OleDbDataAdapter)
                _adapter = value
                If value IsNot Nothing Then value.HasBuilder = True
            End Set
        End Property
    End Class

#If JET_PUBLIC Then
    Public NotInheritable Class OleDbException
#Else
    Friend NotInheritable Class OleDbException
#End If
        Inherits DbException

        Friend Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

End Namespace
