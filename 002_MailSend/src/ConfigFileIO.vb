' Stores and fetches key=value entries grouped under [section] headers in a Shift_JIS INI file. It
' loads the whole file into a string, scans it line by line, and for writes saves the whole
' rebuilt text back. GetFromBinIniFileToString and PutToIniFileBinFromString do all file access
' for the INI routines, and the Integer overloads pass through the String ones as decimal text.
' ReadWriteBinIniFile chains a read with a write of the default when the key is absent. Status
' codes use 0 for success or key found and 1 for failure or default used, while ReadFile
' separately loads a file's raw or gzip-decompressed bytes.
Imports System.IO.Compression
Imports System.Text

''' <summary>
''' ファイルアクセス関連
''' </summary>
Public Class ConfigFileIO


    ''' <summary>
    ''' INIファイルに書き込む
    ''' </summary>
    Public Shared Function WriteBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal data As Integer, ByVal fileName As String) As Integer
        ' An Integer value is written as its decimal text, e.g. 30 becomes "MailPeriod=30".
        Return WriteBinIniFile(sectionName, keyName, data.ToString, fileName)
    End Function

    ''' <summary>
    ''' INIファイルに書き込む
    ''' </summary>
    Public Shared Function WriteBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal data As String, ByVal fileName As String) As Integer
        ' Returns 0 on success and 1 when an existing file cannot be read or the rebuilt text
        ' cannot be saved.
        Dim returnValue As Integer = 0
        Dim i As Integer = 0
        Dim inb As String = ""
        Dim fs() As String = Nothing
        Dim section As Integer = 0
        Dim found As Integer = 0
        Dim outb As String = ""
        ' With On Error Resume Next a runtime error moves on to the next statement instead of
        ' leaving the function.
        On Error Resume Next
        If GetFromBinIniFileToString(inb, fileName) <> 0 AndAlso System.IO.File.Exists(fileName) Then
            Return 1
        End If
        ' Lines are split on LF after folding CRLF and rejoined with CRLF, so a saved file ends up
        ' with CRLF line breaks; an empty file gives one empty line.
        fs = inb.Replace(vbCrLf, vbLf).Split(vbLf)
        For i = 0 To UBound(fs)
            Dim s As String = fs(i)
            s = s.Trim(vbCr).Trim(vbLf)
            ' After the key is placed, the remaining lines are only copied.
            If (found = 0) Then
                If Not (String.IsNullOrEmpty(s)) Then
                    ' Blank lines and lines starting with ';', '#' or '=' are not matched but are
                    ' still copied to the output unchanged.
                    If Not (s.Replace(" ", "") = "" _
                            Or s.Chars(0) = ";" _
                            Or s.Chars(0) = "#" _
                            Or s.Chars(0) = "=") Then
                        ' A header must start with '[' and end with ']'; the name between is
                        ' compared exactly, with case and spaces significant.
                        If s.Chars(0) = "[" And s.Chars(s.Length - 1) = "]" Then
                            ' セクションの始まりをチェックする
                            If (sectionName = s.Substring(1, s.Length - 2)) Then
                                section = 1
                                ' 抜けた場合、該当keyがない場合は末端に登録する
                            ElseIf ((section <> 0) And (found = 0)) Then
                                ' Leaving the target section without the key inserts it before the
                                ' next header: writing SMTP=b into "[MAILSEND]", "POP3=a",
                                ' "[OTHER]" gives "[MAILSEND]", "POP3=a", "SMTP=b", "[OTHER]".
                                outb &= vbCrLf & keyName & "=" & data
                                found = 1
                            End If
                        ElseIf (section <> 0) Then
                            ' The key must be non-empty and is compared with all text before the
                            ' first '=', so a line "POP3 = x" has key "POP3 " and does not match
                            ' "POP3".
                            If s.IndexOf("=") > 0 Then
                                If keyName = s.Substring(0, s.IndexOf("=")) Then
                                    'keyが存在したら、置き換える
                                    s = s.Substring(0, s.IndexOf("=") + 1) & data
                                    found = 1
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            outb &= IIf(i = 0, "", vbCrLf).ToString & s
        Next
        ' Reached when the target section is last in the file or absent. For an empty file the
        ' result is "[MAILSEND]" then "POP3=x" on the next line, with no leading blank line.
        If found = 0 Then
            If section = 0 Then
                ' section がない場合は追加する
                outb &= IIf(String.IsNullOrEmpty(outb), "", vbCrLf).ToString & "[" & sectionName & "]"
            End If
            ' keyそのものがない場合は追加する
            outb &= vbCrLf & keyName & "=" & data
        End If
        ' The whole file is rewritten, even when the value has not changed.
        returnValue = PutToIniFileBinFromString(outb, fileName)
        Return returnValue
    End Function

    ''' <summary>
    ''' INI ファイルから読み込む
    ''' </summary>
    ''' <returns>戻り値</returns>
    ''' <remarks>戻り値は整数 0 初期値を返したかどうか1 yes 0 no</remarks>
    Public Shared Function ReadBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal defaultData As Integer, ByRef returnedData As Integer, ByVal fileName As String) As Integer
        ' Returns 0 when the key was found and 1 when the default was used; a value that does not
        ' parse as an Integer gives 0 through TryParse.
        Dim returnValue As Integer = 1
        Dim returnedString As String = Nothing
        returnValue = ReadBinIniFile(sectionName, keyName, defaultData.ToString, returnedString, fileName)
        If returnedString IsNot Nothing AndAlso returnedString.Length > 0 Then
            Integer.TryParse(returnedString.ToString, returnedData)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' INIファイルを読み込む
    ''' </summary>
    Public Shared Function ReadBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal defaultData As String, ByRef returnedData As String, ByVal fileName As String) As Integer
        ' Stays 1 unless the key is found, which the ReadWrite functions use to decide whether to
        ' write the default.
        Dim returnValue As Integer = 1
        Dim i As Integer = 0
        Dim inb As String = ""
        Dim fs() As String = Nothing
        Dim section As Integer = 0
        Dim found As Integer = 0
        On Error Resume Next
        ' The read status is not checked: a missing or unreadable file scans as empty text and the
        ' default is returned with 1.
        GetFromBinIniFileToString(inb, fileName)
        fs = inb.Replace(vbCrLf, vbLf).Split(vbLf)
        For i = 0 To UBound(fs)
            Dim s As String = fs(i)
            s = s.Trim(vbCr).Trim(vbLf)
            If Not (String.IsNullOrEmpty(s)) Then
                If Not (s.Replace(" ", "") = "" _
                        Or s.Chars(0) = ";" _
                        Or s.Chars(0) = "#" _
                        Or s.Chars(0) = "=") Then
                    If s.Chars(0) = "[" And s.Chars(s.Length - 1) = "]" Then
                        ' セクションの始まりをチェックする
                        If (sectionName = s.Substring(1, s.Length - 2)) Then
                            section = 1
                        ElseIf ((section <> 0) And (found = 0)) Then
                            '抜けた場合、該当keyがない場合は終了する
                            found = 1
                            ' Only the first section with a matching name is searched; the scan
                            ' stops at the next header.
                            Exit For
                        End If
                    ElseIf (section <> 0) Then
                        If s.IndexOf("=") > 0 Then
                            ' The value is everything after the first '=', untrimmed, so Base64
                            ' padding survives: "Password=YWI=" yields "YWI=".
                            If keyName = s.Substring(0, s.IndexOf("=")) Then
                                '該当見つかった場合は、値を取得する
                                defaultData = s.Substring(s.IndexOf("=") + 1)
                                found = 1
                                returnValue = 0
                                Exit For
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' defaultData doubles as the result holder, so it carries either the found value or the
        ' untouched default.
        returnedData = defaultData
        Return returnValue
    End Function

    ''' <summary>
    ''' INIファイルからの読み書き
    ''' </summary>
    ''' <remarks>初回戻り値、初期値書き込み：1 初期値セットなし：0</remarks>
    Public Shared Function ReadWriteBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal defaultData As Integer, ByRef returnedData As Integer, ByVal fileName As String) As Integer
        ' Returns the read status, so 1 means the default was written back, whatever the write's
        ' own result.
        Dim returnValue As Integer = 1
        returnValue = ReadBinIniFile(sectionName, keyName, defaultData, returnedData, fileName)
        If returnValue = 1 Then
            WriteBinIniFile(sectionName, keyName, defaultData, fileName)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' INIファイルからの読み書き
    ''' </summary>
    ''' <remarks>初回戻り値、初期値書き込み：1 初期値セットなし：0</remarks>
    Public Shared Function ReadWriteBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal defaultData As String, ByRef returneddata As String, ByVal fileName As String) As Integer
        Dim returnValue As Integer = 1
        returnValue = ReadBinIniFile(sectionName, keyName, defaultData, returneddata, fileName)
        If returnValue = 1 Then
            ' Unlike the Integer overload, this returns the write's status, so a missing key that
            ' is written successfully gives 0.
            returnValue = WriteBinIniFile(sectionName, keyName, defaultData, fileName)
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' ファイルからの読み込み
    ''' </summary>
    Public Shared Function ReadFile(ByVal filePath As String, Optional ByVal compress As Boolean = False) As Byte()
        Dim data As Byte()
        Dim fsr As IO.FileStream
        Dim readsize As Integer, cns As Integer, rcns As Integer
        If Not compress Then
            fsr = New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
            ' The array is sized to the file length; an empty file gives a zero-length array and
            ' the loop below does not run.
            ReDim data(fsr.Length - 1)
            readsize = 0
            cns = data.Length
            ' Read can return fewer bytes than asked, so the loop repeats until the whole length
            ' is filled.
            While cns > 0
                rcns = fsr.Read(data, readsize, cns)
                cns -= rcns
                readsize += rcns
            End While
            fsr.Close()
        Else
            Dim gzs As GZipStream
            Dim fs As New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
            Try
                gzs = New GZipStream(fs, CompressionMode.Decompress)
                Dim ms As New IO.MemoryStream()
                ' The decompressed size is not known in advance, so the gzip stream is copied into
                ' a growing MemoryStream.
                gzs.CopyTo(ms)
                data = ms.ToArray()
                gzs.Close()
            Finally
                fs.Close()
            End Try
        End If
        Return data
    End Function

    ''' <summary>
    ''' Writes the string to a file using Shift-JIS.
    ''' </summary>
    ''' <param name="data">The string to write to the file.</param>
    ''' <param name="path">The file path to write to.</param>
    ''' <remarks>
    ''' If the file already exists, its contents are overwritten. If the file does not exist, it will be created.
    ''' The method ensures that the necessary directories are created before writing the file.
    ''' </remarks>
    Public Shared Function PutToIniFileBinFromString(ByVal data As String, ByVal path As String) As Integer
        ' Returns 0 when written and 1 when any exception occurs, such as an invalid path or
        ' denied access.
        Dim returnValue As Integer = 0
        Try
            Dim Directory As String = System.IO.Path.GetDirectoryName(path)
            ' A bare file name has no directory part; prefixing ".\" turns it into ".", so the
            ' folder check and creation below get a usable path, e.g. "a.ini" becomes ".\a.ini".
            If Directory Is Nothing OrElse Directory.Length = 0 Then
                path = ".\" & path
                Directory = System.IO.Path.GetDirectoryName(path)
            End If
            If Not System.IO.Directory.Exists(Directory) Then
                System.IO.Directory.CreateDirectory(Directory)
            End If
            System.IO.File.WriteAllText(path, data, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            returnValue = 1
        End Try
        Return returnValue
    End Function

    ''' <remarks>返り値 0:正常終了 1:エラー1 2:エラー2</remarks>
    Public Shared Function GetFromBinIniFileToString(ByRef data As String, ByVal path As String) As Integer
        ' Returns 0 when read and 1 on any exception; an empty path skips reading, leaves data as
        ' passed in and returns 0.
        Dim retVal As Integer = 0
        Try
            If path.Length > 0 Then
                data = System.IO.File.ReadAllText(path, Encoding.GetEncoding("shift_jis"))
            End If
        Catch ex As Exception
            ' A missing or unreadable file reads as empty, and a write starts a new file only if none exists.
            data = ""
            retVal = 1
        End Try
        Return retVal
    End Function

End Class
