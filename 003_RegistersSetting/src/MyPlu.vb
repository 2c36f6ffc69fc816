''' <summary>
''' JAN (EAN-13 and EAN-8) check digits: modulus 10, the digits weighted 3 and 1 alternately from
''' the one next to the check digit.
''' </summary>
Public Class MyPlu

    ''' <summary>
    ''' Returns the code with its right check digit: a body (any length but 8 or 13 digits) gets
    ''' the digit appended, an 8- or 13-digit code gets its last digit replaced.
    ''' For example 490123456789 gives 4901234567894, and 4901234567890 gives 4901234567894 too.
    ''' </summary>
    Public Shared Function MakeJanCD(ByVal code As Double) As Double
        Dim body As Double = code
        If code.ToString().Length = 8 OrElse code.ToString().Length = 13 Then
            body = Fix(code / 10)
        End If
        Dim digits As String = body.ToString()
        Dim sum As Integer = 0
        For i As Integer = 0 To digits.Length - 1
            sum += CInt(digits.Substring(digits.Length - 1 - i, 1)) * If(i Mod 2 = 0, 3, 1)
        Next
        Return body * 10 + (10 - sum Mod 10) Mod 10
    End Function

    ''' <summary>
    ''' Appends the check digit to a 7- or 12-digit body typed into a PLU field. A full or any
    ''' other code is left as it is.
    ''' </summary>
    Public Shared Sub CheckJanCD(ByRef code As Double)
        If code.ToString().Length = 7 OrElse code.ToString().Length = 12 Then
            code = MakeJanCD(code)
        End If
    End Sub

End Class
