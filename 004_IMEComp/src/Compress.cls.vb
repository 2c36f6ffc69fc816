Imports System.IO
Imports System.IO.Compression

Public Class Compress
    ''' <summary>
    ''' Deflates data into a new MemoryStream; a null array yields the compressed form of empty
    ''' input rather than an error.
    ''' </summary>
    Public Shared Function Compress(ByVal data As Byte()) As Byte()
        Dim compressed As Byte()
        Dim defs As DeflateStream
        Dim out As New MemoryStream()

        ' leaveOpen True keeps out usable after defs closes. Closing defs writes the final deflate
        ' block, so ToArray has to come after that Close.
        defs = New DeflateStream(out, _
                                    CompressionMode.Compress, _
                                    True)
        If (Not (data Is Nothing)) Then
            defs.Write(data, 0, _
                        data.Length)
        End If
        defs.Close()
        out.Close()
        compressed = out.ToArray()
        Return compressed
    End Function

    ''' <summary>
    ''' Inflates in 1024-byte reads until Read returns 0. The ArraySegment is cut to readLen, so
    ''' only bytes actually read are kept and the last zero-length read adds nothing.
    ''' </summary>
    Public Shared Function Decompress(ByVal compressed As Byte()) As Byte()
        Dim empty As Byte() = New Byte(-1) {}
        Dim output As Byte()
        Dim ios As New MemoryStream(compressed)
        Dim defs As New DeflateStream(ios, CompressionMode.Decompress)
        Dim buffer As Byte() = New Byte(1024 - 1) {}
        Dim readLen As Integer = 0
        Dim list As New List(Of Byte)()

        Do
            readLen = defs.Read(buffer, 0, buffer.Length)
            list.AddRange(New ArraySegment(Of Byte)(buffer, 0, readLen))
        Loop While (readLen > 0)

        empty = list.ToArray()
        defs.Close()
        ios.Close()
        Return empty
    End Function
End Class
