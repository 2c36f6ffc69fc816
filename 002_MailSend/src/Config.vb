''' <summary>
''' Config.vb
''' このファイルでは、アプリケーションの設定を管理するためのConfigクラスを定義しています。
''' Configクラスは、設定ファイルの読み書きを行い、設定項目を管理します。
''' </summary>
Public Class Config
    ''' <summary>
    ''' Represents the configuration settings for mail sending.
    ''' This structure contains various properties such as POP3 and SMTP server information,
    ''' sender details, mail sending period, member and number databases, and mail content samples.
    ''' It provides functionality to read and write these settings to an INI file.
    ''' </summary>
    Private Structure Configration
        Public pop3 As String       ' POP3サーバー名
        Public smtp As String       ' SMTPサーバー名
        Public from As String       ' 送信元メールアドレス
        Public fromName As String   ' 送信者名
        Public userName As String    ' ユーザー名
        ''' <summary>
        ''' Holds the Base64 text of the password's Shift_JIS bytes once set through Password;
        ''' GetConfig loads the stored INI text into it unchanged, so both paths keep the encoded
        ''' form.
        ''' </summary>
        Public password As String    ' パスワード
        ''' <summary>
        ''' Read through the Integer INI overload, so a missing key becomes 0 and is written back,
        ''' and text that does not parse also reads as 0.
        ''' </summary>
        Public mailPeriod As Integer  ' メール送信期間
        Public memberMdb As String    ' メンバーデータベースファイル
        Public numberMdb As String    ' 到達番号データベースファイル
        Public subjectSample As String     ' メール件名サンプル
        Public bodySample As String      ' メール本文サンプル
    End Structure

    ' Fields
    Private Shared _config As Configration
    ''' <summary>
    ''' Prefixed to _configPath to form the INI path in every setter and in the body-sample path;
    ''' GetConfig replaces both, so a setter used before GetConfig writes to the default relative
    ''' path.
    ''' </summary>
    Private Shared _basePath As String = ""
    Private Shared _configPath As String = ".\..\data\mailSend.ini"
    ''' <summary>
    ''' Resolved against the folder holding the INI file. With the default INI path that folder is
    ''' ..\data, and this path climbs out of it and back into data\mailSend, so the text file sits
    ''' in a mailSend subfolder beside the INI file.
    ''' </summary>
    Private Shared _bodySamplePath As String = ".\..\data\mailSend\bodysample.txt"

    ''' <summary>
    ''' Each setter below updates the in-memory value first, then rewrites the matching key in
    ''' section MAILSEND at once; the INI write's status code is not checked, so memory can hold a
    ''' value the file lacks.
    ''' </summary>
    Public Shared Property POP3() As String
        Get
            Return _config.pop3
        End Get
        Set(ByVal value As String)
            _config.pop3 = value
            ConfigFileIO.WriteBinIniFile("MAILSEND", "POP3", _config.pop3, _basePath & _configPath)
        End Set
    End Property
    Public Shared Property SMTP() As String
        Get
            Return _config.smtp
        End Get
        Set(ByVal value As String)
            _config.smtp = value
            ConfigFileIO.WriteBinIniFile("MAILSEND", "SMTP", _config.smtp, _basePath & _configPath)
        End Set
    End Property
    Public Shared Property FromAddress() As String
        Get
            Return _config.from
        End Get
        Set(ByVal value As String)
            _config.from = value
            ConfigFileIO.WriteBinIniFile("MAILSEND", "From", _config.from, _basePath & _configPath)
        End Set
    End Property
    Public Shared Property FromName() As String
        Get
            Return _config.fromName
        End Get
        Set(ByVal value As String)
            _config.fromName = value
            ConfigFileIO.WriteBinIniFile("MAILSEND", "FromName", _config.fromName, _basePath & _configPath)
        End Set
    End Property
    Public Shared Property UserName() As String
        Get
            Return _config.userName
        End Get
        Set(ByVal value As String)
            _config.userName = value
            ConfigFileIO.WriteBinIniFile("MAILSEND", "UserName", _config.userName, _basePath & _configPath)
        End Set
    End Property
    Public Shared Property Password() As String
        Get
            Return _config.password
        End Get
        Set(ByVal value As String)
            ' Only the encoded form is kept: setting "abc" stores and writes "YWJj", and the
            ' getter returns "YWJj", not the plain text.
            _config.password = System.Convert.ToBase64String(System.Text.Encoding.GetEncoding("Shift_jis").GetBytes(value))
            ConfigFileIO.WriteBinIniFile("MAILSEND", "Password", _config.password, _basePath & _configPath)
        End Set
    End Property
    Public Shared Property MailPeriod() As Integer
        Get
            Return _config.mailPeriod
        End Get
        Set(ByVal value As Integer)
            _config.mailPeriod = value
            ConfigFileIO.WriteBinIniFile("MAILSEND", "MailPeriod", _config.mailPeriod, _basePath & _configPath)
        End Set
    End Property
    Public Shared Property MemberMdb() As String
        Get
            Return _config.memberMdb
        End Get
        Set(ByVal value As String)
            _config.memberMdb = value
            ConfigFileIO.WriteBinIniFile("MAILSEND", "MemberMdb", _config.memberMdb, _basePath & _configPath)
        End Set
    End Property
    Public Shared Property NumberMdb() As String
        Get
            Return _config.numberMdb
        End Get
        Set(ByVal value As String)
            _config.numberMdb = value
            ConfigFileIO.WriteBinIniFile("MAILSEND", "NumberMdb", _config.numberMdb, _basePath & _configPath)
        End Set
    End Property
    Public Shared Property SubjectSample() As String
        Get
            Return _config.subjectSample
        End Get
        Set(ByVal value As String)
            _config.subjectSample = value
            ConfigFileIO.WriteBinIniFile("MAILSEND", "SubjectSample", _config.subjectSample, _basePath & _configPath)
        End Set
    End Property
    Public Shared Property BodySample() As String
        Get
            Return _config.bodySample
        End Get
        Set(ByVal value As String)
            _config.bodySample = value
            ' The body text goes to its own Shift_JIS text file, not the INI; a multi-line value
            ' would not survive the line-by-line INI format.
            WriteBodySample()
        End Set
    End Property
    Public Shared Function GetBodySample() As String
        Return _config.bodySample
    End Function
    Public Shared Sub PutBodySample(ByVal bodySample As String)
        _config.bodySample = bodySample
        WriteBodySample()
    End Sub

    ''' <summary>
    ''' Reads the body sample from a text file and sets the bodySample property to the sample text.
    ''' </summary>
    Public Shared Sub ReadBodySample()
        Dim filePath As String

        ' GetDirectoryInfo on the INI file path followed by Parent yields the folder containing
        ' the INI file, and _bodySamplePath is combined relative to that folder.
        filePath = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.GetDirectoryInfo(_basePath & _configPath).Parent.FullName, _bodySamplePath)
        If My.Computer.FileSystem.FileExists(filePath) Then
            Dim mtext As String = System.IO.File.ReadAllText(filePath,
                                                             System.Text.Encoding.GetEncoding("shift_jis"))
            ' A missing or empty file keeps the current in-memory text, so the body sample only
            ' changes when the file has content.
            If mtext IsNot Nothing AndAlso mtext.Length > 0 Then
                _config.bodySample = mtext
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the body sample to a text file.
    ''' If the directory to write the file does not exist, it will be created.
    ''' </summary>
    Public Shared Sub WriteBodySample()
        Dim filePath As String

        ' Must derive the same path as ReadBodySample, or text written here would not be read
        ' back.
        filePath = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.GetDirectoryInfo(_basePath & _configPath).Parent.FullName, _bodySamplePath)
        Try
            ' Creates the mailSend subfolder on first write, since WriteAllText does not create
            ' folders.
            If Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(filePath)) Then
                My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.GetParentPath(filePath))
            End If
            ' Write errors reach the caller, and the in-memory value is already updated either way.
            System.IO.File.WriteAllText(filePath, _config.bodySample, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            ' Rethrows unchanged, so the caller sees the original exception and stack.
            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Loads every setting from the INI file into memory and, through ReadWriteBinIniFile, writes a
    ''' default for each absent key, so a first run leaves a file holding all keys. Returns -1 when
    ''' every step finishes and -2 when any exception escapes; settings read before the failure stay
    ''' loaded.
    ''' </summary>
    Public Shared Function GetConfig(ByVal basePath As String, ByVal configPath As String) As Integer
        Dim retCode As Integer = -1
        Try
            _basePath = basePath
            _configPath = configPath
            Dim def As System.Text.StringBuilder = New System.Text.StringBuilder(256)
            ' Each call rereads the whole file and, when the key is missing, rewrites the whole
            ' file, so the key order in a new file follows the call order here.
            ConfigFileIO.ReadWriteBinIniFile("MAILSEND", "POP3", "", _config.pop3, _basePath & _configPath)
            ConfigFileIO.ReadWriteBinIniFile("MAILSEND", "SMTP", "", _config.smtp, _basePath & _configPath)
            ConfigFileIO.ReadWriteBinIniFile("MAILSEND", "From", "", _config.from, _basePath & _configPath)
            ConfigFileIO.ReadWriteBinIniFile("MAILSEND", "FromName", "", _config.fromName, _basePath & _configPath)
            ConfigFileIO.ReadWriteBinIniFile("MAILSEND", "UserName", "", _config.userName, _basePath & _configPath)
            ConfigFileIO.ReadWriteBinIniFile("MAILSEND", "Password", "", _config.password, _basePath & _configPath)
            ConfigFileIO.ReadWriteBinIniFile("MAILSEND", "MailPeriod", 0, _config.mailPeriod, _basePath & _configPath)
            ConfigFileIO.ReadWriteBinIniFile("MAILSEND", "MemberMdb", "", _config.memberMdb, _basePath & _configPath)
            ConfigFileIO.ReadWriteBinIniFile("MAILSEND", "NumberMdb", "", _config.numberMdb, _basePath & _configPath)
            ConfigFileIO.ReadWriteBinIniFile("MAILSEND", "SubjectSample", "", _config.subjectSample, _basePath & _configPath)
            ' Called last, so an exception from the body file still leaves every INI value loaded;
            ' the Catch below turns it into -2.
            ReadBodySample()
        Catch ex As Exception
            retCode = -2
        Finally
        End Try
        Return retCode
    End Function
End Class
