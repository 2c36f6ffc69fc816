' Keeps one shared touch-key window that parent forms open, reposition and refresh through shared
' methods, each of which first marshals to the form's UI thread with Invoke when needed.
' ShowForm(parent) must run first: it binds the 48 key labels and 10 page labels into shared
' arrays, loads the panel rows from DB and only then shows the window. The showFlag bits decide
' what a later ShowForm() does: bit 1 means the window was shown once, bit 2 that it is visible
' now, and bit 4 is also tested. SetForm recreates a disposed instance and clears showFlag, so the
' next call starts again from the first-show path.
Partial Public NotInheritable Class TouchForm
    Inherits BaseSmallForm2

    ''' <summary>
    ''' Returns IntPtr.Zero when no instance exists; otherwise it returns the instance's h field.
    ''' </summary>
    <System.ComponentModel.DefaultValue(0L)> _
    Public Shared ReadOnly Property WindowHandle() As IntPtr
        Get
            If Not _instance Is Nothing Then
                Return _instance.h
            Else
                Return IntPtr.Zero
            End If
        End Get
    End Property

    ''' <summary>
    ''' Created when the class is first used; SetForm replaces it once it has been disposed.
    ''' </summary>
    Private Shared _instance As New TouchForm

    ''' <summary>
    ''' Cleared at the start of ShowForm(parent), which returns 0 only if this is 1 by the end of
    ''' that call.
    ''' </summary>
    Private Shared okFlag As Integer = 0

    Private Shared touchPanelDR() As DataRow = Nothing
    Private Shared touchDR As DataRow = Nothing

    ''' <summary>
    ''' Filled in row-major order from the designer labels named
    ''' ButtonLabel&lt;row&gt;&lt;column&gt;, 6 rows by 8 columns; for example, ButtonLabel34 lands
    ''' at (3-1)*8+(4-1) = 19.
    ''' </summary>
    Private Shared buttonLabels(47) As ButtonLabel
    Private Shared pageLabel(9) As ButtonLabel

    ''' <summary>
    ''' Bit 1 is set on the first show, bit 2 while the window is visible, and bit 4 is only tested
    ''' here.
    ''' </summary>
    Private Shared showFlag As Integer = 0

    Private Sub OnUserTouch(ByVal val1 As Double, ByVal val2 As String)
        RaiseEvent UserTouch(val1, val2)
    End Sub

    Private Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' A new instance gets showFlag 0, so the next ShowForm() call takes the first-show branch of
    ''' SetWindowShow.
    ''' </summary>
    Protected Shared Sub SetForm()
        If _instance Is Nothing OrElse _instance.IsDisposed() Then
            _instance = New TouchForm
            showFlag = 0
        End If
    End Sub

    Public Shared Function ShowForm() As Integer
        SetForm()

        ' Worked through the bits: when bits 1 and 2 are not both set (values 0 to 2), the window
        ' is shown; when both are set, bit 4 chooses between moving the window (while cnt is under
        ' 50) and only activating it.
        If (showFlag And 3) <= 2 Then
            SetWindowShow()
        ElseIf (showFlag And 4) Then
            If _instance.cnt < 50 Then
                ChangeWindowLocation()
                SetCounter()
            Else
                SetActive()
                SetCounter()
            End If
        ElseIf (showFlag And 3) = 3 Then
            SetActive()
            SetCounter()
        End If
    End Function

    ''' <summary>
    ''' Focus and Select must run on the form's thread, so a call from another thread re-enters
    ''' through Invoke and returns.
    ''' </summary>
    Protected Shared Sub SetActive()
        If _instance.InvokeRequired Then
            _instance.Invoke(New MethodInvoker(AddressOf SetActive))
            Return
        End If

        _instance.Focus()
        _instance.Select()
    End Sub

    Protected Shared Sub SetWindowShow()

        If _instance.InvokeRequired Then
            _instance.Invoke(New MethodInvoker(AddressOf SetWindowShow))
            Return
        End If

        ' On the first show, the foreground window is read before Show, so targetWindowHandle
        ' holds the window that was active before this one. Later shows after a hide skip that
        ' capture.
        If (showFlag And 1) = 0 Then
            _instance.targetWindowHandle = GetForegroundWindow()
            _instance.Timer1.Enabled = True
            _instance.WindowState = FormWindowState.Normal
            showFlag = showFlag Or 1 Or 2
            _instance.Show()
        ElseIf (showFlag And 2) = 0 Then
            _instance.Timer1.Enabled = True
            showFlag = showFlag Or 2
            _instance.Show()
        End If
    End Sub

    ''' <summary>
    ''' Moves the window to the screen after the one stored as 1-based in config and stores the new
    ''' index. With two screens and a stored value of 1, it moves to AllScreens(1) and stores 2. On
    ''' the next call, 2 is not below the count of 2, so it wraps to screen 0 and stores 1.
    ''' </summary>
    Protected Shared Sub ChangeWindowLocation()
        If _instance.InvokeRequired Then
            _instance.Invoke(New MethodInvoker(AddressOf ChangeWindowLocation))
            Return
        End If

        Dim location As Integer

        location = Config.GetSubTouchDisplayLocation()

        If location >= 0 AndAlso Screen.AllScreens.Length > 1 Then
            If location < Screen.AllScreens.Length Then
                ' A stored value of 0 would map back to the first screen, so it is bumped to the
                ' second.
                If location = 0 Then location = 1
            Else
                location = 0
            End If

            _instance.SetLocation(Screen.AllScreens(location).Bounds.Location)
            Config.PutSubTouchDisplayLocation(location + 1)
        Else
            Dim i As Integer
            Dim changeFlag As Integer = 0

            If Screen.AllScreens.Length > 1 Then
                For i = 0 To Screen.AllScreens.Length - 1
                    If Screen.AllScreens(i).Bounds.Width = 1024 AndAlso _
                       Screen.AllScreens(i).Bounds.Height = 600 Then

                        _instance.SetLocation(Screen.AllScreens(i).Bounds.Location)
                        Config.PutSubTouchDisplayLocation(i + 1)
                        changeFlag = 1
                        Exit For
                    End If
                Next
            End If

            If changeFlag = 0 Then
                _instance.SetLocation(New Point(Screen.AllScreens(0).Bounds.Width - _instance.Width, _
                                                Screen.AllScreens(0).Bounds.Height - _instance.Height))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Although it is an instance method, it always moves the shared instance. The point is passed
    ''' to Invoke in a one-element array.
    ''' </summary>
    Protected Sub SetLocation(ByVal location As Point)
        If _instance.InvokeRequired Then
            _instance.Invoke(New SetLocationInvoker(AddressOf SetLocation), New Object(0) {location})
        Else
            _instance.Location = location
        End If
    End Sub

    ''' <summary>
    ''' Unlike ChangeWindowLocation, this places the window on the stored screen without advancing
    ''' it. With a stored value of 2 and two monitors, it uses AllScreens(1). A value of 0, or one
    ''' past the monitor count, falls back to the 1024x600 search and then to the bottom-right
    ''' corner.
    ''' </summary>
    Protected Overrides Sub LoadedForm()
        Dim location As Integer

        location = Config.GetSubTouchDisplayLocation()
        If location > 0 AndAlso SystemInformation.MonitorCount > 1 AndAlso _
           location <= SystemInformation.MonitorCount Then

            Me.SetLocation(Screen.AllScreens(location - 1).Bounds.Location)
        Else
            Dim sc As Screen
            Dim changeFlag As Integer = 0

            If SystemInformation.MonitorCount > 1 Then
                For Each sc In Screen.AllScreens
                    If sc.Bounds.Width = 1024 AndAlso _
                       sc.Bounds.Height = 600 Then

                        Me.SetLocation(sc.Bounds.Location)
                        changeFlag = 1
                        Exit For
                    End If
                Next
            End If

            If changeFlag = 0 Then
                Me.SetLocation(New Point(Screen.AllScreens(0).Bounds.Width - _instance.Width, _
                                         Screen.AllScreens(0).Bounds.Height - _instance.Height))
            End If
        End If

        ' Set after placement, so the window stays above other windows with a fixed border.
        _instance.TopMost = True
        _instance.FormBorderStyle = FormBorderStyle.Fixed3D
    End Sub

    ''' <summary>
    ''' Binds the label arrays, resets to page 1 and loads the panel, then shows the window only
    ''' when a stored screen exists. Otherwise it just raises UserTouch with -10. It hands
    ''' activation back to the parent in both cases.
    ''' </summary>
    Public Shared Function ShowForm(ByVal parent As Form) As Integer
        Dim retc As Integer = 1

        okFlag = 0

        _parent = parent

        SetForm()
        _instance.monitor = 1

        With _instance
            .pageTab = 1
            .ButtonLabelRad11.RadioButtonState = True
            .ButtonLabelRad12.RadioButtonState = False
            .page = 1

            buttonLabels(0) = .ButtonLabel11
            buttonLabels(1) = .ButtonLabel12
            buttonLabels(2) = .ButtonLabel13
            buttonLabels(3) = .ButtonLabel14
            buttonLabels(4) = .ButtonLabel15
            buttonLabels(5) = .ButtonLabel16
            buttonLabels(6) = .ButtonLabel17
            buttonLabels(7) = .ButtonLabel18
            buttonLabels(8) = .ButtonLabel21
            buttonLabels(9) = .ButtonLabel22
            buttonLabels(10) = .ButtonLabel23
            buttonLabels(11) = .ButtonLabel24
            buttonLabels(12) = .ButtonLabel25
            buttonLabels(13) = .ButtonLabel26
            buttonLabels(14) = .ButtonLabel27
            buttonLabels(15) = .ButtonLabel28
            buttonLabels(16) = .ButtonLabel31
            buttonLabels(17) = .ButtonLabel32
            buttonLabels(18) = .ButtonLabel33
            buttonLabels(19) = .ButtonLabel34
            buttonLabels(20) = .ButtonLabel35
            buttonLabels(21) = .ButtonLabel36
            buttonLabels(22) = .ButtonLabel37
            buttonLabels(23) = .ButtonLabel38
            buttonLabels(24) = .ButtonLabel41
            buttonLabels(25) = .ButtonLabel42
            buttonLabels(26) = .ButtonLabel43
            buttonLabels(27) = .ButtonLabel44
            buttonLabels(28) = .ButtonLabel45
            buttonLabels(29) = .ButtonLabel46
            buttonLabels(30) = .ButtonLabel47
            buttonLabels(31) = .ButtonLabel48
            buttonLabels(32) = .ButtonLabel51
            buttonLabels(33) = .ButtonLabel52
            buttonLabels(34) = .ButtonLabel53
            buttonLabels(35) = .ButtonLabel54
            buttonLabels(36) = .ButtonLabel55
            buttonLabels(37) = .ButtonLabel56
            buttonLabels(38) = .ButtonLabel57
            buttonLabels(39) = .ButtonLabel58
            buttonLabels(40) = .ButtonLabel61
            buttonLabels(41) = .ButtonLabel62
            buttonLabels(42) = .ButtonLabel63
            buttonLabels(43) = .ButtonLabel64
            buttonLabels(44) = .ButtonLabel65
            buttonLabels(45) = .ButtonLabel66
            buttonLabels(46) = .ButtonLabel67
            buttonLabels(47) = .ButtonLabel68

            pageLabel(0) = .ButtonLabelRad1
            pageLabel(1) = .ButtonLabelRad2
            pageLabel(2) = .ButtonLabelRad3
            pageLabel(3) = .ButtonLabelRad4
            pageLabel(4) = .ButtonLabelRad5
            pageLabel(5) = .ButtonLabelRad6
            pageLabel(6) = .ButtonLabelRad7
            pageLabel(7) = .ButtonLabelRad8
            pageLabel(8) = .ButtonLabelRad9
            pageLabel(9) = .ButtonLabelRad10

            ' The key texts are drawn only when loading the panel returns 0. The register buttons
            ' and the page highlight are updated either way.
            If DB.GetTouchPanel(touchPanelDR) = 0 Then
                .UpdatePageButton()
                .UpdateButton()
            End If

            .UpdateRegiButton()

            ' With page set to 1 just above, this highlights pageLabel(0), ButtonLabelRad1.
            pageLabel(.page - 1).ButtonBorderStyle = Border3DStyle.RaisedOuter
            pageLabel(.page - 1).RadioButtonState = True

            If Config.GetSubTouchDisplayLocation() > 0 Then
                TouchForm.ShowForm()
            Else
                _instance.OnUserTouch(-10, Nothing)
            End If

            ' Activation is marshalled to the parent's own thread when the call comes from another
            ' thread.
            If Not parent Is Nothing Then
                If parent.InvokeRequired Then
                    parent.Invoke(New MethodInvoker(AddressOf parent.Activate))
                Else
                    parent.Activate()
                End If
            End If

        End With

        If okFlag = 1 Then
            retc = 0
        End If

        Return retc
    End Function

    ''' <summary>
    ''' Reloads the touch keys from touch.mdb and redraws the panel after a master change. Nothing
    ''' is drawn until ShowForm(parent) has bound the key arrays.
    ''' </summary>
    Public Shared Sub UpdateForm()
        ' An unset pageLabel(0) means ShowForm(parent) has not run, so the arrays are still empty.
        If _instance.IsDisposed OrElse pageLabel(0) Is Nothing Then Return
        If _instance.InvokeRequired Then
            _instance.Invoke(New MethodInvoker(AddressOf UpdateForm))
            Return
        End If

        If DB.GetTouchPanel(touchPanelDR) = 0 Then
            _instance.UpdatePageButton()
            _instance.UpdateButton()
        End If
    End Sub

    ''' <summary>
    ''' Redraws the register buttons after their texts have been set again.
    ''' </summary>
    Public Shared Sub UpdateFormRegButton()
        If _instance.IsDisposed Then Return
        If _instance.InvokeRequired Then
            _instance.Invoke(New MethodInvoker(AddressOf UpdateFormRegButton))
            Return
        End If

        _instance.UpdateRegiButton()
    End Sub

    ''' <summary>
    ''' Returns focus to whichever register form POSMenuForm reports as on top, if it is not
    ''' minimized. Otherwise it goes to the stored parent.
    ''' </summary>
    Private Sub PutParentActivate()
        If _parent Is Nothing Then Return

        If _parent.InvokeRequired Then
            _parent.Invoke(New MethodInvoker(AddressOf PutParentActivate))
            Return
        End If

        If POSMenuForm.TopForm Is RegisterForm1 AndAlso _
           RegisterForm1.WindowState <> FormWindowState.Minimized Then
            RegisterForm1.Activate()
            RegisterForm1.BringToFront()
        ElseIf POSMenuForm.TopForm Is RegisterForm2 AndAlso _
               RegisterForm2.WindowState <> FormWindowState.Minimized Then
            RegisterForm2.BringToFront()
            RegisterForm2.Activate()
        ElseIf POSMenuForm.TopForm Is PartnerRegisterForm AndAlso _
               PartnerRegisterForm.WindowState <> FormWindowState.Minimized Then
            PartnerRegisterForm.Activate()
        Else
            _parent.Activate()
        End If
    End Sub

    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If ScreenForm.IsOpen() Then Return
    End Sub

    ''' <summary>
    ''' Closing disposes the form, and the next SetForm call then builds a new one.
    ''' </summary>
    Protected Overrides Sub EscapeKeyPress()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Clearing only bit 2 makes the next ShowForm() call show the window again without recapturing
    ''' the target window.
    ''' </summary>
    Protected Overrides Sub HidedForm()
        OnUserTouch(0, Nothing)

        If showFlag And 2 Then
            showFlag = showFlag Xor 2
        End If

    End Sub

    ''' <summary>
    ''' Touching an empty area of the form gives the input focus back to the register or parent
    ''' form.
    ''' </summary>
    Private Sub TouchForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        If ScreenForm.IsOpen() Then Return

        PutParentActivate()
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim param As CreateParams = MyBase.CreateParams
            ' &H80 is the Win32 tool-window extended style, which keeps the window off the
            ' taskbar.
            param.ExStyle = param.ExStyle Or &H80

            Return param
        End Get
    End Property

    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' &H21 (mouse-activate) is answered with 3 (no-activate), so touches never take focus from
        ' the parent. Caption presses are dropped before the base handler, so the window cannot be
        ' dragged, maximized or given a system menu from its title bar.
        If m.Msg = &H21 Then
            m.Result = New IntPtr(3)

            Return
            ' システムメニューが表示されてしまうので抑止する
        ElseIf (m.Msg = &HA1 AndAlso m.WParam.ToInt32 = 2) OrElse _
               (m.Msg = &HA3 AndAlso m.WParam.ToInt32 = 2) OrElse _
               (m.Msg = &HA4 AndAlso m.WParam.ToInt32 = 2) Then
            Return

        Else
            ' A &H112 system command resets the ScreenControl non-touch time to 0 before the base
            ' handler processes it.
            If m.Msg = &H112 Then
                ScreenControl.SetNonTouchTime(0)
            End If

        End If

        ' Every message except &H21 and caption presses (&HA1, &HA3, &HA4 with wParam 2,
        ' HTCAPTION) reaches the base handler.
        MyBase.WndProc(m)
    End Sub

End Class
