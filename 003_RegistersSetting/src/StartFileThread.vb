' Runs a file with Process.Start on its own thread, waits for it to exit, and then raises QuitFile
' on that same thread. The event carries "正常終了" when M_StartFile returns 0 and "異常終了:" with the
' code otherwise. Because QuitFile is raised in Finally, it fires even when starting the file
' fails. Handlers must marshal to the UI thread themselves.
Imports System.Data.SqlClient
Imports System.Threading


' 外部プロセスの起動
Public Class StartFileThread

    '' イベント・デリゲート
    Public Delegate Sub ServerEventHandler(ByVal sender As Object, ByVal e As ServerEventArgs)

    ''  通信終了時のイベント
    Public Event QuitFile As ServerEventHandler

    ' イベント発生メソッド
    Protected Sub OnQuitFile(ByVal e As ServerEventArgs)
        RaiseEvent QuitFile(Me, e)
    End Sub

    Private V_strFileName As String = ""

    Public Sub Start(ByVal strFileName As String)
        V_strFileName = strFileName
        Dim objTh As Thread
        Dim objTs As New ThreadStart(Sub() ThreadFunc(strFileName))
        objTh = New Thread(objTs)
        ' IsBackground is left at its default of False, so this thread keeps the process alive
        ' until the external file exits.
        objTh.Start()
    End Sub

    Private Sub ThreadFunc(ByVal strFileName As String)
        Dim intRet As Integer = 0
        Try
            intRet = M_StartFile(strFileName)

        Catch ex As Exception
            intRet = -1
        Finally
            OnQuitFile(New ServerEventArgs("外部実行:" & IIf(intRet = 0, "正常終了", "異常終了:" & intRet).ToString))

        End Try

    End Sub

    Private Function M_StartFile(ByVal strFileName As String) As Integer
        Dim intRet As Integer = 0
        Dim p As System.Diagnostics.Process
        Try
            ' An empty or Nothing name starts nothing and returns 0, which is still reported as a
            ' normal end.
            If strFileName IsNot Nothing AndAlso strFileName.Length > 0 Then
                p = System.Diagnostics.Process.Start(strFileName)
                p.WaitForExit()
                p.Close()
                p.Dispose()
            End If

        Catch ex As Exception
            ' Any failure to start or wait on the file gives -1.
            intRet = -1
        Finally

        End Try
        Return intRet
    End Function

End Class
