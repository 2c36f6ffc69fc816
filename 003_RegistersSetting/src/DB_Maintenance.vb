' Maintenance routines for the Jet (Access) databases behind the DB class. They find goods that
' share a JAN code, pause and resume the shared data flags, compact and back up mdb files, change
' database passwords and reload the mail number table. The shared data is guarded by lock objects
' (syncObject, syncMail and others) and flags. FindMultiPlu works only while objFlg is 0, and
' UpdateMailNumber swaps data only while mailFlg is 0, so SetPause(True) holds both off. The
' backup methods copy data into a dated backup folder and into master, stripping the database
' password through AccessMdbPasswd when Config.GetBackupPW is nonzero.
Option Strict On
Imports System.Data.OleDb
Partial Public Class DB


    ' 商品マスタ

    Public Delegate Sub OpenedEventHandler(ByVal ret As Integer)

    ''' <summary>
    ''' For each goods row with a positive GoodsCode and a positive JanCode1, it finds the other
    ''' rows whose JanCode1 or JanCode2 equals that JAN. Each such group appends one slot to both
    ''' ByRef arrays: goodsCode1 gets the scanned code, and goodsCode2 gets an inner array of the
    ''' matching codes. Example: goods 100 has JanCode1 4901 and goods 200 has JanCode2 4901.
    ''' Scanning 100 appends 100 to goodsCode1 and {200} to goodsCode2. It returns -1 when paused or
    ''' no data set is loaded, 0 after the scan and 12561 on an exception.
    ''' </summary>
    Public Shared Function FindMultiPlu(ByRef goodsCode1() As Double, ByRef goodsCode2()() As Double) As Integer
        SyncLock syncObject
            Dim ret As Integer = -1
            If objFlg = 0 Then
                If _goodsDataSet IsNot Nothing Then
                    Try
                        Dim rows() As DataRow = _goodsDataSet.Tables("GoodsMaster").Select()
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            Dim goodsCode As Double = 0
                            Dim janCode1 As Double = 0
                            Dim dblValue As Double = 0
                            For i As Integer = 0 To rows.Length - 1
                                If rows(i)("GoodsCode") IsNot DBNull.Value AndAlso Double.TryParse(rows(i)("GoodsCode").ToString(), goodsCode) Then
                                    If goodsCode > 0 Then
                                        If rows(i)("JanCode1") IsNot DBNull.Value AndAlso Double.TryParse(rows(i)("JanCode1").ToString(), janCode1) Then
                                            If janCode1 > 0 Then
                                                ' The filter compares the columns as quoted strings,
                                                ' so the Double values are turned into text by the
                                                ' concatenation. The GoodsCode<> term keeps the
                                                ' scanned row out of its own matches.
                                                Dim rows2() As DataRow = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode<>'" & goodsCode & "' AND (JanCode1='" & janCode1 & "' OR JanCode2='" & janCode1 & "')")
                                                If rows2 IsNot Nothing AndAlso rows2.Length > 0 Then
                                                    If goodsCode1 IsNot Nothing AndAlso goodsCode1.Length > 0 Then
                                                        ReDim Preserve goodsCode1(goodsCode1.Length)
                                                        ReDim Preserve goodsCode2(goodsCode2.Length)
                                                        ReDim Preserve goodsCode2(goodsCode2.Length - 1)(CInt(rows2.Length - 1))
                                                    Else
                                                        ' This is the first group found, so both outer
                                                        ' arrays start with a single slot. Any earlier
                                                        ' contents of an empty or null goodsCode1 are
                                                        ' replaced.
                                                        ReDim goodsCode1(0)
                                                        ReDim goodsCode2(0)
                                                        ReDim Preserve goodsCode2(0)(CInt(rows2.Length - 1))
                                                    End If

                                                    For j As Integer = 0 To rows2.Length - 1
                                                        ' Every pass writes the same scanned code to the
                                                        ' last outer slot; only the inner index j changes,
                                                        ' filling one entry per matching row.
                                                        goodsCode1(goodsCode1.Length - 1) = goodsCode
                                                        goodsCode2(goodsCode2.Length - 1)(CInt(j)) = CDbl(rows2(j)("GoodsCode"))
                                                    Next
                                                End If
                                            End If
                                        End If
                                    End If

                                End If
                            Next
                        End If

                        ' The result is 0 whether or not any duplicates were found; callers tell
                        ' the cases apart by the array lengths.
                        ret = 0
                    Catch ex As Exception
                        ret = 12561
                        MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.EXCEPTION_TYPE)
                    End Try
                End If
            End If
            Return ret
        End SyncLock
    End Function

    ''' <summary>
    ''' Sets all five flags to 1 (pause) or 0 (resume), each under its own lock. The pause order
    ''' runs mail, point, version, timecard, object, and resuming runs the reverse, so objFlg is the
    ''' last flag set and the first cleared.
    ''' </summary>
    Public Shared Sub SetPause(ByVal value As Boolean)
        If value Then
            SyncLock syncMail
                mailFlg = 1
            End SyncLock
            SyncLock syncPoint
                ptFlg = 1
            End SyncLock

            SyncLock syncVersion
                versionFlg = 1
            End SyncLock

            SyncLock syncTimecard
                timecardFlg = 1
            End SyncLock

            SyncLock syncObject
                objFlg = 1
            End SyncLock

        Else
            SyncLock syncObject
                objFlg = 0
            End SyncLock
            SyncLock syncTimecard
                timecardFlg = 0
            End SyncLock
            SyncLock syncVersion
                versionFlg = 0
            End SyncLock
            SyncLock syncPoint
                ptFlg = 0
            End SyncLock
            SyncLock syncMail
                mailFlg = 0
            End SyncLock
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when all five flags are 1. A partly applied SetPause, such as only mailFlg
    ''' set so far, reads as not paused.
    ''' </summary>
    Public Shared Function GetPause() As Boolean
        If objFlg = 1 Then
            If timecardFlg = 1 Then
                If versionFlg = 1 Then
                    If ptFlg = 1 Then
                        If mailFlg = 1 Then
                            Return True
                        End If
                    End If
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    '''  列の名前を変更します。
    ''' </summary>
    ''' <param name="path">  mdbのパス
    ''' </param>
    ''' <param name="tableName">  テーブル名
    ''' </param>
    ''' <param name="column">  列名
    ''' </param>
    ''' <param name="newName">  新しい列名
    ''' </param>
    Public Sub RenameColumn(ByVal path As String, ByVal tableName As String, ByVal column As String, ByVal newName As String)
        ' All four arguments must be non-empty; otherwise no database is opened and only a failure
        ' message is shown. The outcome is reported by message box, not by a return value.
        If path IsNot Nothing AndAlso path.Length > 0 _
            AndAlso tableName IsNot Nothing AndAlso tableName.Length > 0 _
            AndAlso column IsNot Nothing AndAlso column.Length > 0 _
            AndAlso newName IsNot Nothing AndAlso newName.Length > 0 Then
            Dim db As DAO.Database = Nothing
            Try
                Dim dbEngine As DAO.DBEngine = New DAO.DBEngine()
                ' The database is opened with the exclusive and read-only arguments both False,
                ' passing the password through the connect string.
                db = dbEngine.Workspaces(0).OpenDatabase(path, False, False, ";pwd=" & "<DB_PASSWORD>")
                CType(CType(db.TableDefs(tableName), DAO.TableDef).Fields(column), DAO.Field).Name = newName
                ' Refreshes the Fields collection so it reflects the renamed column.
                CType(db.TableDefs(tableName), DAO.TableDef).Fields.Refresh()
                MsgBox("完了 列の名前変更" & vbCrLf & path & vbCrLf & tableName & vbCrLf & column & vbCrLf & newName)
            Catch ex As Exception
                MsgBox("失敗 列の名前変更" & vbCrLf & ex.Message & vbCrLf & path & vbCrLf & tableName & vbCrLf & column & vbCrLf & newName)
            Finally
                ' The Finally closes the database whether or not the rename succeeded.
                If db IsNot Nothing Then
                    db.Close()
                End If
            End Try
        Else
            MsgBox("失敗 列の名前変更 ない")
        End If

    End Sub
    ''' <summary>
    ''' Compacts sourceDB, a path relative to appPath, into a temporary file with ".cmp" appended,
    ''' then copies the result over the original. Example: "db\goods.mdb" is compacted to
    ''' "db\goods.mdb.cmp". It holds syncObject throughout and returns 0 on success or 2 on any
    ''' failure.
    ''' </summary>
    Public Shared Function CompactMdb(ByVal sourceDB As String) As Integer
        SyncLock syncObject
            Dim iRet As Integer = -1
            Dim J As New JRO.JetEngine
            Dim cmpDB As String = sourceDB & ".cmp"
            Try
                Try
                    ' A leftover temporary file from an earlier run is removed first because the
                    ' compaction target must not already exist. Errors here are ignored and left
                    ' to surface at the compaction step.
                    If IO.File.Exists(My.Computer.FileSystem.CombinePath(appPath, cmpDB)) Then
                        IO.File.Delete(My.Computer.FileSystem.CombinePath(appPath, cmpDB))
                    End If
                Catch ex As Exception
                End Try
                ' Both source and target are given as full connection strings by prefixing
                ' cnString to the paths.
                J.CompactDatabase(cnString & My.Computer.FileSystem.CombinePath(appPath, sourceDB), cnString & My.Computer.FileSystem.CombinePath(appPath, cmpDB))
                System.IO.File.Copy(My.Computer.FileSystem.CombinePath(appPath, cmpDB), My.Computer.FileSystem.CombinePath(appPath, sourceDB), True)
                iRet = 0

            Catch ex As Exception
                iRet = 2
            Finally
                Try
                    ' The temporary file is removed after both success and failure.
                    If IO.File.Exists(My.Computer.FileSystem.CombinePath(appPath, cmpDB)) Then
                        IO.File.Delete(My.Computer.FileSystem.CombinePath(appPath, cmpDB))
                    End If
                Catch ex As Exception
                End Try

            End Try
            Return iRet
        End SyncLock

    End Function


    ''' <summary>
    ''' Copies the whole data folder into a backup subfolder named by the eight-digit
    ''' year-month-day. It also copies to the configured backup path when that path's drive root
    ''' exists, then refreshes master from the backup's db folder. Returns 0 on success, 2 on any
    ''' exception.
    ''' </summary>
    Public Shared Function copy() As Integer
        Dim ret As Integer = -1
        Try
            'バックアップディレクトリにコピー
            Dim nowDate As String = Now.ToString("yyyyMMdd")
            SyncLock syncObject
                My.Computer.FileSystem.CopyDirectory(appPath & ".\..\data", appPath & ".\..\backup\" & nowDate, True)

                Dim backupPath As String = Config.GetBackupPath
                ' The Root.Exists test skips the second copy when the configured drive is not
                ' present.
                If backupPath IsNot Nothing AndAlso backupPath.Length > 0 AndAlso My.Computer.FileSystem.GetDirectoryInfo(backupPath).Root.Exists Then
                    My.Computer.FileSystem.CopyDirectory(appPath & ".\..\data", backupPath & ".\backup\" & nowDate, True)
                End If
            End SyncLock
            If Config.GetBackupPW() = 0 Then
                ' MyCopyDirectory leaves out lock (.ldb), compaction (.cmp) and .oldtemp files, so
                ' copies in progress do not reach master.
                MyCopyDirectory(appPath & ".\..\backup\" & nowDate & "\db", appPath & ".\..\master")
            Else

                ' The databases are staged in backup\db so their password can be cleared there
                ' before they reach master. The return value of AccessMdbPasswd is ignored, so a
                ' file that cannot be opened is still copied unchanged.
                My.Computer.FileSystem.CopyDirectory(appPath & ".\..\backup\" & nowDate & "\db", appPath & ".\..\backup\db", True)
                For Each tempFile As String In System.IO.Directory.GetFiles(appPath & ".\..\backup\db", "*", System.IO.SearchOption.TopDirectoryOnly)
                    AccessMdbPasswd(tempFile, "<DB_PASSWORD>", "")
                Next tempFile
                MyCopyDirectory(appPath & ".\..\backup\db", appPath & ".\..\master")
            End If
            ret = 0
        Catch ex As Exception
            ret = 2
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Single-file form of copy. Returns -1 without copying when filePath is empty or the file does
    ''' not exist, 0 on success and 2 on an exception.
    ''' </summary>
    Public Shared Function copy(ByVal filePath As String) As Integer
        Dim ret As Integer = -1
        Try
            If filePath IsNot Nothing AndAlso filePath.Length > 0 AndAlso My.Computer.FileSystem.FileExists(filePath) Then
                'バックアップディレクトリにコピー
                Dim nowDate As String = Now.ToString("yyyyMMdd") & "\" & IO.Path.GetFileName(filePath)
                SyncLock syncObject
                    ' The destination is the dated folder plus the file name, so each day's
                    ' backups collect in one folder per day.
                    My.Computer.FileSystem.CopyFile(filePath, appPath & ".\..\backup\" & nowDate, True)

                    Dim backupPath As String = Config.GetBackupPath
                    If backupPath IsNot Nothing AndAlso backupPath.Length > 0 AndAlso My.Computer.FileSystem.GetDirectoryInfo(backupPath).Root.Exists Then
                        My.Computer.FileSystem.CopyFile(filePath, backupPath & ".\backup\" & nowDate, True)
                    End If
                End SyncLock
                ' CF⇒PCへのコピーの場合はパスワード解除されているので解除した状態でコピー
                If Config.GetBackupPW() = 0 Then
                    My.Computer.FileSystem.CopyFile(filePath, appPath & ".\..\master\" & IO.Path.GetFileName(filePath), True)
                Else
                    ' The file is staged in backup\db, its password is cleared there, and that
                    ' copy then overwrites the file of the same name in master.
                    My.Computer.FileSystem.CopyFile(filePath, appPath & ".\..\backup\db\" & IO.Path.GetFileName(filePath), True)
                    AccessMdbPasswd(appPath & ".\..\backup\db\" & IO.Path.GetFileName(filePath), "<DB_PASSWORD>", "")
                    My.Computer.FileSystem.CopyFile(appPath & ".\..\backup\db\" & IO.Path.GetFileName(filePath), appPath & ".\..\master\" & IO.Path.GetFileName(filePath), True)
                End If

                ret = 0
            End If
        Catch ex As Exception
            ret = 2
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Copies only the top-level files of sourceDirName; subfolders are not copied, and a file that
    ''' fails to copy is skipped silently.
    ''' </summary>
    Private Shared Sub MyCopyDirectory(ByVal sourceDirName As String, ByVal destDirName As String)
        If Not System.IO.Directory.Exists(destDirName) Then
            System.IO.Directory.CreateDirectory(destDirName)
            ' A newly created destination folder takes the source folder's attributes.
            System.IO.File.SetAttributes(destDirName, System.IO.File.GetAttributes(sourceDirName))
        End If

        ' A trailing separator is added so that the file names can be appended by plain
        ' concatenation.
        If destDirName(destDirName.Length - 1) <> System.IO.Path.DirectorySeparatorChar Then
            destDirName = destDirName & System.IO.Path.DirectorySeparatorChar
        End If

        Dim files As String() = System.IO.Directory.GetFiles(sourceDirName)
        Dim file As String
        For Each file In files
            If IO.Path.GetExtension(file) <> ".ldb" AndAlso IO.Path.GetExtension(file) <> ".cmp" AndAlso IO.Path.GetExtension(file) <> ".oldtemp" Then
                Try
                    System.IO.File.Copy(file, destDirName & System.IO.Path.GetFileName(file), True)
                Catch ex As Exception

                End Try
            End If

        Next file

    End Sub

    ''' <summary>
    ''' Changes or clears a Jet database password. Returns 0 on success, 1 when the path is empty,
    ''' missing or an .ldb file, 2 when opening fails with an OleDbException such as a wrong
    ''' password, 3 for other open failures, and 4 when the ALTER command or anything else throws.
    ''' </summary>
    Public Shared Function AccessMdbPasswd(ByVal mdbPath As String, ByVal oldPassword As String, ByVal newPassword As String) As Integer
        Dim iRet As Integer = 1
        Dim oleCnt As OleDbConnection = Nothing
        Try

            If mdbPath IsNot Nothing AndAlso mdbPath.Length > 0 AndAlso System.IO.File.Exists(mdbPath) Then
                If IO.Path.GetExtension(mdbPath) <> ".ldb" Then
                    oleCnt = New OleDbConnection
                    Dim connectionString As String = ""
                    connectionString += "Provider=Microsoft.Jet.OLEDB.4.0;"
                    connectionString += "Data Source=" & mdbPath & ";"
                    If oldPassword Is Nothing OrElse oldPassword.Length = 0 Then
                        oldPassword = ""
                    End If
                    If newPassword Is Nothing OrElse newPassword.Length = 0 Then
                        newPassword = ""
                    End If
                    ' The password is added to the connection string only when one is given.
                    If oldPassword.Length > 0 Then
                        connectionString += "Jet OLEDB:Database Password=" & oldPassword & ";"
                    End If

                    ' Exclusive mode is required because Jet changes a database password only
                    ' while no one else has the database open.
                    connectionString += "Mode=Share Exclusive;"
                    oleCnt.ConnectionString = connectionString
                    Try
                        oleCnt.Open()
                    Catch ex As OleDbException
                        iRet = 2
                    Catch ex As Exception
                        iRet = 3
                    End Try
                    If iRet = 1 Then
                        ' Jet expects the new password first, then the old one; an empty password
                        ' becomes NULL and the others are bracketed. Example: old "abc" and new ""
                        ' give "ALTER DATABASE PASSWORD NULL [abc]".
                        If oldPassword = "" Then
                            oldPassword = "NULL"
                        Else
                            oldPassword = "[" & oldPassword & "]"
                        End If
                        If newPassword = "" Then
                            newPassword = "NULL"
                        Else
                            newPassword = "[" & newPassword & "]"
                        End If

                        Dim ddl_sql As String = "ALTER DATABASE PASSWORD " & newPassword & " " & oldPassword
                        Dim cmd As New OleDbCommand(ddl_sql, oleCnt)
                        cmd.ExecuteNonQuery()

                        iRet = 0
                    End If
                End If
            End If

        Catch ex As Exception
            iRet = 4
        Finally
            ' The connection is closed and disposed on every path, including open failures.
            If oleCnt IsNot Nothing Then
                oleCnt.Close()
                oleCnt.Dispose()
            End If
        End Try

        Return iRet
    End Function

    ''' <summary>
    ''' Loads the MailNumber table from filePath into a new data set and adapter. Returns -1 for an
    ''' empty or missing path, 0 after replacing the shared pair, 1 when paused and 2 on an
    ''' exception.
    ''' </summary>
    Public Shared Function UpdateMailNumber(ByVal filePath As String) As Integer
        Dim ret As Integer = -1
        Try
            If filePath IsNot Nothing AndAlso filePath.Length > 0 AndAlso My.Computer.FileSystem.FileExists(filePath) Then
                Dim oleCnt As New OleDbConnection(cnString & filePath)
                Dim mailNumberDataAdapter As New OleDbDataAdapter("SELECT * FROM MailNumber", oleCnt)
                Dim ds As New DataSet
                ' Fill opens and closes the connection itself, and the load happens outside the
                ' lock so that only the swap holds syncMail.
                mailNumberDataAdapter.Fill(ds, "MailNumber")
                SyncLock syncMail
                    ' While paused, the freshly loaded data is discarded and the shared data set
                    ' is left unchanged.
                    If mailFlg = 0 Then
                        _mailNumberDataAdapter = mailNumberDataAdapter
                        _mailNumberDataSet = ds
                        ret = 0
                    Else
                        ret = 1
                    End If
                End SyncLock
            End If
        Catch ex As Exception
            ret = 2
        End Try
        Return ret
    End Function

End Class
