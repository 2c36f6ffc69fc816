Imports System.Text

Public Class MyString
    ''' <summary>
    ''' バイト単位でstartIndexから文字列を返す
    ''' </summary>
    ''' <param name="text"></param>
    ''' <param name="startIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SubString(ByVal text As String, ByVal startIndex As Integer) As String
        Dim result As String = Nothing
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        'バイト数取得
        If enc.GetBytes(text).Length > startIndex Then
            result = enc.GetString(enc.GetBytes(text), startIndex, enc.GetBytes(text).Length - startIndex)
        Else
            result = ""
        End If
        Return result
    End Function

    ''' <summary>
    ''' バイト単位でstartIndexからlength分返す
    ''' </summary>
    ''' <param name="text"></param>
    ''' <param name="startIndex"></param>
    ''' <param name="length"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SubString(ByVal text As String, ByVal startIndex As Integer, ByVal length As Integer) As String
        Dim result As String = Nothing
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        'バイト数取得
        If enc.GetBytes(text).Length - startIndex >= length Then
            result = enc.GetString(enc.GetBytes(text), startIndex, length)
        ElseIf enc.GetBytes(text).Length - startIndex > 0 Then
            result = enc.GetString(enc.GetBytes(text), startIndex, enc.GetBytes(text).Length - startIndex)
        Else
            result = ""
        End If
        Return result
    End Function

    ''' <summary>
    ''' バイト単位で左寄りに、右はスペース埋め
    ''' </summary>
    ''' <param name="text"></param>
    ''' <param name="length"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PadRight(ByVal text As String, ByVal length As Integer) As String
        Dim result As String = Nothing
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        'バイト数取得
        Dim bytelen As Integer = enc.GetByteCount(text)
        If bytelen > length Then
            'lengthバイトでカット
            Dim bytedata As Byte() = enc.GetBytes(text)
            ' A cut through a two-byte character can decode to text that re-encodes longer than
            ' length. In that case the cut moves back one byte and a trailing space restores the
            ' width, so 5 bytes of "あいう" become "あい" plus a space.
            result = enc.GetString(bytedata, 0, length)
            '各文字の境界(1バイト目か2バイト目か）によっては「?」に置き換わるケースがあるため,確認
            If enc.GetByteCount(result) > length Then
                'スペースを入れる
                result = enc.GetString(bytedata, 0, length - 1) + " "
            End If
        Else
            'スペースで埋める
            result = text + Space(length - bytelen)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Like PadRight, but it pads with full-width spaces, each 2 bytes in Shift_JIS. It adds length
    ''' - bytelen of them, which is twice the bytes needed, and then cuts back to length. For "ab"
    ''' with 5, the padding makes 8 bytes and the cut keeps 5. If that cut splits the second
    ''' full-width space, the result is "ab", one full-width space and a half-width space.
    ''' </summary>
    Public Shared Function PadRight2(ByVal text As String, ByVal length As Integer) As String
        Dim result As String = Nothing
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        'バイト数取得
        Dim bytelen As Integer = enc.GetByteCount(text)
        If bytelen < length Then
            text = text + StrDup(length - bytelen, "　")
            enc = Encoding.GetEncoding("Shift_JIS")
        End If
        'lengthバイトでカット
        Dim bytedata As Byte() = enc.GetBytes(text)
        result = enc.GetString(bytedata, 0, length)
        '各文字の境界(1バイト目か2バイト目か）によっては「?」に置き換わるケースがあるため,確認
        If enc.GetByteCount(result) > length Then
            'スペースを入れる
            result = enc.GetString(bytedata, 0, length - 1) + " "
        End If
        Return result
    End Function

    ''' <summary>
    ''' バイト単位で右寄りに、左はスペース埋め
    ''' </summary>
    ''' <param name="text"></param>
    ''' <param name="length"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PadLeft(ByVal text As String, ByVal length As Integer) As String
        Dim result As String = Nothing
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        'バイト数取得
        Dim bytelen As Integer = Nothing
        If Not (text Is Nothing) Then
            If text.Length > 0 Then
                bytelen = enc.GetByteCount(text)
            Else
                bytelen = 0
            End If
        Else
            bytelen = 0
        End If

        If bytelen > length Then
            'lengthバイトでカット
            Dim bytedata As Byte() = enc.GetBytes(text)
            result = enc.GetString(bytedata, 0, length)
            '各文字の境界(1バイト目か2バイト目か）によっては「?」に置き換わるケースがあるため,確認
            If enc.GetByteCount(result) > length Then
                'スペースを入れる
                result = " " + enc.GetString(bytedata, 0, length - 1)
            End If
        Else
            'スペースを入れる
            result = Space(length - bytelen) + text
        End If
        Return result
    End Function
    ''' <summary>
    ''' Works like PadLeft but fills with "0", so "12" with length 5 becomes "00012". In overlong
    ''' text, a split two-byte character is handled by prepending "0" instead of a space.
    ''' </summary>
    Public Shared Function PadLeft2(ByVal text As String, ByVal length As Integer) As String
        Dim result As String = Nothing
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        'バイト数取得
        Dim bytelen As Integer = Nothing
        If Not (text Is Nothing) Then
            If text.Length > 0 Then
                bytelen = enc.GetByteCount(text)
            Else
                bytelen = 0
            End If
        Else
            bytelen = 0
        End If

        If bytelen > length Then
            'lengthバイトでカット
            Dim bytedata As Byte() = enc.GetBytes(text)
            result = enc.GetString(bytedata, 0, length)
            '各文字の境界(1バイト目か2バイト目か）によっては「?」に置き換わるケースがあるため,確認
            If enc.GetByteCount(result) > length Then
                '0を入れる
                result = "0" + enc.GetString(bytedata, 0, length - 1)
            End If
        Else
            '0で埋める
            result = StrDup(length - bytelen, "0") + text
        End If
        Return result
    End Function
    ''' <summary>
    ''' 指定された文字列をバイト長で分割する
    ''' </summary>
    ''' <param name="text">分割したい文字列</param>
    ''' <param name="len">分割する長さ(バイト)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    '''(2013/5/28)
    '''                     新規作成
    ''' </history>
    Public Shared Function SplitLength(ByVal text As String, ByVal len As Integer) As String()
        Dim result As String() = New String() {text}
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        'バイト数取得
        If enc.GetByteCount(text) > len Then
            Dim tmpStr As String = ""
            Dim dustStr As String = ""

            'サイズに分割
            tmpStr = enc.GetString(enc.GetBytes(text), 0, len)
            ' When the len-byte cut splits a two-byte character, the chunk takes len - 1 bytes and
            ' the remainder starts at byte len - 1. That character therefore moves whole into the
            ' next chunk.
            If (enc.GetByteCount(tmpStr) > len) Then     '境界(1バイト目か2バイト目か）によっては「?」に置き換わるケースがあるため,確認
                '長かったときは改めて切り出す
                tmpStr = enc.GetString(enc.GetBytes(text), 0, len - 1)
                dustStr = enc.GetString(enc.GetBytes(text), len - 1, enc.GetByteCount(text) - (len - 1))
            Else     'そのままだと短かった時
                dustStr = enc.GetString(enc.GetBytes(text), len, enc.GetByteCount(text) - len)
            End If

            'サイズ分切り出した文字列
            result(0) = tmpStr
            '残りの文字列を再帰的に処理する
            result = MyArray.ConcatStringArray(result, SplitLength(dustStr, len))
        End If

        Return result

    End Function

    ''' <summary>
    ''' 指定された長さを超えた場合、超えた文字はカットしてスペースで埋める
    ''' </summary>
    ''' <param name="text">処理前の文字列</param>
    ''' <param name="length">処理後文字列の長さ(byte)</param>
    ''' <returns></returns>
    Public Shared Function FillSpaceString(ByVal text As String, ByVal length As Integer) As String
        Dim result As String = Nothing
        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")
        'バイト数取得
        Dim bytelen As Integer = enc.GetByteCount(text)
        If bytelen > length Then
            'lengthバイトでカット
            Dim bytedata As Byte() = enc.GetBytes(text)
            result = enc.GetString(bytedata, 0, length)
            '各文字の境界(1バイト目か2バイト目か）によっては「?」に置き換わるケースがあるため,確認
            If enc.GetByteCount(result) > length Then
                'スペースを入れる
                result = enc.GetString(bytedata, 0, length - 1) + " "
            End If
        Else
            'スペースで埋める
            result = text + Space(length - bytelen)
        End If
        Return result
    End Function
End Class
