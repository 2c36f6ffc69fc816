' Copies the database once when the thread starts and once when it stops, and runs MainProc once a
' minute in between. Each pass syncs member numbers and registers pending easy-register goods
' under a goods-master edit lock. It then pulls the master tables through one SendCom session and
' calls AutoSchedule. AutoSchedule is a state machine kept in _actionflag: it pauses client
' reception and database access, runs an external file through StartFileThread, can download an
' update, and then reboots, shuts down, restarts the application or resumes service.
' Other_QuitFile runs on the external file's thread and moves the machine on once that file ends.
Imports System.Threading
Imports System.Data.SqlClient

Public Class ReceiptCom
    ''' <summary>
    ''' Set by Start and needed later for AppPath during the update step and for closing or
    ''' restarting the form from this worker thread.
    ''' </summary>
    Private Shared _mainForm As BaseFButtonForm1
    Private Shared _finish As Boolean = False
    ''' <summary>
    ''' Step of the scheduled run. 0 is idle, 1 accepted, 2 database paused, 3 external file
    ''' running, 4 file finished, 5 choose reboot, shutdown or resume, 6 reboot, 7 shutdown, 8
    ''' resume service, 111 terminating. Other_QuitFile also writes it, from another thread.
    ''' </summary>
    Private Shared _actionflag As Integer = 0
    ''' <summary>
    ''' Kept so Other_QuitFile can detach its handler from the same instance that raised the event.
    ''' </summary>
    Private Shared otherThread As StartFileThread = Nothing

    ' スレッドの起動
    Public Shared Function Start(ByVal mainForm As BaseFButtonForm1) As Integer
        ' Returns 0 once the thread has started, or -1 if creating or starting it threw.
        Dim intRet As Integer = -1
        Try
            _mainForm = mainForm

            Dim newThread As New Thread(AddressOf StartThread)
            newThread.Name = "ReceiptCom"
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
        ' _finish is checked only after each 60-second sleep, so stopping can take up to a minute
        ' before the final DB.copy runs.
        Dim sleepTime As Integer = 60000

        ' 開設時呼び出し
        DB.copy()

        While Not _finish
            Try
                MainProc()
            Finally
                ' 60秒待ち
                Thread.Sleep(sleepTime)
            End Try
        End While

        ' 終了時呼び出し
        DB.copy()

    End Sub

    ''' <summary>
    ''' Swallows any exception so that a failure in the debug display never breaks a MainProc pass.
    ''' </summary>
    Private Shared Sub DebugWrite(ByVal text As String)
        Try
            DebugForm.AddTextLine("rc:" & text)
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Sub MainProc()
        Dim intRet As Integer

        DebugWrite("start")
        ' ｄポイント会員No.同期
        DebugWrite("mail member")
        ' This step is not gated by DB.GetPause, so it still runs while a scheduled run has
        ' database access paused.
        If Config.GetMailMemberUse() Then
            Call DB.UpdateMailNumber(Config.GetMailPath)
        End If

        ' 値下げ品データ取得
        DebugWrite("goods easy set")
        ' Skipped while AutoSchedule has paused the database, from state 1 until state 8 resumes
        ' it.
        If (DB.GetPause() = False) Then
            Call UpdateEasyGoodsInfo()
        End If

        ' マスタデータ取得
        DebugWrite("send")
        If (DB.GetPause() = False) Then
            ' All master transfers share this one session and run only when Open returns 0. If the
            ' open fails, nothing is retried until the next minute.
            intRet = SendCom.Open(Config.GetConnectAddress, Config.GetConnectPort, "YOUR_COM_PASSWORD", "99", "99")
            If intRet = 0 Then
                Try
                    DebugWrite("send checked")
                    ' The first send passes Nothing and 0 rather than an address and port. It is
                    ' repeated to the second endpoint only when one is set and differs from the
                    ' first in address or port.
                    intRet = SendCom.PutCheckedReceiptMaster(Config.GetStoreNo, Config.GetTerminalNo, Nothing, 0)
                    If Not Config.GetConnectAddress2 Is Nothing Then
                        If Config.GetConnectAddress <> Config.GetConnectAddress2 _
                            OrElse Config.GetConnectPort <> Config.GetConnectPort2 Then
                            intRet = SendCom.PutCheckedReceiptMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress2, Config.GetConnectPort2)
                        End If
                    End If

                    DebugWrite("send goods")
                    ' Each result overwrites intRet and is not checked, so one failed fetch does
                    ' not stop the fetches after it.
                    intRet = SendCom.GetGoodsMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")
                    DebugWrite("send campaign")
                    intRet = SendCom.GetCampaignMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")
                    DebugWrite("send mmt")
                    intRet = SendCom.GetMmtMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")
                    DebugWrite("send customer")
                    intRet = SendCom.GetCustomerMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")
                    DebugWrite("send supplier")
                    intRet = SendCom.GetSupplierMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")
                    DebugWrite("send touch")
                    intRet = SendCom.GetTouchMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")

                    DebugWrite("send section user tax")
                    intRet = SendCom.GetSectionUserTaxMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")
                    DebugWrite("send member price")
                    intRet = SendCom.GetMemberPriceMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")
                    DebugWrite("send register service")
                    intRet = SendCom.GetRegisterServiceMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")

                    DebugWrite("send goods sub")
                    intRet = SendCom.GetGoodsSubMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")
                    DebugWrite("send change price")
                    intRet = SendCom.GetChangePriceMaster(Config.GetStoreNo, Config.GetTerminalNo, Config.GetConnectAddress, Config.GetConnectPort, "posuser", "97", "97")

                Finally
                    ' クローズ
                    DebugWrite("send close")
                    ' Because it sits in Finally, the session is closed even when a fetch throws.
                    intRet = SendCom.Close()
                End Try

            End If
        End If

        ' 自動実行チェック
        DebugWrite("auto schedule")
        ' Runs on every pass, whatever happened with the master transfer, so a scheduled run in
        ' progress keeps advancing each minute.
        Call AutoSchedule()

        DebugWrite("fin")

    End Sub

    ' 値下げ品データの設定
    Private Shared Sub UpdateEasyGoodsInfo()
        Dim intRet As Integer
        Dim GoodsCode As Double() = Nothing
        Dim LabelCode As String() = Nothing
        Dim Price As Double() = Nothing
        Dim ClassCode As Double() = Nothing
        Dim OldPrice As Double() = Nothing
        Dim DiscountPrice As Double() = Nothing
        Dim LabelFlag As Integer() = Nothing

        ' Returns parallel arrays. LabelCode decides the loop count and is used with the same
        ' index into ClassCode, OldPrice, Price and DiscountPrice, so all of them must be at least
        ' that long.
        intRet = DB.GetEasyRegGoodsInfo(-1, GoodsCode, LabelCode, ClassCode, OldPrice, Price, DiscountPrice, LabelFlag)
        If intRet = 0 Then
            If Not LabelCode Is Nothing AndAlso LabelCode.Length > 0 Then

                Dim writeOK As Boolean = True
                Dim goodsVersion As Double = 0

                ' 共通MSTバージョン取得（１：商品マスタ）
                Dim count As Integer = 0
                ' Makes up to three attempts to read the goods master version (kind 1) and set the
                ' edit lock with it. This waits at most about 15 seconds before giving up until
                ' the next pass.
                While writeOK AndAlso count < 3
                    intRet = DB.GetVersion(1, goodsVersion)
                    If intRet = 0 Then
                        intRet = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(1, goodsVersion, Config.GetStoreNo, Config.GetTerminalNo, 0, 0)
                        If intRet = 0 Then
                            ' Here writeOK = False means the lock was taken, and it is the only
                            ' case in which goods are written.
                            writeOK = False
                            Continue While
                        End If
                    End If

                    ' Reached only after a failed attempt, because success leaves through Continue
                    ' While.
                    Thread.Sleep(5000)
                    count += 1
                End While

                If Not writeOK Then
                    ' Each label gets a new goods record under the lowest free goods code, which
                    ' is then recorded back through PutEasyRegGoodsInfo together with its price.
                    For n As Integer = 0 To LabelCode.Length - 1 Step 1
                        Dim goodsMinCode As Double = 1
                        ' If no free code is returned, this label is skipped and the loop moves on
                        ' to the next one.
                        intRet = DB.GetEmptyMinGoodsCode(goodsMinCode)
                        If intRet = 0 Then
                            intRet = DB.AddGoodsInfo(goodsMinCode, LabelCode(n), "", ClassCode(n), OldPrice(n), 0, 0, 0, 0, _
                                Price(n), 0, 0, DiscountPrice(n), 0, 2, 0, 0, 0, 0, 0, 0, 0, 0, _
                                0, 0, 0, 0, Nothing, "", 0, 1, 0, 0)
                            intRet = DB.PutEasyRegGoodsInfo(goodsMinCode, Price(n))
                        End If
                    Next

                    ' Stores the current clock as a 14-digit yyyyMMddHHmmss number, so every write
                    ' gives a larger version than the last.
                    goodsVersion = CDbl(Now.ToString("yyyyMMddHHmmss"))
                    intRet = DB.PutVersion(1, goodsVersion)

                    ' Copies the goods and price files after the records and version are written.
                    ' The edit lock is released only after these copies.
                    Call DB.copy(DB.goodsPath(0))
                    Call DB.copy(DB.goodsPricePath(0))
                    Call DB.copy(DB.goodsPricePath(2))

                    ' The lock is released only in this branch, where it was taken.
                    intRet = SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(1, Config.GetStoreNo, Config.GetTerminalNo)
                End If
            End If
        End If

    End Sub

    ' 自動実行時間チェック
    Private Shared Sub AutoSchedule()
        Dim intRet As Integer
        ' days is a bit mask. Bit 1 turns scheduling on, and bits 2, 4, 8, 16, 32, 64 and 128
        ' stand for Sunday through Saturday. For example, 69 (1+4+64) runs on Mondays and Fridays.
        Dim days As Integer = Config.GetScheduleFlag()
        Dim time As Date = Config.GetScheduleTime()

        ' 第一段階のチェック
        If _actionflag <= 0 Then
            ' The weekday check applies only when idle. Once a run has started (flag above 0),
            ' later passes skip it so that the run can finish.
            Dim dayFlag As Boolean = False
            If Now.DayOfWeek = DayOfWeek.Sunday AndAlso (days And 2) <> 0 Then
                dayFlag = True
            End If
            If Now.DayOfWeek = DayOfWeek.Monday AndAlso (days And 4) <> 0 Then
                dayFlag = True
            End If
            If Now.DayOfWeek = DayOfWeek.Tuesday AndAlso (days And 8) <> 0 Then
                dayFlag = True
            End If
            If Now.DayOfWeek = DayOfWeek.Wednesday AndAlso (days And 16) <> 0 Then
                dayFlag = True
            End If
            If Now.DayOfWeek = DayOfWeek.Thursday AndAlso (days And 32) <> 0 Then
                dayFlag = True
            End If
            If Now.DayOfWeek = DayOfWeek.Friday AndAlso (days And 64) <> 0 Then
                dayFlag = True
            End If
            If Now.DayOfWeek = DayOfWeek.Saturday AndAlso (days And 128) <> 0 Then
                dayFlag = True
            End If

            ' A run needs scheduling turned on, today's bit set and a time that is not the default
            ' Date.
            If Not (dayFlag AndAlso (days And 1) <> 0 AndAlso time <> Nothing) Then
                Exit Sub
            End If
        End If

        ' preDate holds the date of the last run or cancel. A run starts only if it is unset or
        ' earlier than today, so it runs at most once a day.
        Dim preDate As Date = Config.GetPreDate()
        If _actionflag = 0 Then
            ' 最終日付チェック
            If preDate = Nothing OrElse Today.Subtract(preDate.Date).TotalDays > 0 Then

                ' 時刻チェック（指定時刻から５分以内）
                Dim totalSecond As Double
                ' Builds today's date at the configured time by joining "dd/MM/yyyy " with
                ' TimeOfDay ("hh:mm:ss"), then parses the result with the fr-FR "G" pattern. For
                ' example, with a time of 02:00 and now 02:03:00, the span is 180 s.
                Dim span As TimeSpan = Now.Subtract(Date.ParseExact(Date.Today.ToString("dd/MM/yyyy ", New System.Globalization.CultureInfo("fr-FR", False)) & time.TimeOfDay.ToString, "G", New System.Globalization.CultureInfo("fr-FR", False)))
                totalSecond = span.TotalSeconds
                ' The five-minute window gives several one-minute passes a chance to catch it. At
                ' 02:06 the span would be 360 s, and the run is missed for the day.
                If totalSecond >= 0 AndAlso totalSecond <= 300 Then
                    ' 実行中表示
                    Dim ansewrInt As Integer = MsgBoxForm.ShowBox(Nothing, "自動実行", _
                        "自動実行します" & (IIf(Config.GetAutoUpdate(), vbCrLf & "(自動更新)", "").ToString), "今すぐ実行", "取り消し", 1, 60)
                    ' Closing or cancelling the box still records today's date, so the prompt does
                    ' not appear again until tomorrow.
                    If ansewrInt = 2 OrElse ansewrInt = 0 Then    ' 0:閉じた 2:取り消す
                        ' 最終日付のみ更新
                        Config.PutPreDate(Now)
                        Config.PutPreDo(-1)
                    Else
                        ' Any other answer starts the run. The If blocks below run in sequence, so
                        ' the same call moves on at once to state 1.
                        _actionflag = 1
                    End If

                End If

            End If
        End If

        ' Stops taking new clients, then blocks this thread, polling once a second until every
        ' existing connection has ended.
        If _actionflag = 1 Then
            ' クライアント受信中止 
            ServerStart.SetPause(True)
            While ServerStart.GetConnectLength() > 0
                Thread.Sleep(1000)
            End While

            ' ＤＢアクセス停止
            Call DB.SetPause(True)
            ' Config.PutPreDo records each step reached (2, 3, 4, ...), separately from this
            ' in-memory flag.
            _actionflag = 2

            Config.PutPreDo(2)
        End If

        ' Starts the external file only once no connections remain. Without it, state 3 has no
        ' branch here, so later passes do nothing until Other_QuitFile sets 4.
        If _actionflag = 2 And ServerStart.GetConnectLength() = 0 Then
            _actionflag = 3

            Config.PutPreDo(3)

            ' 外部プロセス起動
            otherThread = New StartFileThread
            AddHandler otherThread.QuitFile, AddressOf Other_QuitFile
            otherThread.Start(Config.GetStartFilePath())
        End If

        If _actionflag = 4 Then
            MyLog.WriteLog("ReceiptCom0", MyLog.LogType.Info)
            If Config.GetAutoUpdate() Then
                ' 自動アップデート
                MyLog.WriteLog("ReceiptCom1", MyLog.LogType.Info)
                ' Result 1 means an update is in progress and service resumes. Result 2 means the
                ' update is done and the reboot setting is applied. Result 3, or any other value,
                ' goes to state 5, and an unexpected value is also logged as an error.
                intRet = UpdateAll.downloadUpdate(Nothing, _mainForm.AppPath)
                MyLog.WriteLog("ReceiptCom2:" & intRet, MyLog.LogType.Info)
                If intRet = 1 Then
                    ' アップデート中
                    _actionflag = 8

                    ' Recording the date here keeps the state 5 branch from being needed. State 8
                    ' then resumes service later in this same call.
                    Config.PutPreDate(Now)
                ElseIf intRet = 2 Then
                    ' アップデート完了
                    ' 最終日付更新
                    Config.PutPreDate(Now)

                    Config.PutPreDo(8)
                    ' 再起動
                    If Config.GetDoReboot() = 1 Then
                        ' OS再起動
                        Config.PutPreDo(9)
                        _actionflag = 6

                    ElseIf Config.GetDoReboot() = 2 Then
                        ' OS終了
                        Config.PutPreDo(10)
                        _actionflag = 7

                    Else
                        ' 強制終了
                        Config.PutPreDo(11)
                        ' When neither a reboot nor a shutdown is set after an update, the
                        ' application stops this loop and restarts itself through the main form
                        ' instead of resuming.
                        _actionflag = 111

                        ' 強制終了
                        Call FinishControl()
                        Call RestartMainForm()

                    End If
                ElseIf intRet = 3 Then
                    ' アップデートの必要なし
                    _actionflag = 5
                Else
                    _actionflag = 5
                    MyLog.WriteLog("ReceiptCom4:" & intRet, MyLog.LogType.Err)
                End If
            Else
                _actionflag = 5

            End If
        End If


        ' Reached when no update was applied, in this same call or a later one. GetDoReboot 1
        ' reboots, 2 shuts down, and any other value resumes through state 8.
        If _actionflag = 5 Then
            ' 最終日付更新
            Config.PutPreDate(Now)

            If Config.GetDoReboot() = 1 Then
                ' OS再起動
                Config.PutPreDo(5)
                _actionflag = 6

            ElseIf Config.GetDoReboot() = 2 Then
                ' OS終了
                Config.PutPreDo(6)
                _actionflag = 7

            Else
                Config.PutPreDo(7)

                _actionflag = 8

            End If
        End If

        ' 111 matches no branch, so later passes, if any, do nothing while the OS reboot or
        ' shutdown and the form close go ahead.
        If _actionflag = 6 Then     ' OS再起動
            _actionflag = 111     ' 強制終了中

            ' 強制終了
            Call FinishControl()

            intRet = WindowsOpe.RebootWindowsExForce(True)
            Call CloseMainForm()

        ElseIf _actionflag = 7 Then     ' OS終了
            _actionflag = 111             ' 強制終了中

            ' 強制終了
            Call FinishControl()

            intRet = WindowsOpe.ExitWindowsExForce(True)
            Call CloseMainForm()

        ElseIf _actionflag = 8 Then
            ' ＤＢアクセス停止解除
            Call DB.SetPause(False)

            ' Retries reopening the database every 10 seconds until it succeeds. The sleep also
            ' runs after the successful attempt.
            Dim reRegistered As Boolean = False   ' 再登録済み
            Do Until reRegistered
                ' データベースリセット
                If DB.reopenDB() = 0 Then
                    ' データベース再登録
                    reRegistered = True
                End If

                Thread.Sleep(10000)
            Loop

            ' クライアント受信再開 
            ServerStart.SetPause(False)

            ' Going back to idle together with today's preDate means the schedule is not checked
            ' again until tomorrow.
            _actionflag = 0

            Config.PutPreDo(1)
        End If

    End Sub

    Private Shared Sub CloseMainForm()
        ' Called from the worker thread, so it re-enters itself on the UI thread through Invoke,
        ' where InvokeRequired is False.
        If _mainForm.InvokeRequired Then
            _mainForm.Invoke(New MethodInvoker(AddressOf CloseMainForm))
        Else
            _mainForm.Close()
        End If
    End Sub

    Private Shared Sub RestartMainForm()
        If _mainForm.InvokeRequired Then
            _mainForm.Invoke(New MethodInvoker(AddressOf RestartMainForm))
        Else
            ' Assumes the form passed to Start is a POSMenuForm. Any other form type makes this
            ' cast throw.
            CType(_mainForm, POSMenuForm).RestrtApplication()
        End If
    End Sub

    ' 外部プロセス終了時
    Private Shared Sub Other_QuitFile(ByVal sender As Object, ByVal e As ServerEventArgs)
        ' Runs on the StartFileThread worker thread after the external file ends, whether it ended
        ' normally or not.
        Try
            RemoveHandler otherThread.QuitFile, AddressOf Other_QuitFile

            Config.PutPreDo(4)
        Finally
            Try
                ' Set in Finally so that the state advances to 4 even if detaching the handler or
                ' writing PreDo throws.
                _actionflag = 4
            Finally
                Dim count As Integer = 0
                While _actionflag <> 4 AndAlso count < 10
                    Try
                        Try
                            Thread.Sleep(1000)
                        Finally
                            Application.DoEvents()
                        End Try
                        _actionflag = 4
                    Finally
                        count += 1
                    End Try
                End While
            End Try
        End Try

    End Sub

End Class
