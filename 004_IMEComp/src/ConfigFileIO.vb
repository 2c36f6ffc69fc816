''' <summary>
''' Reads and writes INI-style [section] and key=value entries inside a settings file whose full
''' text is fetched and stored through FileIO with a password. Every call loads the whole text,
''' turns CRLF into LF, splits it on LF and scans the lines with two flags. SS is set once the
''' target section header is seen, and SE once the key has been handled. Writes rebuild the entire
''' text with CRLF endings and store all of it back. Reads stop at the first match. The Double and
''' Integer overloads go through the String ones, and ReadWriteBinIniFile pairs a read with a write
''' of the default when the key is missing.
''' </summary>
Public Class ConfigFileIO


#Region "セクション下にキー名=データで書き込み"
    ''' <summary>
    ''' セクション名下にキー名=データで書き込み
    ''' </summary>
    ''' <param name="sectionName">セクション名</param>
    ''' <param name="keyName">キー名</param>
    ''' <param name="data">キー名の後の=の後に書かれている目的のデータ</param>
    ''' <param name="fileName">セクション名が存在するiniかしById</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function WriteBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal data As Double, ByVal fileName As String, ByVal password As String) As Integer

        ' The number is stored as its ToString text, which follows the current culture, and the
        ' Double read overload parses it back with TryParse under that same culture.
        Return WriteBinIniFile(sectionName, keyName, data.ToString, fileName, password)

    End Function
    ''' <summary>
    ''' セクション名下にキー名=データで書き込み
    ''' </summary>
    ''' <param name="sectionName">セクション名</param>
    ''' <param name="keyName">キー名</param>
    ''' <param name="data">キー名の後の=の後に書かれている目的のデータ</param>
    ''' <param name="fileName">セクション名が存在するiniかしById</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function WriteBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal data As Integer, ByVal fileName As String, ByVal password As String) As Integer

        Return WriteBinIniFile(sectionName, keyName, data.ToString, fileName, password)

    End Function
    ''' <summary>
    ''' セクション名下にキー名=データで書き込み
    ''' </summary>
    ''' <param name="sectionName">セクション名</param>
    ''' <param name="keyName">キー名</param>
    ''' <param name="data">キー名の後の=の後に書かれている目的のデータ</param>
    ''' <param name="fileName">セクション名が存在するiniかしById</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function WriteBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal data As String, ByVal fileName As String, ByVal password As String) As Integer
        '目的のセクション名の下のキー名を見つけそのデータを書き換える。

        Dim returnCode As Integer = 0

        '存在するキー名は最後に書いた物にする。

        '行番号
        Dim i As Integer = 0
        '1行の内容
        Dim linecontent As String = ""
        'ファイル内の改行がCRＬＦ対応なら改行ごとに１行としてファイル内容全体を配列へ取り込む
        Dim linelist() As String = Nothing
        'セクション内処理中なら１
        Dim SS As Integer = 0
        '=があり、同じキー名を見つけた＝＞１
        Dim SE As Integer = 0
        '置き換えるためのテキストファイル全体
        Dim tstr As String = ""
        'ファイルを呼び出してファイル全体を文字列で返す
        FileIO.GetFromBinIniFileToString(linecontent, fileName, password)

        'CRＬＦ対応の改行コードに統一
        linecontent = linecontent.Replace(vbCrLf, vbLf)
        '行ごとの配列に分解
        linelist = linecontent.Split(vbLf.ToCharArray)

        ' An empty file splits into one empty line, so after the loop tstr is empty and the code
        ' below yields [sec] CRLF key=data. Once SE is set every later line is copied unchanged.
        ' Only the first matching key line in the first block of the section is replaced, and
        ' later duplicates keep their values.
        For i = 0 To UBound(linelist)
            '改行ごとのリストから１行を取り出していく
            linecontent = linelist(i)
            '改行やタブの次の行1つを書き込む前にその残りの空白文字を削除
            linecontent = linecontent.Trim(vbCr.ToCharArray).Trim(vbLf.ToCharArray)

            'まだ目的のsectionに入っていない時
            If SE = 0 Then
                'その行が長さを持つ時だけ処理
                If Not String.IsNullOrEmpty(linecontent) Then

                    '空白で無く 行頭が ; もしくは # もしくは = の時はscetion判定せず
                    If Not (linecontent.Replace(" ", "") = "" Or linecontent(0) = ";" Or linecontent(0) = "#" Or linecontent(0) = "=") Then
                        '行が空白だけで続くなら改行やタブが入っている程度の空行なので処理せず次の行を書き込む
                        '行頭が[で行末が]ならセクション記述行なので
                        If linecontent(0) = "[" And linecontent(linecontent.Length - 1) = "]" Then
                            'セクション名部分を切り出して目的名と一緒なら処理中、
                            If sectionName = linecontent.Substring(1, linecontent.Length - 2) Then
                                ' Names compare exactly, case and spaces included, so [ A ] does
                                ' not match A. SS stays set afterwards, so when the next header
                                ' comes with SE still 0 the key is inserted just before that
                                ' header. For example, [A] x=1 [B] with key z and data 5 becomes
                                ' [A] x=1 z=5 [B]. Blank or comment lines ending the section stay
                                ' above z=5.
                                SS = 1
                                'またはセクション処理終わり
                            Else
                                'セクション処理中で、まだ目的キー名が無い時

                                If SS <> 0 And SE = 0 Then
                                    '次の行にキー名が無いので目的キー名行を新たに追加
                                    tstr = tstr & vbCrLf & keyName & "=" & data
                                    'キー処理終了
                                    SE = 1
                                End If

                            End If
                        Else
                            'セクションの処理中なら
                            If SS <> 0 Then

                                ' A result above 0 needs at least one character before the first
                                ' =. The key is everything before it, compared exactly, so x = 1
                                ' has key "x " and does not match x. The new data replaces
                                ' everything after that first =.
                                If linecontent.IndexOf("=") > 0 Then
                                    'キーに対するデータがある時、このキー名なら=より後に不要なスペースが入っても
                                    'なんにも判断してないので=の後ろは空白だとデータ無し、=の前後空白は含んで判定
                                    If keyName = linecontent.Substring(0, linecontent.IndexOf("=")) Then
                                        'キー名が一致したら=の後ろに元の内容は捨ていま目的の文字列をセット
                                        linecontent = linecontent.Substring(0, linecontent.IndexOf("=") + 1) & data
                                        'キー処理終了
                                        SE = 1
                                    End If
                                End If

                            End If

                        End If

                    End If

                End If

            End If

            '改行処理
            tstr = tstr & IIf(i = 0, "", vbCrLf).ToString & linecontent

        Next

        'キー名部分が無かった時末尾に追加して最後に書き込む
        If SE = 0 Then
            '目的のセクション処理中だがキー名が無かった時,末尾を新たなsection内として処理終了
            If SS = 0 Then
                'sectionが無かった時、末尾に
                tstr = tstr & IIf(String.IsNullOrEmpty(tstr), "", vbCrLf).ToString & "[" & sectionName & "]"
            End If
            '新たにキー名を書き込む
            tstr = tstr & vbCrLf & keyName & "=" & data

        End If

        'ファイルに上書きする
        FileIO.PutToIniFileBinFromString(tstr, fileName, password)

        ' The result is 0 in every path. A missing key is added at the end, after a new [section]
        ' header when the section never appeared, or after the last line when the target section
        ' was the final one.
        Return returnCode

    End Function

#End Region
#Region "セクション下にキー名=データから読み込み"
    ''' <summary>
    ''' セクション名下にキー名=データで返す
    ''' </summary>
    ''' <param name="sectionName">セクション名</param>
    ''' <param name="keyName">キー名</param>
    ''' <param name="defaultData">null以外の文字がセットされると無かった時defaultを返す</param>
    ''' <param name="returnedData">取得した内容</param>
    ''' <param name="fileName">セクション名が存在するiniかしById</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function ReadBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal defaultData As Double, ByRef returnedData As Double, ByVal fileName As String, ByVal password As String) As Integer
        Dim tempStr As String
        Dim returnCode As Integer = 1
        tempStr = Nothing
        ' The default goes in as text, so on a miss tempStr comes back holding that same text and
        ' parses to the default. On a hit it holds the stored text.
        returnCode = ReadBinIniFile(sectionName, keyName, defaultData.ToString, tempStr, fileName, password)
        '戻り値がnothingでなく0より大きな文字数のtempStr変数がある場合はreturneddata変数にtempStrの値を数値化してセット

        If Not tempStr Is Nothing Then

            ' An empty stored value (a line key=) leaves returnedData as the caller passed it.
            ' Text that does not parse makes TryParse set it to 0. In both cases the return code
            ' still reports the key as found (0).
            If tempStr.Length > 0 Then
                Double.TryParse(tempStr.ToString, returnedData)
            End If

        End If


        Return returnCode

    End Function
    ''' <summary>
    ''' セクション名下にキー名=データで返す
    ''' </summary>
    ''' <param name="sectionName">セクション名</param>
    ''' <param name="keyName">キー名</param>
    ''' <param name="defaultData">null以外の文字がセットされると無かった時defaultを返す</param>
    ''' <param name="returnedData">取得した内容</param>
    ''' <param name="fileName">セクション名が存在するiniかしById</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function ReadBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal defaultData As Integer, ByRef returnedData As Integer, ByVal fileName As String, ByVal password As String) As Integer
        Dim tempStr As String
        Dim returnCode As Integer = 1
        tempStr = Nothing
        returnCode = ReadBinIniFile(sectionName, keyName, defaultData.ToString, tempStr, fileName, password)
        '戻り値がnothingでなく0より大きな文字数のtempStr変数がある場合はreturneddata変数にtempStrの値を数値化してセット

        If Not tempStr Is Nothing Then

            If tempStr.Length > 0 Then
                ' As in the Double overload, text such as 1.5 or a number beyond Integer range
                ' fails TryParse and yields 0.
                Integer.TryParse(tempStr.ToString, returnedData)
            End If

        End If


        Return returnCode

    End Function
    ''' <summary>
    ''' セクション名下にキー名=データで返す
    ''' </summary>
    ''' <param name="sectionName">セクション名</param>
    ''' <param name="keyName">キー名</param>
    ''' <param name="defaultData">null以外の文字がセットされると無かった時defaultを返す</param>
    ''' <param name="returnedData">取得した内容</param>
    ''' <param name="fileName">セクション名が存在するiniかしById</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function ReadBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal defaultData As String, ByRef returnedData As String, ByVal fileName As String, ByVal password As String) As Integer

        ' Stays 1 (not found) unless the key line is matched below.
        Dim returnCode As Integer = 1
        Dim i As Integer = 0
        Dim linecontent As String = ""
        Dim linelist() As String = Nothing
        Dim SS As Integer = 0
        Dim SE As Integer = 0

        FileIO.GetFromBinIniFileToString(linecontent, fileName, password)

        ' Splits the lines exactly as WriteBinIniFile does, so both agree on which lines are
        ' headers, comments or keys. Lines that are empty, all spaces, or start with ;, # or = are
        ' skipped before the header test.
        linelist = linecontent.Replace(vbCrLf, vbLf).Split(vbLf.ToCharArray)
        For i = 0 To UBound(linelist)
            linecontent = linelist(i)
            linecontent = linecontent.Trim(vbCr.ToCharArray).Trim(vbLf.ToCharArray)
            '目的のを見つけるまでは入らない
            If Not String.IsNullOrEmpty(linecontent) Then
                '空白で無く 行頭が ; もしくは # もしくは = の時はscetion判定せず
                If Not (linecontent.Replace(" ", "") = "" Or linecontent(0) = ";" Or linecontent(0) = "#" Or linecontent(0) = "=") Then
                    ' A header needs [ as the first character and ] as the last. A line with
                    ' leading spaces is neither a header nor a matching key.
                    If linecontent(0) = "[" And linecontent(linecontent.Length - 1) = "]" Then
                        'セクション名一致確認
                        If sectionName = linecontent.Substring(1, linecontent.Length - 2) Then
                            SS = 1
                            'セクション処理終わり　目的キーが見つかる前にここに来たらfalseとしてReturnする。
                        Else
                            ' Reaching another header after the target one ends the search with
                            ' the key missing. A later block with the same section name is never
                            ' searched, which is the same block where WriteBinIniFile would insert
                            ' the key.
                            If SS <> 0 And SE = 0 Then
                                SE = 1
                                Exit For
                            End If
                        End If
                    Else
                        'セクションの処理中なら
                        If SS <> 0 Then
                            If linecontent.IndexOf("=") > 0 Then
                                'キーに対するデータがある時、このキー名あれば＝より後必要なスペースも他の処理と異なり除外せずそのまま取り込む
                                If keyName = linecontent.Substring(0, linecontent.IndexOf("=")) Then
                                    ' The value is everything after the first =, with spaces kept,
                                    ' so x= 5 yields " 5" and x= yields an empty string with code
                                    ' 0. It overwrites the local defaultData so the single
                                    ' assignment after the loop serves both a hit and a miss.
                                    defaultData = linecontent.Substring(linecontent.IndexOf("=") + 1)
                                    SE = 1
                                    returnCode = 0
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' On a miss the caller receives the default unchanged, even when that is Nothing.
        returnedData = defaultData
        Return returnCode
    End Function
#End Region

#Region "セクション下にキー名=データが無い時書き込む。ある時読み込み"

    ''' <summary>
    ''' セクション下にキー名=データを記録する（既存のデータあれば上書き、無ければ追加書き込み。）
    ''' 既存のデータがあれば読んで戻す、なければ書き込みを行う。 既存のデータか書き込んだデータをreturneddataにセットする。
    ''' </summary>
    ''' <param name="sectionName">セクション名</param>
    ''' <param name="keyName">キー名</param>
    ''' <param name="defaultData">キーの設定がが無ければ書き込んで返すデータ</param>
    ''' <param name="returnedData">返値　書き込みしたデータかそこにあったデータ</param>
    ''' <param name="fileName">セクション名か存在するiniかしById</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function ReadWriteBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal defaultData As Double, ByRef returnedData As Double, ByVal fileName As String, ByVal password As String) As Integer
        Dim returnCode As Integer = 1
        'fileNameにsectionNameかkeyNameがあればsectionName内のkeyNameに対するvalueを返す。
        returnCode = ReadBinIniFile(sectionName, keyName, defaultData, returnedData, fileName, password)
        If returnCode = 1 Then
            ' Only a return of 1, meaning the key or section is missing, triggers the write, which
            ' loads and rewrites the whole file again. An existing value, even an empty one, is
            ' never replaced.
            WriteBinIniFile(sectionName, keyName, defaultData, fileName, password)
        End If

    End Function
    ''' <summary>
    ''' セクション下にキー名=データを記録する（既存のデータあれば上書き、無ければ追加書き込み。）
    ''' 既存のデータがあれば読んで戻す、なければ書き込みを行う。 既存のデータか書き込んだデータをreturneddataにセットする。
    ''' </summary>
    ''' <param name="sectionName">セクション名</param>
    ''' <param name="keyName">キー名</param>
    ''' <param name="defaultData">キーの設定がが無ければ書き込んで返すデータ</param>
    ''' <param name="returnedData">返値　書き込みしたデータかそこにあったデータ</param>
    ''' <param name="fileName">セクション名か存在するiniかしById</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function ReadWriteBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal defaultData As Integer, ByRef returnedData As Integer, ByVal fileName As String, ByVal password As String) As Integer
        Dim returnCode As Integer = 1
        'fileNameにsectionNameかkeyNameがあればsectionName内のkeyNameに対するvalueを返す。
        returnCode = ReadBinIniFile(sectionName, keyName, defaultData, returnedData, fileName, password)
        If returnCode = 1 Then
            WriteBinIniFile(sectionName, keyName, defaultData, fileName, password)
        End If
    End Function
    ''' <summary>
    ''' セクション下にキー名=データを記録する（既存のデータあれば上書き、無ければ追加書き込み。）
    ''' 既存のデータがあれば読んで戻す、なければ書き込みを行う。 既存のデータか書き込んだデータをreturneddataにセットする。
    ''' </summary>
    ''' <param name="sectionName">セクション名</param>
    ''' <param name="keyName">キー名</param>
    ''' <param name="defaultData">キーの設定がが無ければ書き込んで返すデータ</param>
    ''' <param name="returnedData">返値　書き込みしたデータかそこにあったデータ</param>
    ''' <param name="fileName">セクション名か存在するiniかしById</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function ReadWriteBinIniFile(ByVal sectionName As String, ByVal keyName As String, ByVal defaultData As String, ByRef returneddata As String, ByVal fileName As String, ByVal password As String) As Integer
        Dim returnCode As Integer = 1
        'fileNameにsectionNameかkeyNameがあればsectionName内のkeyNameに対するvalueを返す。
        returnCode = ReadBinIniFile(sectionName, keyName, defaultData, returneddata, fileName, password)
        If returnCode = 1 Then
            ' WriteBinIniFile returns 0 in every path, so this overload returns 0 whether it only
            ' read or also wrote.
            returnCode = WriteBinIniFile(sectionName, keyName, defaultData, fileName, password)
        End If
        Return returnCode
    End Function
#End Region
End Class
