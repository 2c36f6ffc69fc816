' Stand-in for the OPOS cash drawer control object (OposCashDrawer_CCO, a Windows COM device).
' No drawer is driven: each opening is appended to ..\log\cashdrawer.txt beside the working folder.
' The drawer counts as closed again at once and every call succeeds.
Namespace Global.OposCashDrawer_CCO

    Public Class OPOSCashDrawerClass
        Public Property DeviceName As String = ""
        Public ReadOnly Property DrawerOpened As Boolean = False
        Public ReadOnly Property ResultCode As Integer = 0
        Public ReadOnly Property ResultCodeExtended As Integer = 0

        Public Function Open(ByVal DeviceName As String) As Integer
            Me.DeviceName = DeviceName
            Return 0
        End Function

        Public Function ClaimDevice(ByVal Timeout As Integer) As Integer
            Return 0
        End Function

        Public Property DeviceEnabled As Boolean

        Public Function ReleaseDevice() As Integer
            Return 0
        End Function

        Public Function Close() As Integer
            Return 0
        End Function

        Public Function OpenDrawer() As Integer
            OPOSPOSPrinter_CCO.DeviceFile.Append("cashdrawer.txt", Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & DeviceName & " OpenDrawer" & vbNewLine)
            Return 0
        End Function
    End Class

End Namespace
