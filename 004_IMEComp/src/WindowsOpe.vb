Imports System.Reflection

''' <summary>
''' OS operations: key input to the focused window, and shut-down and reboot of Windows.
''' </summary>
Public Class WindowsOpe
    Private Declare Function ExitWindowsEx Lib "user32.dll" (ByVal uFlags As Integer, ByVal dwReserved As Integer) As Integer
    Private Declare Sub keybd_event Lib "user32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)

    Private Const EWX_SHUTDOWN As Integer = 1
    Private Const EWX_REBOOT As Integer = 2
    Private Const EWX_FORCE As Integer = 4
    Private Const EWX_POWEROFF As Integer = 8
    Private Const KEYEVENTF_KEYUP As Integer = 2

    Public Shared Function ExitWindowsExForce(ByVal force As Boolean) As Integer
        Return ExitWindowsEx(EWX_SHUTDOWN Or EWX_POWEROFF Or If(force, EWX_FORCE, 0), 0)
    End Function

    Public Shared Function RebootWindowsExForce(ByVal force As Boolean) As Integer
        Return ExitWindowsEx(EWX_REBOOT Or If(force, EWX_FORCE, 0), 0)
    End Function

    ''' <summary>
    ''' Presses the keys in order and releases them in reverse, into the window that has the focus.
    ''' Mono has no keybd_event, so there they go through the queue of its own SendKeys, which
    ''' types them as X keys; Pause and Packet have none, so their KeyDown is raised on the focused
    ''' control's form (KeyPreview) and then on the control, as Windows delivers it.
    ''' </summary>
    Private Shared Sub SendVirtualKeys(ByVal ParamArray keyCodes() As Keys)
        Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Static
        Dim xplatUI As Type = GetType(SendKeys).Assembly.GetType("System.Windows.Forms.XplatUI")
        If xplatUI Is Nothing Then
            For i As Integer = 0 To (keyCodes.Length * 2 - 1)
                keybd_event(CByte(keyCodes(If(i < keyCodes.Length, i, keyCodes.Length * 2 - 1 - i))), 0, If(i < keyCodes.Length, 0, KEYEVENTF_KEYUP), 0)
            Next
            Return
        End If
        Dim focused As Control = Control.FromHandle(DirectCast(xplatUI.GetMethod("GetFocus", flags).Invoke(Nothing, Nothing), IntPtr))
        If focused Is Nothing Then Return
        Dim key As Keys = keyCodes(keyCodes.Length - 1)
        If key = Keys.Pause OrElse key = Keys.Packet Then
            Dim e As New KeyEventArgs(key Or If(Array.IndexOf(keyCodes, Keys.ControlKey) >= 0, Keys.Control, Keys.None) Or If(Array.IndexOf(keyCodes, Keys.ShiftKey) >= 0, Keys.Shift, Keys.None))
            Dim onKeyDown As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim form As Form = focused.FindForm()
            If form IsNot Nothing AndAlso form.KeyPreview AndAlso form IsNot focused Then onKeyDown.Invoke(form, New Object() {e})
            If Not e.Handled Then onKeyDown.Invoke(focused, New Object() {e})
            Return
        End If
        Dim addVKey As MethodInfo = GetType(SendKeys).GetMethod("AddVKey", flags, Nothing, New Type() {GetType(Integer), GetType(Boolean)}, Nothing)
        For i As Integer = 0 To (keyCodes.Length * 2 - 1)
            addVKey.Invoke(Nothing, New Object() {CInt(keyCodes(If(i < keyCodes.Length, i, keyCodes.Length * 2 - 1 - i))), i < keyCodes.Length})
        Next
        Dim queue As Queue = DirectCast(GetType(SendKeys).GetField("keys", flags).GetValue(Nothing), Queue)
        xplatUI.GetMethod("SendInput", flags).Invoke(Nothing, New Object() {focused.Handle, queue})
        queue.Clear()
    End Sub

    ''' <summary>
    ''' val is the character code of a digit, which is also its key code.
    ''' </summary>
    Public Shared Sub SendKeyInputVal(ByRef val As Integer)
        SendVirtualKeys(CType(val, Keys))
    End Sub

    Public Shared Sub SendKeyInputEnter()
        SendVirtualKeys(Keys.Return)
    End Sub

    Public Shared Sub SendKeyInputBS()
        SendVirtualKeys(Keys.Back)
    End Sub

    Public Shared Sub SendKeyInputCtrlU()
        SendVirtualKeys(Keys.ControlKey, Keys.U)
    End Sub

    Public Shared Sub SendKeyInputPause()
        SendVirtualKeys(Keys.Pause)
    End Sub

    ''' <summary>
    ''' Ctrl+Shift+Packet: the register form takes it as a press on its touch panel.
    ''' </summary>
    Public Shared Sub SendKeyInputTouchPanel()
        SendVirtualKeys(Keys.ControlKey, Keys.ShiftKey, Keys.Packet)
    End Sub
End Class
