' Stand-in for DAO (the Jet engine's COM object model, Windows only). It hands the work on to the
' SQLite file that the Jet stand-in keeps at each .mdb path, through Mono.Data.Sqlite: Execute runs
' the SQL ("DELETE * FROM t" as "DELETE FROM t"), renaming a field renames the column. Access field
' properties and ordinal positions have no SQLite counterpart and change nothing.
Imports Mono.Data.Sqlite

Namespace Global.dao

    Public Enum DataTypeEnum
        dbBoolean = 1
        dbInteger = 3
        dbText = 10
    End Enum

    Public Class DBEngine
        Public ReadOnly Property Workspaces(ByVal Item As Object) As Workspace
            Get
                Return New Workspace()
            End Get
        End Property
    End Class

    Public Class DBEngineClass
        Inherits DBEngine
    End Class

    Public Class Workspace
        ''' <summary>The password in Connect does not apply to the SQLite file.</summary>
        Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal Connect As Object = Nothing) As Database
            Return New Database(Name)
        End Function
    End Class

    Public Class Database
        Private ReadOnly path As String

        Friend Sub New(ByVal name As String)
            path = name.Replace("\"c, "/"c)
        End Sub

        ''' <summary>One connection per statement, closed at once, so the file can be copied whole afterwards.</summary>
        Public Sub Execute(ByVal Query As String, Optional ByVal Options As Object = Nothing)
            Dim sql As String = System.Text.RegularExpressions.Regex.Replace(Query, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Using cn As New SqliteConnection("Data Source=" & path & ";FailIfMissing=True")
                cn.Open()
                Using cmd As New SqliteCommand(sql, cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Public ReadOnly Property TableDefs As TableDefs
            Get
                Return New TableDefs(Me)
            End Get
        End Property

        Public Sub Close()
        End Sub
    End Class

    Public Class TableDefs
        Private ReadOnly db As Database

        Friend Sub New(ByVal db As Database)
            Me.db = db
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As TableDef
            Get
                Return New TableDef(db, CStr(Index))
            End Get
        End Property
    End Class

    Public Class TableDef
        Friend ReadOnly Database As Database
        Friend ReadOnly Name As String

        Friend Sub New(ByVal db As Database, ByVal name As String)
            Database = db
            Me.Name = name
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property
    End Class

    Public Class Fields
        Private ReadOnly table As TableDef

        Friend Sub New(ByVal table As TableDef)
            Me.table = table
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return New Field(table, CStr(Index))
            End Get
        End Property

        ''' <summary>The fields are read from the file each time, so there is nothing to refresh.</summary>
        Public Sub Refresh()
        End Sub
    End Class

    Public Class Field
        Private ReadOnly table As TableDef
        Private fieldName As String

        Friend Sub New(ByVal table As TableDef, ByVal name As String)
            Me.table = table
            fieldName = name
        End Sub

        Public Property Name As String
            Get
                Return fieldName
            End Get
            Set(ByVal value As String)
                table.Database.Execute("ALTER TABLE [" & table.Name & "] RENAME COLUMN [" & fieldName & "] TO [" & value & "]")
                fieldName = value
            End Set
        End Property

        Public Property OrdinalPosition As Integer

        Public ReadOnly Property Properties As New Properties()

        Public Function CreateProperty(Optional ByVal Name As Object = Nothing, Optional ByVal Type As Object = Nothing, Optional ByVal Value As Object = Nothing) As [Property]
            Return New [Property]()
        End Function
    End Class

    Public Class Properties
        Implements IEnumerable

        Private ReadOnly list As New List(Of [Property])

        Default Public ReadOnly Property Item(ByVal Index As Object) As [Property]
            Get
                Return list.First(Function(p) p.Name = CStr(Index))
            End Get
        End Property

        Public Sub Append(ByVal [Object] As Object)
            list.Add(CType([Object], [Property]))
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class [Property]
        Public Property Name As String
        Public Property Type As DataTypeEnum
        Public Property Value As Object
    End Class

End Namespace
