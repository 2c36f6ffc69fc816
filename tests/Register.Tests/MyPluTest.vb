''' <summary>
''' The JAN check digit of the PLU fields (goods master, pack goods, in-store PLU).
''' </summary>
Public Class MyPluTest

    <Fact>
    Public Sub MakeJanCDAppendsOrMendsTheCheckDigit()
        Assert.Equal(4901234567894.0, MyPlu.MakeJanCD(490123456789.0))
        Assert.Equal(4901234567894.0, MyPlu.MakeJanCD(4901234567894.0))
        ' A wrong last digit is replaced, which is how the goods master spots a typo.
        Assert.Equal(4901234567894.0, MyPlu.MakeJanCD(4901234567890.0))
        Assert.Equal(49123456.0, MyPlu.MakeJanCD(4912345.0))
    End Sub

    <Fact>
    Public Sub CheckJanCDCompletesOnlyABody()
        Dim body As Double = 490123456789.0
        MyPlu.CheckJanCD(body)
        Assert.Equal(4901234567894.0, body)
        ' A full code with a wrong digit is left for the save check to report.
        Dim typo As Double = 4901234567890.0
        MyPlu.CheckJanCD(typo)
        Assert.Equal(4901234567890.0, typo)
    End Sub

End Class
