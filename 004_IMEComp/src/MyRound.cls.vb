''' <summary>
''' Rounds a Double by mode code: 9 moves away from zero to the next integer, 5 rounds halves away
''' from zero, 0 truncates toward zero, and any other code gives 0. The figures overload scales by
''' 10^-figures first, so figures 2 turns 1234 into 1200 and figures -1 turns 1.25 into 1.3.
''' </summary>
Public Class MyRound
    ''' <summary>
    ''' 四捨五入を行う(VBVersion)
    ''' </summary>
    ''' <param name="value">計算対象の値</param>
    ''' <param name="flag">丸め方(9:切り上げ、5:四捨五入、0:切り捨て)</param>
    Public Shared Function Round(ByVal value As Double, ByVal flag As Integer) As Integer
        Return CInt(RoundDouble(value, flag))
    End Function
    Public Shared Function Round(ByVal value As Double, ByVal flag As Integer, ByVal figures As Integer) As Double
        Dim r As Double = 0.0
        r = RoundDouble(value * Math.Pow(10, figures * -1), flag) / Math.Pow(10, figures * -1)
        Return r
    End Function
    Private Shared Function RoundDouble(ByVal value As Double, ByVal flag As Integer) As Double
        Dim r As Double = 0.0
        If flag = 9 Then
            r = Int(Math.Abs(value) * -1) * (Math.Sign(value) * -1)
        ElseIf flag = 5 Then
            r = Fix(value + 0.5 * Math.Sign(value))
        ElseIf flag = 0 Then
            r = Fix(value)
        End If
        Return r
    End Function
End Class
