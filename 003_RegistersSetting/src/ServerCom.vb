' Checks the database once a minute on a background thread to apply change-price master data. When
' the update returns 0, it stamps versions 1 and 12 with the current time and copies the goods and
' price files. The work is skipped while DB.GetPause is set, as it is during ReceiptCom's
' scheduled run.
Imports System.Threading

Public Class ServerCom
    Private Shared _mainForm As BaseFButtonForm1
    Private Shared _finish As Boolean = False
    Private Shared _actionflag As Integer = 0

    ' フォームインスタンス設定
    Public Shared Function SetForm(ByVal mainForm As BaseFButtonForm1) As Integer
        ' Must be called before Start, because MainProc passes _mainForm to
        ' DB.UpdateChangePriceInfo.
        _mainForm = mainForm
    End Function

    ' スレッドの起動
    Public Shared Function Start() As Integer
        Dim intRet As Integer = -1
        Try
            ' スレッドの開始
            Dim newThread As New Thread(AddressOf StartThread)
            newThread.Name = "ServerCom"
            newThread.IsBackground = True
            newThread.Start()
            intRet = 0

        Catch ex As Exception

        End Try

        Return intRet

    End Function

    ' スレッドの終了
    Public Shared Sub FinishControl()
        Try
            _finish = True
        Catch ex As Exception

        End Try

    End Sub

    Private Shared Sub StartThread()
        Dim sleepTime As Integer = 60000

        ' _finish is read only after each 60-second sleep, so stopping can take up to a minute.
        While Not _finish
            Try
                MainProc()
            Finally
                ' 60秒待ち
                Thread.Sleep(sleepTime)
            End Try
        End While

    End Sub

    Private Shared Sub MainProc()
        Dim intRet As Integer

        If (DB.GetPause() = False) Then
            ' 価格変更マスタデータの設定
            intRet = DB.UpdateChangePriceInfo(_mainForm)
            If intRet = 0 Then
                ' Both versions take the same yyyyMMddHHmmss string, so each successful update
                ' gives them a newer value.
                Call DB.PutVersion(1, Now.ToString("yyyyMMddHHmmss"))
                Call DB.PutVersion(12, Now.ToString("yyyyMMddHHmmss"))
                Call DB.copy(DB.goodsPath(0))
                Call DB.copy(DB.goodsPricePath(0))
                Call DB.copy(DB.goodsPricePath(2))
            End If
        End If

    End Sub


End Class
