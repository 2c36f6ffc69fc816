Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Collections

Public Class CsvFile

    ''' <summary>
    ''' Parses CSV text into an ArrayList of rows, each an ArrayList of String fields. Rows end at
    ''' LF and fields end at commas, and CR/LF is trimmed from both ends of the whole text first.
    ''' Empty input still yields one row holding one empty string.
    ''' </summary>
    Public Shared Function CsvToArrayList2(ByVal csvText As String) As ArrayList
        Dim csvtext_len As Integer
        Dim p As Integer
        Dim index As Integer
        Dim ret As ArrayList
        Dim row As ArrayList
        Dim col As String

        csvText = csvText.Trim(New Char() {ControlChars.Cr, ControlChars.Lf})
        ret = New ArrayList()
        row = New ArrayList()

        csvtext_len = csvText.Length
        p = 0
        index = 0
        col = ""

        'コンマ・改行・トリム保留中の文字を考慮する場合は
        'もっと複雑になる
        'コンマ・改行があるかもしれない場合はこれを使うと良い

        Do
            'スペースとタブは飛ばす
            Do While p < csvtext_len AndAlso (csvText.Chars(p) = " "c OrElse csvText.Chars(p) = ControlChars.Tab)
                p += 1
            Loop
            ' A quoted field is scanned for its closing quote, stepping over doubled quotes, and
            ' an unmatched quote throws ApplicationException. For "a""b",c the first field becomes
            ' a"b.
            If p < csvtext_len AndAlso csvText.Chars(p) = """"c Then
                index = p
                Do
                    index = csvText.IndexOf(""""c, index + 1)
                    If index < 0 Then
                        Throw New ApplicationException("""が不正")
                    End If
                    If index + 1 = csvtext_len Then
                        Exit Do
                    End If
                    If csvText.Chars(index + 1) <> """"c Then
                        Exit Do
                    End If
                    index += 1 '重ねられた"ならスキップ
                Loop
                col = csvText.Substring(p, index - p + 1)
                col = col.Substring(1, col.Length - 2).Replace("""""", """")
                index += 1 '最後の引用符をスキップ
                ' Anything between the closing quote and the next comma or LF is discarded.
                Do While index < csvtext_len AndAlso csvText.Chars(index) <> ","c AndAlso csvText.Chars(index) <> ControlChars.Lf
                    index += 1
                Loop
            Else
                index = p
                Do While index < csvtext_len AndAlso csvText.Chars(index) <> ","c AndAlso csvText.Chars(index) <> ControlChars.Lf
                    index += 1
                Loop
                ' For an unquoted field, leading spaces and tabs were skipped above and TrimEnd
                ' drops trailing whitespace, including a CR before LF.
                col = csvText.Substring(p, index - p)
                col = col.TrimEnd()
            End If
            row.Add(col)
            If index >= csvtext_len OrElse csvText.Chars(index) = ControlChars.Lf Then
                row.TrimToSize()
                ret.Add(row)
                ' The next row is preallocated with the width of the row just finished.
                row = New ArrayList(row.Count)
            End If
            ' The end of the text closes the last row and stops the loop; otherwise parsing
            ' resumes just after the comma or LF.
            If index >= csvtext_len Then
                Exit Do
            End If
            p = index + 1
        Loop
        ret.TrimToSize()
        Return ret
    End Function
End Class
