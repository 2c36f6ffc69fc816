' Stand-in for the OPOS cash drawer control object (OposCashDrawer_CCO, a Windows COM device).
' No drawer is driven: each opening is appended to ..\log\cashdrawer.txt beside the working folder.
' The drawer counts as closed again at once and every call succeeds.
Namespace Global.OposCashDrawer_CCO

    Public Class OPOSCashDrawerClass
        Inherits Opos.OposDevice
        Public ReadOnly Property DrawerOpened As Boolean = False

        Public Function OpenDrawer() As Integer
            Append("cashdrawer.txt", Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & DeviceName & " OpenDrawer" & vbNewLine)
            Return 0
        End Function
    End Class

End Namespace
