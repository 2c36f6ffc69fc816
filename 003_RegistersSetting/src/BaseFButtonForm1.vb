' Base Windows Forms screen for derived screens to inherit. It holds a title, store, terminal,
' user, date and time labels, a strip of function buttons F1 to F15 and a status strip, and lays
' them out by FormType and by the window mode read from Config. Mouse clicks and key presses are
' routed through FButtonLabel_Click and Form_KeyDown to the overridable F1Button_Click to
' F15Button_Click, UserChangeButton_Click, ScreenButton_Click and the per-screen Form_KeyDown(e)
' hook, and nearly every input event passes zero to ScreenControl.SetNonTouchTime. SetInitial
' reads _formType, so a derived screen sets FormType first; SetInitial then hooks mouse movement,
' sizes the window, fills the labels, sets the button states and starts the clock timer. A user
' close is turned into F12Button_Click unless CloseForm has set _finishFlag, and FormClosed runs
' Unload, logs the reason and may raise ClosedForm.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Per-instance state used across the handlers: _initializedComponentFlag opens the Normal-state
''' branch of OnResize once SetInitial has run, _resizingFlag holds that branch back until ResizeEnd
''' during a drag, _finishFlag lets a user close pass FormClosing, _closeReason carries the log text
''' from FormClosing to FormClosed, and the three modifier flags remember held keys between KeyDown
''' and KeyUp.
''' </summary>
Public Class BaseFButtonForm1
    Inherits System.Windows.Forms.Form

    'Dll宣言(コンソールアタッチのため)
    '------------------------------------------------------------------------------------------------------------
    <DllImport("User32.dll")> _
    Public Shared Function AttachThreadInput(ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Boolean) As Boolean
    End Function
    <DllImport("User32.dll")> _
    Public Shared Function GetForegroundWindow() As IntPtr
    End Function
    <DllImport("User32.dll")> _
    Public Shared Function GetWindowThreadProcessId(ByVal hwnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    End Function

    'アプリケーションのパス
    '------------------------------------------------------------------------------------------------------------
    Private Shared _appDirectoryPath As String = ""

    ''' <summary>
    ''' The backing field is Shared, so the value last given to PutAppPath on any instance is what
    ''' every form of this class returns; it is an empty string until PutAppPath is called.
    ''' </summary>
    <DefaultValue("")> _
    Public ReadOnly Property AppPath() As String
        Get
            Return _appDirectoryPath
        End Get
    End Property

    '構成関連
    '------------------------------------------------------------------------------------------------------------
    'ウィンドウが一度でも初期化されたかどうか
    Private _initializedComponentFlag As Boolean = False
    'リサイズ中かどうか
    Private _resizingFlag As Boolean = False
    '終了中かどうか
    Private _finishFlag As Boolean = False
    'フォーム終了理由
    Private _closeReason As String = Nothing
    '閉じるイベントで通知を行うかどうか
    Private _closeNotify As Boolean = False

    'シフトキーフラグ(True:押されている,False:押されていない)
    Private _shiftFlag As Boolean = False
    'CTRLキーフラグ(True:押されている,False:押されていない)
    Private _ctrlFlag As Boolean = False
    'ALTキーフラグ(True:押されている,False:押されていない)
    Private _altFlag As Boolean = False

    'テキスト
    '--------------------------------------------------------------------------------------------------------
    'タイトル
    <DefaultValue("画面タイトル")> _
    Public Property Title() As String
        Get
            ' The getter reads only the label, so a caption changed elsewhere through Me.Text is
            ' not reflected here.
            Return TitleLabel.Text
        End Get
        Set(ByVal value As String)
            ' The same text goes to the on-screen title label and to the window caption, each
            ' through its own helper that marshals to the UI thread when needed.
            PutTitleLabel(value)
            PutTitleName(value)
        End Set
    End Property
    'タイトルカラー
    Public Property TitleColor() As System.Drawing.Color
        Get
            Return TitleLabel.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' Sets ForeColor directly, without the Invoke step that PutTitleColor adds, so this
            ' setter has to run on the UI thread.
            TitleLabel.ForeColor = value
        End Set
    End Property
    'フォームタイプ
    Private _formType As Integer = 0
    ' フォームタイプ(1:メニュー用)
    <DefaultValue(0)> _
    Public Property FormType() As Integer
        Get
            Return _formType
        End Get
        Set(ByVal value As Integer)
            ' Each value moves the designer-placed controls at once with fixed pixel values, and
            ' _formType is stored only afterwards; SetInitial, SetSize, SetVisible, SetUserLabel
            ' and SetDateTime read it later. Controls hidden by value 3 or 4 are not shown again
            ' by a later value, and the final Else covers 0 and every number not listed.
            If value = 1 Then
                ' Type 1 puts a taller strip high on the form; SetSize later leaves Top alone for
                ' this type, so 117 stays in place after a resize.
                FunctionButtonLabel.Top = 117
                FunctionButtonLabel.ButtonLength = 12
                FunctionButtonLabel.Height = 172


            ElseIf value = 2 Then
                '位置、長さ指定を12から15に変更
                FunctionButtonLabel.Top = 608
                ' Type 2 shows 15 buttons in an 89-pixel-high strip instead of 12.
                FunctionButtonLabel.ButtonLength = 15
                FunctionButtonLabel.Height = 89
            ElseIf value = 3 Then
                ' Type 3 widens the strip and title to 927 and moves the header buttons to the top
                ' row; the title label is hidden at the end, and SetVisible never shows it again
                ' for this type.
                FunctionButtonLabel.Top = 590
                FunctionButtonLabel.Height = 107
                FunctionButtonLabel.Width = 927
                FunctionButtonLabel.ButtonLength = 12
                'ラベル非表示
                StoreLabel.Visible = False
                TerminalLabel.Visible = False
                DateLabel.Visible = False
                TimeLabel.Visible = False
                'テキストの表示開始位置の変更
                TitleLabel.Top = 30
                TitleLabel.Width = 927
                'ボタンの表示位置を調整
                ScreenButtonLabel.Top = 4
                ScreenButtonLabel.Left = 765
                UserLabel.Top = 6
                UserChangeButtonLabel.Top = 4
                TitleLabel.Visible = False
            ElseIf value = 4 Then

                ' Type 4 hides the function strip and the store, terminal, user, time and header
                ' button controls; SetVisible and SetUserLabel skip these controls for type 4, so
                ' they stay hidden after resizes.
                FunctionButtonLabel.Visible = False
                FunctionButtonLabel.Enabled = True
                'ラベル非表示
                StoreLabel.Visible = False
                StoreLabel.Enabled = False
                TerminalLabel.Visible = False
                TerminalLabel.Enabled = False
                UserLabel.Visible = False
                UserLabel.Enabled = False
                DateLabel.AutoSize = True
                TimeLabel.Visible = False
                'ボタンの表示位置を調整
                TitleLabel.Top = 6
                ' Fills the client width with equal margins on both sides: client width 1024 and
                ' Left 12 give 1024 - 24 = 1000.
                TitleLabel.Width = Me.ClientSize.Width - TitleLabel.Left * 2
                'タイトルの高さに合わせる
                DateLabel.Top = TitleLabel.Top + (TitleLabel.Height - DateLabel.Height)
                'ラベル非表示の関係で戻る値を調整
                DateLabel.Left = 870 - DateLabel.Width - TitleLabel.Left
                ScreenButtonLabel.Visible = False
                ScreenButtonLabel.Enabled = False
                UserChangeButtonLabel.Visible = False
                UserChangeButtonLabel.Enabled = False
            Else
                ' The default layout keeps 12 buttons with the strip at Top 608.
                FunctionButtonLabel.Top = 608
                FunctionButtonLabel.ButtonLength = 12
            End If
            ' Stored after the layout so the other methods that branch on _formType see the new
            ' type from here on.
            _formType = value
        End Set
    End Property

    ''' <summary>
    ''' False makes Form_KeyDown skip its whole Select, including the modifier flags; the no-touch
    ''' reset at its start still runs, and Form_KeyUp is not gated.
    ''' </summary>
    Public Sub SetKeyAccept(ByVal val As Boolean)
        _keyAccept = val
    End Sub

    'コンソールアタッチ用のメソッド
    '-------------------------------------------------------------------------------------------------------------
    Public Sub Activate2()
        ' Temporarily attaches this form's thread input to the thread that owns the foreground
        ' window, activates this form, then detaches.
        Dim processId As Integer
        Dim selfProcessId As Integer
        Dim windowHandle As IntPtr = GetForegroundWindow()
        Dim myProcessTemp As New System.IntPtr()
        ' GetWindowThreadProcessId returns the owning thread id, which is what AttachThreadInput
        ' takes; the process id it writes lands in a temporary made from myProcessTemp.ToInt32 and
        ' is not kept, so processId holds a thread id.
        processId = GetWindowThreadProcessId(windowHandle, myProcessTemp.ToInt32)

        ' Same call for this form's own window; the literal 0 is passed as the ByRef out value, so
        ' only the returned thread id is used.
        selfProcessId = GetWindowThreadProcessId(Me.Handle, 0)

        AttachThreadInput(selfProcessId, processId, True)

        ' From another thread, Activate is run on the UI thread through Invoke; the ":1:n" and
        ' ":2:n" log markers show which path ran and whether the call returned.
        If Me.InvokeRequired = True Then
            MyLog.WriteLog(Me.Name & ":" & Me.GetType().Name & ":1:1", MyLog.LogType.All)
            Me.Invoke(New MethodInvoker(AddressOf Activate))
            MyLog.WriteLog(Me.Name & ":" & Me.GetType().Name & ":1:2", MyLog.LogType.All)
        Else
            MyLog.WriteLog(Me.Name & ":" & Me.GetType().Name & ":2:1", MyLog.LogType.All)
            Activate()
            MyLog.WriteLog(Me.Name & ":" & Me.GetType().Name & ":2:2", MyLog.LogType.All)
        End If

        ' Detaches the two threads again so their input state stays joined only for the Activate
        ' call.
        AttachThreadInput(selfProcessId, processId, False)
    End Sub


#Region "ファンクションボタン関連"
    '------------------------------------------------------------------------------------------------------------
    'ファンクションボタンテキスト
    <DefaultValue("テキスト")> _
    Public Property F1Text() As String
        Get
            ' F1Text to F15Text below read straight from FunctionButtonLabel but write through the
            ' matching PutF…Text helper, so a set from another thread is marshalled.
            Return FunctionButtonLabel.F1Text
        End Get
        Set(ByVal value As String)
            PutF1Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F2Text() As String
        Get
            Return FunctionButtonLabel.F2Text
        End Get
        Set(ByVal value As String)
            PutF2Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F3Text() As String
        Get
            Return FunctionButtonLabel.F3Text
        End Get
        Set(ByVal value As String)
            PutF3Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F4Text() As String
        Get
            Return FunctionButtonLabel.F4Text
        End Get
        Set(ByVal value As String)
            PutF4Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F5Text() As String
        Get
            Return FunctionButtonLabel.F5Text
        End Get
        Set(ByVal value As String)
            PutF5Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F6Text() As String
        Get
            Return FunctionButtonLabel.F6Text
        End Get
        Set(ByVal value As String)
            PutF6Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F7Text() As String
        Get
            Return FunctionButtonLabel.F7Text
        End Get
        Set(ByVal value As String)
            PutF7Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F8Text() As String
        Get
            Return FunctionButtonLabel.F8Text
        End Get
        Set(ByVal value As String)
            PutF8Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F9Text() As String
        Get
            Return FunctionButtonLabel.F9Text
        End Get
        Set(ByVal value As String)
            PutF9Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F10Text() As String
        Get
            Return FunctionButtonLabel.F10Text
        End Get
        Set(ByVal value As String)
            PutF10Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F11Text() As String
        Get
            Return FunctionButtonLabel.F11Text
        End Get
        Set(ByVal value As String)
            PutF11Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F12Text() As String
        Get
            Return FunctionButtonLabel.F12Text
        End Get
        Set(ByVal value As String)
            PutF12Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F13Text() As String
        Get
            Return FunctionButtonLabel.F13Text
        End Get
        Set(ByVal value As String)
            PutF13Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F14Text() As String
        Get
            Return FunctionButtonLabel.F14Text
        End Get
        Set(ByVal value As String)
            PutF14Text(value)
        End Set
    End Property
    <DefaultValue("テキスト")> _
    Public Property F15Text() As String
        Get
            Return FunctionButtonLabel.F15Text
        End Get
        Set(ByVal value As String)
            PutF15Text(value)
        End Set
    End Property
    ''' <summary>
    ''' Read-only views of the flags that Form_KeyDown sets and that Form_KeyUp or PutShiftKeyOff,
    ''' PutCtrlKeyOff and PutAltKeyOff clear.
    ''' </summary>
    <DefaultValue("False")> _
    Public ReadOnly Property [ShiftKey]() As Boolean
        Get
            Return _shiftFlag
        End Get
    End Property
    <DefaultValue("False")> _
    Public ReadOnly Property [CtrlKey]() As Boolean
        Get
            Return _ctrlFlag
        End Get
    End Property
    <DefaultValue("False")> _
    Public ReadOnly Property [AltKey]() As Boolean
        Get
            Return _altFlag
        End Get
    End Property

    ''' <summary>
    ''' Expose current positions so derived screens can place their own controls relative to the
    ''' header button and the function strip; the values change each time SetSize runs.
    ''' </summary>
    <DefaultValue("0")> _
    Public ReadOnly Property ScreenButtonLabelLeft() As Integer
        Get
            Return ScreenButtonLabel.Left
        End Get
    End Property

    <DefaultValue("0")> _
    Public ReadOnly Property ScreenButtonLabelWidth() As Integer
        Get
            Return ScreenButtonLabel.Width
        End Get
    End Property

    <DefaultValue("0")> _
    Public ReadOnly Property FunctionButtonLabelTop() As Integer
        Get
            Return FunctionButtonLabel.Top
        End Get
    End Property

#End Region
    <System.ComponentModel.RefreshPropertiesAttribute(System.ComponentModel.RefreshProperties.Repaint), _
    DefaultValue("0")> _
    Public Property DateLabelLeft() As Integer
        Get
            Return DateLabel.Left
        End Get
        Set(ByVal value As Integer)
            ' The value is taken as a right-side reference, not as Left: 870 with Width 200 and
            ' TitleLabel.Left 12 stores 658, and the getter then returns 658, not 870.
            DateLabel.Left = value - DateLabel.Width - TitleLabel.Left
        End Set
    End Property

    '前回のウィンドウステート(ウィンドウ最大化用)
    Private _preWindowState As FormWindowState = Me.WindowState
    '現在のウィンドウステート(ウィンドウ最大化用)
    Private _currentWindowState As FormWindowState = Me.WindowState

    ''' <summary>
    ''' The state that was current before the last change OnResize observed; both tracking fields
    ''' start with the state at construction, before the constructor body calls InitializeComponent.
    ''' </summary>
    <DefaultValue(0)> _
    Public ReadOnly Property PreWindowState() As FormWindowState
        Get
            Return _preWindowState
        End Get
    End Property


    ''' <summary>
    ''' Raised only from FormClosed and only after PutCloseNotify has turned notification on; Unload
    ''' and the log write run before it.
    ''' </summary>
    Public Event ClosedForm(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Each delegate matches the signature of the helper of the same name, so Invoke can call that
    ''' helper again on the control's thread with the same arguments.
    ''' </summary>
    Private Delegate Sub PutDateInvoker(ByVal dt As String)
    Private Delegate Sub PutTimeInvoker(ByVal time As String)
    Private Delegate Sub PutTitleLabelInvoker(ByVal titleName As String)
    Private Delegate Sub PutTitleNameInvoker(ByVal titleName As String)
    Private Delegate Sub PutTitleColorInvoker(ByVal newTitleColor As System.Drawing.Color)
    Private Delegate Sub PutUserNameInvoker(ByVal userName As String, ByVal flag As Boolean)
    Private Delegate Sub PutUserChangeButtonLabelInvoker(ByVal leftPos As Integer, ByVal flag As Boolean)
    Private Delegate Sub PutTerminalNameInvoker(ByVal terminalName As String)
    Private Delegate Sub PutStoreNameInvoker(ByVal storeName As String)
    Private Delegate Sub PutFunctionButtonTextInvoker(ByVal buttonText As String)
    Private Delegate Sub PutFunctionButtonEnabledInvoker(ByVal isEnabled As Boolean)
    Private Delegate Sub SetButtonEnabledInvoker(ByVal flag As Boolean)
    Private Delegate Sub SetCursorInvoker(ByVal newCursor As Cursor)
    Private Delegate Sub WriteStatusBarCallback(ByVal message As String, ByVal textColor As System.Drawing.Color, ByVal index As Integer)

    ''' <summary>
    ''' Writes the shared field, so the new path is seen by AppPath on every instance.
    ''' </summary>
    Public Sub PutAppPath(ByVal path As String)
        _appDirectoryPath = path
    End Sub
    ''' <summary>
    ''' Clears the flag at once; Form_KeyUp clears it only when a KeyUp event reaching this form
    ''' reports the modifier released.
    ''' </summary>
    Public Sub PutShiftKeyOff()
        _shiftFlag = False
    End Sub


    Public Sub PutCtrlKeyOff()
        _ctrlFlag = False
    End Sub


    Public Sub PutAltKeyOff()
        _altFlag = False
    End Sub


#Region "フォームロード、アンロード処理"
    '------------------------------------------------------------------------------------------------------------
    'フォームをロードしたときに実行する処理を記述します
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _keyAccept = True


    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs the overridable LoadInit hook once, when the form is first loaded.
        LoadInit()
    End Sub
    Private Sub Form_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                    Handles MyBase.FormClosing
        '終了理由の取得
        Select Case e.CloseReason
            ' Each reason only sets the text logged in FormClosed; only the UserClosing branch
            ' sets Cancel.
            Case CloseReason.ApplicationExitCall
                _closeReason = "終了[Application.Exit]"
            Case CloseReason.FormOwnerClosing
                _closeReason = "終了[所有側のフォームが閉じられようとしている]"
            Case CloseReason.MdiFormClosing
                _closeReason = "終了[MDIの親フォームが閉じられようとしている]"
            Case CloseReason.TaskManagerClosing
                _closeReason = "終了[タスクマネージャ]"
            Case CloseReason.UserClosing
                ' With _finishFlag set by CloseForm the user close goes through. Every other
                ' reason leaves Cancel as it is, so only a user close without the flag is stopped.
                If _finishFlag Then
                    e.Cancel = False
                    _closeReason = "終了"
                Else
                    _closeReason = "終了[ユーザーインターフェイス]"
                    ' Cancel is set before handing over to F12Button_Click; the default override
                    ' calls CloseForm, which sets _finishFlag and calls Close again, while an
                    ' override that does not call CloseForm keeps the form open.
                    e.Cancel = True
                    F12Button_Click()
                End If
            Case CloseReason.WindowsShutDown
                _closeReason = "終了[OSシャットダウン]"
            Case CloseReason.None
                _closeReason = "終了[未知の理由]"
            Case Else
                _closeReason = "終了[それ以外]"
        End Select
    End Sub
    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                Handles MyBase.FormClosed
        'フォームをアンロードしたときに実行する処理を記述
        Unload()
        ' The sender is the closing form itself, so its Name is logged with the reason text from
        ' FormClosing, after the Unload hook has run.
        MyLog.WriteLog(CType(sender, Control).Name & ":" & _closeReason, MyLog.LogType.FormStartEnd)
        ' ClosedForm is raised only after PutCloseNotify has turned notification on.
        If _closeNotify Then
            OnClosedForm()
        End If
    End Sub
#End Region

#Region "リサイズ処理"
    '------------------------------------------------------------------------------------------------------------
    '画面のサイズが変わったときに実行する処理を記述します
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' Records a change of state only, so PreWindowState keeps the state from before the most
        ' recent change: Normal to Maximized leaves Normal in _preWindowState.
        If _currentWindowState <> Me.WindowState Then
            _preWindowState = _currentWindowState
            _currentWindowState = Me.WindowState
        End If
        ' The base call raises the Resize event before this class re-lays out the form.
        MyBase.OnResize(e)
        ' Maximizing stores Maximized in Config if it was Normal and always runs SetSize, even
        ' before SetInitial has set _initializedComponentFlag.
        If Me.WindowState = FormWindowState.Maximized Then
            If Config.GetWindowState() = FormWindowState.Normal Then
                Config.SetWindowState(FormWindowState.Maximized)
            End If
            SetSize(Me)
        Else
            ' A Normal resize re-lays out only after SetInitial and not during a drag, which
            ' ResizeEnd handles once; Minimized changes nothing.
            If _initializedComponentFlag Then
                If Me.WindowState = FormWindowState.Normal Then
                    If Not _resizingFlag Then
                        If Config.GetWindowState() = FormWindowState.Maximized Then
                            Config.SetWindowState(FormWindowState.Normal)
                        End If
                        SetSize(Me)
                    End If
                End If
            End If
        End If
    End Sub
    '画面サイズを変えるときに実行する処理を記述
    Private Sub Form_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        ' ResizeBegin also fires when the window is moved, so a move sets the flag and the
        ' ResizeEnd that follows runs SetSize as well.
        _resizingFlag = True
    End Sub
    '画面サイズ変更が終わったときに実行する処理を記述
    Private Sub Form_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        ' A single SetSize at the end of a drag instead of one per OnResize; the flag is cleared
        ' afterwards so later Normal resizes are handled by OnResize again.
        SetSize(Me)
        _resizingFlag = False
    End Sub
    'アクティベートした時の処理
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activating the form counts as input, so the no-touch time is reset.
        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>
    ''' Besides the form itself, SetInitial attaches this handler to each direct child control and
    ''' each status strip item, so movement over them also resets the time.
    ''' </summary>
    Private Sub Form_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ScreenControl.SetNonTouchTime(0)
    End Sub

#End Region


#Region "キーボードイベント処理"
    '------------------------------------------------------------------------------------------------------------
    'マウスでボタンを押したときに実行する処理
    Private Sub FButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserChangeButtonLabel.Click, ScreenButtonLabel.Click, FunctionButtonLabel.ControlClick, MyBase.Click

        ' Clicks on the header buttons, the function strip and the form background all end here.
        ScreenControl.SetNonTouchTime(0)

        ' Dispatches by the sender's Name: header buttons by their control Name and the function
        ' keys by the fixed names F1ButtonLabel to F15ButtonLabel raised through ControlClick. A
        ' click on the form background matches no case. Unlike the keyboard path, this path checks
        ' neither _keyAccept nor the Enabled flags.
        Select Case CType(sender, Control).Name
            Case UserChangeButtonLabel.Name
                UserChangeButton_Click()
            Case ScreenButtonLabel.Name
                ScreenButton_Click()
            Case "F1ButtonLabel"
                F1Button_Click()
            Case "F2ButtonLabel"
                F2Button_Click()
            Case "F3ButtonLabel"
                F3Button_Click()
            Case "F4ButtonLabel"
                F4Button_Click()
            Case "F5ButtonLabel"
                F5Button_Click()
            Case "F6ButtonLabel"
                F6Button_Click()
            Case "F7ButtonLabel"
                F7Button_Click()
            Case "F8ButtonLabel"
                F8Button_Click()
            Case "F9ButtonLabel"
                F9Button_Click()
            Case "F10ButtonLabel"
                F10Button_Click()
            Case "F11ButtonLabel"
                F11Button_Click()
            Case "F12ButtonLabel"
                F12Button_Click()
            Case "F13ButtonLabel"
                F13Button_Click()
            Case "F14ButtonLabel"
                F14Button_Click()
            Case "F15ButtonLabel"
                F15Button_Click()
        End Select


        ' Reset again after the handler returns, so time spent inside it, for example in a dialog,
        ' does not count as idle time.
        ScreenControl.SetNonTouchTime(0)
    End Sub



    ''' <summary>
    ''' False until the constructor sets it to True after InitializeComponent; SetKeyAccept changes
    ''' it later.
    ''' </summary>
    Private _keyAccept As Boolean = False


    'キーを押したときに実行する処理を記述
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'キー操作のリセット
        ScreenControl.SetNonTouchTime(0)

        ' While _keyAccept is False no key is dispatched and no modifier flag is set.
        If _keyAccept Then

            'F1キーを押したときに実行する処理
            Select Case True
                Case e.KeyCode = Keys.U AndAlso e.Control AndAlso UserChangeButtonLabel.Enabled
                    UserChangeButton_Click()
                Case e.KeyData = Keys.Pause AndAlso ScreenButtonLabel.Enabled
                    ScreenButton_Click()
                ' F1 to F9, F11 and F12 compare the whole KeyData, modifier bits included, so
                ' Shift+F1 matches none of them and falls through to the Shift case; each also
                ' needs its button to be enabled.
                Case e.KeyData = Keys.F1 AndAlso FunctionButtonLabel.F1Enabled
                    F1Button_Click()
                Case e.KeyData = Keys.F2 AndAlso FunctionButtonLabel.F2Enabled
                    F2Button_Click()
                Case e.KeyData = Keys.F3 AndAlso FunctionButtonLabel.F3Enabled
                    F3Button_Click()
                Case e.KeyData = Keys.F4 AndAlso FunctionButtonLabel.F4Enabled
                    F4Button_Click()
                Case e.KeyData = Keys.F5 AndAlso FunctionButtonLabel.F5Enabled
                    F5Button_Click()
                Case e.KeyData = Keys.F6 AndAlso FunctionButtonLabel.F6Enabled
                    F6Button_Click()
                Case e.KeyData = Keys.F7 AndAlso FunctionButtonLabel.F7Enabled
                    F7Button_Click()
                Case e.KeyData = Keys.F8 AndAlso FunctionButtonLabel.F8Enabled
                    F8Button_Click()
                Case e.KeyData = Keys.F9 AndAlso FunctionButtonLabel.F9Enabled
                    F9Button_Click()
                ' F10 is compared with the modifier bits masked off: Alt+F10 gives KeyData F10 Or
                ' Alt, which masks to F10 and matches; Handled is set so the key goes no further.
                Case (e.KeyData And Keys.KeyCode) = Keys.F10 AndAlso FunctionButtonLabel.F10Enabled
                    F10Button_Click()
                    e.Handled = True
                Case e.KeyData = Keys.F11 AndAlso FunctionButtonLabel.F11Enabled
                    F11Button_Click()
                Case e.KeyData = Keys.F12 AndAlso FunctionButtonLabel.F12Enabled
                    F12Button_Click()

                ' F13 to F15 are mapped to OemQuotes, OemOpenBrackets and OemCloseBrackets pressed
                ' with no modifier.
                Case e.KeyData = Keys.OemQuotes AndAlso FunctionButtonLabel.F13Enabled
                    F13Button_Click()
                    e.Handled = True
                Case e.KeyData = Keys.OemOpenBrackets AndAlso FunctionButtonLabel.F14Enabled
                    F14Button_Click()
                Case e.KeyData = Keys.OemCloseBrackets AndAlso FunctionButtonLabel.F15Enabled
                    F15Button_Click()
                ' Enter and Escape go to the per-screen hook, and Handled is set here whatever the
                ' hook does.
                Case e.KeyCode = Keys.Enter
                    '各画面のキーボードコントロール処理
                    Form_KeyDown(e)
                    e.Handled = True
                Case e.KeyCode = Keys.Escape
                    '各画面のキーボードコントロール処理
                    Form_KeyDown(e)
                    e.Handled = True
                ' The main period key and the keypad decimal key both reach the hook as a new
                ' KeyEventArgs for OemPeriod with no modifiers; a Handled flag set by the hook on
                ' that object does not reach e.
                Case e.KeyCode = Keys.OemPeriod OrElse e.KeyCode = Keys.Decimal
                    '各画面のキーボードコントロール処理
                    Dim newEvent As New System.Windows.Forms.KeyEventArgs(Keys.OemPeriod)
                    Form_KeyDown(newEvent)
                ' AndAlso binds tighter than OrElse, so this reads as Shift with Oemplus, or
                ' Keys.Add with any modifiers.
                Case e.Shift AndAlso e.KeyCode = Keys.Oemplus OrElse e.KeyCode = Keys.Add
                    '各画面のキーボードコントロール処理
                    Form_KeyDown(e)
                ' Read as OemQuestion without Shift, or Keys.Divide with any modifiers.
                Case Not e.Shift AndAlso e.KeyCode = Keys.OemQuestion OrElse e.KeyCode = Keys.Divide
                    '各画面のキーボードコントロール処理
                    Form_KeyDown(e)
                ' Read as Shift with OemSemicolon, or Keys.Multiply with any modifiers.
                Case e.Shift AndAlso e.KeyCode = Keys.OemSemicolon OrElse e.KeyCode = Keys.Multiply
                    '各画面のキーボードコントロール処理
                    Form_KeyDown(e)
                ' Arrow keys, Page Up and Page Down go to the hook whatever modifiers are held.
                Case e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Prior _
                    OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Next _
                    OrElse e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right
                    '各画面のキーボードコントロール処理
                    Form_KeyDown(e)
                ' The letter cases below compare KeyCode only, so modifiers are ignored; U lands
                ' here only when the Ctrl+U case above did not match.
                Case e.KeyCode = Keys.M
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.Z
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.OemBackslash OrElse e.KeyCode = Keys.RWin
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.C
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.B
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.P
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.E
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.T
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.Q
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.U
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.I
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.K
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.L
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.Oemtilde
                    Form_KeyDown(e)
                Case e.KeyCode = Keys.A OrElse e.KeyCode = Keys.S _
                    OrElse e.KeyCode = Keys.F OrElse e.KeyCode = Keys.H
                    Form_KeyDown(e)
                ' Ctrl with Keys.Packet is forwarded; without Control this case is not taken.
                Case e.Control AndAlso e.KeyCode = Keys.Packet
                    '各画面のキーボードコントロール処理
                    Form_KeyDown(e)
                ' Ctrl+Shift+D opens the log view; D with fewer modifiers falls through to the
                ' Shift or Control case.
                Case e.KeyCode = Keys.D AndAlso e.Control AndAlso e.Shift
                    MyLog.ShowLog(MyLog.LogType.All)
                ' Shift is tested before Control and Alt, so pressing Ctrl while Shift is held
                ' sets only _shiftFlag again and leaves _ctrlFlag unchanged.
                Case e.Shift
                    _shiftFlag = True
                Case e.Control
                    _ctrlFlag = True
                Case e.Alt
                    _altFlag = True

            End Select

            'キー操作のリセット
            ScreenControl.SetNonTouchTime(0)
        End If
    End Sub
    'キーを離したときに実行する処理を記述
    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        'キー操作のリセット
        ScreenControl.SetNonTouchTime(0)

        ' Each flag is cleared only when the released key's event reports that modifier no longer
        ' down: releasing Shift while Ctrl is held clears _shiftFlag and keeps _ctrlFlag.
        If _shiftFlag Then
            If Not e.Shift Then
                _shiftFlag = False
            End If
        End If
        If _ctrlFlag Then
            If Not e.Control Then
                _ctrlFlag = False
            End If
        End If
        If _altFlag Then
            If Not e.Alt Then
                _altFlag = False
            End If
        End If

        'キー操作のリセット
        ScreenControl.SetNonTouchTime(0)
    End Sub
#End Region


#Region "表示処理"
    '------------------------------------------------------------------------------------------------------------
    '表示の変更制御
    '1秒毎に実行する処理を記述します
    Private Sub UpdateTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateTimer.Tick
        ' After SetInitial sets the interval to 500 ms, the clock labels and the Timer1sec hook
        ' are refreshed twice per second.
        SetDateTime(Date.Now)
        Timer1sec()
    End Sub
    '1秒毎に各画面にて処理を行う必要がある場合はオーバーライドして実行する処理を記述
    Protected Overridable Sub Timer1sec()
    End Sub
#End Region

#Region "キーボードイベント処理"

    'デフォルトの動作を停止する
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'キー操作のリセット
        ScreenControl.SetNonTouchTime(0)

        ' Tab, with any modifiers since the bits are masked off, is passed to the per-screen hook
        ' with the full keyData.
        If (keyData And Keys.KeyCode) = Keys.Tab Then
            Dim newEvent As New System.Windows.Forms.KeyEventArgs(keyData)
            Form_KeyDown(newEvent)
        End If
        ' Base dialog-key handling still runs afterwards, so Tab focus movement happens as usual.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' キーボードメッセージ,動作抑制用
    ''' </summary>
    ''' <param name="m"></param>
    <Security.Permissions.SecurityPermission(Security.Permissions.SecurityAction.LinkDemand, UnmanagedCode:=True)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' Only a True value stops the Finally block from passing m to MyBase.WndProc; an Exit Sub
        ' inside the Try still runs the Finally block.
        Dim suppressed As Boolean = False
        Try
            ' Message &H302 leaves the Try at once, before the idle reset and the checks below.
            If m.Msg = &H302 Then
                Exit Sub
            End If
            ''Window システムからのキーボード イベント メッセージの場合、それを食いつぶす
            'WM_SYSCOMMAND(アプリケーション制御キー用)はフォームクローズなので通す
            If (m.Msg >= &H200 AndAlso m.Msg <= &H20D) OrElse _
               (m.Msg = &H3 OrElse m.Msg = &H20 OrElse m.Msg = &H84 OrElse m.Msg = &H210 OrElse _
               (m.Msg >= &H100 AndAlso m.Msg <= &H109) OrElse m.Msg = &H121) Then

                'キー操作のリセット
                ScreenControl.SetNonTouchTime(0)

                Exit Sub
            End If
            ' For the system command message, the low four bits of WParam are masked off before
            ' comparing with the command codes.
            If m.Msg = &H112 Then
                'キー操作のリセット
                ScreenControl.SetNonTouchTime(0)
                'SC_MOVE(ウィンドウの移動) は抑制
                If (m.WParam.ToInt64 And &HFFF0) = &HF010 Then
                    ' Only when Config.GetWindowConfig returns 0 is moving refused: Result is
                    ' zeroed and suppressed keeps the base handler from acting on it.
                    If Config.GetWindowConfig() = 0 Then
                        m.Result = IntPtr.Zero
                        suppressed = True
                        Exit Sub
                    End If
                End If
                'SC_CLOSE(formのXボタン) は抑制
                If (m.WParam.ToInt64 And &HFFF0) = &HF060 Then
                    ' A close from the system menu or title bar button is refused the same way in
                    ' configuration 0, so FormClosing is never raised for it.
                    If Config.GetWindowConfig() = 0 Then
                        suppressed = True
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            ' An exception in the checks is logged, and the Finally block still decides whether
            ' base handling runs.
            MyLog.WriteLog(Me.Name & ":" & ex.ToString(), MyLog.LogType.All)
        Finally
            ' The base WndProc runs inside its own Try, so an exception from default message
            ' handling is logged rather than raised to the caller.
            If Not suppressed Then
                Try

                    MyBase.WndProc(m)
                Catch ex As Exception
                    MyLog.WriteLog(Me.Name & ":" & ex.ToString(), MyLog.LogType.All)
                End Try
            End If

        End Try

    End Sub



#End Region


#Region "オーバーライドしてフォームをロードした時の処理を記述"

    ''' <summary>
    ''' Called from Form_Load; derived screens override it for their own load work.
    ''' </summary>
    Protected Overridable Sub LoadInit()
    End Sub

#End Region

#Region "オーバーライドしてフォームをアンロードした時の処理を記述"
    ''' <summary>
    ''' Called first in FormClosed, before the close reason is logged and before ClosedForm is
    ''' raised.
    ''' </summary>
    Protected Overridable Sub Unload()
    End Sub

#End Region

    'キーボードコントロール処理
    '各フォームでオーバーライドして使用してください
    Protected Overridable Sub Form_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub
    'フォームを閉じたら画面終了の通知を行う
    Private Sub OnClosedForm()
        ' Raised with the form as sender and empty EventArgs.
        RaiseEvent ClosedForm(Me, New EventArgs)
    End Sub
    'フォームを閉じたら通知を行うかどうかの設定
    Protected Sub PutCloseNotify(Optional ByVal closeNotify As Boolean = True)
        ' Called with no argument, it turns notification on.
        _closeNotify = closeNotify
    End Sub

    '画面を閉じる場合はCloseだけでなくFinishFlagをTrueにする必要がある
    Protected Sub CloseForm()
        ' The flag is set before Close so that FormClosing lets this close through instead of
        ' routing it to F12Button_Click again.
        _finishFlag = True
        Close()
    End Sub

    '初期化処理(デザイナー側どうしてもパラメータを渡せなかった為、手動で追加しています)
    Protected Sub SetInitial(Optional ByVal buttonEnabled As Boolean = True)


        ' SetInitial is not called from the constructor or Form_Load in this class, so each screen
        ' calls it itself, after FormType is set.
        Dim ctrl As Control
        Dim tool As ToolStripItem
        ' Only direct children in Me.Controls are hooked, not controls nested in containers; each
        ' call to SetInitial adds the handlers again.
        For Each ctrl In Me.Controls
            AddHandler ctrl.MouseMove, AddressOf Form_MouseMove
        Next
        For Each tool In StatusStrip.Items
            AddHandler tool.MouseMove, AddressOf Form_MouseMove
        Next

        '画面配置
        '-------------------------------------------------------------------------
        If Config.GetWindowConfig() = 1 Then
            ' メニュー小売り側をコピー
            If _formType <> 3 Then
                'メニュー以外
                StartPosition = FormStartPosition.CenterScreen
                ' Configuration 1 outside type 3 centres the form at the default size from Config
                ' in the Normal state.
                Size = Config.GetWindowSizeDefault()

                WindowState = FormWindowState.Normal

            ElseIf _formType = 3 Then
                'メニューの場合

                StartPosition = FormStartPosition.CenterScreen
                ' Configuration 1 with type 3 sets a fixed 1280 by 764 size, then maximizes, so
                ' that size is used only when the window is restored.
                Me.Size = New System.Drawing.Size(1280, 764)
                'メニュー画面のフォームサイズ修正
                WindowState = FormWindowState.Maximized
            End If

        ElseIf Config.GetWindowConfig() = 2 Then

            If _formType <> 3 Then
                'メニュー以外
                StartPosition = FormStartPosition.Manual

                ' Configuration 2 restores the location, size and state kept in Config.
                Location = Config.GetWindowLocation()
                Size = Config.GetWindowSize()
                WindowState = Config.GetWindowState()
            Else
                'メニュー(かおすまっぷ画面)の場合

                'Formの表示位置を手動設定へ
                StartPosition = FormStartPosition.Manual

                'INI設定を無視
                Me.Location = New Point(0, 0)                    ' フォーム1の左上位置を(0, 0)にする
                ' Type 3 in configuration 2 covers the whole primary screen from the origin and
                ' ignores the saved location and size, but still takes the state from Config.
                Me.Size = Screen.PrimaryScreen.Bounds.Size      ' フォーム1のサイズをメインのモニタサイズにする
                WindowState = Config.GetWindowState()

            End If
        Else
            '全画面に設定（Visibleを最初にFalseにする）
            Me.Visible = False
            'フォームの最上部に，常に "保持する" 場合は，次の行を有効にする
            Me.TopMost = True
            'コントロールボックスの非表示
            Me.ControlBox = False
            ' Any configuration value other than 1 or 2 builds a topmost full-screen window with
            ' no control box on the primary screen; WndProc refuses move and close only when the
            ' value is 0.
            Me.MaximizeBox = False
            Me.MinimizeBox = False


            '' フォーム1の左上位置を(0, 0)にする
            Me.Location = New Point(0, 0)
            '' フォーム1のサイズをメインのモニタサイズにする
            Me.Size = Screen.PrimaryScreen.Bounds.Size

            'ステータスバーのサイズ変更不可
            Me.StatusStrip.SizingGrip = False
            ' A fixed border and no sizing grip keep the user from resizing the window in this
            ' mode.
            Me.FormBorderStyle = FormBorderStyle.Fixed3D
            'フォーム全体を表示する事を追記
            Me.Visible = True
        End If
        ' Set after the sizing above so the Normal-state branch of OnResize does not run SetSize
        ' while these assignments change the size; the Maximized branch is not gated by it.
        _initializedComponentFlag = True

        ' Cleared so that a later user close again goes through F12Button_Click.
        _finishFlag = False
        '表示処理初期化
        SetDisplay(buttonEnabled)

        ' The timer is started last, after SetDisplay, so the first tick finds the labels already
        ' filled.
        UpdateTimer.Interval = 500
        UpdateTimer.Enabled = True


    End Sub

    'フォーム初期時に表示に関する処理
    Private Sub SetDisplay(Optional ByVal buttonEnabled As Boolean = True)

        '店名
        PutStoreName(Config.GetStoreName() & "（" & Config.GetStoreNo() & "）")
        '端末名
        PutTerminalName(Config.GetTerminalName() & "（" & Config.GetTerminalNo() & "）")
        'ユーザーラベル
        SetUserLabel()

        SetButtonTextInvoker()

        SetButtonEnabled(buttonEnabled)


    End Sub
    '店名設定
    Protected Sub PutStoreName(ByVal storeName As String)
        ' Each Put… helper follows this pattern: if the control reports InvokeRequired, the helper
        ' calls itself again through Invoke on the control's thread with the same arguments and
        ' waits for it; otherwise it sets the property directly.
        If StoreLabel.InvokeRequired Then
            StoreLabel.Invoke(New PutStoreNameInvoker(AddressOf PutStoreName), New Object() {storeName})
        Else
            StoreLabel.Text = storeName
        End If
    End Sub
    '端末名設定
    Protected Sub PutTerminalName(ByVal terminalName As String)
        If TerminalLabel.InvokeRequired Then
            TerminalLabel.Invoke(New PutTerminalNameInvoker(AddressOf PutTerminalName), New Object() {terminalName})
        Else
            TerminalLabel.Text = terminalName
        End If
    End Sub

    'ユーザー設定(Name:係員名（00000000）,Flag: True 操作をOnにする)
    Protected Sub PutUserName(ByVal userName As String, ByVal flag As Boolean)
        If UserLabel.InvokeRequired Then
            UserLabel.Invoke(New PutUserNameInvoker(AddressOf PutUserName), New Object() {userName, flag})
        Else
            ' Text, Enabled and Visible change together, so a False flag both greys out and hides
            ' the label.
            UserLabel.Text = userName
            UserLabel.Enabled = flag
            UserLabel.Visible = flag
        End If
    End Sub


    '日時設定
    Protected Sub PutDate(ByVal dt As String)
        If DateLabel.InvokeRequired Then
            DateLabel.Invoke(New PutDateInvoker(AddressOf PutDate), New Object() {dt})
        Else
            DateLabel.Text = dt
        End If
    End Sub
    '時刻セット
    Protected Sub PutTime(ByVal time As String)
        If TimeLabel.InvokeRequired Then
            TimeLabel.Invoke(New PutTimeInvoker(AddressOf PutTime), New Object() {time})
        Else
            TimeLabel.Text = time
        End If
    End Sub


    '画面標題(表示タイトル)
    Protected Sub PutTitleLabel(ByVal titleName As String)
        If TitleLabel.InvokeRequired Then
            TitleLabel.Invoke(New PutTitleLabelInvoker(AddressOf PutTitleLabel), New Object() {titleName})
        Else
            TitleLabel.Text = titleName
        End If
    End Sub

    '画面標題(タイトルバー)
    Protected Sub PutTitleName(ByVal titleName As String)
        ' The caption belongs to the form, so the form's own InvokeRequired decides.
        If Me.InvokeRequired Then
            Me.Invoke(New PutTitleNameInvoker(AddressOf PutTitleName), New Object() {titleName})
        Else
            Me.Text = titleName
        End If
    End Sub


    '画面標題の色設定
    Protected Sub PutTitleColor(ByVal newTitleColor As System.Drawing.Color)
        If TitleLabel.InvokeRequired Then
            TitleLabel.Invoke(New PutTitleColorInvoker(AddressOf PutTitleColor), New Object() {newTitleColor})
        Else
            TitleLabel.ForeColor = newTitleColor
        End If
    End Sub

    '係員情報の設定
    Protected Sub SetUserLabel()
        ' Does nothing for type 4; otherwise the whole method is run on the UI thread through
        ' Invoke when needed.
        If _formType <> 4 Then
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf SetUserLabel))
            Else
                ' With user control on, the label shows the name followed by the id in full-width
                ' brackets: name N and id 001 give "N（001）".
                If User.IsUserControl() Then
                    If User.GetCurrentUserId() IsNot Nothing Then
                        PutUserName(User.GetCurrentUserNameForReceipt() & "（" & User.GetCurrentUserId() & "）", True)
                    Else
                        ' With user control on but no current user, a generic label is shown and
                        ' the change button stays usable.
                        PutUserName("係員", True)
                    End If
                    ' The change button sits just to the right of the user label: Left 100 and
                    ' Width 150 give 250. It is computed after PutUserName, so it uses the label
                    ' as it is after the text change.
                    PutUserChangeButtonLabel(UserLabel.Left + UserLabel.Width, True)
                Else
                    ' With user control off, the label and button are emptied or hidden and
                    ' disabled.
                    PutUserName("", False)
                    PutUserChangeButtonLabel(UserLabel.Left + UserLabel.Width, False)
                End If
            End If
        End If
    End Sub
    '係員変更ボタン設定(Flag True 操作をOnにする)
    Protected Sub PutUserChangeButtonLabel(ByVal leftPos As Integer, ByVal flag As Boolean)
        If UserChangeButtonLabel.InvokeRequired Then
            UserChangeButtonLabel.Invoke(New PutUserChangeButtonLabelInvoker(AddressOf PutUserChangeButtonLabel), New Object() {leftPos, flag})
        Else
            UserChangeButtonLabel.Left = leftPos
            UserChangeButtonLabel.Enabled = flag
            UserChangeButtonLabel.Visible = flag
        End If
    End Sub

    '各ファンクションボタンの文字列初期化
    Private Sub SetButtonTextInvoker()
        ' Marshals the overridable SetButtonText so an override also runs on the UI thread.
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New MethodInvoker(AddressOf SetButtonTextInvoker))
        Else
            SetButtonText()
        End If
    End Sub
    ''' <summary>
    ''' Default captions leave every key blank except F12, which matches the default F12Button_Click
    ''' that closes the screen; an override replaces the whole set.
    ''' </summary>
    Protected Overridable Sub SetButtonText()
        FunctionButtonLabel.F1Text = ""
        FunctionButtonLabel.F2Text = ""
        FunctionButtonLabel.F3Text = ""
        FunctionButtonLabel.F4Text = ""
        FunctionButtonLabel.F5Text = ""
        FunctionButtonLabel.F6Text = ""
        FunctionButtonLabel.F7Text = ""
        FunctionButtonLabel.F8Text = ""
        FunctionButtonLabel.F9Text = ""
        FunctionButtonLabel.F10Text = ""
        FunctionButtonLabel.F11Text = ""
        FunctionButtonLabel.F12Text = "終了"
        FunctionButtonLabel.F13Text = ""
        FunctionButtonLabel.F14Text = ""
        FunctionButtonLabel.F15Text = ""

    End Sub

    ''' <summary>
    ''' Set the caption of one button; the same marshalling pattern repeats for F2 to F15.
    ''' </summary>
    Protected Sub PutF1Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF1Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F1Text = buttonText
        End If
    End Sub
    Protected Sub PutF2Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF2Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F2Text = buttonText
        End If
    End Sub
    Protected Sub PutF3Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF3Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F3Text = buttonText
        End If
    End Sub
    Protected Sub PutF4Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF4Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F4Text = buttonText
        End If
    End Sub
    Protected Sub PutF5Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF5Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F5Text = buttonText
        End If
    End Sub
    Protected Sub PutF6Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF6Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F6Text = buttonText
        End If
    End Sub
    Protected Sub PutF7Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF7Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F7Text = buttonText
        End If
    End Sub
    Protected Sub PutF8Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF8Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F8Text = buttonText
        End If
    End Sub
    Protected Sub PutF9Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF9Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F9Text = buttonText
        End If
    End Sub
    Protected Sub PutF10Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF10Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F10Text = buttonText
        End If
    End Sub
    Protected Sub PutF11Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF11Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F11Text = buttonText
        End If
    End Sub
    Protected Sub PutF12Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF12Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F12Text = buttonText
        End If
    End Sub
    Protected Sub PutF13Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF13Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F13Text = buttonText
        End If
    End Sub
    Protected Sub PutF14Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF14Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F14Text = buttonText
        End If
    End Sub
    Protected Sub PutF15Text(ByVal buttonText As String)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonTextInvoker(AddressOf PutF15Text), New Object() {buttonText})
        Else
            FunctionButtonLabel.F15Text = buttonText
        End If
    End Sub

    'ボタンの操作状態設定(Flag True 操作をOnにする)
    Protected Sub SetButtonEnabled(Optional ByVal flag As Boolean = True)

        ' The whole method is re-run through Invoke on the strip's thread when needed.
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New SetButtonEnabledInvoker(AddressOf SetButtonEnabled), New Object() {flag})
        Else
            ' AndAlso binds tighter than OrElse inside the brackets, so buttons are enabled when
            ' flag is True and either user control is off or a current user id exists.
            If flag AndAlso (User.IsUserControl() AndAlso User.GetCurrentUserId() IsNot Nothing OrElse Not User.IsUserControl()) Then
                FunctionButtonLabel.F1Enabled = True
                FunctionButtonLabel.F2Enabled = True
                FunctionButtonLabel.F3Enabled = True
                FunctionButtonLabel.F4Enabled = True
                FunctionButtonLabel.F5Enabled = True
                FunctionButtonLabel.F6Enabled = True
                FunctionButtonLabel.F7Enabled = True
                FunctionButtonLabel.F8Enabled = True
                FunctionButtonLabel.F9Enabled = True
                FunctionButtonLabel.F10Enabled = True
                FunctionButtonLabel.F11Enabled = True
                FunctionButtonLabel.F12Enabled = True
                FunctionButtonLabel.F13Enabled = True
                FunctionButtonLabel.F14Enabled = True
                FunctionButtonLabel.F15Enabled = True
            Else
                FunctionButtonLabel.F1Enabled = False
                FunctionButtonLabel.F2Enabled = False
                FunctionButtonLabel.F3Enabled = False
                FunctionButtonLabel.F4Enabled = False
                FunctionButtonLabel.F5Enabled = False
                FunctionButtonLabel.F6Enabled = False
                FunctionButtonLabel.F7Enabled = False
                FunctionButtonLabel.F8Enabled = False
                FunctionButtonLabel.F9Enabled = False
                FunctionButtonLabel.F10Enabled = False
                FunctionButtonLabel.F11Enabled = False
                ' F12 stays enabled in the disabled set, so the screen can still be closed by F12
                ' while the other keys are blocked.
                FunctionButtonLabel.F12Enabled = True
                FunctionButtonLabel.F13Enabled = False
                FunctionButtonLabel.F14Enabled = False
                FunctionButtonLabel.F15Enabled = False
            End If

        End If

    End Sub
    ''' <summary>
    ''' Change one button without touching the others; the same pattern repeats for F2 to F15.
    ''' </summary>
    Protected Sub PutF1Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF1Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F1Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF2Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF2Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F2Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF3Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF3Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F3Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF4Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF4Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F4Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF5Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF5Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F5Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF6Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF6Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F6Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF7Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF7Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F7Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF8Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF8Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F8Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF9Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF9Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F9Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF10Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF10Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F10Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF11Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF11Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F11Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF12Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF12Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F12Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF13Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF13Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F13Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF14Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF14Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F14Enabled = isEnabled
        End If
    End Sub
    Protected Sub PutF15Enabled(ByVal isEnabled As Boolean)
        If FunctionButtonLabel.InvokeRequired Then
            FunctionButtonLabel.Invoke(New PutFunctionButtonEnabledInvoker(AddressOf PutF15Enabled), New Object() {isEnabled})
        Else
            FunctionButtonLabel.F15Enabled = isEnabled
        End If
    End Sub

    '日時やフォーム自体の表示に関する処理
    Private Sub SetDateTime(ByVal curDT As Date)

        Try
            ' Type 3 gets no date or time text; any exception from formatting or setting is
            ' swallowed, so a failed tick leaves the labels as they were.
            If _formType <> 3 Then
                'メニュー(かおすまっぷ画面)の場合は表示しない
                PutDate(curDT.ToString("yyyy年MM月dd日（ddd）"))
                ' The date format uses ddd, so the day name follows the current culture's
                ' abbreviations.
                PutTime(curDT.ToString("HH時mm分ss秒"))
            End If


        Catch ex As Exception
        End Try
    End Sub


    'カーソルを設定(InvokeRequired対応)
    Protected Sub SetCursor(ByVal newCursor As Cursor)
        ' Sets the cursor of the whole form, marshalled like the label helpers.
        If Me.InvokeRequired Then
            Me.Invoke(New SetCursorInvoker(AddressOf SetCursor), New Object() {newCursor})
        Else
            Me.Cursor = newCursor
        End If

    End Sub

    '画面下ステータスバーへの書き込み(InvokeRequired対応)
    Protected Sub WriteStatusBar(ByVal message As String, ByVal textColor As System.Drawing.Color, Optional ByVal index As Integer = 1)
        If Me.InvokeRequired Then
            Me.Invoke(New WriteStatusBarCallback(AddressOf WriteStatusBar), New Object() {message, textColor, index})
        Else
            ' Index 2 writes the second status label; 1, the default, and every other value write
            ' the first.
            If index = 2 Then
                MenuToolStripStatusLabel2.ForeColor = textColor
                MenuToolStripStatusLabel2.Text = message
            Else
                MenuToolStripStatusLabel.ForeColor = textColor
                MenuToolStripStatusLabel.Text = message
            End If
            ' Refresh repaints at once, so the message shows even while the UI thread stays busy
            ' after this call.
            Me.Refresh()
        End If
    End Sub


#Region "画面の大きさ変更時に各画面で処理を行う必要がある場合はオーバーライドして実行する処理を記述"

    Private Sub StatusStrip_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusStrip.DoubleClick
        ' The debug form opens only on a double-click while Shift is recorded as held.
        If _shiftFlag Then
            DebugForm.ShowForm()
        End If
    End Sub
    '--------------------------------------------------------------------------------------------------------
    'リサイズ時の処理
    '--------------------------------------------------------------------------------------------------------
    'リサイズ時の処理
    Private Sub SetSize(ByVal frm As Control)

        '画面サイズを取得
        Dim formSize As System.Drawing.Size = frm.ClientSize

        'ラベル類非表示
        SetVisible(False)

        'サイズ設定
        If _formType <> 3 Then

            ' Right-aligns the date, time and header button with a 12-pixel margin: client width
            ' 1024 and DateLabel width 200 give Left 812.
            DateLabel.Left = formSize.Width - 12 - DateLabel.Width
            TimeLabel.Left = formSize.Width - 12 - TimeLabel.Width
            ScreenButtonLabel.Left = formSize.Width - 12 - ScreenButtonLabel.Width

            ' The title keeps a 12-pixel margin on each side.
            TitleLabel.Width = formSize.Width - 24

        Else
            ' Type 3 reserves 315 plus 6 more pixels on the right: client width 1280 gives 1280 -
            ' 24 - 321 = 935.
            TitleLabel.Width = formSize.Width - 24 - 315 - 6

            ' Aligns the header button's right edge with the title's right edge: 935 + 12 - 100 =
            ' 847 for a button 100 pixels wide.
            ScreenButtonLabel.Left = TitleLabel.Width + 12 - ScreenButtonLabel.Width

        End If


        ' Type 1 keeps the Top set by FormType instead of being pinned to the bottom.
        If _formType <> 1 Then
            ' Places the strip 3 pixels above the status strip: height 768, status 22 and strip 89
            ' give 768 - 22 - 89 - 3 = 654.
            FunctionButtonLabel.Top = formSize.Height - StatusStrip.Height - FunctionButtonLabel.Height - 3
        End If
        ' The strip always takes the title's width, including the narrower type 3 width.
        FunctionButtonLabel.Width = TitleLabel.Width

        '各画面オーバーライドで処理を行う必要がある場合は下記を記述
        SetSizeWith(frm)

        'ラベル類表示
        SetVisible(True)

        ' The per-screen SetSizeWith hook runs while the labels are hidden, then everything is
        ' shown again and repainted before layout is performed.
        Me.Invalidate()

        '再描画
        PerformLayout()
    End Sub
    '空き領域の高さを取得
    Protected Function GetFreeHeight() As Integer
        ' Adds the heights of the fixed bands plus the 9- and 3-pixel margins: labels of 20, 20,
        ' 20 and 40, a strip of 89 and a status strip of 22 give 223.
        Return 9 + StoreLabel.Height + TerminalLabel.Height + UserLabel.Height + TitleLabel.Height + FunctionButtonLabel.Height + 3 + StatusStrip.Height
    End Function

    'リサイズ時の処理
    '各画面でオーバーライドして処理を行う必要がある場合は下記を記述
    Protected Overridable Sub SetSizeWith(ByVal frm As Control)
    End Sub
    'リサイズ時の処理
    Private Sub SetVisible(ByVal flag As Boolean)
        ' Types 3 and 4 never show the store and terminal labels through this method.
        If _formType <> 3 AndAlso _formType <> 4 Then
            StoreLabel.Visible = flag
            TerminalLabel.Visible = flag
        End If
        ' With user control on, the user label and change button follow flag except in type 4.
        If User.IsUserControl Then
            If _formType <> 4 Then
                UserLabel.Visible = flag
                UserChangeButtonLabel.Visible = flag
            End If

        Else
            ' With user control off, both are forced hidden whatever flag is, so showing labels
            ' after a resize does not bring them back.
            If _formType <> 4 Then
                If UserLabel.Visible Then
                    UserLabel.Visible = False
                End If
                If UserChangeButtonLabel.Visible Then
                    UserChangeButtonLabel.Visible = False
                End If
            End If

        End If
        ' Type 3 leaves date and time alone; type 4 shows only the date.
        If _formType <> 3 Then

            DateLabel.Visible = flag

            If _formType <> 4 Then
                TimeLabel.Visible = flag
            End If

        End If

        ' Type 4 leaves the header button hidden.
        If _formType <> 4 Then
            ScreenButtonLabel.Visible = flag
        End If


        ' Type 3 leaves the title hidden, as FormType 3 set it.
        If _formType <> 3 Then
            TitleLabel.Visible = flag
        End If

        ' Type 4 leaves the function button visibility untouched.
        If _formType <> 4 Then
            FunctionButtonLabel.F1Visible = flag
            FunctionButtonLabel.F2Visible = flag
            FunctionButtonLabel.F3Visible = flag
            FunctionButtonLabel.F4Visible = flag
            FunctionButtonLabel.F5Visible = flag
            FunctionButtonLabel.F6Visible = flag
            FunctionButtonLabel.F7Visible = flag
            FunctionButtonLabel.F8Visible = flag
            FunctionButtonLabel.F9Visible = flag
            FunctionButtonLabel.F10Visible = flag
            FunctionButtonLabel.F11Visible = flag
            FunctionButtonLabel.F12Visible = flag
            FunctionButtonLabel.F13Visible = flag
            FunctionButtonLabel.F14Visible = flag
            FunctionButtonLabel.F15Visible = flag
        End If

        ' The status strip follows flag in every type.
        StatusStrip.Visible = flag

        ' Lets derived screens hide and show their own controls in step with the base labels.
        SetVisibleWith(flag)

    End Sub
    '各画面オーバーライドで処理を行う必要がある場合は下記を記述
    Protected Overridable Sub SetVisibleWith(ByVal flag As Boolean)

    End Sub
#End Region


#Region "ボタン操作"
    '------------------------------------------------------------------------------------------------------------
    Protected Overridable Sub UserChangeButton_Click()
        ' Checks Enabled again because the keyboard and mouse paths can both call this override.
        If UserChangeButtonLabel.Enabled Then
            ' Only an OK result from the user input box changes anything.
            If InputUserForm1.ShowBox(Me) = BaseSmallForm1.ButtonType.OK Then
                ' Refreshes the user label on every open form of this base type, not just this
                ' one.
                For Each f As Form In System.Windows.Forms.Application.OpenForms
                    If TypeOf (f) Is BaseFButtonForm1 Then
                        Dim frm1 As BaseFButtonForm1 = CType(f, BaseFButtonForm1)
                        frm1.SetUserLabel()
                        ' When a user is now set, SetButtonEnabled() with its default True enables
                        ' every function button on each such form, whatever state it had before.
                        If Not (User.GetCurrentUserId() Is Nothing) Then
                            frm1.SetButtonEnabled()
                        End If
                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' The default sends the display to ScreenControl's screen; derived screens may override it.
    ''' </summary>
    Protected Overridable Sub ScreenButton_Click()
        'スクリーンセーバーに移動(タッチパネル対応)
        ScreenControl.ShowScreen()

    End Sub

#Region "従来の非表示ボタン"
    'F1ボタンを押したときに実行する処理
    Protected Overridable Sub F1Button_Click()
    End Sub
    'F2ボタンを押したときに実行する処理
    Protected Overridable Sub F2Button_Click()
    End Sub
    'F3ボタンを押したときに実行する処理
    Protected Overridable Sub F3Button_Click()
    End Sub
    'F4ボタンを押したときに実行する処理
    Protected Overridable Sub F4Button_Click()
    End Sub
    'F5ボタンを押したときに実行する処理
    Protected Overridable Sub F5Button_Click()
    End Sub
    'F6ボタンを押したときに実行する処理
    Protected Overridable Sub F6Button_Click()
    End Sub
    'F7ボタンを押したときに実行する処理
    Protected Overridable Sub F7Button_Click()
    End Sub
    'F8ボタンを押したときに実行する処理
    Protected Overridable Sub F8Button_Click()
    End Sub
    'F9ボタンを押したときに実行する処理
    Protected Overridable Sub F9Button_Click()
    End Sub
    'F10ボタンを押したときに実行する処理
    Protected Overridable Sub F10Button_Click()
    End Sub
    'F11ボタンを押したときに実行する処理
    Protected Overridable Sub F11Button_Click()
    End Sub
    'F12ボタンを押したときに実行する処理
    Protected Overridable Sub F12Button_Click()
        ' The default closes the screen through CloseForm, which sets _finishFlag so FormClosing
        ' lets the close through.
        CloseForm()
    End Sub

    ''' <summary>
    ''' F13 to F15 have no default action.
    ''' </summary>
    Protected Overridable Sub F13Button_Click()
    End Sub
    Protected Overridable Sub F14Button_Click()
    End Sub
    Protected Overridable Sub F15Button_Click()
    End Sub
#End Region

#End Region

#Region "入力値の制限"

    ''' <summary>
    ''' Keeps only the ASCII digits of str, in order: "a1-2b3" gives "123".
    ''' </summary>
    Protected Function GetOnlyDigit(ByVal str As String) As String
        Dim rtntemp As String = ""
        Dim chrTemp As String = Nothing

        ' An empty string returns "" without looping; a Nothing argument throws
        ' NullReferenceException on Length.
        If str.Length > 0 Then
            For i As Integer = 0 To str.Length - 1
                chrTemp = str.Substring(i, 1)
                ' Each single character is compared with "0" to "9", so full-width digits and
                ' other numerals are dropped.
                If chrTemp = "0" _
                Or chrTemp = "1" _
                Or chrTemp = "2" _
                Or chrTemp = "3" _
                Or chrTemp = "4" _
                Or chrTemp = "5" _
                Or chrTemp = "6" _
                Or chrTemp = "7" _
                Or chrTemp = "8" _
                Or chrTemp = "9" Then
                    ' Digits are appended in their original order; no sign or decimal point is
                    ' kept.
                    rtntemp = rtntemp & chrTemp
                End If
            Next i
        End If
        Return rtntemp
    End Function

#End Region


End Class
