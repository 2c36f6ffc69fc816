Imports System.Runtime.InteropServices

Public Class LiqPos

    ''' <summary>
    ''' エントリ
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub Main()
        Dim mymutex As System.Threading.Mutex = Nothing
        Try
            Dim SYNC_NAME As String = System.IO.Path.GetFullPath(Application.StartupPath + "\..").Replace(" ", "").Replace(":", "").Replace("\", "") + Application.ProductName + "M"
            mymutex = New System.Threading.Mutex(False, SYNC_NAME)
            Dim EXE_PATH As String = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar
            If mymutex.WaitOne(0, False) Then
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                ' 更新版数比較
                Dim ini_nam As String = "z.vr"
                Dim ini As String = EXE_PATH & ini_nam
                Dim newpath As String = EXE_PATH & "..\download\Release\"
                Dim newini As String = newpath & ini_nam
                Dim a1 As Integer = 0
                Dim a2 As Integer = 0
                Dim a3 As Integer = 0
                Dim a4 As Integer = 0
                Try
                    Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
                    Dim str() As String = IO.File.ReadAllLines(ini, enc)
                    If str.Length > 3 Then
                        Int32.TryParse(str(0), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, a1)
                        Int32.TryParse(str(1), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, a2)
                        Int32.TryParse(str(2), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, a3)
                        Int32.TryParse(str(3), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, a4)
                    End If
                Catch ex As Exception
                End Try
                Dim b1 As Integer = 0
                Dim b2 As Integer = 0
                Dim b3 As Integer = 0
                Dim b4 As Integer = 0
                Try
                    Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
                    Dim str() As String = IO.File.ReadAllLines(newini, enc)
                    If str.Length > 3 Then
                        Int32.TryParse(str(0), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, b1)
                        Int32.TryParse(str(1), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, b2)
                        Int32.TryParse(str(2), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, b3)
                        Int32.TryParse(str(3), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, b4)
                    End If
                Catch ex As Exception
                End Try
                Dim CopyFlag As Boolean = False
                If a1 <> 0 OrElse a2 <> 0 OrElse a3 <> 0 OrElse a4 <> 0 Then
                    If b1 <> 0 OrElse b2 <> 0 OrElse b3 <> 0 OrElse b4 <> 0 Then
                        If a1 < b1 Then
                            CopyFlag = True
                        ElseIf a1 = b1 Then
                            If a2 < b2 Then
                                CopyFlag = True
                            ElseIf a2 = b2 Then
                                If a3 < b3 Then
                                    CopyFlag = True
                                ElseIf a3 = b3 Then
                                    If a4 < b4 Then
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
                        My.Computer.FileSystem.CopyDirectory(EXE_PATH, My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.GetParentPath(EXE_PATH), "backup\" & My.Computer.FileSystem.GetDirectoryInfo(EXE_PATH).Name & "Old"), True)
                    Catch ex As Exception
                    End Try
                    Try
                        System.Threading.Thread.Sleep(1000)
                    Catch ex As Exception
                    End Try

                    Try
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
                Try
                    Dim ue As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
                    Dim Utility_exe As String
                    ' Utility    0:Backup 1:Clear 99:Special -:未実施 
                    Utility_exe = My.Computer.FileSystem.CombinePath(EXE_PATH, "Utility.exe")
                    If My.Computer.FileSystem.FileExists(Utility_exe) = True Then
                        Dim Utility_arg As String = My.Computer.FileSystem.CombinePath(EXE_PATH, "utl.arg")
                        If My.Computer.FileSystem.FileExists(Utility_arg) = True Then
                            Dim Utilitytext As String = System.IO.File.ReadAllText(Utility_arg, ue) ' ファイルを読み込む
                            If Utilitytext <> "0" AndAlso Utilitytext.Length <> 0 Then
                                If Utilitytext <> "-" Then
                                    If Utilitytext = "99" Then
                                        p = System.Diagnostics.Process.Start(Utility_exe, Utilitytext & " -preVR " & a1 & " " & a2 & " " & a3 & " " & a4 & " -newVR " & b1 & " " & b2 & " " & b3 & " " & b4)
                                    Else
                                        p = System.Diagnostics.Process.Start(Utility_exe, Utilitytext)
                                    End If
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

                mymutex.ReleaseMutex()
            Else
                '二重起動なのでアプリの開始処理をせずに終了
                MsgBox("既に起動しています")
            End If

        Finally
            If mymutex IsNot Nothing Then
                System.GC.KeepAlive(mymutex)
                mymutex.Close()
                mymutex = Nothing
            End If
        End Try
    End Sub

    Private Shared UpdateCopyFailed As Boolean = False

    Private Shared Sub MyCopyDirectory(ByVal sourceDirName As String, ByVal destDirName As String)
        If Not System.IO.Directory.Exists(destDirName) Then
            System.IO.Directory.CreateDirectory(destDirName)
            System.IO.File.SetAttributes(destDirName, System.IO.File.GetAttributes(sourceDirName))
        End If

        If destDirName(destDirName.Length - 1) <> System.IO.Path.DirectorySeparatorChar Then
            destDirName = destDirName + System.IO.Path.DirectorySeparatorChar
        End If

        Dim fileName As String
        For Each fileName In System.IO.Directory.GetFiles(sourceDirName)
            ' LiqPos.exeとz.vrはコピーしない
            If System.IO.Path.GetFileName(fileName) = "LiqPos.exe" OrElse System.IO.Path.GetFileName(fileName) = "z.vr" Then
                Continue For
            End If
            Try
                System.IO.File.Copy(fileName, destDirName & System.IO.Path.GetFileName(fileName), True)
            Catch ex As Exception
                UpdateCopyFailed = True
            End Try
        Next fileName

        Dim subdirName As String
        For Each subdirName In System.IO.Directory.GetDirectories(sourceDirName)
            Try
                MyCopyDirectory(subdirName, destDirName & System.IO.Path.GetFileName(subdirName))
            Catch ex As Exception
                UpdateCopyFailed = True
            End Try
        Next subdirName
    End Sub


End Class
