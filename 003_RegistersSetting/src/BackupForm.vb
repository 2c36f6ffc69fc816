' Lets the operator pick a folder of dated subfolders found on the ready drives, then copies that
' folder over the data folder beside the program's folder after pausing the server and database.
' ShowForm fills the list through the parameterless GetFolderPosbackup, which calls the path
' overload for each drive, and then shows the single shared instance modally. OKButton can be
' reached from the OK label, F1, Enter or a double-click; it does the copy and sets the shared
' okFlag. ShowForm resets okFlag before showing the form and reads it after the form closes,
' returning 0 on success or -1 otherwise.
Imports System.Collections.Specialized
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Text

Partial Public Class BackupForm
    Inherits BaseSmallForm2

    'フォームのインスタンス
    Private Shared _instance As New BackupForm()

    '結果 1:実行
    Private Shared okFlag As Integer = 0

    Private Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    '*****************************************************************************************/(p)
    Public Shared Function ShowForm(ByVal owner As Form) As Integer
        ' Stays -1 unless the dialog ended with okFlag at 1, meaning a copy started and did not
        ' throw.
        Dim result As Integer = -1

        okFlag = 0

        With _instance
            .Cursor = Cursors.WaitCursor

            .ListBox1.Items.Clear()
            Dim list As StringCollection = BackupForm.GetFolderPosbackup()

            ' The StringCollection is copied into an array sized to its count for AddRange; an
            ' empty collection gives a zero-length array.
            Dim tmp_list(list.Count - 1) As String
            list.CopyTo(tmp_list, 0)
            .ListBox1.Items.AddRange(tmp_list)

            ' Preselecting the first entry lets Enter or F1 act at once; OKButton also copes with
            ' no selection.
            If .ListBox1.Items.Count > 0 Then
                .ListBox1.SelectedIndex = 0
            End If

            .Cursor = Cursors.Default

            ' Blocks until the form closes, which OKButton does after every outcome.
            .ShowDialog(owner)
        End With

        If okFlag = 1 Then
            result = 0
        End If

        Return result
    End Function

    '*****************************************************************************************/(p)
    Private Shared Function GetFolderPosbackup() As StringCollection
        Dim result As New StringCollection
        Dim list_auto As String() = { }

        ' 論理ドライブ名の配列が返る
        Dim drives As String() = System.Environment.GetLogicalDrives()
        For Each drive As String In drives
            Dim di As DriveInfo = New DriveInfo(drive) ' ドライブの情報

            If di.IsReady = True Then ' ドライブの準備ができている場合
                Dim d As DirectoryInfo = di.RootDirectory    ' ルートフォルダと拡張属性にアクセスするためのオブジェクトを取得

                ' GetDirectoryInfo on the executable path treats the file as a folder, so Parent
                ' is the program's folder and Parent.Parent is its parent. On the program's own
                ' drive only that folder is searched rather than the whole drive, and its hits are
                ' held in list_auto and appended after all other drives.
                If d.Name = My.Computer.FileSystem.GetDirectoryInfo(Application.ExecutablePath).Root.Name Then
                    list_auto = GetFolderPosbackup(My.Computer.FileSystem.GetDirectoryInfo(Application.ExecutablePath).Parent.Parent.FullName)
                Else
                    Dim list_drive As String() = GetFolderPosbackup(d.Name)
                    result.AddRange(list_drive)
                End If
            End If

        Next

        result.AddRange(list_auto)

        Return result
    End Function

    '*****************************************************************************************/(p)
    Private Shared Function GetFolderPosbackup(ByVal rootPath As String) As String()
        ' Returns the backup folders found under rootPath as an array, empty when none. Access
        ' errors are swallowed, so a denied folder just yields fewer results.
        Dim result As New StringCollection
        Dim SubPath As String = My.Computer.FileSystem.CombinePath(rootPath, "backup")

        ' Reparse points such as junctions are skipped, which also keeps the recursion from
        ' following links.
        If My.Computer.FileSystem.DirectoryExists(SubPath) AndAlso (My.Computer.FileSystem.GetDirectoryInfo(rootPath).Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
            Try
                Dim num As Double = 0
                For Each d In My.Computer.FileSystem.GetDirectories(SubPath)
                    ' TryParse leaves num at 0 for a non-numeric name, so such names fail the test
                    ' below.
                    Double.TryParse(My.Computer.FileSystem.GetDirectoryInfo(d).Name, num)

                    ' A backup folder counts when it has an 8-character numeric child above
                    ' 20100101. For example, "20150315" passes, "2015031" is too short, and
                    ' "backup1" parses to 0. One match is enough, so SubPath is added once.
                    If num > 20100101 AndAlso My.Computer.FileSystem.GetDirectoryInfo(d).Name.Length = 8 Then
                        result.Add(SubPath)
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try
        End If

        ' The search descends into every subfolder only when rootPath itself held no match, so a
        ' hit stops deeper searching on that branch.
        If result.Count <= 0 AndAlso (My.Computer.FileSystem.GetDirectoryInfo(rootPath).Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
            Try
                For Each d In My.Computer.FileSystem.GetDirectories(rootPath)
                    Dim tmp_list = GetFolderPosbackup(d)
                    If Not tmp_list Is Nothing Then
                        result.AddRange(tmp_list)
                    End If
                Next
            Catch ex As Exception

            End Try
        End If

        ' An upper bound of Count-1; with Count 0 this is a zero-length array, not Nothing.
        Dim tmp_list2(result.Count - 1) As String
        result.CopyTo(tmp_list2, 0)

        Return tmp_list2
    End Function

    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

    End Sub

#Region "ファンクションキー"

    ''' <summary>
    ''' The base form's F1 and F12 keys map to the same actions as the OK and Cancel labels.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    Protected Overrides Sub F12Button_Click()
        CloseButton()
    End Sub

#End Region

    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    Private Sub CancelButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButtonLabel.Click
        CloseButton()
    End Sub

    '*****************************************************************************************/(p)
    Private Sub OKButton()
        'タイマーをリセットする
        ScreenControl.SetNonTouchTime(0)

        ' Blocks a second run once a copy has started in this showing.
        If okFlag = 0 Then
            ' This is the browser's starting folder when nothing is selected or no subfolder name
            ' parses above 0: the root of the program's drive.
            Dim basePath = My.Computer.FileSystem.GetDirectoryInfo(Application.ExecutablePath).Root.Name
            If ListBox1.SelectedIndex > -1 Then
                Dim rootPath = ListBox1.SelectedItem.ToString()

                If (My.Computer.FileSystem.GetDirectoryInfo(rootPath).Attributes And FileAttributes.ReparsePoint) <> FileAttributes.ReparsePoint Then
                    Try
                        Dim now_num As Double = 0
                        Dim max_num As Double = 0
                        ' Keeps the subfolder with the largest numeric name; for 20150301 and
                        ' 20160110 it keeps 20160110. Non-numeric names parse to 0 and never beat
                        ' the starting max of 0.
                        For Each d In My.Computer.FileSystem.GetDirectories(rootPath)
                            Double.TryParse(My.Computer.FileSystem.GetDirectoryInfo(d).Name, now_num)

                            If now_num > max_num Then
                                basePath = d
                                max_num = now_num
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                End If
            End If

            With New FolderBrowserDialog()
                'ダイアログボックスを表示する
                .Description = "バックアップ元のフォルダのパスを指定してください"
                .SelectedPath = basePath
                .ShowNewFolderButton = False
                If .ShowDialog(Me.Owner) = DialogResult.OK Then
                    basePath = .SelectedPath
                    ' Both confirmations must pass before anything changes; any other answer falls
                    ' through to Close.
                    If MsgBoxForm.ShowBox(Me, "バックアップの実行", "実行しますか？", "取消", "実行", 0, 0) = 2 Then
                        If Not basePath Is Nothing AndAlso basePath.Length > 0 AndAlso My.Computer.FileSystem.GetDirectoryInfo(basePath).Root.Exists Then
                            If MsgBoxForm.ShowBox(Me, "バックアップの実行", _
                                "バックアップを実行すると" & vbCrLf & _
                                "今までのデータが消えますがよろしいですか？", "取消", "実行しない", "実行", 0, 0) = 3 Then

                                ' Set before copying so re-entry is blocked during the copy; the
                                ' catch clears it so ShowForm reports failure.
                                okFlag = 1
                                Me.Text = "バックアップ - 実行中..."
                                Dim copyPath As String = My.Computer.FileSystem.GetDirectoryInfo(Application.ExecutablePath).Parent.FullName
                                'タイマーを止める
                                ServerStart.SetPause(True)
                                'マシンが0になるまでまつ
                                While ServerStart.GetConnectLength > 0
                                    ' Polls once a second with no timeout until the server reports
                                    ' no connections, holding the UI thread meanwhile.
                                    System.Threading.Thread.Sleep(1000)
                                End While
                                DB.SetPause(True)
                                Try
                                    ' Writes the marker file rs into the data folder that sits
                                    ' beside the program's folder; it is deleted again if the copy
                                    ' fails.
                                    System.IO.File.WriteAllText(My.Computer.FileSystem.CombinePath(copyPath, "..\data\rs"), "Restart On", System.Text.Encoding.GetEncoding("shift_jis"))
                                    ' copyPath & ".\..\data" resolves to that same sibling data
                                    ' folder; True overwrites existing files, so the chosen
                                    ' folder's contents replace current data.
                                    My.Computer.FileSystem.CopyDirectory(basePath, copyPath & ".\..\data", True)
                                    MsgBoxForm.ShowBox(Me, "バックアップの実行", "バックアップが終了しました" & vbCrLf & "ソフトを再起動します", "了解", 0, 0)
                                Catch ex As Exception
                                    ' Resumes the database and server so the program keeps running
                                    ' after a failed copy.
                                    DB.SetPause(False)
                                    ServerStart.SetPause(False)
                                    okFlag = 0
                                    Try
                                        System.IO.File.Delete(My.Computer.FileSystem.CombinePath(copyPath, "..\data\rs"))
                                    Catch ex2 As Exception

                                    End Try
                                    MsgBoxForm.ShowBox(Me, "バックアップの実行", "バックアップに失敗しました" & vbCrLf & ex.Message, "了解", 0, 0)
                                End Try
                            End If
                        End If
                    End If
                End If
                ' Closes in every outcome, including a cancelled browser or confirmation.
                Me.Close()
            End With
        End If

        ' Reset again after the dialogs, which can take long, so the idle timer counts from now.
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub CloseButton()
        'タイマーをリセットする
        ScreenControl.SetNonTouchTime(0)

        Me.Close()

        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        ' Enter (13) runs OK and Esc (27) closes; Handled stops the list box from processing the
        ' key itself.
        If e.KeyChar = Chr(13) OrElse e.KeyChar = Chr(27) Then
            e.Handled = True

            If e.KeyChar = Chr(13) Then
                OKButton()
            Else
                CloseButton()
            End If
        End If
    End Sub

    '*****************************************************************************************/(p)
    Private Sub ListBox1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles ListBox1.DoubleClick
        OKButton()
    End Sub

End Class
