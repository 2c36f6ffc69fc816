''' <summary>
''' Shared helpers that build new arrays: two functions return the concatenation of two arrays as a
''' fresh array, and one replaces a DataRow array passed ByRef with a copy that lacks one element.
''' The functions keep no state between calls, and each one rethrows any exception to its caller
''' unchanged.
''' </summary>
Public Class MyArray


    ''' <summary>
    ''' Src配列に任意の長さの配列を結合する
    ''' </summary>
    ''' <param name="src"></param>
    ''' <param name="add"></param>
    ''' <param name="addLength"></param>
    ''' <returns></returns>
    ''' <remarks>バイト配列結合</remarks>
    Public Shared Function ConcatByteArray(ByVal src() As Byte, ByVal add() As Byte, ByVal addLength As Integer) As Byte()

        Dim result() As Byte = {}
        Try
            Dim list As New List(Of Byte)

            list.AddRange(src)
            list.AddRange(add)

            ' The result keeps all of src and then only the first addLength bytes of add. For
            ' example, with src of 3 bytes, add of 5 and addLength 2, the result has 5 bytes. An
            ' addLength larger than add.Length makes GetRange throw, and a src of Nothing fails
            ' earlier at AddRange.
            result = list.GetRange(0, src.Length + addLength).ToArray

        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace, so this Try block
            ' changes nothing about error behaviour.
            Throw
        Finally

        End Try

        Return result
    End Function

    ''' <summary>
    ''' 配列を結合する
    ''' </summary>
    ''' <param name="src"></param>
    ''' <param name="add"></param>
    ''' <returns></returns>
    ''' <remarks>文字列結合</remarks>
    Public Shared Function ConcatStringArray(ByVal src() As String, ByVal add() As String) As String()

        Dim result() As String = {}
        Try
            Dim list As New List(Of String)
            Dim length As Integer = 0

            ' Both null checks treat a Nothing array as empty, so passing two Nothing arrays
            ' returns an empty array, never Nothing.
            If src IsNot Nothing Then
                list.AddRange(src)
                length = src.Length
            End If

            If add IsNot Nothing Then
                list.AddRange(add)
                length = length + add.Length
            End If

            ' Here length always equals list.Count, so GetRange copies the whole list.
            result = list.GetRange(0, length).ToArray

        Catch ex As Exception
            Throw
        Finally

        End Try

        Return result
    End Function


    ''' <summary>
    ''' 指定列を削除
    ''' </summary>
    ''' <param name="TargetArray">列を削除する配列</param>
    ''' <param name="deleteIndex">列番号</param>
    ''' <remarks>配列削除</remarks>
    Public Shared Sub ArrayRemove(ByRef TargetArray() As Data.DataRow, ByVal deleteIndex As Integer)
        'コピー先の配列
        Dim BufArray(TargetArray.GetUpperBound(0) - 1) As System.Data.DataRow
        '要素0からDeleteIndexまで新しい配列にコピー
        Array.Copy(TargetArray, 0, BufArray, 0, deleteIndex)
        '要素DeleteIndex+1からGetUpperBound(0)までDeleteIndexからコピー
        Array.Copy(TargetArray, deleteIndex + 1, BufArray, deleteIndex, _
            TargetArray.GetUpperBound(0) - deleteIndex)

        '元の配列の大きさを変える
        ReDim TargetArray(BufArray.GetUpperBound(0))
        '新しい配列を元に戻す
        TargetArray = BufArray
    End Sub


End Class
