Imports System.Runtime.InteropServices

''' <summary>
''' Launcher entry point. It admits one running instance per installation folder, installs a newer
''' build from the download folder when its version file is higher, runs Utility.exe once if utl.arg
''' asks for it, and then starts Register.exe without waiting for it.
''' </summary>
Public Class LiqPos

    ''' <summary>
    ''' エントリ
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub Main()
        ' Declared outside the Try so that the Finally block can close the mutex even when
        ' building the name or creating the mutex throws.
        Dim mymutex As System.Threading.Mutex = Nothing
        Try
            ' The name comes from the parent of the startup folder with spaces, colons and
            ' backslashes removed, plus the product name and "M". For example, "C:\My App" becomes
            ' "CMyApp" followed by the product name and "M". Copies installed under the same
            ' parent share one mutex, while copies under different parents do not block each
            ' other.
            Dim SYNC_NAME As String = System.IO.Path.GetFullPath(Application.StartupPath + "\..").Replace(" ", "").Replace(":", "").Replace("\", "") + Application.ProductName + "M"
            mymutex = New System.Threading.Mutex(False, SYNC_NAME)
            Dim EXE_PATH As String = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar
            ' A timeout of zero tests the mutex without waiting, so a second launch gets False at
            ' once and shows the message below.
            If mymutex.WaitOne(0, False) Then
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                ' 更新版数比較
                Dim ini_nam As String = "z.vr"
                Dim ini As String = EXE_PATH & ini_nam
                ' The update source is a download\Release folder that sits beside the program
                ' folder, and both version files use the same file name.
                Dim newpath As String = EXE_PATH & "..\download\Release\"
                Dim newini As String = newpath & ini_nam
                ' Each of the four fields stays 0 if the file is missing, cannot be read, or has
                ' fewer than four lines, because the exception is swallowed. A line that TryParse
                ' rejects also yields 0.
                Dim preMajorVersion As Integer = 0
                Dim preMinorVersion As Integer = 0
                Dim preMajorRevision As Integer = 0
                Dim preMinorRevision As Integer = 0
                Try
                    Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
                    Dim str() As String = IO.File.ReadAllLines(ini, enc)
                    ' At least four lines are needed: major version, minor version, major revision
                    ' and minor revision, in that order.
                    If str.Length > 3 Then
                        Int32.TryParse(str(0), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, preMajorVersion)
                        Int32.TryParse(str(1), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, preMinorVersion)
                        Int32.TryParse(str(2), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, preMajorRevision)
                        Int32.TryParse(str(3), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, preMinorRevision)
                    End If
                Catch ex As Exception
                End Try
                Dim newMajorVersion As Integer = 0
                Dim newMinorVersion As Integer = 0
                Dim newMajorRevision As Integer = 0
                Dim newMinorRevision As Integer = 0
                Try
                    Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
                    Dim str() As String = IO.File.ReadAllLines(newini, enc)
                    If str.Length > 3 Then
                        Int32.TryParse(str(0), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, newMajorVersion)
                        Int32.TryParse(str(1), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, newMinorVersion)
                        Int32.TryParse(str(2), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, newMajorRevision)
                        Int32.TryParse(str(3), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, newMinorRevision)
                    End If
                Catch ex As Exception
                End Try
                Dim CopyFlag As Boolean = False
                If preMajorVersion <> 0 OrElse preMinorVersion <> 0 OrElse preMajorRevision <> 0 OrElse preMinorRevision <> 0 Then
                    If newMajorVersion <> 0 OrElse newMinorVersion <> 0 OrElse newMajorRevision <> 0 OrElse newMinorRevision <> 0 Then
                        If preMajorVersion < newMajorVersion Then
                            CopyFlag = True
                        ElseIf preMajorVersion = newMajorVersion Then
                            If preMinorVersion < newMinorVersion Then
                                CopyFlag = True
                            ElseIf preMinorVersion = newMinorVersion Then
                                If preMajorRevision < newMajorRevision Then
                                    CopyFlag = True
                                ElseIf preMajorRevision = newMajorRevision Then
                                    If preMinorRevision < newMinorRevision Then
                                        CopyFlag = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' 自動更新
                If CopyFlag = True Then
                    ' Backupor コピー
                    Try
                        ' Before anything is overwritten, the whole program folder is copied to
                        ' backup\<folder name>Old under its parent, replacing any earlier backup.
                        ' A failed backup does not stop the update.
                        My.Computer.FileSystem.CopyDirectory(EXE_PATH, My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.GetParentPath(EXE_PATH), "backup\" & My.Computer.FileSystem.GetDirectoryInfo(EXE_PATH).Name & "Old"), True)
                    Catch ex As Exception
                    End Try
                    Try
                        System.Threading.Thread.Sleep(1000)
                    Catch ex As Exception
                    End Try

                    Try
                        ' The first pass skips LiqPos.exe and z.vr and records any failed file in
                        ' UpdateCopyFailed. The copy continues past failures.
                        MyCopyDirectory(newpath, EXE_PATH)
                    Catch ex As Exception
                        UpdateCopyFailed = True
                    End Try
                    Try
                        System.Threading.Thread.Sleep(1000)
                    Catch ex As Exception
                    End Try

                    ' VR Copy
                    Try
                        ' The full overwrite, which brings in z.vr, runs only when the first pass
                        ' succeeded. If the first pass failed, the installed version file keeps
                        ' the old numbers, so the next launch compares the versions again and
                        ' retries the copy. An IOException here is swallowed after a one-second
                        ' pause.
                        If Not UpdateCopyFailed Then
                            My.Computer.FileSystem.CopyDirectory(newpath, EXE_PATH, True)
                        End If
                    Catch x As System.IO.IOException
                        Try
                            System.Threading.Thread.Sleep(1000)
                        Catch ex As Exception
                        End Try
                    Catch ex As Exception
                    End Try
                    Try
                        System.Threading.Thread.Sleep(1000)
                    Catch ex As Exception
                    End Try
                End If

                ' 実行
                Dim p As System.Diagnostics.Process = Nothing
                ' p holds whichever process was started last, so that the Finally block can
                ' dispose it on every path.
                Try
                    Dim ue As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
                    Dim Utility_exe As String
                    ' Utility    0:Backup 1:Clear 99:Special -:未実施 
                    Utility_exe = My.Computer.FileSystem.CombinePath(EXE_PATH, "Utility.exe")
                    If My.Computer.FileSystem.FileExists(Utility_exe) = True Then
                        ' The whole text of utl.arg is compared exactly, including any trailing
                        ' line break. An empty file, "0" or "-" starts nothing. "99" adds both
                        ' version sets, for example "99 -preVR 1 2 3 4 -newVR 1 2 4 0". Any other
                        ' text is passed to Utility.exe verbatim.
                        Dim Utility_arg As String = My.Computer.FileSystem.CombinePath(EXE_PATH, "utl.arg")
                        If My.Computer.FileSystem.FileExists(Utility_arg) = True Then
                            Dim Utilitytext As String = System.IO.File.ReadAllText(Utility_arg, ue) ' ファイルを読み込む
                            If Utilitytext <> "0" AndAlso Utilitytext.Length <> 0 Then
                                If Utilitytext <> "-" Then
                                    If Utilitytext = "99" Then
                                        p = System.Diagnostics.Process.Start(Utility_exe, Utilitytext & " -preVR " & preMajorVersion & " " & preMinorVersion & " " & preMajorRevision & " " & preMinorRevision & " -newVR " & newMajorVersion & " " & newMinorVersion & " " & newMajorRevision & " " & newMinorRevision)
                                    Else
                                        p = System.Diagnostics.Process.Start(Utility_exe, Utilitytext)
                                    End If
                                    ' The launcher waits for Utility.exe to finish and then writes
                                    ' "-", so the requested utility runs only once until utl.arg
                                    ' is changed again.
                                    p.WaitForExit()

                                    ' 実行済に書き換え
                                    System.IO.File.WriteAllText(Utility_arg, "-", ue)

                                End If
                            End If
                        End If
                    End If

                    ' Register
                    Dim Register_exe As String
                    Register_exe = My.Computer.FileSystem.CombinePath(EXE_PATH, "Register.exe")
                    ' Register.exe is started without waiting. The Utility process object is
                    ' disposed first so that its handle is not lost when p is reused.
                    If My.Computer.FileSystem.FileExists(Register_exe) = True Then
                        If p IsNot Nothing Then
                            p.Dispose()
                            p = Nothing
                        End If
                        p = System.Diagnostics.Process.Start(Register_exe)
                    End If

                Finally
                    If p IsNot Nothing Then
                        p.Close()
                        p.Dispose()
                    End If
                End Try

                ' The mutex is released only in the branch that acquired it. Releasing a mutex the
                ' thread does not own would throw.
                mymutex.ReleaseMutex()
            Else
                '二重起動なのでアプリの開始処理をせずに終了
                MsgBox("既に起動しています")
            End If

        Finally
            If mymutex IsNot Nothing Then
                ' KeepAlive keeps the mutex reachable until this point in Main, so the garbage
                ' collector cannot reclaim it and free the name while the launcher is still
                ' working.
                System.GC.KeepAlive(mymutex)
                mymutex.Close()
                mymutex = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Set to True by MyCopyDirectory or by the Catch around its call. Nothing in this class resets
    ''' it, and it decides whether the second, full copy runs.
    ''' </summary>
    Private Shared UpdateCopyFailed As Boolean = False

    ''' <summary>
    ''' Recursively copies sourceDirName into destDirName, overwriting existing files. It records
    ''' failures in UpdateCopyFailed instead of throwing them.
    ''' </summary>
    Private Shared Sub MyCopyDirectory(ByVal sourceDirName As String, ByVal destDirName As String)
        If Not System.IO.Directory.Exists(destDirName) Then
            System.IO.Directory.CreateDirectory(destDirName)
            ' A newly created destination folder takes the attributes of its source folder.
            ' Folders that already exist keep their own attributes.
            System.IO.File.SetAttributes(destDirName, System.IO.File.GetAttributes(sourceDirName))
        End If

        ' A trailing separator is added so that plain concatenation with a file or folder name
        ' forms a valid child path.
        If destDirName(destDirName.Length - 1) <> System.IO.Path.DirectorySeparatorChar Then
            destDirName = destDirName + System.IO.Path.DirectorySeparatorChar
        End If

        Dim fileName As String
        ' The check is by bare file name, so LiqPos.exe and z.vr are skipped in every subfolder as
        ' well as at the top level.
        For Each fileName In System.IO.Directory.GetFiles(sourceDirName)
            ' LiqPos.exeとz.vrはコピーしない
            If System.IO.Path.GetFileName(fileName) = "LiqPos.exe" OrElse System.IO.Path.GetFileName(fileName) = "z.vr" Then
                Continue For
            End If
            Try
                ' Each file overwrites its target. A failure is recorded, and the loop goes on
                ' with the next file.
                System.IO.File.Copy(fileName, destDirName & System.IO.Path.GetFileName(fileName), True)
            Catch ex As Exception
                UpdateCopyFailed = True
            End Try
        Next fileName

        Dim subdirName As String
        For Each subdirName In System.IO.Directory.GetDirectories(sourceDirName)
            Try
                ' Subfolders are copied through the same method, so the skip rule and failure
                ' recording apply at every depth.
                MyCopyDirectory(subdirName, destDirName & System.IO.Path.GetFileName(subdirName))
            Catch ex As Exception
                UpdateCopyFailed = True
            End Try
        Next subdirName
    End Sub


End Class
