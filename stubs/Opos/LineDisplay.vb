' Stand-in for the OPOS line display control object (OposLineDisplay_CCO, a Windows COM device).
' No display is driven: each text shown is appended as a line to ..\log\linedisplay.txt beside the
' working folder, escape sequences as they are. Every call succeeds.
Namespace Global.OposLineDisplay_CCO

    Public Class OPOSLineDisplayClass
        Inherits Opos.OposDevice
        Private Const FileName As String = "linedisplay.txt"

        Public ReadOnly Property CapCustomGlyph As Boolean = False
        Public Property BinaryConversion As Integer
        Public Property InterCharacterWait As Integer
        Public Property MarqueeFormat As Integer
        Public Property MarqueeRepeatWait As Integer
        Public Property MarqueeType As Integer
        Public Property MarqueeUnitWait As Integer

        Public Function ClearText() As Integer
            Return 0
        End Function

        Public Function DisplayText(ByVal Data As String, ByVal Attribute As Integer) As Integer
            Append(FileName, Data & vbNewLine)
            Return 0
        End Function

        Public Function DisplayTextAt(ByVal Row As Integer, ByVal Column As Integer, ByVal Data As String, ByVal Attribute As Integer) As Integer
            Return DisplayText(Data, Attribute)
        End Function

        Public Function ScrollText(ByVal Direction As Integer, ByVal Units As Integer) As Integer
            Return 0
        End Function

        Public Function CreateWindow(ByVal ViewportRow As Integer, ByVal ViewportColumn As Integer, ByVal ViewportHeight As Integer, ByVal ViewportWidth As Integer, ByVal WindowHeight As Integer, ByVal WindowWidth As Integer) As Integer
            Return 0
        End Function

        Public Function DestroyWindow() As Integer
            Return 0
        End Function

        Public Function DefineGlyph(ByVal GlyphCode As Integer, ByVal Glyph As String) As Integer
            Return 0
        End Function

        Public Function DirectIO(ByVal Command As Integer, ByRef pData As Integer, ByRef pString As String) As Integer
            Return 0
        End Function
    End Class

End Namespace
