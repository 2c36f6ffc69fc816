Imports System.Text
Imports System.Threading

''' <summary>The ESC/POS printer, through the code that uses it.</summary>
Public Class EscPosPrinterTest

    <Fact>
    Public Sub EscPosPrinterWritesReceiptAndDrawerBytesToItsDevice()
        Dim device As String = Path.GetTempFileName()
        Dim started As New ManualResetEvent(False)
        AddHandler OposIF.Initialized, Sub(r) started.Set()
        ' Drawer 2 and printer 2 only: the ESC/POS printer named by its device file.
        OposIF.Init("prn", device, "ld", "drw", False, "", False, True, False, False, True, False)
        Assert.True(started.WaitOne(10000))
        Dim errMsg As String = Nothing
        Assert.Equal(0, OposIF.WriteText("ありがとう", False, 1, errMsg))
        Assert.Equal(0, OposIF.OpenCashDrawer(errMsg))
        ' Compared byte for byte: each byte read as one Latin-1 character.
        Dim latin1 As Encoding = Encoding.GetEncoding(28591)
        Dim sent As String = latin1.GetString(File.ReadAllBytes(device))
        Assert.StartsWith(latin1.GetString({27, 64}), sent)
        Assert.Contains(latin1.GetString({27, 97, 2}) & latin1.GetString(Encoding.GetEncoding(932).GetBytes("ありがとう")) & vbLf, sent)
        Assert.EndsWith(latin1.GetString({29, 86, 1, 27, 112, 0, 25, 250}), sent)

        ' A device that cannot be opened fails the job with a message.
        OposIF.SetUse(False, True, False, False, True, False, Path.GetTempPath())
        Assert.Equal(2, OposIF.WriteText("ありがとう", False, 1, errMsg))
        Assert.Contains("プリンタへの出力に失敗しました。", errMsg)
    End Sub

End Class
