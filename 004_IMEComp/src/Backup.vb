''' <summary>
''' Lets only one caller at a time run copy's guarded block by locking one shared object, releases
''' the lock in Finally even when an exception is caught, and returns 1.
''' </summary>
Public Class Backup

    Private Shared syncObject As Object = New Object()
    Public Shared Function copy(ByVal sourcePath As String, ByVal destinationPath As String) As Integer

        Dim result As Integer = 1

        System.Threading.Monitor.Enter(syncObject)
        Try

        Catch e As Exception

        Finally
            System.Threading.Monitor.Exit(syncObject)
        End Try

        Return result
    End Function


End Class
