''' <summary>
''' Supplies the fixed words of the text protocol as shared read-only properties, each returning a
''' constant string. ClientCom builds its logon line from Logon and checks the first reply word
''' against ResOK, while Server matches an incoming logon against Logon and answers with ResOK.
''' </summary>
Public Class ComCommands

    Public Shared ReadOnly Property Logon() As String
        Get
            Return "LOGON"
        End Get
    End Property

    Public Shared ReadOnly Property ResOK() As String
        Get
            Return "OK"
        End Get
    End Property

    Public Shared ReadOnly Property ResNG() As String
        Get
            Return "NG"
        End Get
    End Property

    Public Shared ReadOnly Property GetFile() As String
        Get
            Return "GET"
        End Get
    End Property

    Public Shared ReadOnly Property PutFile() As String
        Get
            Return "PUT"
        End Get
    End Property

End Class
