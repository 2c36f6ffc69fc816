Imports System.Text
Imports System.IO
Imports System.IO.Compression
Imports System.Data.OleDb
Imports System.Collections.Generic

Public Class FileIO
    ''' <summary>
    ''' テキストファイルの読み込み
    ''' </summary>
    Public Shared Function ReadFileS(ByVal filePath As String) As String
        Dim strContent As String = Nothing
        Dim srFileStream As StreamReader = Nothing
        Try
            ' Decodes the whole file as Shift_JIS. The Finally closes the reader even when reading
            ' throws, and the exception still reaches the caller.
            srFileStream = New StreamReader(filePath, System.Text.Encoding.GetEncoding("shift_jis"))

            '内容を一括取得
            strContent = srFileStream.ReadToEnd()

        Finally
            If Not (srFileStream Is Nothing) Then
                '閉じる
                srFileStream.Close()
            End If
        End Try
        Return strContent
    End Function
    ''' <summary>
    ''' Returns every byte of the file, or with compress True the GZip-decompressed contents. A
    ''' missing file makes the FileStream constructor throw to the caller.
    ''' </summary>
    Public Shared Function ReadFile(ByVal filePath As String, Optional ByVal compress As Boolean = False) As Byte()
        Dim byData As Byte()
        If Not (compress) Then
            Dim fsSource As FileStream = New FileStream(filePath, FileMode.Open, FileAccess.Read)
            'バイト型配列を作成
            byData = New Byte(CInt(fsSource.Length - 1)) {}
            Dim iStart As Integer = 0
            Dim iByteCount As Integer = byData.Length
            'データを読み込む
            'まだ読み込んでいない部分があるかぎりループ
            While (iByteCount > 0)
                ' Read may return fewer bytes than requested, so the loop advances iStart and
                ' shrinks iByteCount until the array is full.
                Dim n As Integer = fsSource.Read(byData, iStart, iByteCount)
                'データを読み込めたとき
                iByteCount = (iByteCount - n)
                iStart = (iStart + n)
            End While
            fsSource.Close()
            Return byData
        Else
            Dim fsSource As FileStream = New FileStream(filePath, FileMode.Open, FileAccess.Read)
            ' This branch reads gzip format, matching WriteFile's compress option, not the raw
            ' deflate that Compress produces.
            Dim zstmDec As GZipStream = New GZipStream(fsSource, CompressionMode.Decompress)
            Try
                '展開したデータを読み込む
                Dim msDst As MemoryStream = New MemoryStream()
                zstmDec.CopyTo(msDst)
                byData = msDst.ToArray()
            Finally
                zstmDec.Close()
                fsSource.Close()
            End Try
            Return byData
        End If

    End Function

    ''' <summary>
    ''' Writes data to filePath, replacing any existing file, optionally gzip-compressed. It returns
    ''' 0 on success, -2 for a null or empty path, and -3 when anything throws, with the message
    ''' logged through MyLog.
    ''' </summary>
    Public Shared Function WriteFile(ByVal filePath As String, ByVal data() As Byte, Optional ByVal compress As Boolean = False) As Integer
        Dim result As Integer = -1

        If (Not (filePath Is Nothing)) AndAlso filePath.Length > 0 Then
            Dim fsDst As FileStream = Nothing

            Try
                fsDst = New FileStream(filePath, _
                                        FileMode.Create, _
                                        FileAccess.ReadWrite)

                If (Not (fsDst Is Nothing)) Then
                    If Not (compress) Then
                        ' Null or empty data still creates the file and leaves it empty.
                        If Not (data Is Nothing) AndAlso data.Length > 0 Then
                            fsDst.Write(data, 0, data.Length)
                            fsDst.Flush()
                        Else
                            fsDst.Write(data, 0, 0)
                            fsDst.Flush()
                        End If
                    Else
                        Dim zstmDec As GZipStream = Nothing
                        Try
                            zstmDec = New GZipStream(fsDst, CompressionMode.Compress)
                            If (Not (zstmDec Is Nothing)) Then
                                'データを書き込む
                                If Not (data Is Nothing) AndAlso data.Length > 0 Then
                                    zstmDec.Write(data, 0, data.Length)
                                    zstmDec.Flush()
                                Else
                                    zstmDec.Write(data, 0, 0)
                                    zstmDec.Flush()
                                End If
                            End If
                        Finally
                            ' Closing the GZipStream writes its final compressed block before the
                            ' outer Finally closes fsDst.
                            If Not (zstmDec Is Nothing) Then
                                zstmDec.Close()
                            End If
                        End Try
                    End If


                    result = 0
                Else
                    result = -4
                End If

            Catch expCatch As Exception
                result = -3
                MyLog.WriteLog("WriteFile," + expCatch.Message, MyLog.LogType.dbg) '例外発生時
            Finally
                If Not (fsDst Is Nothing) Then
                    '閉じる
                    fsDst.Close()
                End If
            End Try
        Else
            result = -2
        End If


        Return result
    End Function


    ''' <summary>
    ''' UTF-8 encodes data, encrypts it with Encrypt.EncryptBuffer under password, creates the
    ''' target directory if it is missing and writes the bytes uncompressed. It returns 0 on success
    ''' and 1 if WriteFile reports a nonzero code or anything throws.
    ''' </summary>
    Public Shared Function PutToIniFileBinFromString(data As String, path As String, password As String) As Integer
        Dim result As Integer = 0
        Try
            Dim bin_u8 As Byte() = System.Text.Encoding.UTF8.GetBytes(data)
            Dim bin_enc As Byte() = Encrypt.EncryptBuffer(bin_u8, password)

            Dim dir As String = IO.Path.GetDirectoryName(path)
            If Not String.IsNullOrEmpty(dir) AndAlso Not System.IO.Directory.Exists(dir) Then
                System.IO.Directory.CreateDirectory(dir)
            End If
            If WriteFile(path, bin_enc, False) <> 0 Then
                result = 1
            End If

        Catch ex As Exception
            result = 1
        Finally
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reverses PutToIniFileBinFromString: it reads the file, decrypts it with the same password
    ''' and UTF-8 decodes the result into data. It returns 0 on success. Any exception, for example
    ''' a missing file or a null path, sets data to an empty string and returns 1. An empty path
    ''' returns 0 and leaves data unchanged.
    ''' </summary>
    Public Shared Function GetFromBinIniFileToString(ByRef data As String, path As String, password As String) As Integer
        Dim result As Integer = 0
        Try
            If path.Length > 0 Then
                Dim bin_enc As Byte() = ReadFile(path, False)
                If (Not (bin_enc Is Nothing)) Then
                    Dim bin_dec As Byte() = Encrypt.DecryptBuffer(bin_enc, password)
                    data = System.Text.Encoding.UTF8.GetString(bin_dec)
                End If
            End If
        Catch ex As Exception
            data = ""
            result = 1
        Finally
        End Try
        Return result
    End Function
End Class
