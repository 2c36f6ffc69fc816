' Runs a single borderless window for a secondary customer-facing display. The window shows four
' text lines in a panel on top of a looping slideshow of pictures and DirectShow videos. ShowForm
' places and shows the window, which enables Timer1 and starts ThreadFunc on a background thread.
' That thread rescans the application folders and marshals PlayPicture, ShowStillImage and
' PlayVideo onto the UI thread. WndProc drains graph events and sets playFlag to 2 so the worker
' moves to the next clip. Three shared values coordinate this: showFlag holds the visibility bits,
' threadFlag holds the run and stop state, and playFlag holds the clip state; hiding sets
' threadFlag to 2, which ends the worker and releases the COM objects.
Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' Only one instance exists at a time: the constructor is private, and every shared entry point
''' works through _instance.
''' </summary>
Public NotInheritable Class SubDisplayForm
    Inherits BaseSmallForm2

    ''' <summary>
    ''' Timer1_Tick uses this to hand the foreground back to the window that was active before this
    ''' form took it.
    ''' </summary>
    <DllImportAttribute("user32.dll")> _
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Integer
    End Function


    ''' <summary>
    ''' Set by ShowForm(parent, appPath); PutParentActivate falls back to activating it.
    ''' </summary>
    Private Shared _parent As Form
    ''' <summary>
    ''' Created when the class is first used; SetForm replaces it once it has been disposed.
    ''' </summary>
    Private Shared _instance As New SubDisplayForm '唯一のインスタンス
    ''' <summary>
    ''' Filter graph for the clip now playing. vw and mevtx are casts of this same object, so
    ''' PlayVideo and the worker's cleanup clear all three together.
    ''' </summary>
    Private mc As QuartzTypeLib.FilgraphManager
    Private vw As QuartzTypeLib.IVideoWindow
    Private mevtx As QuartzTypeLib.IMediaEventEx

    Private h As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' The foreground window, recorded when the form is first shown and again on every timer tick
    ''' after the first.
    ''' </summary>
    Private targetWindowHandle As IntPtr = IntPtr.Zero

    Private Shared okFlag As Integer = 0
    ''' <summary>
    ''' Shared between the worker thread, PlayVideo and WndProc; a value of 2 makes ThreadFunc
    ''' advance to the next video file.
    ''' </summary>
    Private Shared playFlag As Integer = 0
    ''' <summary>
    ''' Root folder whose picture and video subfolders, and whose default marker file, ThreadFunc
    ''' scans on each pass.
    ''' </summary>
    Private Shared appPath As String = ""
    ''' <summary>
    ''' Bit flags: &amp;H1 means the window has been set up once, &amp;H2 means it is showing with a
    ''' worker running, and &amp;H4 means the re-show counter in cnt is running.
    ''' </summary>
    Private Shared showFlag As Integer = 0
    ''' <summary>
    ''' 1 while ThreadFunc runs; any value above 1 asks the worker and every wait loop in
    ''' PlayPicture and ThreadFunc to stop.
    ''' </summary>
    Private Shared threadFlag As Integer = 0

    ''' <summary>
    ''' Shared, so listeners subscribe once no matter how often the instance is recreated; the code
    ''' raises it with -10 when the form opens or is not placed, and with 0 when it hides.
    ''' </summary>
    Public Shared Event UserTouch(ByVal val1 As Double, ByVal val2 As String)
    Private Sub OnUserTouch(ByVal val1 As Double, ByVal val2 As String)
        RaiseEvent UserTouch(val1, val2)
    End Sub

    ''' <summary>
    ''' Stays False until SetWindowShow first runs, so OnResize does not lay out controls during
    ''' construction.
    ''' </summary>
    Private _initializedComponentFlag As Boolean = False
    Private _resizingFlag As Boolean = False

    Private Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' MouseDown is wired to the form and to every child, so a left-button drag can start
        ' anywhere; MouseMove covers the same controls through its Handles clause.
        AddHandler Me.MouseDown, AddressOf SubDisplayForm_MouseDown
        AddHandler Panel1.MouseDown, AddressOf SubDisplayForm_MouseDown
        AddHandler Label4.MouseDown, AddressOf SubDisplayForm_MouseDown
        AddHandler Label3.MouseDown, AddressOf SubDisplayForm_MouseDown
        AddHandler Label2.MouseDown, AddressOf SubDisplayForm_MouseDown
        AddHandler Label1.MouseDown, AddressOf SubDisplayForm_MouseDown
        AddHandler PictureBox1.MouseDown, AddressOf SubDisplayForm_MouseDown
    End Sub
    <System.ComponentModel.DefaultValue(0L)> _
    Public Shared ReadOnly Property WindowHandle() As IntPtr
        Get
            If _instance IsNot Nothing Then
                Return _instance.h
            Else
                Return IntPtr.Zero
            End If
        End Get
    End Property

    ''' <summary>
    ''' Recreates the instance after a close, and clears showFlag so the new window goes through the
    ''' full first-show path again.
    ''' </summary>
    Protected Shared Sub SetForm()
        If (_instance Is Nothing OrElse _instance.IsDisposed) Then
            _instance = New SubDisplayForm()
            showFlag = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns without setting a value. Trace: showFlag 0, 1 or 2 → SetWindowShow. Showing (3) with
    ''' no counter → SetCounter, giving 7. A second call while cnt is still below 50 →
    ''' ChangeWindowLocation moves the window to the next screen. So a quick repeat call cycles
    ''' screens.
    ''' </summary>
    Public Shared Function ShowForm() As Integer

        SetForm()
        If (showFlag And &H3) <= 2 Then
            SetWindowShow()
        Else
            If (showFlag And &H4) <> 0 Then
                If (_instance.cnt < 50) Then
                    ChangeWindowLocation()
                    SetCounter()
                Else
                    SetCounter()
                End If
            Else
                If ((showFlag And &H3) = 3) Then
                    SetCounter()
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Called on the UI thread; from another thread it re-invokes itself through Invoke and
    ''' returns.
    ''' </summary>
    Protected Shared Sub SetWindowShow()
        If _instance.InvokeRequired Then
            _instance.Invoke(New MethodInvoker(AddressOf SetWindowShow))
            Exit Sub
        End If
        ' First show: records the foreground window, starts the timer, sets both bits, starts the
        ' worker, and lays out the controls.
        If (showFlag And &H1) = 0 Then
            _instance._initializedComponentFlag = True
            _instance.targetWindowHandle = GetForegroundWindow() 'アクティブなウィンドウ
            _instance.Timer1.Enabled = True
            _instance.WindowState = FormWindowState.Normal
            showFlag = (showFlag Or &H1 Or &H2)
            _instance.StartShow()
            _instance.SetSize()
        Else
            ' Already set up but hidden: sets only the showing bit and starts a new worker; the
            ' layout from the first show is kept.
            If (showFlag And &H2) = 0 Then
                _instance.Timer1.Enabled = True
                showFlag = (showFlag Or &H2)
                _instance.StartShow()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cycles the window over the non-primary screens using the stored 1-based index. With 3
    ''' screens and stored 1, the window moves to screen 1 and 2 is stored; stored 3 is out of
    ''' range, so nothing moves and 1 is stored.
    ''' </summary>
    Protected Shared Sub ChangeWindowLocation()
        If _instance.InvokeRequired Then
            _instance.Invoke(New MethodInvoker(AddressOf ChangeWindowLocation))
            Exit Sub
        End If

        Dim ndx As Integer = Config.GetSubTouchDisplayLocation()

        ' A negative stored index or a single screen falls through to the search for an 800x480
        ' screen.
        If ndx >= 0 AndAlso Screen.AllScreens.Length > 1 Then
            If ndx < Screen.AllScreens.Length Then
                ' Index 0 is bumped to 1, so the first screen in the list is never chosen here.
                If ndx = 0 Then
                    'メイン画面は処理しない
                    ndx = 1
                End If

                _instance.SetLocation(Screen.AllScreens(ndx).Bounds.Location, Screen.AllScreens(ndx).Bounds.Size)
            Else
                ndx = 0
            End If
            ' Stores the next index, so the following call advances one screen.
            Config.PutSubTouchDisplayLocation(ndx + 1)
        Else
            Dim flag As Integer = 0

            If Screen.AllScreens.Length > 1 Then
                For ndx = 0 To Screen.AllScreens.Length - 1
                    ' The first screen whose bounds are exactly 800x480 wins; its index is stored
                    ' so the cycling continues from it.
                    If Screen.AllScreens(ndx).Bounds.Width = 800 AndAlso _
                        Screen.AllScreens(ndx).Bounds.Height = 480 Then
                        _instance.SetLocation(Screen.AllScreens(ndx).Bounds.Location, Screen.AllScreens(ndx).Bounds.Size)
                        Config.PutSubTouchDisplayLocation(ndx + 1)
                        flag = 1
                        Exit For
                    End If
                Next
            End If
            If flag = 1 Then
            Else
                ' No match: the form is placed at the bottom-right corner of the first screen and
                ' sized 800x480.
                _instance.SetLocation( _
                                    New Point(Screen.AllScreens(0).Bounds.Width - _instance.Width, Screen.AllScreens(0).Bounds.Height - _instance.Height), _
                                    New Size(800, 480))
            End If
        End If
    End Sub

    Protected Sub SetLocation(ByVal newLocation As Point, ByVal sz As Size)
        If _instance.InvokeRequired Then
            _instance.Invoke(New SetLocationInvoker(AddressOf SetLocation), newLocation, sz)
            Exit Sub
        End If

        ' MaximumSize is set before Size so that a smaller earlier maximum cannot clamp the new
        ' size; SetSize then lays out the controls for it.
        _instance.Location = newLocation
        _instance.MaximumSize = sz
        _instance.Size = sz

        SetSize()
    End Sub
    ''' <summary>
    ''' Lays out again only after the first show and only in the Normal state. During a user
    ''' drag-resize, ResizeEnd does the layout once instead of on every step.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        If _initializedComponentFlag AndAlso WindowState = FormWindowState.Normal AndAlso Not _resizingFlag Then
            SetSize()
        End If
    End Sub
    Private Sub Form_ResizeBegin(sender As Object, e As System.EventArgs) Handles Me.ResizeBegin
        _resizingFlag = True
    End Sub
    Private Sub Form_ResizeEnd(sender As Object, e As System.EventArgs) Handles Me.ResizeEnd
        SetSize()
        _resizingFlag = False
    End Sub
    ''' <summary>
    ''' Fills the client area with PictureBox1, then sizes four stacked labels and Panel1 from the
    ''' font-size index in Config. Panel1 is anchored to the corner chosen by GetSubDisplayPosition.
    ''' </summary>
    Private Sub SetSize()
        With _instance

            .PictureBox1.Location = New Point(0, 0)
            .PictureBox1.Size = Me.ClientSize

            Dim fontSizeIndex As Integer = Config.GetSubDisplayFontSize()
            Dim fontfam As FontFamily = Label1.Font.FontFamily
            Dim fontSize As Single = 20.25
            Dim labelFontStyle As FontStyle = Label1.Font.Style
            Dim labelSize As New Size(Me.ClientSize.Width, 27)
            Dim fontWidth As Double = 15
            Dim blankSize As Integer = 10

            ' Indexes above 3 use the largest setting and indexes below 1 use the smallest. Each
            ' row sets the label height, the assumed character width and the panel margin.
            If fontSizeIndex > 3 Then
                fontSize = 72
                labelSize.Height = 96
                fontWidth = 49
                blankSize = 24
            ElseIf fontSizeIndex = 3 Then
                fontSize = 48
                labelSize.Height = 64
                fontWidth = 33
                blankSize = 18
            ElseIf fontSizeIndex = 2 Then
                fontSize = 36
                labelSize.Height = 48
                fontWidth = 25
                blankSize = 14
            ElseIf fontSizeIndex = 1 Then
                fontSize = 27.75
                labelSize.Height = 37
                fontWidth = 20
                blankSize = 12
            Else
                fontSize = 20.25
                labelSize.Height = 27
                fontWidth = 15
                blankSize = 10
            End If

            Label1.Font = New Font(fontfam, fontSize, labelFontStyle)
            Label2.Font = New Font(fontfam, fontSize, labelFontStyle)
            Label3.Font = New Font(fontfam, fontSize, labelFontStyle)
            Label4.Font = New Font(fontfam, fontSize, labelFontStyle)

            Label1.Size = labelSize
            Label2.Size = labelSize
            Label3.Size = labelSize
            Label4.Size = labelSize

            ' Rows are spaced by the label height plus 2 pixels; at index 0 that puts the rows at
            ' y = 0, 29, 58 and 87.
            Label1.Location = New Point(0, 0)
            Label2.Location = New Point(0, (labelSize.Height + 2))
            Label3.Location = New Point(0, (labelSize.Height + 2) * 2)
            Label4.Location = New Point(0, (labelSize.Height + 2) * 3)

            Dim linelimit As Integer = 20
            Dim rowLimit As Integer = 4

            Dim panelheight As Integer = 399
            Dim panelwidth As Integer = 99
            Dim pos As Integer

            pos = Config.GetSubDisplayPosition()

            If rowLimit < 1 Then
                rowLimit = 1
            ElseIf rowLimit > 4 Then
                rowLimit = 4
            End If
            ' Four rows plus a 2-pixel margin: at index 0, (27 + 2) * 4 + 2 = 118.
            panelheight = (labelSize.Height + 2) * rowLimit + 2
            If linelimit < 1 Then
                linelimit = 1
            Else
                ' Room for 20 characters is needed. At index 4 on an 800-pixel client, 49 * 20 +
                ' 24 = 1004 is too wide, so the count is recomputed from (800 - 24) / 49 with
                ' MyRound.Round.
                If (fontWidth * linelimit) + blankSize > ClientSize.Width Then
                    linelimit = MyRound.Round(((Me.ClientSize.Width - blankSize) / fontWidth), 9)
                End If
            End If

            ' The clamp that follows keeps the panel inside the client width whatever the rounding
            ' gave.
            panelwidth = CType((fontWidth * linelimit) + blankSize, Integer)
            If panelwidth > Me.ClientSize.Width Then panelwidth = Me.ClientSize.Width

            .Panel1.Size = New Size(panelwidth, panelheight)
            ' 1 places the panel at bottom-right, 2 at top-right, 3 at bottom-left and 4 at
            ' top-left; any other value centres it.
            If pos = 1 Then
                .Panel1.Location = New Point(Me.ClientSize.Width - .Panel1.Width, Me.ClientSize.Height - .Panel1.Height)
            ElseIf pos = 2 Then
                .Panel1.Location = New Point(Me.ClientSize.Width - .Panel1.Width, 0)
            ElseIf pos = 3 Then
                .Panel1.Location = New Point(0, Me.ClientSize.Height - .Panel1.Height)
            ElseIf pos = 4 Then
                .Panel1.Location = New Point(0, 0)
            Else
                .Panel1.Location = New Point((Me.ClientSize.Width - .Panel1.Width) / 2, (Me.ClientSize.Height - .Panel1.Height) / 2)
            End If
        End With

        Invalidate()
        PerformLayout()
    End Sub

    ''' <summary>
    ''' Placement on load uses the stored 1-based monitor number. Monitor 1 gets 800x480 at its
    ''' origin, a higher monitor gets its full bounds, and this happens only when more than one
    ''' monitor exists.
    ''' </summary>
    Protected Overrides Sub LoadedForm()
        Dim ndx As Integer = Config.GetSubDisplayLocation()

        Dim sz As New Size(800, 480)

        If ndx > 0 AndAlso SystemInformation.MonitorCount > 1 AndAlso ndx <= SystemInformation.MonitorCount Then
            If (ndx > 1) Then
                sz = Screen.AllScreens(ndx - 1).Bounds.Size
            End If
            Me.SetLocation(Screen.AllScreens(ndx - 1).Bounds.Location, sz)
        Else
            Dim flag As Integer = 0

            ' Otherwise, the first screen whose bounds are exactly 800x480 is used at its own
            ' size.
            If SystemInformation.MonitorCount > 1 Then
                Dim s As Screen
                For Each s In Screen.AllScreens
                    If s.Bounds.Width = sz.Width Then
                        If s.Bounds.Height = sz.Height Then
                            Me.SetLocation(s.Bounds.Location, s.Bounds.Size)
                            flag = 1
                            Exit For
                        End If
                    End If
                Next
            End If

            ' With no match the form sits at the bottom-right corner of the first screen at
            ' 800x480; the offset uses the form's size at that moment.
            If flag = 0 Then
                Me.SetLocation( _
                                    New Point(Screen.AllScreens(0).Bounds.Width - _instance.Width, Screen.AllScreens(0).Bounds.Height - _instance.Height), _
                                    sz)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns without setting a value; the text is applied on the UI thread by SetLine1.
    ''' </summary>
    Public Shared Function ShowLine(ByVal line1 As String, ByVal line2 As String, ByVal line3 As String, ByVal line4 As String) As Integer

        SetLine1(line1, line2, line3, line4)

    End Function

    ''' <summary>
    ''' Exceptions are swallowed, so a call that arrives while the instance is being torn down does
    ''' nothing.
    ''' </summary>
    Private Shared Sub SetLine1(ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal text4 As String)
        Try

            If _instance.InvokeRequired Then
                _instance.Invoke(New SetLine1Invoker(AddressOf SetLine1), text1, text2, text3, text4)
                Exit Sub
            End If

            _instance.Label1.Text = text1
            _instance.Label2.Text = text2
            _instance.Label3.Text = text3
            _instance.Label4.Text = text4

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Result starts at 1 and drops to 0 only if okFlag is 1 after the steps below.
    ''' </summary>
    Public Shared Function ShowForm(ByVal parent As System.Windows.Forms.Form, ByVal appPath As String) As Integer
        ShowForm = 1

        SubDisplayForm.appPath = appPath
        okFlag = 0
        _parent = parent

        SetForm()
        _instance.monitor = 2

        With _instance

            ' Clears any text left over from an earlier session before the window appears.
            ShowLine("", "", "", "")

            ' A stored location of 0 or less means the display is not shown; listeners receive -10
            ' instead.
            If Config.GetSubDisplayLocation() > 0 Then
                ShowForm()
            Else
                _instance.OnUserTouch(-10, Nothing)
            End If

            ' Showing the sub display takes focus, so the parent is activated afterwards on its
            ' own thread.
            If parent IsNot Nothing Then
                If parent.InvokeRequired Then
                    parent.Invoke(New MethodInvoker(AddressOf parent.Activate))
                Else
                    parent.Activate()
                End If
            End If
        End With

        If okFlag = 1 Then
            ShowForm = 0
        End If
    End Function

    ''' <summary>
    ''' Chooses the form to give focus back to. When the top form reported by POSMenuForm is a
    ''' register form that is not minimized, that form is activated; otherwise the parent is
    ''' activated.
    ''' </summary>
    Private Sub PutParentActivate()
        If _parent IsNot Nothing Then
            If _parent.InvokeRequired Then
                _parent.Invoke(New MethodInvoker(AddressOf PutParentActivate))
            ElseIf POSMenuForm.TopForm Is My.Forms.m_RegisterForm1 AndAlso RegisterForm1.WindowState <> FormWindowState.Minimized Then
                RegisterForm1.Activate()
                RegisterForm1.BringToFront()
            ElseIf POSMenuForm.TopForm Is My.Forms.m_RegisterForm2 AndAlso RegisterForm2.WindowState <> FormWindowState.Minimized Then
                RegisterForm2.BringToFront()
                RegisterForm2.Activate()
            ElseIf POSMenuForm.TopForm Is My.Forms.m_PartnerRegisterForm AndAlso PartnerRegisterForm.WindowState <> FormWindowState.Minimized Then
                PartnerRegisterForm.Activate()
            Else
                _parent.Activate()
            End If
        End If
    End Sub

    Private Sub Form_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ScreenForm.IsOpen()
    End Sub

    Protected Overrides Sub EscapeKeyPress()
        Close()
    End Sub
    ''' <summary>
    ''' Hook from the base form after hiding. It raises 0, clears the showing bit and sets
    ''' threadFlag to 2. The worker then ends, and the next ShowForm restarts one through
    ''' SetWindowShow's second branch.
    ''' </summary>
    Protected Overrides Sub HidedForm()

        OnUserTouch(0, Nothing)
        If (showFlag And &H2) <> 0 Then
            showFlag = showFlag Xor &H2
        End If
        threadFlag = 2
    End Sub

    ''' <summary>
    ''' Clicks hand focus straight back unless ScreenForm reports itself open.
    ''' </summary>
    Private Sub Form_Click(sender As Object, e As EventArgs) Handles Me.Click
        If ScreenForm.IsOpen Then
        Else
            PutParentActivate()
        End If
    End Sub
    ''' <summary>
    ''' Adds the WS_EX_TOOLWINDOW extended style (&amp;H80), which keeps the window off the taskbar
    ''' and out of Alt+Tab.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H80
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Custom message that PlayVideo registers with SetNotifyWindow; DirectShow posts it when graph
    ''' events are queued.
    ''' </summary>
    Const WM_GRAPHNOTIFY As Integer = &H8001
    <Security.Permissions.SecurityPermission(Security.Permissions.SecurityAction.LinkDemand, Flags:=Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H84 And m.Result.ToInt32 = 1 Then
            m.Result = New System.IntPtr(2)
        ElseIf (m.Msg = WM_GRAPHNOTIFY) Then
            Dim evCode As Integer
            Dim param1 As Integer
            Dim param2 As Integer

            ' With a zero timeout, GetEvent throws once the queue is empty, so the loop drains
            ' every pending event and then leaves through the Catch.
            If mevtx IsNot Nothing Then
                Do
                    Try
                        mevtx.GetEvent(evCode, param1, param2, 0)
                        mevtx.FreeEventParams(evCode, param1, param2) '必ず呼ぶこと！！
                        If evCode = 1 OrElse evCode = 2 Then 'EC_COMPLETE, EC_USERABORT
                            '停止
                            DirectCast(mc, QuartzTypeLib.IMediaControl).Stop()
                            ' Tells ThreadFunc that the clip has ended so it can start the next
                            ' one.
                            playFlag = 2
                        End If
                    Catch ex As Exception
                        Exit Do
                    End Try
                Loop
            End If
        ElseIf (m.Msg = &H21) Then
            ' Returning without the base call keeps mouse clicks from activating this window, so
            ' focus stays with the register form.
            m.Result = New System.IntPtr(3) 'MA_NOACTIVATE
            Exit Sub
        ElseIf m.Msg = &HA1 AndAlso m.WParam.ToInt32() = &H2 Then
        ElseIf m.Msg = &HA3 AndAlso m.WParam.ToInt32() = &H2 Then
        ElseIf m.Msg = &HA4 AndAlso m.WParam.ToInt32() = &H2 Then
        ElseIf m.Msg = &H112 Then '#define WM_SYSCOMMAND 0x112
            ' A system command such as a move or minimize counts as user activity, so the
            ' non-touch time is reset.
            ScreenControl.SetNonTouchTime(0)
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Counts Timer1 ticks after SetCounter; ShowForm treats a call as a repeat while this is below
    ''' 50.
    ''' </summary>
    Dim cnt As Integer = 0
    Dim mousePoint As Point
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' Static locals keep their values between ticks for the life of this instance.
        Static targetPID As Integer = 0
        Static targetHandle As IntPtr = IntPtr.Zero
        Static ownThreadId As Integer = GetWindowThreadProcessId(Me.Handle, Nothing)
        Static _isFirstTick As Integer = 1

        Try
            ' Runs only on the instance's first tick, even across later re-shows. Focus goes back
            ' to the register form and listeners receive -10.
            If _isFirstTick = 1 Then
                targetHandle = IntPtr.Zero
                ownThreadId = GetWindowThreadProcessId(Me.Handle, Nothing)

                PutParentActivate()
                OnUserTouch(-10, Nothing)
                _isFirstTick = 0
            Else
                targetWindowHandle = GetForegroundWindow() 'アクティブなウィンドウ
            End If

            ' When this window has taken the foreground, it returns it to the last other window;
            ' the owner replaces TouchForm's window when that window was the target.
            If targetWindowHandle = Me.Handle AndAlso targetHandle <> IntPtr.Zero Then
                If TouchForm.WindowHandle <> IntPtr.Zero AndAlso targetHandle = TouchForm.WindowHandle Then
                    If _instance.Owner IsNot Nothing AndAlso _instance.Owner.Handle <> IntPtr.Zero Then
                        targetHandle = _instance.Owner.Handle
                    End If
                End If
                SetForegroundWindow(targetHandle)
                Exit Try
            Else
                ' When the foreground moves to another window, input is detached from the old
                ' thread and attached to the new window's thread. The ID that
                ' GetWindowThreadProcessId returns is kept in targetPID, so SetForegroundWindow
                ' can later succeed from this thread.
                If targetWindowHandle <> targetHandle Then
                    'thread attach
                    If targetPID <> 0 Then
                        AttachThreadInput(ownThreadId, targetPID, False)
                    End If

                    targetPID = GetWindowThreadProcessId(targetWindowHandle, Nothing)
                    AttachThreadInput(ownThreadId, targetPID, True)
                    targetHandle = targetWindowHandle

                End If
            End If

        Catch ex As Exception

        End Try
        ' While the counter bit is set, cnt climbs once per tick from 1 to 50; at 50 ResetCounter
        ' clears the bit, so the repeat window lasts 49 ticks.
        If (showFlag And 4) = 4 Then
            If cnt > 0 AndAlso cnt < 50 Then
                IncCounter()
            ElseIf cnt = 50 Then
                ResetCounter()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like SetCounter and IncCounter, it runs on the UI thread and swallows errors.
    ''' </summary>
    Protected Shared Sub ResetCounter()
        Try

            If _instance.InvokeRequired Then
                _instance.Invoke(New MethodInvoker(AddressOf ResetCounter))
                Exit Sub
            End If

            If (showFlag And 4) <> 0 Then
                showFlag = showFlag Xor &H4
            End If
            _instance.cnt = 0

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets bit &amp;H4 and restarts cnt at 1, which opens the window in which a repeat ShowForm
    ''' moves screens.
    ''' </summary>
    Protected Shared Sub SetCounter()
        Try

            If _instance.InvokeRequired Then
                _instance.Invoke(New MethodInvoker(AddressOf SetCounter))
                Exit Sub
            End If
            showFlag = (showFlag Or &H4)
            _instance.cnt = 1

        Catch ex As Exception

        End Try
    End Sub

    Protected Shared Sub IncCounter()
        Try

            If _instance.InvokeRequired Then
                _instance.Invoke(New MethodInvoker(AddressOf IncCounter))
                Exit Sub
            End If
            _instance.cnt = _instance.cnt + 1

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With the left button held, the form moves by the cursor's offset from the press point.
    ''' Pressing at (10,10) and moving to (15,12) shifts the form by (5,2); the point under the
    ''' cursor stays fixed relative to the form.
    ''' </summary>
    Private Sub SubDisplayForm_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Panel1.MouseMove, PictureBox1.MouseMove, Label4.MouseMove, Label3.MouseMove, Label2.MouseMove, Label1.MouseMove
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            Me.Location = New Point((Me.Location.X + e.X - mousePoint.X), (Me.Location.Y + e.Y - mousePoint.Y))
        End If
    End Sub

    Private Sub SubDisplayForm_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        ' The press point is where a left-button drag in SubDisplayForm_MouseMove starts from.
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            mousePoint = New Point(e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' Errors are swallowed, so a call made before the form exists or after it is disposed does
    ''' nothing.
    ''' </summary>
    Public Shared Sub PauseForm()
        Try
            _instance.HideForm()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A double-click on any part of the display hides it.
    ''' </summary>
    Private Sub Form_DoubleClick(sender As Object, e As System.EventArgs) Handles Panel1.DoubleClick, PictureBox1.DoubleClick, Me.DoubleClick, Label4.DoubleClick, Label3.DoubleClick, Label2.DoubleClick, Label1.DoubleClick
        HideForm()
    End Sub

    ''' <summary>
    ''' At least five menu items are assumed. Items 1, 3 and 4 are refreshed with the current client
    ''' size, panel position and panel size each time the menu opens.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            ContextMenuStrip1.Items(0).Text = "画像サイズ"
            ContextMenuStrip1.Items(1).Text = Me.ClientSize.Width & " x " & Me.ClientSize.Height
            ContextMenuStrip1.Items(2).Text = "金額表示"
            ContextMenuStrip1.Items(3).Text = Panel1.Left & " , " & Panel1.Top
            ContextMenuStrip1.Items(4).Text = Panel1.Width & " x " & Panel1.Height

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' SetWindowShow always sets bit &amp;H2 before calling, so this shows the form and starts a
    ''' fresh worker. As a background thread, the worker does not keep the process alive.
    ''' </summary>
    Private Sub StartShow()
        If SubDisplayForm.showFlag > 1 Then
            _instance.Show()
            threadFlag = 1
            Dim th As New Threading.Thread(New Threading.ThreadStart( _
                AddressOf ThreadFunc))
            th.Name = "StartSubDisplayShow"
            th.IsBackground = True
            th.Start()
        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread, because ThreadFunc calls it from the worker. It builds a new graph
    ''' for the file, fits the video into PictureBox1 away from the text panel, routes events to
    ''' this form and starts playback.
    ''' </summary>
    Private Sub PlayVideo(ByVal filePath As String)
        Dim value As Integer
        If _instance.InvokeRequired Then
            _instance.Invoke(New PlayVideoInvoker(AddressOf PlayVideo), filePath)
        Else
            Try
                ' The previous graph is released before a new one is built, so only one video
                ' plays at a time.
                If mc IsNot Nothing Then
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(mc)
                    mc = Nothing
                    vw = Nothing
                    mevtx = Nothing
                End If
                'FilgraphManagerオブジェクトの作成
                mc = New QuartzTypeLib.FilgraphManager()

                'ファイルのレンダリング
                DirectCast(mc, QuartzTypeLib.IMediaControl).RenderFile(filePath)

                ' 100x100 is kept when GetVideoSize fails, for example for a file with no video
                ' stream.
                Dim w As Integer = 100
                Dim h As Integer = 100
                Try


                    DirectCast(mc, QuartzTypeLib.IBasicVideo).GetVideoSize(w, h)
                Catch ex As Exception

                End Try

                'VideoWindowオブジェクトの取得
                vw = DirectCast(mc, QuartzTypeLib.IVideoWindow)
                With _instance.PictureBox1
                    .Size = Me.ClientSize
                    .SizeMode = PictureBoxSizeMode.Zoom
                    If .Image IsNot Nothing Then
                        .Image.Dispose()
                        .Image = Nothing
                    End If
                    'VideoWindowの設定

                    Try
                        ' Making the video window a WS_CHILD of PictureBox1 draws it inside the
                        ' picture area instead of as a separate window.
                        vw.Owner = CInt(_instance.PictureBox1.Handle)
                        vw.WindowStyle = 1073741824 'WS_CHILD(&H40000000)
                    Catch ex As Exception

                    End Try
                End With

                With _instance.PictureBox1
                    Dim pos As Integer
                    Dim x As Integer
                    Dim y As Integer

                    pos = Config.GetSubDisplayPosition()
                    x = 0
                    y = 0
                    If w = .Width AndAlso h = .Height Then
                        'ビデオウィンドウの設定
                        vw.SetWindowPosition(x, y, w, h)
                    Else
                        ' The video is placed on the side away from Panel1. Video 640x360 in
                        ' 800x480: 0.8 > 0.75, so it fills the width at height 450; y is 30 when
                        ' the panel is on top (2, 4), 0 when it is at the bottom (1, 3), and 15
                        ' when centred.
                        If CType(w / .Width, Double) > CType(h / .Height, Double) Then
                            'VideoWindowの設定
                            Dim oh As Integer = CType((h * .Width) / w, Integer)
                            If pos = 1 OrElse pos = 3 Then
                                x = 0
                                y = 0
                            ElseIf pos = 2 OrElse pos = 4 Then
                                x = 0
                                y = .Height - oh
                            Else
                                x = 0
                                y = (.Height - oh) / 2
                            End If
                            vw.SetWindowPosition(x, y, .Width, oh)
                        Else
                            ' Taller video fills the height. For 320x240 in 800x480, ow is 640; x
                            ' is 0 for a right-side panel (1, 2), 160 for a left-side panel (3,
                            ' 4), and 80 when centred.
                            Dim ow As Integer = CType((w * .Height) / h, Integer)

                            If pos = 1 OrElse pos = 2 Then
                                x = 0
                                y = 0
                            ElseIf pos = 3 OrElse pos = 4 Then
                                x = .Width - ow
                                y = 0
                            Else
                                x = (.Width - ow) / 2
                                y = 0
                            End If

                            Try
                                vw.SetWindowPosition(x, y, ow, .Height)
                            Catch ex As Exception

                            End Try
                        End If
                    End If

                End With

                Try
                    ' A property passed ByRef is copied back after the call, so MessageDrain
                    ' receives the parsed form handle and the video window forwards its mouse and
                    ' key messages here.
                    Integer.TryParse(_instance.Handle.ToString, vw.MessageDrain)
                Catch ex As Exception

                End Try

                mevtx = DirectCast(mc, QuartzTypeLib.IMediaEventEx)
                ' Graph events now arrive as WM_GRAPHNOTIFY and are handled in WndProc.
                mevtx.SetNotifyWindow(CInt(_instance.Handle), WM_GRAPHNOTIFY, 0)

                '再生
                Dim media As QuartzTypeLib.IBasicAudio = DirectCast(mc, QuartzTypeLib.IBasicAudio)
                ' Volume is set to -10000, which is silence in IBasicAudio's hundredths of a
                ' decibel, while Run starts; then the saved level is restored.
                value = 0
                Try
                    value = media.Volume
                    media.Volume = -10000
                Catch ex As Exception
                End Try
                DirectCast(mc, QuartzTypeLib.IMediaControl).Run() 'ビデオの再生開始
                Try
                    media.Volume = value
                Catch ex As Exception
                End Try
                Application.DoEvents()

            Catch ex As Exception
                ' Any failure marks the clip as ended so the worker skips to the next file instead
                ' of waiting forever.
                playFlag = 2
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Shows one picture on the UI thread and holds that thread for the configured seconds.
    ''' DoEvents keeps the form responsive during the wait.
    ''' </summary>
    Private Sub PlayPicture(ByVal filePath As String)
        If _instance.InvokeRequired Then
            _instance.Invoke(New PlayPictureInvoker(AddressOf PlayPicture), filePath)
        Else
            With _instance.PictureBox1
                ' Resetting to the client size first makes .Width and .Height below the full area
                ' the picture is fitted into.
                .Size = Me.ClientSize
                If .Image IsNot Nothing Then
                    .Image.Dispose()
                    .Image = Nothing
                End If

                Dim img As Image = LoadImage(filePath)

                Dim sw As Integer = img.Width()
                Dim sh As Integer = img.Height()
                .SizeMode = PictureBoxSizeMode.StretchImage

                Dim pos As Integer
                pos = Config.GetSubDisplayPosition()

                If sw = .Width AndAlso sh = .Height Then
                    .Location = New Point(0, 0)
                    .Size = New Size(sw, sh)
                Else
                    ' Same fit and placement rules as the video. Image 1600x900 in 800x480: 2.0 >
                    ' 1.875, so the box becomes 800x450.
                    If CType(sw / .Width, Double) > CType(sh / .Height, Double) Then
                        Dim oh As Integer = CType((sh * .Width) / sw, Integer)
                        If pos = 1 OrElse pos = 3 Then
                            .Location = New Point(0, 0)
                        ElseIf pos = 2 OrElse pos = 4 Then
                            .Location = New Point(0, .Height - oh)
                        Else
                            .Location = New Point(0, (.Height - oh) / 2)
                        End If
                        .Size = New Size(.Width, oh)
                    Else
                        Dim ow As Integer = CType((sw * .Height) / sh, Integer)
                        If pos = 1 OrElse pos = 2 Then
                            .Location = New Point(0, 0)
                        ElseIf pos = 3 OrElse pos = 4 Then
                            .Location = New Point(.Width - ow, 0)
                        Else
                            .Location = New Point((.Width - ow) / 2, 0)
                        End If
                        .Size = New Size(ow, .Height)
                    End If
                End If

                .Image = img
                ' Clamped to 1–3600 seconds. The loop runs bsecond * 10 + 1 steps of 100 ms and
                ' ends early once threadFlag exceeds 1.
                Dim bsecond As Integer = Config.GetSubDisplaySecond()
                If bsecond < 1 Then
                    bsecond = 1
                ElseIf bsecond > 3600 Then
                    bsecond = 3600    'max 1hour
                End If
                For ndx As Integer = 0 To (bsecond * 10)
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(100)
                    Application.DoEvents()
                    If threadFlag > 1 Then
                        Exit For
                    End If
                Next
            End With
        End If
    End Sub
    ''' <summary>
    ''' Unlike PlayPicture, it returns at once; the calling worker does the waiting.
    ''' </summary>
    Private Sub ShowStillImage(ByVal filePath As String)
        If _instance.InvokeRequired Then
            _instance.Invoke(New PlayPictureInvoker(AddressOf ShowStillImage), filePath)
        Else
            _instance.PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
            _instance.PictureBox1.Image = LoadImage(filePath)
        End If
    End Sub
    ''' <summary>
    ''' Copies the picture into memory and closes its file, also when it cannot be decoded.
    ''' </summary>
    Private Shared Function LoadImage(ByVal filePath As String) As Image
        Dim fs = New System.IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
        Try
            Using src As Image = Bitmap.FromStream(fs)
                ' The copy is needed because a GDI+ image created from a stream needs that stream
                ' for its lifetime, and the stream is closed below.
                Return New Bitmap(src)
            End Using
        Finally
            fs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Signatures used with Control.Invoke to re-enter these methods on the UI thread.
    ''' </summary>
    Private Delegate Sub SetLocationInvoker(ByVal location As Point, ByVal sz As Size)
    Private Delegate Sub PlayVideoInvoker(ByVal filePath As String)
    Private Delegate Sub PlayPictureInvoker(ByVal filePath As String)
    Private Delegate Sub SetLine1Invoker(ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal text4 As String)

    ''' <summary>
    ''' Worker loop. Each pass waits about one second, then either advances through the video list
    ''' or rescans appPath to show a default still, the pictures and then the videos. New or removed
    ''' files therefore take effect on the next scan.
    ''' </summary>
    Private Sub ThreadFunc()

        Dim timeCounter As Integer
        Dim files(-1) As String
        Dim nowCounter As Integer = -1
        Dim endCounter As Integer = -1
        Dim timeLimit As Integer = 50
        playFlag = 0
        ' Runs until HidedForm sets threadFlag to 2; every inner wait checks the flag as well.
        Do While threadFlag < 2
            ' 20 steps of 50 ms give one poll of playFlag about every second.
            For timeCounter = 1 To 20

                Try
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(timeLimit)
                    System.Windows.Forms.Application.DoEvents()
                Catch ex As Exception

                End Try
            Next

            Try

                ' Advances past the finished clip and hides its window; the index check below
                ' decides whether another file remains.
                If playFlag = 2 Then
                    nowCounter = nowCounter + 1
                    playFlag = 0
                    Application.DoEvents()
                    If vw IsNot Nothing Then
                        vw.Visible = 0
                        vw.Owner = 0
                    End If
                    Application.DoEvents()
                End If

                ' nowCounter starts at -1, so the first pass always goes to the folder scan.
                If nowCounter >= 0 AndAlso nowCounter <= endCounter AndAlso files IsNot Nothing AndAlso files.Length > 0 AndAlso nowCounter < files.Length Then

                    If playFlag <> 0 Then
                        '                playFlag：0 待機中
                        '                playFlag：1 再生中
                        '                playFlag：2 再生終了
                        '                playFlag：-n エラー     
                        Continue Do
                    Else
                        playFlag = 1
                        PlayVideo(files(nowCounter))
                    End If
                    Continue Do
                Else
                    ' The video list is finished or was never set up: the player is hidden and the
                    ' folders are read again.
                    nowCounter = -1
                    endCounter = -1
                    If vw IsNot Nothing Then
                        vw.Visible = 0
                        vw.Owner = 0
                    End If
                    Application.DoEvents()

                    If appPath IsNot Nothing AndAlso appPath.Length > 1 Then
                        ' bAvail is true when the marker file default\default exists under
                        ' appPath, or when both the picture and video folders are missing or
                        ' empty.
                        Dim bAvail As Boolean = My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(appPath, "default\default"))
                        Dim defaultPhotoFile As String
                        defaultPhotoFile = My.Computer.FileSystem.CombinePath(appPath, ".\..\SubDisplayData\default\SubDisplay")
                        Dim backgroundPhotoFile As String = My.Computer.FileSystem.CombinePath(appPath, ".\..\img\subdisplay.bmp")
                        Dim files2() As String = Nothing
                        If System.IO.Directory.Exists(My.Computer.FileSystem.CombinePath(appPath, "picture")) Then
                            files2 = System.IO.Directory.GetFiles(My.Computer.FileSystem.CombinePath(appPath, "picture"))
                        End If
                        files = Nothing
                        If System.IO.Directory.Exists(My.Computer.FileSystem.CombinePath(appPath, "video")) Then
                            files = System.IO.Directory.GetFiles(My.Computer.FileSystem.CombinePath(appPath, "video"))
                        End If

                        If Not bAvail Then
                            If files2 Is Nothing OrElse files2.Length = 0 Then
                                If files Is Nothing OrElse files.Length = 0 Then
                                    bAvail = True
                                End If
                            End If
                        End If

                        ' The default still takes priority over the background bitmap. Either
                        ' image is held for about 100 s before the next scan.
                        If bAvail AndAlso defaultPhotoFile IsNot Nothing AndAlso defaultPhotoFile.Length > 1 AndAlso _
                                My.Computer.FileSystem.FileExists(defaultPhotoFile) Then
                            ShowStillImage(defaultPhotoFile)
                            ' 1000 steps of 100 ms hold the image for about 100 s. The wait ends
                            ' early once a hide sets threadFlag above 1.
                            For timeCounter = 1 To 1000
                                Try
                                    System.Windows.Forms.Application.DoEvents()
                                    System.Threading.Thread.Sleep(100)
                                    System.Windows.Forms.Application.DoEvents()
                                Catch ex As Exception

                                End Try
                                If threadFlag > 1 Then Exit Do
                            Next
                        ElseIf bAvail AndAlso backgroundPhotoFile IsNot Nothing AndAlso backgroundPhotoFile.Length > 1 AndAlso _
                                My.Computer.FileSystem.FileExists(backgroundPhotoFile) Then
                            ShowStillImage(backgroundPhotoFile)
                            For timeCounter = 1 To 1000
                                Try
                                    System.Windows.Forms.Application.DoEvents()
                                    System.Threading.Thread.Sleep(100)
                                    System.Windows.Forms.Application.DoEvents()
                                Catch ex As Exception

                                End Try
                                If threadFlag > 1 Then Exit Do
                            Next
                        Else

                            ' Pictures play first, one after another; each PlayPicture call blocks
                            ' for its configured time.
                            If files2 IsNot Nothing AndAlso files2.Length > 0 Then
                                If _instance.PictureBox1.Image IsNot Nothing Then
                                    _instance.PictureBox1.Image.Dispose()
                                    _instance.PictureBox1.Image = Nothing
                                    Application.DoEvents()
                                    If threadFlag > 1 Then
                                        Exit Do
                                    End If
                                End If
                                For ndx As Integer = 0 To files2.Length - 1
                                    PlayPicture(files2(ndx))
                                    If threadFlag > 1 Then Exit Do
                                Next
                            End If

                            ' Queues every video, and the following passes play them one per
                            ' playFlag cycle.
                            If files IsNot Nothing AndAlso files.Length > 0 Then
                                nowCounter = 0
                                endCounter = files.Length - 1
                            End If

                            ' Reached only when bAvail is set but neither still image exists; the
                            ' loop idles about 100 s before scanning again.
                            If files2 Is Nothing OrElse files2.Length = 0 Then
                                If files Is Nothing OrElse files.Length = 0 Then

                                    For timeCounter = 1 To 1000
                                        Try
                                            System.Windows.Forms.Application.DoEvents()
                                            System.Threading.Thread.Sleep(100)
                                            System.Windows.Forms.Application.DoEvents()
                                        Catch ex As Exception

                                        End Try
                                        If threadFlag > 1 Then Exit Do
                                    Next
                                End If
                            End If
                        End If
                    Else
                    End If
                End If
            Catch ex As Exception

            End Try

        Loop
        ' Stops the graph, detaches notifications, hides the video window, then releases each COM
        ' interface; errors are swallowed.
        Try
            If mc IsNot Nothing Then
                DirectCast(mc, QuartzTypeLib.IMediaControl).Stop()
            End If
            If mevtx IsNot Nothing Then
                mevtx.SetNotifyWindow(0, 0, 0)
            End If
            If vw IsNot Nothing Then
                vw.Visible = 0
                vw.Owner = 0
            End If
            If mc IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(mc)
                mc = Nothing
            End If
            If mevtx IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(mevtx)
                mevtx = Nothing
            End If
            If vw IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(vw)
                vw = Nothing
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
