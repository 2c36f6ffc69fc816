''' <summary>
''' Single debug window that shows log text, with the newest text at the top and the length capped
''' near 30000 characters, and that can be written to from any thread through its shared methods,
''' which marshal to the UI thread. While it is shown, a timer tracks the foreground window and
''' attaches this form's input thread to that window's thread. When this form itself becomes
''' foreground, the timer gives focus back to the last tracked window. Resizing keeps the text box
''' filling the client area.
''' </summary>
Public Class DebugForm
	Inherits System.Windows.Forms.Form
	Private Shared _instance As New DebugForm
#Region "追加"
	''' <summary>
	''' Set by ShowForm before the timer starts, so the first tick uses the window that was in front
	''' when the form was opened.
	''' </summary>
	Private targetWindowHandle As IntPtr = IntPtr.Zero '対象のフォーム
	<System.Runtime.InteropServices.DllImport("user32.dll")> _
	Private Shared Function GetForegroundWindow() As IntPtr
	End Function

	<System.Runtime.InteropServices.DllImport("user32.dll")> _
	Private Shared Function SetForegroundWindow(hWnd As IntPtr) As Integer
	End Function

	'Windows API(C言語）の呼び出し
	<System.Runtime.InteropServices.DllImport("user32.dll")> _
	Private Shared Function GetWindowThreadProcessId( _
	 ByVal hwnd As IntPtr, _
	 ByRef lpdwProcessId As Integer _
	) As Integer
	End Function
	<System.Runtime.InteropServices.DllImport("user32.dll")> _
	Private Shared Function AttachThreadInput( _
	 ByVal idAttach As Integer, _
	 ByVal idAttachTo As Integer, _
	 ByVal fAttach As Boolean _
	) As Boolean
	End Function
#End Region

	Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
		'プロセスＩＤを取得
		Static iPId As Integer = GetWindowThreadProcessId(Me.Handle, 0)
		Static sid_Old As IntPtr = IntPtr.Zero
		Static attachedTid As Integer = 0

		Static fst As Integer = 1

		' The first tick skips polling and uses the handle that ShowForm stored.
		If fst = 1 Then
			fst = 0
		Else
			targetWindowHandle = GetForegroundWindow()
		End If

		' If focus moves to this form, it is handed back to the last tracked window, for example
		' window A, so typing keeps going to A.
		If targetWindowHandle = Me.Handle AndAlso sid_Old <> IntPtr.Zero Then
			SetForegroundWindow(sid_Old)
		Else
			' When the foreground window changes, the input link to the old window's thread is
			' dropped before a link to the new thread is made, so at most one thread is attached
			' at a time.
			If targetWindowHandle <> sid_Old Then
				If attachedTid <> 0 Then
					AttachThreadInput(iPId, attachedTid, False)
				End If
				attachedTid = GetWindowThreadProcessId(targetWindowHandle, 0)
				AttachThreadInput(iPId, attachedTid, True)
				sid_Old = targetWindowHandle
			End If
		End If

	End Sub

	Public Overloads Shared Function ShowForm() As Integer
		' Closing a form disposes it, so a closed window is replaced with a new one.
		If _instance Is Nothing OrElse _instance.IsDisposed Then
			_instance = New DebugForm
		End If
		_instance.targetWindowHandle = GetForegroundWindow()
		If Not _instance.Timer1.Enabled Then
			_instance.Timer1.Enabled = True
		End If
		' The flag is set before Show so that OnResize starts resizing the text box once the form
		' is displayed.
		_instance._initializedComponentFlag = True
		_instance.Show()
	End Function

	''' <summary>
	''' A maximized form is resized at once; in the normal state a drag is handled once in ResizeEnd
	''' instead of at every OnResize.
	''' </summary>
	Protected Overrides Sub OnResize(ByVal e As EventArgs)
		If Me.WindowState = FormWindowState.Maximized Then
			SetSize()
		ElseIf _initializedComponentFlag AndAlso _
		 Me.WindowState = FormWindowState.Normal AndAlso _
		 Not _resizingFlag Then
			SetSize()
		End If
	End Sub

	Private _initializedComponentFlag As Boolean = False
	Private _resizingFlag As Boolean = False

	Private Sub Form_ResizeBegin(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeBegin
		_resizingFlag = True
	End Sub
	Private Sub Form_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd
		SetSize()
		_resizingFlag = False
	End Sub
	Private Sub SetSize()
		With _instance
			' A 24-pixel margin is kept in each direction, so a 400 by 300 client area gives a 376
			' by 276 text box.
			.TextBox1.Size = New Size(Me.ClientSize.Width - 24, Me.ClientSize.Height - 24)
		End With
		Me.Invalidate()
		Me.PerformLayout()
	End Sub

	''' <summary>
	''' Lets AddText, AddTextLine and SetText call themselves again on the UI thread with the same
	''' argument.
	''' </summary>
	Private Delegate Sub EditTextInvoker(ByVal text As String)
	Public Shared Sub AddText(ByVal text As String)
		If _instance Is Nothing Then
			Return
		End If

		' Invoke blocks the calling thread until the UI thread has run the call.
		If _instance.TextBox1.InvokeRequired Then
			'9/8 画面制御の中で Invoke は排他制御を行っている関係上 X モードで DB 待ちの場合にデットロックする場合あり
			_instance.TextBox1.Invoke(New EditTextInvoker(AddressOf AddText), text)
		Else
			' Newest text goes on top; past 30000 characters, as many characters as were added are
			' cut from the end.
			' The window is seldom shown, so without a handle every thread gets here: one at a time.
			SyncLock _instance
			If _instance.TextBox1.Text.Length + text.Length > 30000 Then
				_instance.TextBox1.Text = text + _instance.TextBox1.Text.Substring(0, Math.Max(0, _instance.TextBox1.Text.Length - text.Length))
			Else
				_instance.TextBox1.Text = text + _instance.TextBox1.Text
			End If
			End SyncLock
		End If
	End Sub

	Public Shared Sub AddTextLine(ByVal text As String)
		If _instance Is Nothing Then
			Return
		End If

		If _instance.TextBox1.InvokeRequired Then
			'9/8 画面制御の中で Invoke は排他制御を行っている関係上 X モードで DB 待ちの場合にデットロックする場合あり
			_instance.TextBox1.Invoke(New EditTextInvoker(AddressOf AddTextLine), text)
		Else
			' The window is seldom shown, so without a handle every thread gets here: one at a time.
			SyncLock _instance
			' Example: 29990 characters held and 20 added gives 30010, so the first 29968 old
			' characters are kept and the total becomes 29990 once the text and line break are
			' prepended.
			If _instance.TextBox1.Text.Length + text.Length > 30000 Then
				_instance.TextBox1.Text = text + vbCrLf + _instance.TextBox1.Text.Substring(0, Math.Max(0, _instance.TextBox1.Text.Length - text.Length - vbCrLf.Length))
			Else
				_instance.TextBox1.Text = text + vbCrLf + _instance.TextBox1.Text
			End If
			End SyncLock
		End If
	End Sub
	Public Shared Sub ClearText()
		If _instance Is Nothing Then
			Return
		End If

		If _instance.TextBox1.InvokeRequired Then
			'9/8 画面制御の中で Invoke は排他制御を行っている関係上 X モードで DB 待ちの場合にデットロックする場合あり
			_instance.TextBox1.Invoke(New MethodInvoker(AddressOf ClearText))
		Else
			' Runs on the UI thread, or directly when no window handle exists yet.
			_instance.TextBox1.Text = ""
		End If
	End Sub

	Public Shared Sub SetText(ByVal text As String)
		If _instance Is Nothing Then
			Return
		End If

		If _instance.TextBox1.InvokeRequired Then
			'9/8 画面制御の中で Invoke は排他制御を行っている関係上 X モードで DB 待ちの場合にデットロックする場合あり
			_instance.TextBox1.Invoke(New EditTextInvoker(AddressOf SetText), text)
		Else
			' Replaces the whole content, so the 30000-character cap is not applied here.
			_instance.TextBox1.Text = text
		End If
	End Sub
End Class
