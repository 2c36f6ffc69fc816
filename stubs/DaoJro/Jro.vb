' Stand-in for JRO (the Jet replication objects, Windows COM). CompactDatabase hands on to the SQLite
' file that the Jet stand-in keeps at the source .mdb path and writes the compacted copy at the
' destination path with VACUUM INTO, through Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace Global.JRO

    Public Class JetEngine
        ''' <summary>Both arguments are Jet connection strings; only their Data Source is used.</summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Dim source As String = DataSource(SourceConnection)
            Using cn As New SqliteConnection("Data Source=" & source & ";FailIfMissing=True")
                cn.Open()
                Using cmd As New SqliteCommand("VACUUM INTO @dest", cn)
                    cmd.Parameters.AddWithValue("@dest", DataSource(Destconnection))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Private Shared Function DataSource(ByVal connection As String) As String
            Dim m = System.Text.RegularExpressions.Regex.Match(connection, "Data Source\s*=\s*([^;]*)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return m.Groups(1).Value.Trim().Replace("\"c, "/"c)
        End Function
    End Class

    Public Class JetEngineClass
        Inherits JetEngine
    End Class

End Namespace
