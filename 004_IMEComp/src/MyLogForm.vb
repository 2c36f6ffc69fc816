' Appends timestamped lines to a Shift_JIS text file, which rotates into numbered backups when it
' would exceed a byte limit. Each line can also be mirrored into this form's text box. WriteLog
' formats the line and writes it through WriteFile under a lock. When the show flag is set, it
' then passes the line to ShowMessage, which moves to the UI thread and trims old text. A user
' close only hides the window, so the instance and its settings survive for later SetShow calls.
Imports System
Imports System.IO
Imports System.Text

Public Class MyLogForm

    ' コンストラクタ。初期化に必要な引数を指定する
    Private _logFileName As String = "C:\Misavio.log"
    ''' <summary>
    ''' Byte limit per file. It is compared against the Shift_JIS size of the existing file plus the
    ''' new line.
    ''' </summary>
    Private _logFileSizeMax As Long = 1400000
    ''' <summary>
    ''' Highest backup number kept; backups run from base.001.log up to this number.
    ''' </summary>
    Private _logFileBackupNum As Integer = 999
    ''' <summary>
    ''' Any non-zero value means each written line is also shown in the text box.
    ''' </summary>
    Private _showFlg As Integer
    ''' <summary>
    ''' Serialises file writes and rotation within this instance.
    ''' </summary>
    Private ReadOnly _writeLock As New Object()

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal strFileName As String, _
                   Optional ByVal nLogFileSizeMax As Integer = 1400000, _
                   Optional ByVal nLogFileBackupNum As Integer = 999, _
                   Optional ByVal nShowFlg As Integer = 0)
        MyBase.New()
        Me.InitializeComponent()
        Me.Init(strFileName, nLogFileSizeMax, nLogFileBackupNum, nShowFlg)
    End Sub

    ' ログファイル名、最大ファイルサイズ、保存ファイル数の初期化
    Private Sub Init(ByVal fileName As String, _
                     ByVal logFileSizeMax As Integer, _
                     ByVal logFileBackupNum As Integer, _
                     ByVal showFlg As Integer)
        On Error Resume Next
        Dim ext As String
        Dim len As Integer
        Dim addFlg As Integer
        ' Appends .log unless the name already ends with it. dbg.log stays as is, dbg.txt becomes
        ' dbg.txt.log, and a name of four characters or fewer always gets the suffix.
        If fileName.Length < 5 Then
            addFlg = 1
        ElseIf fileName.Length > 4 Then
            len = fileName.Length - 4
            ext = fileName.Substring(len, 4)
            If (ext <> ".log") Then
                addFlg = 1
            End If
        End If
        If (addFlg = 1) Then
            fileName = fileName & ".log"
        End If
        _logFileName = fileName
        _logFileSizeMax = logFileSizeMax
        _logFileBackupNum = logFileBackupNum
        _showFlg = showFlg
        ' The file name goes into the window title so each log window can be told apart.
        Me.Text = Me.Text & " - " & _logFileName
    End Sub
    Public Sub SetInit(ByVal fileName As String, _
                       ByVal logFileSizeMax As Integer, _
                       ByVal logFileBackupNum As Integer, _
                       ByVal showFlg As Integer)
        Call Init(fileName, logFileSizeMax, logFileBackupNum, _showFlg)
    End Sub
    Public Sub SetShow(ByVal showFlg As Integer)
        On Error Resume Next
        _showFlg = showFlg
        ' Shows the window only when it is hidden; a visible window is left as is.
        If Me.Visible = False Then
            Me.Show()
        End If
    End Sub

    ''' <summary>
    ''' ログ出力
    ''' </summary>
    ''' <param name="message">出力する文字列</param>
    ''' <returns>0:成功 1:失敗</returns>
    Public Function WriteLog(ByVal message As String) As Integer
        WriteLog = 0
        Try
            Dim log As String
            SyncLock _writeLock
                ' Line format is a 14-digit yyyyMMddHHmmss timestamp, '>', the message and CRLF.
                ' Taking the time inside the lock keeps file order and timestamp order the same.
                log = Format(DateTime.Now, "yyyyMMddHHmmss") & ">" & message & vbCrLf
                WriteLog = WriteFile(_logFileName, log)
            End SyncLock
            ' Display runs outside the lock, so a slow UI thread does not hold up other writers.
            If (_showFlg) Then
                Call ShowMessage(log)
            End If
        Catch
            ' Returns 1 when the write or the display throws.
            WriteLog = 1
        Finally
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' １行書き込む
    ''' </summary>
    ''' <param name="fileName">ファイル名</param>
    ''' <param name="data">行データ</param>
    ''' <remarks></remarks>
    Private Function WriteFile(ByVal fileName As String, ByVal data As String) As Integer
        Dim bfSize As Long
        Dim newSize As Integer
        Dim newName As Integer

        '書く場所があれば書く
        bfSize = GetFileByteSize(fileName)
        newSize = GetStringByteSize(data)
        ' Example: a 1399990-byte file plus a 20-byte line gives 1400010, which is over 1400000.
        ' The file is rotated before the line goes into a fresh one.
        If (bfSize + newSize > _logFileSizeMax) Then

            'ファイル長制限を超えるようならファイルの入れ替え
            Dim wkFnameB As String
            Dim wkFnameN As String
            Dim FnameBase As String

            newName = _logFileBackupNum
            ' Backup names are built from directory and base name, with numbers padded to three
            ' digits. For example, C:\x\dbg.log gives C:\x\dbg.001.log.
            FnameBase = GetFileNameWithoutExtension(_logFileName)

            'MAX番号のファイルがあればファイルを削除
            wkFnameB = FnameBase & "." & Format(newName, "000") & ".log"
            ' The top-numbered backup is removed first, so the shift below has a free slot to move
            ' into.
            If (IsFileExist(wkFnameB)) Then
                File.Delete(wkFnameB)
            End If

            'ファイルをひとつづつコピー
            newName = _logFileBackupNum - 1
            ' Renames run from the highest number down so no move lands on an existing file. With
            ' 3 backups, 002 moves to 003, then 001 to 002.
            While (newName >= 1)
                wkFnameB = FnameBase & "." & Format(newName, "000") & ".log"
                wkFnameN = FnameBase & "." & Format(newName + 1, "000") & ".log"
                If (IsFileExist(wkFnameB)) Then
                    File.Move(wkFnameB, wkFnameN)
                End If
                newName = newName - 1
            End While

            'カレントファイルを番号１にする
            File.Move(_logFileName, wkFnameB)
        End If
        Dim dirName As String
        dirName = Path.GetDirectoryName(fileName)
        ' The log folder is created on demand, so a configured folder need not exist beforehand.
        If Not String.IsNullOrEmpty(dirName) AndAlso Not (Directory.Exists(dirName)) Then
            Directory.CreateDirectory(dirName)
        End If
        'ファイルにデータを書く
        Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
        ' GetStringByteSize uses the same code page 932, so the size check counts the bytes
        ' actually written.
        File.AppendAllText(fileName, data, sjisEnc)
    End Function

    ''' <summary>
    ''' フォルダの空き容量を取得する
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <returns>取得した空き容量</returns>
    ''' <remarks></remarks>
    Private Function GetFreeSpaceByteSize(ByVal fileName As String) As Long
        ' Returns 0 when the drive is not ready and -1 on error.
        GetFreeSpaceByteSize = 0
        Try
            Dim strDriveName As String = Path.GetPathRoot(fileName)
            Dim driveInfo As New DriveInfo(strDriveName)
            If (driveInfo.IsReady = True) Then
                GetFreeSpaceByteSize = driveInfo.AvailableFreeSpace
            End If
        Catch
            GetFreeSpaceByteSize = -1
        Finally
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' 正しいファイル名かチェック
    ''' </summary>
    ''' <param name="fileName">ファイル名</param>
    ''' <returns>True:ファイル名としてOK False:ファイル名としてNG</returns>
    ''' <remarks></remarks>
    Private Function IsFileName(ByVal fileName As String) As Boolean
        IsFileName = False
        Try
            Dim chars As Char() = Path.GetInvalidFileNameChars()
            If fileName.IndexOfAny(chars) < 0 Then
                IsFileName = True
            Else
                IsFileName = False
            End If
        Catch
            IsFileName = False
        Finally
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' ファイル長を得る
    ''' </summary>
    ''' <param name="fileName">得るファイル名</param>
    ''' <returns>-1:エラー 0以上:ファイル長</returns>
    ''' <remarks></remarks>
    Private Function GetFileByteSize(ByVal fileName As String) As Long
        ' A missing file counts as 0 bytes; any error gives -1.
        GetFileByteSize = 0
        Try
            If (IsFileExist(fileName)) Then
                Dim fi As New System.IO.FileInfo(fileName)
                GetFileByteSize = fi.Length
            Else
                GetFileByteSize = 0
            End If
        Catch
            GetFileByteSize = -1
        Finally
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' ファイルが存在しているか？
    ''' </summary>
    ''' <param name="fileName">ファイル名</param>
    ''' <returns>True:存在 False:存在しない</returns>
    ''' <remarks></remarks>
    Private Function IsFileExist(ByVal fileName As String) As Boolean
        IsFileExist = False
        Try
            If (File.Exists(fileName)) Then
                IsFileExist = True
            Else
                IsFileExist = False
            End If
        Catch
            IsFileExist = False
        Finally
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' 文字列でのファイルデータのサイズ取得
    ''' </summary>
    ''' <param name="data">取得する文字列</param>
    ''' <returns>-1:エラー 0以上:文字列のファイルデータ上でのサイズ(byteサイズ)</returns>
    ''' <remarks></remarks>
    Private Function GetStringByteSize(ByVal data As String) As Integer
        GetStringByteSize = 0
        Try
            ' 全部Unicodeで出来ている文字列をSJISに変換する場合の文字数を得る
            Dim bfData As Byte() = Encoding.Unicode.GetBytes(data)
            Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
            Dim afData As Byte() = Encoding.Convert(Encoding.Unicode, sjisEnc, bfData)
            GetStringByteSize = afData.Length
        Catch
            GetStringByteSize = -1
        Finally
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' ファイル名をディレクトリ付き、拡張子なしの文字列にする
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <returns>文字列化したファイル名</returns>
    ''' <remarks></remarks>
    Private Function GetFileNameWithoutExtension(ByVal fileName As String) As String
        GetFileNameWithoutExtension = ""
        Dim dir As String
        Dim file As String
        Try
            dir = Path.GetDirectoryName(fileName)
            file = Path.GetFileNameWithoutExtension(fileName)
            ' Any exception yields an empty string.
            GetFileNameWithoutExtension = Path.Combine(dir, file)
        Catch
            GetFileNameWithoutExtension = ""
        Finally
        End Try
        Exit Function
    End Function

    'TextBoxにlogデータを追加します
    'ついでにTextBox全体が最大文字数を超えていたら、古いデータを削除します。
    Private Delegate Sub ShowMessageInvoker(ByVal message As String)
    Public Sub ShowMessage(ByVal message As String)
        ' Lines may come from worker threads, so the text box update is sent to the form's thread
        ' with a blocking Invoke.
        If Me.InvokeRequired Then
            Me.Invoke(New ShowMessageInvoker(AddressOf ShowText), New Object() {message})
        Else
            Call ShowText(message)
        End If
    End Sub
    Private Sub ShowText(ByVal message As String)
        Try
            'TextBox全体が最大文字数を超えていたら削除するデータを算出します。
            If LogText.TextLength + message.Length > LogText.MaxLength Then
                'LogText.TextLength+message.Lengthの頭からの一部を削除
                Dim rim As Integer = LogText.TextLength + message.Length - LogText.MaxLength
                '次の改行までが削除するデータとなります。
                rim = LogText.Text.IndexOf(vbLf, rim) + 1
                '削除する部分を選択します。
                LogText.Select(0, rim)
                '削除する部分に空白を挿入して消します。
                LogText.SelectedText = ""

            End If
            'TextBoxの一番後ろにカーソルを移動しログに追加します。
            LogText.SelectionStart = LogText.TextLength
            LogText.SelectionLength = 0
            LogText.AppendText(message)
            ' Moving the caret to the end and scrolling keeps the newest line in view.
            LogText.SelectionStart = LogText.TextLength
            'TextBoxを一番下にスクロールし、追加したログが見えるようにします。
            LogText.Focus()
            LogText.ScrollToCaret()
        Catch
        Finally
        End Try
    End Sub

    Private Sub LogForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub LogForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim msg As String
        Select Case (e.CloseReason) 'フォームを閉じる理由
            Case CloseReason.ApplicationExitCall
                '呼び出し元のApplication.Exitメソッドでアプリケーションが
                '終了しようとしている
                msg = "終了[Application.Exit]"
            Case CloseReason.FormOwnerClosing
                '所有側のフォームが閉じられようとしている
                msg = "終了[所有側のフォームが閉じられようとしている]"
            Case CloseReason.MdiFormClosing
                'MDIの親フォームが閉じられようとしている
                msg = "終了[MDIの親フォームが閉じられようとしている]"
            Case CloseReason.TaskManagerClosing
                'タスクマネージャからの終了
                msg = "終了[タスクマネージャ]"
            Case CloseReason.UserClosing
                'ユーザーインターフェイスで窓の閉じるボタンを押された
                msg = "終了[ユーザーインターフェイス]"
                ' A user close is cancelled and the window only hidden, keeping the instance MyLog
                ' holds. Every other close reason lets the form close.
                e.Cancel = True
                Me.Visible = False
            Case CloseReason.WindowsShutDown
                'Windowsのシャットダウンによって閉じようとしている
                msg = "終了[OSシャットダウン]"
            Case CloseReason.None
                '理由は分からないが閉じようとしている
                msg = "終了[未知の理由]"
            Case Else
                msg = "終了[それ以外]"
        End Select

    End Sub

    Private Sub LogForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error Resume Next
        ' Enforces a 308 by 310 minimum size. The text box is kept inset on both sides by its own
        ' left and top offsets. A minimized window is left alone.
        If (WindowState = FormWindowState.Normal) Or (WindowState = FormWindowState.Maximized) Then
            If Me.Width < 308 Then
                Me.Width = 308
            End If
            Me.LogText.Width = Me.ClientSize.Width - (Me.LogText.Left * 2)
            If Me.Height < 310 Then
                Me.Height = 310
            End If
            Me.LogText.Height = Me.ClientSize.Height - (Me.LogText.Top * 2)
        End If
    End Sub
End Class
