' Locks the screen after a period without input. A background thread adds one second to an idle
' counter each second, and once the counter passes Config.GetTimeToScreen it shows ScreenForm.
' Other code resets the counter with SetNonTouchTime. ShowScreen can also be called directly.
' _syncObject serializes ShowScreen and the counter check.
Imports System.Threading

Public Class ScreenControl
	Public Const WM_MOUSEWHEEL As Integer = &H20A
	Private Shared _finish As Boolean = False
	Private Shared _nonTouchTime As Long = 0
	Private Shared _owner As Form = Nothing
	Private Shared ReadOnly _syncObject As New Object
	Private Shared _imgPath As String = ""

	' スレッドの起動
	Public Shared Sub Start(ByVal owner As Form, ByVal imgPath As String)
		_owner = owner
		_imgPath = imgPath

		' スレッドの開始
		Dim newThread As New Thread(AddressOf StartThread)
		newThread.Name = "ScreenControl"
		newThread.IsBackground = True
		newThread.Start()
	End Sub

	' スレッドの終了
	Public Shared Sub FinishControl()
		_finish = True
	End Sub

	' 無操作時間の設定
	Public Shared Sub SetNonTouchTime(Optional ByVal time As Long = 0)
		' Interlocked writes the 64-bit counter atomically against the concurrent Interlocked.Add
		' in SetScreen.
		Interlocked.Exchange(_nonTouchTime, time)
	End Sub

	' 無操作時間経過情報
	Public Shared Function GetNonTouchTime() As Long
		Return _nonTouchTime
	End Function

	' 画面表示
	Public Shared Sub ShowScreen()
		SyncLock _syncObject
			' Reset before and after the call, so the counter is zero when the lock screen is up.
			_nonTouchTime = 0
			Dim btn1Str As String = "normal"
			If Not _owner Is Nothing AndAlso _owner.WindowState = FormWindowState.Maximized Then
				btn1Str = "max"
			End If
			' ロック画面表示
			ScreenForm.ShowScreen(_owner, btn1Str, Config.GetUnlockPassword, _imgPath)
			If POSMenuForm.IsRegisterOpen Then
				' When the register is open, POSMenuForm is passed to SetActive. Otherwise Nothing
				' is passed.
				ScreenForm.SetActive(POSMenuForm)
			Else
				ScreenForm.SetActive(Nothing)
			End If
			_nonTouchTime = 0
		End SyncLock
	End Sub

	Private Shared Sub StartThread()
		Dim sleepTime As Integer = 1000


		While Not _finish
			SetScreen(sleepTime, Config.GetTimeToScreen)

			Thread.Sleep(sleepTime)

		End While

	End Sub

	Private Shared Sub SetScreen(ByVal passTime As Integer, ByVal timeToScreen As Long)
		SyncLock _syncObject
			If timeToScreen > 0 AndAlso ScreenForm.IsAlive = False Then
				' passTime is 1000, so with timeToScreen 5000 the count reaches 6000 on the sixth
				' pass and the screen appears. A value of zero or less turns locking off. Calling
				' ShowScreen here works because SyncLock lets the thread that holds the lock take
				' it again.
				If Interlocked.Add(_nonTouchTime, passTime) > timeToScreen Then
					Call ShowScreen()
				End If
			End If
		End SyncLock
	End Sub

End Class
