' What the OPOS stand-ins (POSPrinter.vb, CashDrawer.vb, LineDisplay.vb) share: opening, claiming,
' enabling, releasing and closing a device always succeed, and each device appends what it would
' print, open or show to its own text file in ..\log beside the working folder.
Namespace Global.Opos

    Public MustInherit Class OposDevice
        Public ReadOnly Property DeviceName As String = ""
        Public ReadOnly Property ResultCode As Integer = 0
        Public ReadOnly Property ResultCodeExtended As Integer = 0
        Public Property DeviceEnabled As Boolean

        Public Function Open(ByVal DeviceName As String) As Integer
            _DeviceName = DeviceName
            Return 0
        End Function

        Public Function ClaimDevice(ByVal Timeout As Integer) As Integer
            Return 0
        End Function

        Public Function ReleaseDevice() As Integer
            Return 0
        End Function

        Public Function Close() As Integer
            Return 0
        End Function

        Protected Shared Sub Append(ByVal fileName As String, ByVal text As String)
            Dim dir As String = System.IO.Path.Combine("..", "log")
            System.IO.Directory.CreateDirectory(dir)
            System.IO.File.AppendAllText(System.IO.Path.Combine(dir, fileName), text)
        End Sub
    End Class

End Namespace
