''' <summary>
''' The settings of a new install, laid out before Register.exe first starts (run.sh runs this where
''' ..\data\config.dat is missing). It opens the settings through Config as Register.exe does, which
''' writes the code's own defaults, then sets what a new install needs beyond them (WriteSettings).
''' </summary>
Public Module NewInstall
    Sub Main()
        If Config.GetConfig(My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar, "..\data\config.dat", "KEY_PLACEHOLDER") <> 0 Then
            Environment.Exit(1)
        End If
        WriteSettings()
    End Sub

    ''' <summary>
    ''' Through Config's own setters, as the settings screen calls them: the store, point and own
    ''' servers on this machine, so that no start reaches for the 192.168.1.1 defaults of the code, and
    ''' store number 1 and terminal number 1 in place of the text defaults, which the register's
    ''' threads read as numbers from their first pass on.
    ''' </summary>
    Public Sub WriteSettings()
        Config.SetConnectAddressPort("127.0.0.1", Config.GetConnectPort(), Config.GetConnectAddress2(), Config.GetConnectPort2())
        Config.SetPointConnectAddressPortCodeEdit("127.0.0.1", Config.GetPointConnectPort(), Config.GetPointConnectCode(), Config.GetPointEdit(), Config.GetOwnInfoSalesSearch())
        Config.SetWaitAddressPort("127.0.0.1", Config.GetWaitPort())
        Config.SetStoreNameNoTerminalNameNo(Config.GetStoreName(), "1", Config.GetTerminalName(), "1")
    End Sub
End Module
