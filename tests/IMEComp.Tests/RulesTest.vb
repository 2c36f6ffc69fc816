Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Text

' Mono's forms share one X11 driver: no two tests show forms at the same time (the message-box test's timer answers any box).
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The rules the jobs rest on: version checks, compression, settings file, byte padding, message boxes, debug log.</summary>
Public Class RulesTest

    Private Shared Function Invoke(name As String, ParamArray args() As Object) As Object
        Dim menu As Object = FormatterServices.GetUninitializedObject(GetType(UtilityMenuForm))
        Return GetType(UtilityMenuForm).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(menu, args)
    End Function

    Private Shared Sub SetVersion(prefix As String, ParamArray parts() As Integer)
        Dim names() As String = {"MajorVersion", "MinorVersion", "MajorRevision", "MinorRevision"}
        For i As Integer = 0 To 3
            GetType(UtilityMenuForm).GetField("_" & prefix & names(i), BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, parts(i))
        Next
    End Sub

    <Fact>
    Public Sub Is2DigitTakesOneOrTwoDigitsOnly()
        Assert.True(CBool(Invoke("Is2Digit", "07")))
        Assert.True(CBool(Invoke("Is2Digit", "8")))
        Assert.False(CBool(Invoke("Is2Digit", "100")))
        Assert.False(CBool(Invoke("Is2Digit", "1a")))
        Assert.False(CBool(Invoke("Is2Digit", "")))
    End Sub

    <Fact>
    Public Sub CheckVRRunsAStepAbovePreAndWithinNewPartByPart()
        SetVersion("pre", 0, 1, 0, 60)
        SetVersion("new", 0, 1, 0, 75)
        Assert.True(CBool(Invoke("CheckVR", 0, 1, 0, 62)))
        Assert.False(CBool(Invoke("CheckVR", 0, 1, 0, 60)))
        Assert.False(CBool(Invoke("CheckVR", 0, 1, 0, 76)))
        ' new is compared part by part from the first, as pre is, so 0.2.0.10 is above step 0.1.0.44
        SetVersion("pre", 0, 0, 0, 0)
        SetVersion("new", 0, 2, 0, 10)
        Assert.True(CBool(Invoke("CheckVR", 0, 1, 0, 44)))
    End Sub

    <Fact>
    Public Sub CompressRoundTripsAcrossTheReadBuffer()
        For Each size As Integer In {0, 1024, 5000}
            Dim data(size - 1) As Byte
            For i As Integer = 0 To size - 1
                data(i) = CByte((i * 7) Mod 251)
            Next
            Assert.Equal(data, Compress.Decompress(Compress.Compress(data)))
        Next
    End Sub

    <Fact>
    Public Sub ConfigFileKeepsSectionsAndWritesMissingKeys()
        Dim file As String = Path.GetTempFileName()
        FileIO.PutToIniFileBinFromString("[A]" & vbCrLf & "x=1" & vbCrLf & "[B]" & vbCrLf & "y=2", file, "pw")
        Dim value As String = Nothing

        Assert.Equal(1, ConfigFileIO.ReadBinIniFile("A", "y", "d", value, file, "pw"))
        Assert.Equal("d", value)
        Assert.Equal(0, ConfigFileIO.ReadWriteBinIniFile("A", "z", "3", value, file, "pw"))
        ConfigFileIO.WriteBinIniFile("B", "y", 5, file, "pw")
        Dim number As Integer
        Assert.Equal(0, ConfigFileIO.ReadBinIniFile("B", "y", 0, number, file, "pw"))
        Assert.Equal(5, number)
        FileIO.GetFromBinIniFileToString(value, file, "pw")
        Assert.Equal("[A]" & vbCrLf & "x=1" & vbCrLf & "z=3" & vbCrLf & "[B]" & vbCrLf & "y=5", value)
    End Sub

    <Fact>
    Public Sub MyStringPadsByShiftJisBytes()
        Dim sjis As Encoding = Encoding.GetEncoding("Shift_JIS")
        Assert.Equal("ab   ", MyString.PadRight("ab", 5))
        Assert.Equal("   ab", MyString.PadLeft("ab", 5))
        Assert.Equal(" あい", MyString.PadLeft("あい", 5))
        ' a cut through a double-byte character leaves a space, never half a character
        Assert.Equal("あい ", MyString.PadRight("あいう", 5))
        Assert.Equal(5, sjis.GetByteCount(MyString.PadRight2("あ", 5)))
    End Sub

    <Fact>
    Public Sub MyRoundRoundsACaseCostBeyondTheIntegerRange()
        ' a case of 24 at a unit cost of 100,000 yen, rounded to thousandths as the price masters do
        Assert.Equal(2400000.0, MyRound.Round(100000.0 * 24, 5, -3))
    End Sub

    <Fact>
    Public Sub MessageBoxesKeepTheirButtonHeightBoxAfterBox()
        ' one-, two- and three-button boxes in turn, with texts of other lengths, each answered with its first button as it shows;
        ' the button heights are read then, and each row is checked: 6 pixels between buttons, the last one inside the box
        Dim heights As New List(Of Integer)
        Dim layoutFaults As New List(Of String)
        Using answer As New Timer With {.Interval = 20}
            AddHandler answer.Tick, Sub()
                                        Dim box As MsgBoxForm = MsgBoxForm.Form
                                        If box Is Nothing OrElse Not box.Visible Then Return
                                        Dim shown = box.Controls.OfType(Of Button)().Where(Function(b) b.Visible).OrderBy(Function(b) b.Name).ToList()
                                        heights.AddRange(shown.Select(Function(b) b.Height))
                                        For n As Integer = 1 To shown.Count - 1
                                            If shown(n).Left <> shown(n - 1).Right + 6 Then layoutFaults.Add(box.Text & " " & shown(n).Name & " at " & shown(n).Left)
                                        Next
                                        If shown.Last().Right > box.ClientSize.Width Then layoutFaults.Add(box.Text & " ends outside the box")
                                        shown.First().PerformClick()
                                    End Sub
            answer.Start()
            For i As Integer = 1 To 30
                Select Case i Mod 3
                    Case 1
                        Assert.Equal(1, MsgBoxForm.ShowBox(Nothing, "box " & i, "message", "OK"))
                    Case 2
                        Assert.Equal(1, MsgBoxForm.ShowBox(Nothing, "box " & i, "message", "Yes", "Register quickly"))
                    Case Else
                        Assert.Equal(1, MsgBoxForm.ShowBox(Nothing, "box " & i, "message", "End", "Cancel" & New String("!"c, i Mod 4), "End and shut the computer down"))
                End Select
            Next
        End Using
        Assert.Equal(60, heights.Count)
        Assert.All(heights, Sub(h) Assert.Equal(heights(0), h))
        Assert.Empty(layoutFaults)
    End Sub

    <Fact>
    Public Sub DebugLogKeepsItsLengthOnceFull()
        ' 3000 lines of 10 characters and a line break: the newest stays on top, and the box does not grow past 30000
        DebugForm.ClearText()
        For i As Integer = 1 To 3000
            DebugForm.AddTextLine("line " & i.ToString("00000"))
        Next
        Dim form = DirectCast(GetType(DebugForm).GetField("_instance", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Form)
        Dim text As String = form.Controls.Find("TextBox1", True)(0).Text
        Assert.StartsWith("line 03000" & vbCrLf & "line 02999" & vbCrLf, text)
        Assert.InRange(text.Length, 29990, 30000)
    End Sub
End Class
