Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports Ionic.Zip

Public Class UpdateAll

    ''' <summary>
    ''' Shared lock object. downloadUpdate holds it for its whole run, so concurrent calls run one
    ''' after another instead of writing into the same download folder together.
    ''' </summary>
    Private Shared ReadOnly syncObject As New Object

#Region "アップデート"
    ''' <summary>
    ''' アップデート
    ''' </summary>
    ''' <returns>
    ''' -1:アップデートなし
    ''' -2:ダウンロード先不正
    ''' -4:取消
    ''' -5:ダウンロード失敗
    ''' -6:アップデート失敗
    ''' 1:ダウンロード完了
    ''' 2:再起動
    ''' 3:既に最新
    ''' </returns>
    Public Shared Function downloadUpdate(ByVal parent As Form, ByVal appPath As String) As Integer
        ' result is the code returned to the caller and stays -1 on every path that finds nothing
        ' to install. updateResult is the internal comparison outcome: 0 means equal versions, 1
        ' to 4 name the first version component that is newer on the server, and negative values
        ' mean a read failure.
        Dim result As Integer = -1
        Dim updateResult As Integer = -1
        SyncLock syncObject
            ' appPath is joined to relative paths by plain concatenation, so it must end with a
            ' directory separator. An empty value skips all work, shows failure (0) and returns
            ' -1.
            If appPath.Length > 0 Then
                Dim downloadClient As System.Net.WebClient = Nothing
                Dim dUri As Uri = Nothing
                Try
                    ' A missing or malformed configured address ends up here as -2. It is routed
                    ' to the failure (1) message in the outer Else and returned unchanged.
                    dUri = New Uri(Config.GetDownload)
                Catch ex As Exception
                    result = -2 'アップデートファイルなし ダウンロード先不正
                End Try
                If result <> -2 AndAlso dUri IsNot Nothing Then
                    ' All work files live in a download folder beside the application folder.
                    ' check receives the version descriptor, data receives the update archive, and
                    ' the archive is unpacked into the download folder itself.
                    Dim path As String = appPath & "..\download\check"
                    Dim data As String = appPath & "..\download\data"
                    Dim download As String = appPath & "..\download"
                    Dim checkdown As Integer = 0
                    Try
                        ' Fetches the version descriptor with a 60 second timeout, overwriting any
                        ' earlier copy. Any exception, including a timeout, returns -5 at once
                        ' without touching the installed files.
                        My.Computer.Network.DownloadFile(dUri, path, "", "", False, 60000, True, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)

                    Catch ex As Exception
                        checkdown = 1
                    End Try
                    If checkdown = 1 Then
                        If parent IsNot Nothing Then
                            MsgBoxForm.ShowBox(parent, "アップデート", "ダウンロード失敗(1)" & vbCrLf & "-時間を置いて実行をお願いします", "了解", 1, 0)
                        Else
                            MsgBoxForm.ShowBox(Nothing, "アップデート", "ダウンロード失敗(1)" & vbCrLf & "-時間を置いて実行をお願いします", "了解", 1, 15)
                        End If
                        result = -5
                        Return result
                    ElseIf checkdown <> 0 Then

                    Else
                        ' The installed version is read from z.vr in appPath. The same file name
                        ' inside the extracted Release folder is read later to verify the unpacked
                        ' package.
                        Dim appVerFileName As String = "z.vr"
                        Dim localPath As String = appPath & appVerFileName
                        Dim localDownPath As String = appPath & "..\download\Release\"
                        Dim localVerPath As String = localDownPath & appVerFileName
                        Dim current1 As Integer = 0
                        Dim current2 As Integer = 0
                        Dim current3 As Integer = 0
                        Dim current4 As Integer = 0
                        Try
                            ' The first four lines are the four version components. A failed parse
                            ' silently leaves that component at 0, and a file with fewer than four
                            ' lines leaves all four at 0, which later counts as no local version.
                            Dim ar() As String = System.IO.File.ReadAllLines(localPath, System.Text.Encoding.GetEncoding("shift_jis"))
                            If ar.Length > 3 Then
                                Integer.TryParse(ar(0), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, current1)
                                Integer.TryParse(ar(1), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, current2)
                                Integer.TryParse(ar(2), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, current3)
                                Integer.TryParse(ar(3), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, current4)
                            End If
                        Catch ex As Exception
                            checkdown = 2 '自分自身のバージョン取得失敗
                        End Try
                        Dim check1 As Integer = 0
                        Dim check2 As Integer = 0
                        Dim check3 As Integer = 0
                        Dim check4 As Integer = 0
                        Dim uri As Uri = Nothing
                        Dim dataFile() As String = Nothing
                        Try
                            ' The descriptor needs at least five lines: four version components,
                            ' then the absolute address of the update archive. A shorter file
                            ' leaves the server version at 0.0.0.0.
                            dataFile = System.IO.File.ReadAllLines(path, System.Text.Encoding.GetEncoding("shift_jis"))
                        Catch ex As Exception
                            checkdown = 3 '最新バージョンファイル取得失敗
                        End Try
                        Dim regNum As Integer = 0
                        If dataFile IsNot Nothing AndAlso dataFile.Length > 4 Then
                            Try
                                Integer.TryParse(dataFile(0), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, check1)
                                Integer.TryParse(dataFile(1), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, check2)
                                Integer.TryParse(dataFile(2), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, check3)
                                Integer.TryParse(dataFile(3), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, check4)
                                ' An invalid archive address throws here and sets checkdown 4,
                                ' which is reported the same way as an unreadable descriptor.
                                uri = New Uri(dataFile(4))
                            Catch ex As Exception
                                checkdown = 4 '最新バージョンファイル取得失敗
                            End Try
                        End If

                        updateResult = -1 'アップデートファイルなし(未設定)
                        If checkdown = 2 Then
                            updateResult = -2 '自分自身のバージョン取得失敗
                        ElseIf checkdown = 3 OrElse checkdown = 4 Then
                            updateResult = -3 '最新バージョンファイル取得失敗
                        ElseIf checkdown = 0 Then
                            If current1 = 0 AndAlso current2 = 0 AndAlso current3 = 0 AndAlso current4 = 0 Then
                                updateResult = -2 '自分自身のバージョン情報なし
                            ElseIf check1 = 0 AndAlso check2 = 0 AndAlso check3 = 0 AndAlso check4 = 0 Then
                                updateResult = -3 '最新バージョン情報のファイルなし
                            Else
                                If current1 < check1 Then
                                    updateResult = 1
                                ElseIf current1 = check1 Then
                                    If current2 < check2 Then
                                        updateResult = 2
                                    ElseIf current2 = check2 Then
                                        If current3 < check3 Then
                                            updateResult = 3
                                        ElseIf current3 = check3 Then
                                            If current4 < check4 Then
                                                updateResult = 4
                                            ElseIf current4 = check4 Then
                                                updateResult = 0  'アップデート必要なし
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' Only positive outcomes go on to the download. 0 shows the latest message
                        ' and returns 3; -1, -2 and -3 each show a numbered no-update message and
                        ' return -1.
                        If updateResult <= 0 Then
                            If updateResult = 0 Then
                                If parent IsNot Nothing Then
                                    MsgBoxForm.ShowBox(parent, "アップデート", "最新です(0)", "了解", 0, 0)
                                Else
                                    MsgBoxForm.ShowBox(Nothing, "アップデート", "最新です(0)", "了解", 0, 10)
                                End If
                                result = 3
                            ElseIf updateResult = -1 Then
                                If parent IsNot Nothing Then
                                    MsgBoxForm.ShowBox(parent, "アップデート", "アップデートはありません(1)", "了解", 0, 0)
                                Else
                                    MsgBoxForm.ShowBox(Nothing, "アップデート", "アップデートはありません(1)", "了解", 0, 10)
                                End If
                            ElseIf updateResult = -2 Then
                                If parent IsNot Nothing Then
                                    MsgBoxForm.ShowBox(parent, "アップデート", "アップデートはありません(2)", "了解", 0, 0)
                                Else
                                    MsgBoxForm.ShowBox(Nothing, "アップデート", "アップデートはありません(2)", "了解", 0, 10)
                                End If
                            ElseIf updateResult = -3 Then
                                If parent IsNot Nothing Then
                                    MsgBoxForm.ShowBox(parent, "アップデート", "アップデートはありません(3)", "了解", 0, 0)
                                Else
                                    MsgBoxForm.ShowBox(Nothing, "アップデート", "アップデートはありません(3)", "了解", 0, 10)
                                End If
                            End If
                        Else
                            ' Without a parent form no question is asked and msg keeps its value
                            ' 2, so an unattended call installs the update directly. With a
                            ' parent, 2 means the second (execute) button was pressed; any other
                            ' answer returns -4.
                            Dim msg As Integer = 2
                            If parent IsNot Nothing Then
                                msg = MsgBoxForm.ShowBox(parent, "アップデート", "最新ではありません。アップデートを実行しますか？", "取消", "実行", 0, 0)
                            End If
                            If msg = 2 Then
                                Try
                                    ' Downloads the archive from the address on the fifth
                                    ' descriptor line, again with a 60 second timeout. A failure
                                    ' sets checkdown 5, and the method returns -5 after the
                                    ' message.
                                    My.Computer.Network.DownloadFile(uri, data, "", "", False, 60000, True, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
                                Catch ex As Exception
                                    checkdown = 5
                                    If parent IsNot Nothing Then
                                        MsgBoxForm.ShowBox(parent, "アップデート", "ダウンロード失敗(2)" & vbCrLf & "-時間を置いて実行をお願いします", "了解", 0, 0)
                                    Else
                                        MsgBoxForm.ShowBox(Nothing, "アップデート", "ダウンロード失敗(2)" & vbCrLf & "-時間を置いて実行をお願いします", "了解", 0, 10)
                                    End If
                                End Try
                                If checkdown = 0 Then
                                    Dim readOptions As New ReadOptions()
                                    ' shift_JIS に設定
                                    readOptions.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
                                    ' コンソールを指定
                                    readOptions.StatusMessageWriter = Console.Out
                                    Try
                                        ' checkdown is set to 7 before the archive is opened and
                                        ' reset to 0 only after extraction completes. Any
                                        ' exception inside, such as an unreadable archive or a
                                        ' rejected entry, leaves it at 8 through the catch.
                                        checkdown = 7
                                        Using zip As ZipFile = ZipFile.Read(data, readOptions)
                                            ' Each entry is resolved against the full download
                                            ' path with a trailing separator before anything is
                                            ' deleted. An entry named ..\x resolves outside the
                                            ' folder, fails the prefix test and aborts with the
                                            ' previous extraction still in place.
                                            Dim baseDir As String = System.IO.Path.GetFullPath(download).TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
                                            For Each entry As ZipEntry In zip
                                                Dim target As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(baseDir, entry.FileName))
                                                If Not target.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then
                                                    Throw New System.IO.IOException("Invalid entry: " & entry.FileName)
                                                End If
                                            Next
                                            ' Removes every subfolder of the download folder, such
                                            ' as an earlier Release tree, so files dropped from
                                            ' the new package do not survive. Loose files such as
                                            ' check and data are kept.
                                            For Each folder As String In My.Computer.FileSystem.GetDirectories(download, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly)
                                                My.Computer.FileSystem.DeleteDirectory(folder, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                                            Next
                                            ' Needed because check, data and earlier copies
                                            ' already sit in the target folder. Without it,
                                            ' extraction would throw on the first existing file.
                                            zip.ExtractExistingFile = ExtractExistingFileAction.OverwriteSilently
                                            Dim f As ZipEntry
                                            For Each f In zip
                                                f.Extract(download)
                                            Next
                                            Try
                                                ' Copies LiqPos.exe out of the extracted Release
                                                ' folder to its parent when the package contains
                                                ' that file. Any copy error is swallowed and does
                                                ' not fail the update.
                                                Dim copyFile As String = localDownPath & "LiqPos.exe"
                                                If My.Computer.FileSystem.FileExists(copyFile) Then
                                                    My.Computer.FileSystem.CopyFile(copyFile, My.Computer.FileSystem.GetParentPath(localDownPath) & "\LiqPos.exe", True)
                                                End If
                                            Catch ex As Exception
                                            End Try
                                            checkdown = 0
                                        End Using
                                    Catch ex As Exception
                                        checkdown = 8
                                    End Try

                                    Dim down1 As Integer = 0
                                    Dim down2 As Integer = 0
                                    Dim down3 As Integer = 0
                                    Dim down4 As Integer = 0
                                    ' The extracted Release\z.vr must name exactly the version the
                                    ' descriptor announced. A mismatch or an unreadable file is
                                    ' treated as a broken package and leads to -6.
                                    If checkdown = 0 Then
                                        Try
                                            Dim dAr() As String = System.IO.File.ReadAllLines(localVerPath, System.Text.Encoding.GetEncoding("shift_jis"))
                                            If dAr.Length > 3 Then
                                                Integer.TryParse(dAr(0), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, down1)
                                                Integer.TryParse(dAr(1), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, down2)
                                                Integer.TryParse(dAr(2), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, down3)
                                                Integer.TryParse(dAr(3), Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, down4)
                                            End If
                                        Catch ex As Exception
                                            checkdown = 9
                                        End Try
                                    End If
                                    If checkdown = 0 AndAlso check1 = down1 AndAlso check2 = down2 AndAlso check3 = down3 AndAlso check4 = down4 Then
                                        result = 1
                                        If parent IsNot Nothing Then
                                            If MsgBoxForm.ShowBox(parent, "アップデート", "ダウンロード完了" & vbCrLf & "-ソフトの再起動をお願いします", "あとで再起動", "今すぐ再起動", 1, 0) = 2 Then
                                                ' Choosing restart now writes the text Restart On to
                                                ' data\rs, a sibling of the download folder, and
                                                ' returns 2. Choosing later returns 1 and writes no
                                                ' marker.
                                                Dim rspath As String = My.Computer.FileSystem.CombinePath(appPath, "..\data\rs")
                                                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
                                                System.IO.File.WriteAllText(rspath, "Restart On", enc)

                                                result = 2
                                            End If
                                        Else
                                            ' Without a parent form, a dialog result of -1 is
                                            ' treated like the restart button, so the method
                                            ' returns 2. No rs marker file is written on this
                                            ' path.
                                            Dim msg4 As Integer = MsgBoxForm.ShowBox(Nothing, "アップデート", "ダウンロード完了" & vbCrLf & "-ソフトの再起動をお願いします", "あとで再起動", "今すぐ再起動", 1, 15)
                                            If msg4 = -1 OrElse msg4 = 2 Then
                                                result = 2
                                            End If
                                        End If
                                    Else
                                        ' Reached when extraction or the version check failed. The
                                        ' message shows checkdown: 8 for an extraction error, 9
                                        ' for an unreadable version file, or 0 for a version
                                        ' mismatch.
                                        result = -6
                                        If parent IsNot Nothing Then
                                            MsgBoxForm.ShowBox(parent, "アップデート", "ダウンロード失敗(3)" & vbCrLf & "-時間を置いて実行をお願いします(" & checkdown & ")", "了解", 1, 0)
                                        Else
                                            MsgBoxForm.ShowBox(Nothing, "アップデート", "ダウンロード失敗(3)" & vbCrLf & "-時間を置いて実行をお願いします(" & checkdown & ")", "了解", 1, 10)
                                        End If
                                    End If
                                Else
                                    result = -5
                                End If
                            Else
                                ' Returned when the update prompt is declined; only the descriptor
                                ' has been downloaded by then.
                                result = -4
                            End If
                        End If
                    End If
                Else
                    If parent IsNot Nothing Then
                        MsgBoxForm.ShowBox(parent, "アップグレード", "アップグレード失敗(1)" & vbCrLf & "-ソフトの再起動をお願いします", "了解", 1, 0)
                    Else
                        MsgBoxForm.ShowBox(Nothing, "アップグレード", "アップグレード失敗(1)" & vbCrLf & "-ソフトの再起動をお願いします", "了解", 1, 10)
                    End If
                End If
            Else
                If parent IsNot Nothing Then
                    MsgBoxForm.ShowBox(parent, "アップグレード", "アップグレード失敗(0)" & vbCrLf & "-ソフトの再起動をお願いします", "了解", 1, 0)
                Else
                    MsgBoxForm.ShowBox(Nothing, "アップグレード", "アップグレード失敗(0)" & vbCrLf & "-ソフトの再起動をお願いします", "了解", 1, 10)
                End If
            End If
            ' Returned inside the lock. Early returns such as the -5 after the first download also
            ' release the lock, because SyncLock exits on any return.
            Return result
        End SyncLock
    End Function

    ''' <summary>
    ''' ダウンロードの進捗
    ''' </summary>
    Private Sub downloadClient_DownloadProgressChanged( _
    ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        ' Writes the percentage, the total byte count and the bytes received, in that order of
        ' format arguments.
        Console.WriteLine("{0}% ({1}byte 中 {2}byte) ダウンロードが終了しました。", e.ProgressPercentage, e.TotalBytesToReceive, e.BytesReceived)
    End Sub

    ''' <summary>
    ''' ダウンロードの完了
    ''' </summary>
    Private Sub downloadClient_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        ' The error is checked before cancellation, so a transfer that carries both prints only
        ' the error.
        If Not e.Error Is Nothing Then
            Console.WriteLine("エラー:{0}", e.Error.Message)
        ElseIf e.Cancelled Then
            Console.WriteLine("キャンセル")
        Else
            Console.WriteLine("完了")
        End If
    End Sub
#End Region

End Class
