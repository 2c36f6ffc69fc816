' Routes log text to four rotating files: debug, error, operation and communication, each backed
' by its own shared MyLogForm window. OpenLogFile must run first. It reads each file's name, size
' limit and backup count from the configuration file, then either creates the writer or
' re-initialises the existing one, so calling it again reloads settings. WriteLog and ShowLog then
' pick the writer by LogType. Before OpenLogFile the shared fields are Nothing, and both calls
' return -1.
Imports System

Public Class MyLog
    ''' <summary>
    ''' Only the values 1 to 4 select a file. Each alias below equals one of them, so e.g. Warning
    ''' goes to the error log and KeisanAccess to the operation log.
    ''' </summary>
    Enum LogType
        dbg = 1
        err = 2
        ope = 3
        com = 4
        ' The names 003 logs under, each written to the file of its kind.
        All = dbg
        Debug = dbg
        Info = dbg
        Information = dbg
        trace = dbg
        NormalStatus = dbg
        FormStartEnd = dbg
        APPLICATION = dbg
        KeisanAccess = ope
        ComUp = com
        [Error] = err
        Error_ = err
        ERROR_LEVEL = err
        ERROR_LOG = err
        ErrorType = err
        EXCEPTION_TYPE = err
        E = err
        Fault = err
        critical = err
        Crit = err
        SystemError = err
        FUNC = err
        ofile = err
        Reg = err
        Add = err
        Warn = err
        Warning = err
        WairningStatus = err
    End Enum

    ''' <summary>
    ''' Shared across the process and created once by OpenLogFile; later calls reuse the same
    ''' instances.
    ''' </summary>
    Private Shared _dbgLog As MyLogForm = Nothing
    Private Shared _errLog As MyLogForm = Nothing
    Private Shared _opeLog As MyLogForm = Nothing
    Private Shared _comLog As MyLogForm = Nothing
    '------------------------------------------------------------------------------------------------------------
    ' ＜機能＞   ログファイルのオープン
    ' ＜戻り値＞ 成否(0:正常 0以外:異常)
    '------------------------------------------------------------------------------------------------------------
    Public Shared Function OpenLogFile(ByVal basePath As String, ByVal configPath As String, ByVal password As String) As Integer
        ' Returns 0 on success and -1 if any step throws. Logs handled before the failure keep
        ' their new settings; the rest keep their old ones or stay Nothing.
        OpenLogFile = 0
        Try
            Dim wkFile As String = Nothing
            Dim wkSize As Integer = 0
            Dim wkNum As Integer = 0
            ' Each call passes section, key and a default: ..\log\xxx.log, 1400000 bytes and 999
            ' backups. Paths are joined by plain concatenation, so basePath must end with a
            ' separator.
            ConfigFileIO.ReadWriteBinIniFile("Log", "DbgFileName", ".\..\log\dbg.log", wkFile, (basePath & configPath), password)
            ConfigFileIO.ReadWriteBinIniFile("Log", "DbgFileSize", 1400000, wkSize, (basePath & configPath), password)
            ConfigFileIO.ReadWriteBinIniFile("Log", "DbgFileNum", 999, wkNum, (basePath & configPath), password)
            ' The first call writes 開始 to the new file. A repeat call applies the new settings to
            ' the existing writer and records 設定再読 instead.
            If (_dbgLog Is Nothing) Then
                _dbgLog = New MyLogForm(basePath & wkFile, wkSize, wkNum, 0)
                WriteLog("開始", MyLog.LogType.dbg)
            Else
                _dbgLog.SetInit(basePath & wkFile, wkSize, wkNum, 0)
                WriteLog("設定再読", MyLog.LogType.dbg)
            End If
            ConfigFileIO.ReadWriteBinIniFile("Log", "ErrFileName", ".\..\log\err.log", wkFile, (basePath & configPath), password)
            ConfigFileIO.ReadWriteBinIniFile("Log", "ErrFileSize", 1400000, wkSize, (basePath & configPath), password)
            ConfigFileIO.ReadWriteBinIniFile("Log", "ErrFileNum", 999, wkNum, (basePath & configPath), password)
            If (_errLog Is Nothing) Then
                _errLog = New MyLogForm(basePath & wkFile, wkSize, wkNum, 0)
                WriteLog("開始", MyLog.LogType.err)
            Else
                _errLog.SetInit(basePath & wkFile, wkSize, wkNum, 0)
                WriteLog("設定再読", MyLog.LogType.err)
            End If
            ConfigFileIO.ReadWriteBinIniFile("Log", "OpeFileName", ".\..\log\ope.log", wkFile, (basePath & configPath), password)
            ConfigFileIO.ReadWriteBinIniFile("Log", "OpeFileSize", 1400000, wkSize, (basePath & configPath), password)
            ConfigFileIO.ReadWriteBinIniFile("Log", "OpeFileNum", 999, wkNum, (basePath & configPath), password)
            If (_opeLog Is Nothing) Then
                _opeLog = New MyLogForm(basePath & wkFile, wkSize, wkNum, 0)
                WriteLog("開始", MyLog.LogType.ope)
            Else
                _opeLog.SetInit(basePath & wkFile, wkSize, wkNum, 0)
                WriteLog("設定再読", MyLog.LogType.ope)
            End If
            ConfigFileIO.ReadWriteBinIniFile("Log", "ComFileName", ".\..\log\com.log", wkFile, (basePath & configPath), password)
            ConfigFileIO.ReadWriteBinIniFile("Log", "ComFileSize", 1400000, wkSize, (basePath & configPath), password)
            ConfigFileIO.ReadWriteBinIniFile("Log", "ComFileNum", 999, wkNum, (basePath & configPath), password)
            If (_comLog Is Nothing) Then
                _comLog = New MyLogForm(basePath & wkFile, wkSize, wkNum, 0)
                WriteLog("開始", MyLog.LogType.com)
            Else
                _comLog.SetInit(basePath & wkFile, wkSize, wkNum, 0)
                WriteLog("設定再読", MyLog.LogType.com)
            End If
        Catch
            OpenLogFile = -1
        Finally
        End Try
        Exit Function
    End Function

    '------------------------------------------------------------------------------------------------------------
    ' ＜機能＞   ログデータ書き込み
    ' ＜戻り値＞ 成否(0:正常 0以外:その他の異常)
    '------------------------------------------------------------------------------------------------------------
    Public Shared Function WriteLog(ByVal log As String, Optional ByVal type As LogType = LogType.dbg) As Integer
        ' Returns the writer's own result, 0 or 1 from MyLogForm.WriteLog. Returns -1 when the
        ' writer is Nothing or anything throws, and in that case nothing is echoed to the console.
        WriteLog = 0
        Try
            Dim cout As String = ""
            ' A type outside 1 to 4 matches no case, so nothing reaches a file and an empty line
            ' goes to the console.
            Select Case type
                Case LogType.dbg
                    WriteLog = _dbgLog.WriteLog(log)
                    cout = "DBG:" & log
                Case LogType.err
                    WriteLog = _errLog.WriteLog(log)
                    cout = "ERR:" & log
                Case LogType.ope
                    WriteLog = _opeLog.WriteLog(log)
                    cout = "OPE:" & log
                Case LogType.com
                    WriteLog = _comLog.WriteLog(log)
                    cout = "COM:" & log
            End Select
            ' The console copy carries a DBG/ERR/OPE/COM prefix; the file line does not.
            Console.WriteLine(cout)
        Catch
            WriteLog = -1
        Finally
        End Try
        Exit Function
    End Function

    '------------------------------------------------------------------------------------------------------------
    ' ＜機能＞   ログ画面表示
    ' ＜戻り値＞ 成否(0:正常 0以外:その他の異常)
    '------------------------------------------------------------------------------------------------------------
    Public Shared Function ShowLog(Optional ByVal type As LogType = LogType.dbg) As Integer
        ' Shows the chosen writer's window and turns on live display of later lines. Returns -1 if
        ' that writer has not been opened.
        ShowLog = 0
        Try
            Select Case type
                Case LogType.dbg
                    _dbgLog.SetShow(1)
                Case LogType.err
                    _errLog.SetShow(1)
                Case LogType.ope
                    _opeLog.SetShow(1)
                Case LogType.com
                    _comLog.SetShow(1)
            End Select
        Catch
            ShowLog = -1
        Finally
        End Try
        Exit Function
    End Function
End Class

Friend Class Log

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
