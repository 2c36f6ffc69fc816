Imports System.Threading
Imports System.IO
Imports System.Text

''' <summary>
''' Main menu window of the register program: it starts the config, database and hardware setup in
''' parallel, and finishes startup once all three report back. After that it opens the register,
''' partner-register, master, report, backup and settings windows from the F-keys, and decides which
''' of them comes to the front.
''' </summary>
Public Class POSMenuForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Bit field shared by the UI thread and the touch-keyboard thread. Value 1 tells StartThread1
    ''' to stop, 2 means the touch form reported ready, and 4 asks for the touch form to be shown
    ''' again. Writes go through SetTouchFlag so they happen on the UI thread.
    ''' </summary>
    Private Shared _touchFlag As Integer = 0
    ''' <summary>
    ''' Same bit layout as _touchFlag, but for the sub-display thread (StartThread2): 1 stop, 2
    ''' ready, 4 show again.
    ''' </summary>
    Private Shared _subDisplayFlag As Integer = 0

    ''' <summary>
    ''' Set by StartScreenKeyboard and StartSubDisplay. ShowTouchForm and ShowSubDisplayForm cast
    ''' these to POSMenuForm, so they must be set before either shared method is called.
    ''' </summary>
    Public Shared _parent1 As Form = Nothing
    Public Shared _parent2 As Form = Nothing

    ''' <summary>
    ''' 0 while no register window is open. RegisterOpen sets it to 1 and RegisterClosed resets it
    ''' to 0; IsRegisterOpen reports it to other forms.
    ''' </summary>
    Private Shared _isRegisterOpen As Integer = 0
    ''' <summary>
    ''' 0 when PartnerRegisterForm is closed; otherwise 1 or 2, the mode it was opened in (1 from
    ''' F2, 2 from F3).
    ''' </summary>
    Private Shared _isPartnerRegisterOpen As Integer = 0

    '↑↑↑↑↑==============================================================================

    Private Delegate Sub SetTouchFlagInvoker(ByVal val As Integer)
    ''' <summary>
    ''' Delegates used to re-run the flag setters on the UI thread when they are called from a
    ''' background thread.
    ''' </summary>
    Private Delegate Sub SetSubDisplayFlagInvoker(ByVal val As Integer)


    ''' <summary>
    ''' Windows Forms needs the entry thread to be single-threaded apartment for its controls and
    ''' clipboard.
    ''' </summary>
    <STAThread()> _
    Public Shared Shadows Sub Main()
        ' Declared outside the Try so the Finally can close the handle even if startup throws.
        Dim mtx As System.Threading.Mutex = Nothing
        Try
            '二重起動を防ぐ
            Dim mtxName As String
            ' The name is the install folder (the parent of the startup folder) with spaces,
            ' colons and backslashes removed, plus the product name and "C". Example: startup
            ' folder C:\Pos\bin gives "CPos" + product name + "C". So only copies started from the
            ' same install block each other.
            mtxName = Path.GetFullPath(Application.StartupPath & "\..").Replace(" ", "").Replace(":", "").Replace("\", "") + Application.ProductName + "C"

            mtx = New System.Threading.Mutex(False, mtxName)
            ' A zero timeout tests the mutex without waiting; it returns True only when no other
            ' process holds it.
            If mtx.WaitOne(0, False) Then
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                Dim mainForm As New POSMenuForm
                ' AppPath must be set before the splash line below, which builds the splash image
                ' path from it.
                mainForm.PutAppPath(My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar)

                SplashForm.ShowSplash(mainForm, My.Computer.FileSystem.CombinePath(mainForm.AppPath, ".\..\img\splash.bmp"))

                ' While the splash is up, user input resets the idle time through UserEvent. The
                ' handler is removed again in FinInit, or in LoadInit when the certificate check
                ' fails.
                AddHandler SplashForm.UserEvent, AddressOf mainForm.UserEvent

                ' Registered before Application.Run so exceptions raised on any thread during the
                ' message loop reach the handler.
                AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException
                Application.Run(mainForm)

                ' Reached only after the main form has closed and the message loop has ended.
                mtx.ReleaseMutex()
            Else
                MsgBox("既に起動しています")
            End If
        Finally
            If mtx IsNot Nothing Then
                ' Keeps the mutex object reachable until here, so it cannot be collected while the
                ' program runs and free the name for a second instance.
                System.GC.KeepAlive(mtx)
                'Mutexを閉じる
                mtx.Close()
                mtx = Nothing
            End If
        End Try
    End Sub

    Private Shared Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Try
            ' If even the error box fails, the Catch ends the application.
            MsgBoxForm.ShowBox(Nothing, "エラー", "未知のエラーです。" & vbCrLf & e.Exception.Message, _
                                        "了解", 0, 0)
        Catch ex As Exception
            Application.Exit()
        End Try
    End Sub
    ''' <summary>
    ''' Last-resort handler: it shows a box, then logs. If either step throws, the process ends at
    ''' once with exit code 1.
    ''' </summary>
    Private Shared Sub CurrentDomain_UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Try
            ' CType throws when the thrown object is not an Exception, and that path also leads to
            ' the exit below.
            Dim ex As Exception = CType(e.ExceptionObject, Exception)
            MsgBox("未知のエラーです。" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "エラー")
            WriteLog("未知:" & ex.Message, MyLog.LogType.Err)
        Catch ex As Exception
            System.Environment.Exit(1)
        End Try
    End Sub

    '↑↑↑↑↑==============================================================================

    Public Sub New()

        'この呼び出しはデザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Init()
    End Sub

    ''' <summary>
    ''' Runs from the constructor, before the form is shown. Any failure shows the message for code
    ''' &amp;H2001 and ends the application.
    ''' </summary>
    Private Sub Init()
        Dim id As Integer
        Dim msg As String

        id = 0
        msg = ""

        Try
            SetCursor(Cursors.AppStarting)
            WriteStatusBar("初期化中です…", Color.Black, 1)

            PutCloseNotify(True)

            ' FormClosed is what stops the helper threads and performs the update and restart
            ' steps when the menu closes.
            AddHandler ClosedForm, AddressOf FormClosed

        Catch ex As Exception
            ' A nonzero id is what the Finally below tests to decide whether to exit.
            id = &H2001

            MsgBox(Err.GetErrorMessage(id) + vbCrLf + ex.Message)
        Finally
            If (id <> 0) Then
                Application.Exit()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Four version numbers read from z.vr in LoadInit. They stay 0 if the file is missing or has
    ''' fewer than four lines.
    ''' </summary>
    Private majorVersion As Integer = 0
    Private minorVersion As Integer = 0
    Private majorRevision As Integer = 0
    Private minorRevision As Integer = 0

    ''' <summary>
    ''' Loads the version file and config, checks the certificate, then starts the screen control,
    ''' the database and OPOS. The database and OPOS report back through DB_Opened and
    ''' OPOS_Initialized, which call FinInit with bits 2 and 4; this method supplies bit 1.
    ''' </summary>
    Protected Overrides Sub LoadInit()
        Dim id As Integer
        Dim msg As String

        id = 0
        msg = Nothing
        Try
            Try
                ' Errors reading the version file are swallowed on purpose, so a missing file does
                ' not stop startup.
                Dim rnsv() As String = System.IO.File.ReadAllLines(Me.AppPath + "z.vr", System.Text.Encoding.GetEncoding("shift_jis"))
                ' Only the first four lines are used. A line that fails TryParse leaves its field
                ' at 0. With AllowThousands, "1,234" parses to 1234 when the current culture uses
                ' a comma separator.
                If rnsv.Length > 3 Then
                    Integer.TryParse(rnsv(0), Globalization.NumberStyles.AllowThousands Or Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite Or Globalization.NumberStyles.AllowLeadingSign, Globalization.NumberFormatInfo.CurrentInfo, majorVersion)
                    Integer.TryParse(rnsv(1), Globalization.NumberStyles.AllowThousands Or Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite Or Globalization.NumberStyles.AllowLeadingSign, Globalization.NumberFormatInfo.CurrentInfo, minorVersion)
                    Integer.TryParse(rnsv(2), Globalization.NumberStyles.AllowThousands Or Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite Or Globalization.NumberStyles.AllowLeadingSign, Globalization.NumberFormatInfo.CurrentInfo, majorRevision)
                    Integer.TryParse(rnsv(3), Globalization.NumberStyles.AllowThousands Or Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite Or Globalization.NumberStyles.AllowLeadingSign, Globalization.NumberFormatInfo.CurrentInfo, minorRevision)
                End If
            Catch ex As Exception
            End Try

            ' A nonzero result is an error code. Exit Try jumps to the Finally, which shows its
            ' message, logs it and closes the form.
            id = Config.GetConfig(AppPath, "..\data\config.dat", "KEY_PLACEHOLDER")
            If (id <> 0) Then
                msg = Err.GetErrorMessage(id)
                Exit Try
            End If

            Dim ret As Integer

            ret = 0
            ' On a failed check, ret becomes 1 and the form closes without an error box, because
            ' id is still 0.
            If (CheckCert.IsFirstCertOK(Me) = False) Then
                ret = 1
            End If

            If (ret = 1) Then
                ' The splash handler is detached before the splash closes, so no late events reach
                ' this form.
                RemoveHandler SplashForm.UserEvent, AddressOf UserEvent
                SplashForm.CloseSplash()
                CloseForm()
            Else
                SetInitial(False)

                WriteStatusBar(" ", Color.Black, 2)

                ScreenControl.Start(Me, AppPath + ".\..\img\Screen.bmp")
                ' The handler is attached before Open so an immediate completion is not missed.
                AddHandler DB.Opened, AddressOf DB_Opened
                DB.Open(AppPath)

                ' Attached before Init for the same reason; OPOS_Initialized detaches it after
                ' success.
                AddHandler OposIF.Initialized, AddressOf Me.OPOS_Initialized
                ' OPOS_Initialized repeats this argument list for its retry, so the two lists must
                ' be kept the same.
                OposIF.Init("prn", _
                            Config.GetPosPrinter23Name, _
                            "ld", _
                            "drw", _
                            IIf(Config.GetJournalUseFlag = "False", False, True), _
                            AppPath + ".\..\img\logo.bmp", _
                            CBool(IIf(Config.GetCashDrawer1Use = 0, False, True)), _
                            CBool(IIf(Config.GetCashDrawer2Use = 0, False, True)), _
                            CBool(IIf(Config.GetLineDisplayUse = 0, False, True)), _
                            CBool(IIf(Config.GetPosPrinter1Use = 0, False, True)), _
                            CBool(IIf(Config.GetPosPrinter2Use = 0, False, True)), _
                            CBool(IIf(Config.GetPosPrinter3Use = 0, False, True)))


                ' A negative location means the display is not configured, so its button is hidden
                ' and disabled.
                If (Config.GetSubTouchDisplayLocation < 0) Then
                    ButtonLabel2.Visible = False
                    ButtonLabel2.Enabled = False
                Else
                    ButtonLabel2.Visible = True
                    ButtonLabel2.Enabled = True
                End If
                If (Config.GetSubDisplayLocation < 0) Then
                    ButtonLabel3.Visible = False
                    ButtonLabel3.Enabled = False
                Else
                    ButtonLabel3.Visible = True
                    ButtonLabel3.Enabled = True
                End If
                ' An order-use value of 0 hides the button that opens MainForm.
                If (Config.GetOrderUse = 0) Then
                    ButtonLabel1.Enabled = False
                    ButtonLabel1.Visible = False
                Else
                    ButtonLabel1.Enabled = True
                    ButtonLabel1.Visible = True
                End If

                ' Startup finishes only when FinInit has also received 2 and 4, which can arrive
                ' in any order.
                FinInit(1)
            End If

        Catch ex1 As Exception
            ' Code &H2002 covers any unexpected exception in this method. The Finally shows the
            ' message, logs the code in hex as "2002" and closes.
            id = &H2002
            msg = Err.GetErrorMessage(id) + vbCrLf + ex1.Message
        Finally
            ' id can also hold the error code from GetConfig.
            If (id <> 0) Then
                MsgBox(msg)

                WriteLog("画面起動:" & id.ToString("X"), MyLog.LogType.Crit)
                CloseForm()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Restores a minimized window to the configured state, not always Normal. It re-invokes itself
    ''' on the UI thread when called from another thread.
    ''' </summary>
    Private Sub UpdateWindowStateMinimizedToNormal()
        '念の為
        If (Me.WindowState = FormWindowState.Minimized) Then
            If Me.InvokeRequired Then
                Invoke(New MethodInvoker(AddressOf UpdateWindowStateMinimizedToNormal))
            Else
                Me.WindowState = Config.GetWindowState
            End If
        End If
    End Sub

    ''' <summary>
    ''' Serializes FinInit, which is called from LoadInit and from the database and OPOS callbacks.
    ''' </summary>
    Protected ReadOnly _syncObject As New Object
    ''' <summary>
    ''' Startup-stage bits collected by FinInit: 1 is LoadInit, 2 is the database, 4 is OPOS.
    ''' </summary>
    Private u As Integer 'フラグ

    ''' <summary>
    ''' ORs in one stage bit and runs the final startup once u equals 7. Example: calls with 1, then
    ''' 4, then 2 give u = 1, 5, 7, and the block runs on the third call. Repeating a bit leaves u
    ''' unchanged, and once u is 7 every later call runs the block again.
    ''' </summary>
    Private Sub FinInit(ByVal id As Integer)
        SyncLock _syncObject
            u = u Or id
            If (u = (1 + 2 + 4)) Then

                ' The slip printer type chooses between one slip image and a set of four.
                If (Config.GetOutSaleSlipPrinterType = "VP880" _
                    OrElse Config.GetOutSaleSlipPrinterType = "1") Then
                    VP880.OutSlipPath0(Me.AppPath + ".\..\img\outslip0.bmp")
                Else
                    Printer2.OutSlipPath1(Me.AppPath + ".\..\img\outslip1.bmp")
                    Printer2.OutSlipPath2(Me.AppPath + ".\..\img\outslip2.bmp")
                    Printer2.OutSlipPath3(Me.AppPath + ".\..\img\outslip3.bmp")
                    Printer2.OutSlipPath4(Me.AppPath + ".\..\img\outslip4.bmp")
                End If

                ' Eleven 10 ms pauses (about 110 ms) that pump messages so the UI can repaint
                ' between starting each part.
                For i As Integer = 0 To 10
                    Try
                        Thread.Sleep(10)
                        Application.DoEvents()
                    Catch ex As Exception
                    End Try
                Next
                ' Blocks, while still pumping messages, until the touch form reports ready.
                StartScreenKeyboard(Me)
                For i As Integer = 0 To 10
                    Try
                        Thread.Sleep(10)
                        Application.DoEvents()
                    Catch ex As Exception
                    End Try
                Next
                ' Blocks in the same way until the sub-display form reports ready.
                StartSubDisplay(Me)
                For i As Integer = 0 To 10
                    Try
                        Thread.Sleep(10)
                        Application.DoEvents()
                    Catch ex As Exception
                    End Try
                Next

                RemoveHandler SplashForm.UserEvent, AddressOf UserEvent
                SplashForm.CloseSplash()

                ' When user control is on, the window is restored first so the login box is not
                ' hidden behind a minimized menu. The user label is updated after login.
                If (User.IsUserControl) Then
                    UpdateWindowStateMinimizedToNormal()

                    InputUserForm1.ShowBox(Me)

                    SetUserLabel()
                End If

                SetButtonEnabled(True)
                WriteStatusBar(" ", Color.Black, 1)

                ' Clears the line display once startup is done.
                OposIF.WriteDisplay("", 0, Nothing)

                SetCursor(Cursors.Default)
            End If
        End SyncLock
    End Sub

    '↑↑↑↑↑==============================================================================

    Private Sub SetTouchFlag(ByVal val As Integer)
        ' All writes to the shared flag run on the UI thread. Background threads that call this
        ' wait in Invoke until the write is done.
        If Me.InvokeRequired Then
            Me.Invoke(New SetTouchFlagInvoker(AddressOf SetTouchFlag), New Object() {val})
        Else
            _touchFlag = val
        End If
    End Sub
    Private Sub SetSubDisplayFlag(ByVal val As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New SetSubDisplayFlagInvoker(AddressOf SetSubDisplayFlag), New Object() {val})
        Else
            _subDisplayFlag = val
        End If
    End Sub

    ''' <summary>
    ''' Starts the touch form on a background thread, then polls every 100 ms on the UI thread,
    ''' pumping messages, until UserTouch1 sets bit 2. If the ready signal never comes, this loop
    ''' does not end.
    ''' </summary>
    Private Sub StartScreenKeyboard(ByVal parent As Form)
        If parent IsNot Nothing Then
            _parent1 = parent
            ' Attached before the thread starts so the ready signal cannot be missed.
            AddHandler TouchForm.UserTouch, AddressOf UserTouch1
        End If

        Dim thd As New System.Threading.Thread(AddressOf StartThread1)
        thd.Name = "StartScreenKeyboard"
        ' A background thread does not keep the process alive after the main form closes.
        thd.IsBackground = True
        thd.Start()

        While (_touchFlag And 2) = 0
            Try
                System.Threading.Thread.Sleep(100)
                Application.DoEvents()
            Catch ex As Exception

            End Try
        End While
    End Sub
    ''' <summary>
    ''' Same start-and-wait pattern as StartScreenKeyboard, for the sub-display form, ending when
    ''' UserTouch2 sets bit 2.
    ''' </summary>
    Private Sub StartSubDisplay(ByVal parent As Form)
        If parent IsNot Nothing Then
            _parent2 = parent
            AddHandler SubDisplayForm.UserTouch, AddressOf UserTouch2
        End If

        Dim thd As New System.Threading.Thread(AddressOf StartThread2)
        thd.Name = "StartSubDisplay"
        thd.IsBackground = True
        thd.Start()

        While (_subDisplayFlag And 2) = 0
            Try
                System.Threading.Thread.Sleep(100)
                Application.DoEvents()
            Catch ex As Exception

            End Try
        End While
    End Sub

    ''' <summary>
    ''' A val1 of -10 is the ready signal; other values are ignored. The handler is removed after
    ''' the first signal, so later touches do not reach it.
    ''' </summary>
    Private Sub UserTouch1(ByVal val1 As Double, ByVal val2 As String)
        If val1 = -10 Then
            SetTouchFlag(_touchFlag Or 2)

            RemoveHandler TouchForm.UserTouch, AddressOf UserTouch1
        End If
    End Sub

    Private Sub UserTouch2(ByVal val1 As Double, ByVal val2 As String)
        If val1 = -10 Then
            SetSubDisplayFlag(_subDisplayFlag Or 2)

            RemoveHandler SubDisplayForm.UserTouch, AddressOf UserTouch2
        End If
    End Sub

    ''' <summary>タッチフォームを動作に戻します
    ''' </summary>
    Public Shared Sub ShowTouchForm()
        ' Callable from other forms. If not on the UI thread, it re-runs itself there. It only
        ' sets bit 4 when it is not already pending, so repeated clicks before the thread handles
        ' it result in one re-show.
        Dim menuForm As POSMenuForm = DirectCast(_parent1, POSMenuForm)
        If menuForm.InvokeRequired Then
            menuForm.Invoke(New MethodInvoker(AddressOf ShowTouchForm))
        ElseIf (_touchFlag And 4) = 0 Then
            menuForm.SetTouchFlag(_touchFlag Or 4)
        End If
    End Sub
    Public Shared Sub ShowSubDisplayForm()
        Dim menuForm As POSMenuForm = DirectCast(_parent2, POSMenuForm)
        If menuForm.InvokeRequired Then
            menuForm.Invoke(New MethodInvoker(AddressOf ShowSubDisplayForm))
        ElseIf (_subDisplayFlag And 4) = 0 Then
            menuForm.SetSubDisplayFlag(_subDisplayFlag Or 4)
        End If
    End Sub

    ''' <summary>
    ''' Shows the touch form owned by _parent1, then loops until FormClosed sets bit 1. Each pass
    ''' sleeps about 1.1 s (11 × 100 ms) and then handles a pending show request.
    ''' </summary>
    Private Sub StartThread1()
        TouchForm.ShowForm(_parent1)

        Dim intarv = 100

        While (_touchFlag And 1) = 0
            Try
                For i As Integer = 0 To 10
                    Thread.Sleep(intarv)
                    Application.DoEvents()
                Next
            Catch ex As Exception
            End Try
            ' A nonzero And result converts to True. Xor then clears bit 4, because this check has
            ' just seen it set.
            If (_touchFlag And 4) Then
                SetTouchFlag(_touchFlag Xor 4)

                ' Shows the touch form again, then activates the menu through Invoke, because this
                ' runs on the background thread.
                TouchForm.ShowForm()
                If Me.InvokeRequired Then
                    Me.Invoke(New MethodInvoker(AddressOf Me.Activate))
                Else
                    Activate()
                End If
            End If
        End While
    End Sub

    ''' <summary>
    ''' Same loop as StartThread1 for the sub-display form, which is given the SubDisplayData folder
    ''' next to the install folder.
    ''' </summary>
    Private Sub StartThread2()
        SubDisplayForm.ShowForm(_parent2, My.Computer.FileSystem.CombinePath(Me.AppPath, ".\..\SubDisplayData\"))

        Dim intarv = 100

        While (_subDisplayFlag And 1) = 0
            Try
                For i As Integer = 0 To 10
                    Thread.Sleep(intarv)
                    Application.DoEvents()
                Next
            Catch ex As Exception
            End Try
            If (_subDisplayFlag And 4) Then
                SetSubDisplayFlag(_subDisplayFlag Xor 4)

                SubDisplayForm.ShowForm()
                If Me.InvokeRequired Then
                    Me.Invoke(New MethodInvoker(AddressOf Me.Activate))
                Else
                    Activate()
                End If
            End If
        End While
    End Sub

    ''' <summary>
    ''' F7 gets no text, matching its empty click handler.
    ''' </summary>
    Protected Overrides Sub SetButtonText()
        PutF1Text("売上(レジ)入力...")

        PutF2Text("売上(外商)入力...")

        PutF3Text("仕入入力...")

        PutF4Text("点検・精算...")

        PutF5Text("マスタ登録1...")

        PutF6Text("マスタ登録2...")

        PutF7Text("")

        PutF8Text("帳票...")

        PutF9Text("レジトレーニング...")

        PutF10Text("バックアップ...")

        PutF11Text("設定...")

        PutF12Text("終了")
    End Sub

    ''' <summary>
    ''' Restarts the idle count whenever the splash reports user input.
    ''' </summary>
    Private Sub UserEvent()
        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>
    ''' On success (ret 0), it loads user info, starts the listener and receipt communication,
    ''' starts server communication if configured, then reports bit 2. Any other ret reopens the
    ''' database. The handler stays attached, so each retry's result comes back here until one
    ''' succeeds.
    ''' </summary>
    Private Sub DB_Opened(ByVal ret As Integer)
        If (ret = 0) Then
            User.SetUserInfo()

            WriteLog("DB開", MyLog.LogType.Info)

            ServerStart.Start(Config.GetWaitAddress, Config.GetWaitPort, "KEY_PLACEHOLDER")

            ReceiptCom.Start(Me)
            If Config.GetServerCom Then ServerCom.Start()

            FinInit(2)
        Else
            DB.Open(AppPath)

            WriteLog("DB再接続", MyLog.LogType.Info)
        End If
    End Sub

    ''' <summary>
    ''' On success, it detaches itself so later events are ignored and reports bit 4. On failure, it
    ''' retries with the same arguments LoadInit used.
    ''' </summary>
    Private Sub OPOS_Initialized(ByVal ret As Integer)
        If (ret = 0) Then
            RemoveHandler OposIF.Initialized, AddressOf OPOS_Initialized

            WriteLog("OPOS開", MyLog.LogType.Info)
            FinInit(4)
        Else
            OposIF.Init("prn", _
                         Config.GetPosPrinter23Name, _
                         "ld", _
                         "drw", _
                        IIf(Config.GetJournalUseFlag = "False", False, True), _
                         AppPath + ".\..\img\logo.bmp", _
                         CBool(IIf(Config.GetCashDrawer1Use = 0, False, True)), _
                         CBool(IIf(Config.GetCashDrawer2Use = 0, False, True)), _
                         CBool(IIf(Config.GetLineDisplayUse = 0, False, True)), _
                         CBool(IIf(Config.GetPosPrinter1Use = 0, False, True)), _
                         CBool(IIf(Config.GetPosPrinter2Use = 0, False, True)), _
                         CBool(IIf(Config.GetPosPrinter3Use = 0, False, True)))

            WriteLog("OPOS再接続", MyLog.LogType.Info)

        End If
    End Sub


    ''' <summary>
    ''' Setting bit 1 on both flags ends the two helper loops within one polling pass. Then the
    ''' components shut down, a downloaded executable replaces the installed one, and a pending
    ''' restart is carried out.
    ''' </summary>
    Private Sub FormClosed(ByVal sender As Object, ByVal e As EventArgs)
        SetTouchFlag(_touchFlag Or 1)
        SetSubDisplayFlag(_subDisplayFlag Or 1)

        CheckCert.FinishControl()
        ServerCom.FinishControl()
        ScreenControl.FinishControl()
        ReceiptCom.FinishControl()
        OposIF.Quit()

        'ダウンロードファイル
        Try
            ' The overwrite flag True replaces the installed executable. Errors are ignored so
            ' closing continues.
            Dim dlPath As String = My.Computer.FileSystem.CombinePath(AppPath, "..\download\LiqPos.exe")
            If My.Computer.FileSystem.FileExists(dlPath) Then
                My.Computer.FileSystem.MoveFile(dlPath, My.Computer.FileSystem.CombinePath(AppPath, "LiqPos.exe"), True)
            End If
        Catch ex As Exception

        End Try

        'Restart
        Dim fn As String
        ' The restart marker is honoured only when its text is exactly "Restart On". It is
        ' switched to "Restart Off" before launching, so the new instance does not restart again
        ' on its own close.
        fn = My.Computer.FileSystem.CombinePath(AppPath, "..\data\rs")
        If My.Computer.FileSystem.FileExists(fn) Then
            Dim rs As String
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
            rs = System.IO.File.ReadAllText(fn, enc)
            If rs = "Restart On" Then
                System.IO.File.WriteAllText(fn, "Restart Off", enc)

                Dim startPath As String = My.Computer.FileSystem.CombinePath(AppPath, "LiqPos.exe")

                ' Close and Dispose only release this process handle; the started program keeps
                ' running.
                Dim PS As System.Diagnostics.Process = System.Diagnostics.Process.Start(startPath)
                If Not PS Is Nothing Then
                    PS.Close()
                    PS.Dispose()
                End If
            End If
        End If

    End Sub

    '↑↑↑↑↑==============================================================================

    Private Shared _topForm As Form

    ''' <summary>
    ''' The work window that should be in front when the menu is activated; it is the menu itself
    ''' when none is open.
    ''' </summary>
    Public Shared ReadOnly Property TopForm As Form
        Get
            Return _topForm
        End Get
    End Property

    ''' <summary>
    ''' When the menu is activated while a work window is current and not minimized, that window is
    ''' brought forward instead. For the partner register, GoodsMasterForm is fronted when the
    ''' register is hidden but GoodsMasterForm is visible.
    ''' </summary>
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        If _topForm Is Me Then
        ElseIf _topForm Is RegisterForm1 AndAlso RegisterForm1.WindowState <> FormWindowState.Minimized Then
            RegisterForm1.BringToFront()
            RegisterForm1.Activate()
        ElseIf _topForm Is RegisterForm2 AndAlso RegisterForm2.WindowState <> FormWindowState.Minimized Then
            RegisterForm2.BringToFront()
            RegisterForm2.Activate()
        ElseIf _topForm Is PartnerRegisterForm AndAlso PartnerRegisterForm.WindowState <> FormWindowState.Minimized Then
            If PartnerRegisterForm.Visible Then
                PartnerRegisterForm.BringToFront()
                PartnerRegisterForm.Activate()
            ElseIf GoodsMasterForm.Visible Then
                GoodsMasterForm.BringToFront()
                GoodsMasterForm.Activate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' レジ画面が開かれているか
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsRegisterOpen() As Boolean
        If _isRegisterOpen = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Which register form RegisterOpen used: 2 is RegisterForm1, 3 is RegisterForm2. It is kept so
    ''' RegisterClosed detaches from the same form.
    ''' </summary>
    Private _regType As Integer = 2


    ''' <summary>
    ''' type 1 comes from F1 and type 2 from F9. The third ShowForm argument is False for type 1 and
    ''' True for type 2. The other mode's key is disabled, so the pressed key stays usable to bring
    ''' the open register forward again.
    ''' </summary>
    Private Sub RegisterOpen(ByVal type As Integer)
        Cursor = Cursors.WaitCursor

        ' -1 means no main touch display is configured.
        If (Config.GetMainTouchDisplayLocation <> -1) Then
            _regType = 3
        Else
            _regType = 2
        End If

        Select Case (_regType)
            Case 1

            Case 2
                ' On the first open, the close handler is attached once. A later call only
                ' restores and fronts the window, so no second handler is added.
                If (_isRegisterOpen = 0) Then
                    AddHandler RegisterForm1.ClosedForm, AddressOf RegisterClosed
                    RegisterForm1.ShowForm(Me, True, IIf(type = 1, False, True))
                Else
                    If (RegisterForm1.WindowState = FormWindowState.Minimized) Then
                        RegisterForm1.WindowState = RegisterForm1.PreWindowState
                    End If
                    RegisterForm1.BringToFront()
                End If

                _topForm = RegisterForm1
            Case 3
                If (_isRegisterOpen = 0) Then
                    AddHandler RegisterForm2.ClosedForm, AddressOf RegisterClosed
                    RegisterForm2.ShowForm(Me, True, IIf(type = 1, False, True))
                Else
                    If (RegisterForm2.WindowState = FormWindowState.Minimized) Then
                        RegisterForm2.WindowState = RegisterForm2.PreWindowState
                    End If
                    RegisterForm2.BringToFront()
                End If

                _topForm = RegisterForm2
        End Select

        If type = 1 Then
            PutF9Enabled(False)
        Else
            PutF1Enabled(False)
        End If

        PutF4Enabled(False)
        PutF10Enabled(False)
        PutF11Enabled(False)

        _isRegisterOpen = 1
    End Sub

    ''' <summary>
    ''' F10 and F11 are re-enabled only when the partner register is also closed, because both
    ''' openers disable them. The top form falls back to the menu only if it still points at the
    ''' register.
    ''' </summary>
    Private Sub RegisterClosed(ByVal sender As Object, ByVal e As EventArgs)
        _isRegisterOpen = 0

        Cursor = Cursors.Hand

        Select Case (_regType)
            Case 1
            Case 2
                RemoveHandler RegisterForm1.ClosedForm, AddressOf RegisterClosed
                If _topForm Is RegisterForm1 Then
                    _topForm = Me
                End If
            Case 3
                RemoveHandler RegisterForm2.ClosedForm, AddressOf RegisterClosed
                If _topForm Is RegisterForm2 Then
                    _topForm = Me
                End If
        End Select

        PutF1Enabled(True)
        PutF9Enabled(True)
        PutF4Enabled(True)

        If _isPartnerRegisterOpen = 0 Then
            PutF10Enabled(True)
            PutF11Enabled(True)
        End If

        Me.Select()
        Me.Focus()

        Refresh()
    End Sub

    ''' <summary>
    ''' type 1 comes from F2 and type 2 from F3. Opening in one mode disables the other mode's key,
    ''' so the button handlers never reach a mismatched reopen.
    ''' </summary>
    Private Sub PartnerRegisterOpen(ByVal type As Integer)
        Cursor = Cursors.WaitCursor

        If type = 1 Then
            If _isPartnerRegisterOpen = 0 Then
                PutF3Enabled(False)

                AddHandler PartnerRegisterForm.ClosedForm, AddressOf PartnerRegisterClosed
                PartnerRegisterForm.ShowForm(1, True)
            ElseIf _isPartnerRegisterOpen = 1 Then
                If PartnerRegisterForm.WindowState = FormWindowState.Minimized Then
                    PartnerRegisterForm.WindowState = PartnerRegisterForm.PreWindowState
                End If
                PartnerRegisterForm.BringToFront()
            End If

            _isPartnerRegisterOpen = 1
            _topForm = PartnerRegisterForm
        ElseIf type = 2 Then
            If _isPartnerRegisterOpen = 0 Then
                PutF2Enabled(False)

                AddHandler PartnerRegisterForm.ClosedForm, AddressOf PartnerRegisterClosed
                PartnerRegisterForm.ShowForm(2, True)
            ElseIf _isPartnerRegisterOpen = 2 Then
                If PartnerRegisterForm.WindowState = FormWindowState.Minimized Then
                    PartnerRegisterForm.WindowState = PartnerRegisterForm.PreWindowState
                End If
                PartnerRegisterForm.BringToFront()
            End If

            _isPartnerRegisterOpen = 2
            _topForm = PartnerRegisterForm
        End If

        PutF10Enabled(False)
        PutF11Enabled(False)

        Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Mirrors RegisterClosed. F10 and F11 come back only if no register window is open.
    ''' </summary>
    Private Sub PartnerRegisterClosed(ByVal sender As Object, ByVal e As EventArgs)
        _isPartnerRegisterOpen = 0

        Cursor = Cursors.Hand

        RemoveHandler PartnerRegisterForm.ClosedForm, AddressOf PartnerRegisterClosed
        If _topForm Is PartnerRegisterForm Then
            _topForm = Me
        End If

        PutF2Enabled(True)
        PutF3Enabled(True)

        If _isRegisterOpen = 0 Then
            PutF10Enabled(True)
            PutF11Enabled(True)
        End If

        Me.Select()
        Me.Focus()

        Refresh()
    End Sub

    '↑↑↑↑↑==============================================================================

    Protected Overrides Sub F1Button_Click()
        RegisterOpen(1)
    End Sub

    Protected Overrides Sub F2Button_Click()
        PartnerRegisterOpen(1)
    End Sub
    ''' <summary>
    ''' Undoes an F2 open: detaches itself, restores F2, and shows and focuses the menu again.
    ''' </summary>
    Private Sub F2Closed(ByVal sender As Object, ByVal e As EventArgs)
        Cursor = Cursors.Hand

        RemoveHandler PartnerRegisterForm.ClosedForm, AddressOf F2Closed
        If _topForm Is PartnerRegisterForm Then
            _topForm = Me
        End If

        PutF2Enabled(True)

        Visible = True

        Me.Select()
        Me.Focus()

        Refresh()
    End Sub

    Protected Overrides Sub F3Button_Click()
        PartnerRegisterOpen(2)
    End Sub
    Private Sub F3Closed(ByVal sender As Object, ByVal e As EventArgs)
        Cursor = Cursors.Hand

        RemoveHandler PartnerRegisterForm.ClosedForm, AddressOf F3Closed

        PutF3Enabled(True)

        Visible = True

        Me.Select()
        Me.Focus()

        Refresh()
    End Sub

    ''' <summary>
    ''' F4 stays disabled until ShowForm returns.
    ''' </summary>
    Protected Overrides Sub F4Button_Click()
        PutF4Enabled(False)

        CheckSalesForm.ShowForm(Me, DB.receiptPath(0), 1)

        PutF4Enabled(True)
    End Sub

    ''' <summary>
    ''' Pattern shared by F5, F6, F8 and F11: disable the key, attach a close handler, show the
    ''' submenu and hide the menu. The matching Closed handler reverses each step.
    ''' </summary>
    Protected Overrides Sub F5Button_Click()
        Cursor = Cursors.WaitCursor
        PutF5Enabled(False)
        AddHandler Master1MenuForm.ClosedForm, AddressOf F5Closed
        Master1MenuForm.ShowForm(Me)
        Visible = False
    End Sub

    Private Sub F5Closed(ByVal sender As Object, ByVal e As EventArgs)
        Cursor = Cursors.Hand

        RemoveHandler Master1MenuForm.ClosedForm, AddressOf F5Closed
        PutF5Enabled(True)
        Visible = True
        Focus()
    End Sub

    Protected Overrides Sub F6Button_Click()
        Dim sk As Boolean = ShiftKey

        Cursor = Cursors.WaitCursor

        PutF6Enabled(False)
        AddHandler Master2MenuForm.ClosedForm, AddressOf F6Closed
        Master2MenuForm.ShowForm(Me)
        Visible = False
    End Sub

    Private Sub F6Closed(ByVal sender As Object, ByVal e As EventArgs)
        Cursor = Cursors.Hand

        RemoveHandler Master2MenuForm.ClosedForm, AddressOf F6Closed
        PutF6Enabled(True)
        Visible = True
        Focus()
    End Sub

    Protected Overrides Sub F7Button_Click()
    End Sub

    Protected Overrides Sub F8Button_Click()
        Cursor = Cursors.WaitCursor
        PutF8Enabled(False)
        AddHandler PrintMenuForm.ClosedForm, AddressOf F8Closed
        PrintMenuForm.ShowForm(Me)
        Visible = False
    End Sub

    Private Sub F8Closed(ByVal sender As Object, ByVal e As EventArgs)
        Cursor = Cursors.Hand

        RemoveHandler PrintMenuForm.ClosedForm, AddressOf F8Closed
        PutF8Enabled(True)
        Visible = True
        Focus()
    End Sub

    Protected Overrides Sub F9Button_Click()
        RegisterOpen(2)
    End Sub

    ''' <summary>
    ''' A return of 0 from the backup form closes the menu.
    ''' </summary>
    Protected Overrides Sub F10Button_Click()
        Dim ret As Integer

        Cursor = Cursors.WaitCursor

        ret = BackupForm.ShowForm(Me)

        If (ret = 0) Then
            ' Mono leaves this form disabled after the nested dialogs and ignores Close on a disabled form.
            Enabled = True
            CloseForm()
        End If

        Cursor = Cursors.Default
    End Sub

    Protected Overrides Sub F11Button_Click()
        Cursor = Cursors.WaitCursor
        PutF11Enabled(False)
        AddHandler ConfigMenuForm.ClosedForm, AddressOf F11Closed
        ConfigMenuForm.ShowForm(Me)
        Visible = False
    End Sub

    ''' <summary>
    ''' Refreshes the display buttons, since settings may have changed their locations. If the
    ''' restart marker says "Restart On", the menu closes and FormClosed performs the restart
    ''' instead of showing the menu again.
    ''' </summary>
    Private Sub F11Closed(ByVal sender As Object, ByVal e As EventArgs)
        Cursor = Cursors.Hand

        RemoveHandler ConfigMenuForm.ClosedForm, AddressOf F11Closed

        If Config.GetSubTouchDisplayLocation < 0 Then
            ButtonLabel2.Visible = False
        Else
            ButtonLabel2.Visible = True
        End If
        If Config.GetSubDisplayLocation < 0 Then
            ButtonLabel3.Visible = False
        Else
            ButtonLabel3.Visible = True
        End If

        Dim restart As Boolean = False
        'Restart
        Dim fn As String
        fn = My.Computer.FileSystem.CombinePath(AppPath, "..\data\rs")
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
        If My.Computer.FileSystem.FileExists(fn) Then
            Dim rs As String
            rs = System.IO.File.ReadAllText(fn, enc)
            If rs = "Restart On" Then
                restart = True
            End If
        End If

        If restart Then
            CloseForm()
        Else
            PutF11Enabled(True)
            Visible = True
            Focus()
        End If
    End Sub
    ''' <summary>
    ''' Writes the restart marker and closes; FormClosed then reads the marker and starts a new
    ''' process.
    ''' </summary>
    Public Sub RestrtApplication()
        'Restart
        Dim fn As String
        fn = My.Computer.FileSystem.CombinePath(AppPath, "..\data\rs")
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
        System.IO.File.WriteAllText(fn, "Restart On", enc)

        CloseForm()
    End Sub

#Region "F12"
    ''' <summary>
    ''' The first box returns 1 to quit, 2 to cancel, or 3 for the OS options. The second box
    ''' returns 1 to shut down, 2 to reboot, or 3 to cancel; cancel leaves the program running.
    ''' </summary>
    Protected Overrides Sub F12Button_Click()
        Dim ret As Integer


        ret = MsgBoxForm.ShowBox(Me, "終了", "終了しますか？", "終了", "取消", "ソフト終了＆OS終了", _
                            0, 0)

        If (ret = 1) Then
            CloseForm()
        ElseIf (ret = 3) Then
            'EXIT WINDOWS
            ret = MsgBoxForm.ShowBox(Me, "終了", "OSを終了しますか？", "OS終了", "OS再起動", "取消", _
                         0, 0)
            If (ret = 1) Then
                WindowsOpe.ExitWindowsExForce(True)

                CloseForm()
            ElseIf (ret = 2) Then
                WindowsOpe.RebootWindowsExForce(True)

                CloseForm()
            End If
        End If
    End Sub
#End Region

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

    Private Sub ButtonLabel2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonLabel2.Click
        ShowTouchForm()
    End Sub

    Private Sub ButtonLabel3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonLabel3.Click
        ShowSubDisplayForm()
    End Sub

    ''' <summary>
    ''' Puts ButtonLabel3 at the left of the screen-button area and aligns ButtonLabel2's right edge
    ''' with the area's right edge. Example: left 100 and width 300 with a 60-wide label put
    ''' ButtonLabel2 at 340.
    ''' </summary>
    Protected Overrides Sub SetSizeWith(ByVal form As Control)
        Dim nbRect As Size

        nbRect = form.ClientSize()

        ButtonLabel3.Left = ScreenButtonLabelLeft
        ButtonLabel2.Left = ScreenButtonLabelLeft + ScreenButtonLabelWidth - ButtonLabel2.Width
    End Sub

    Private Sub ButtonLabel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        MainForm.Show()
    End Sub
End Class
