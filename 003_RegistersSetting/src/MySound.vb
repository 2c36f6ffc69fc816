''' <summary>
''' Chooses a wave file from the data folder one level above the application directory, using the
''' number from Config.GetRegPi, then plays it in the background.
''' </summary>
Module MySound
	''' <summary>
	''' 音を再生するためのサウンドファイルを検索し、再生する
	''' </summary>
	Public Sub PlayPi()
		' Any exception is swallowed, so a failure simply means no sound.
		Try
			Dim portNumber As Integer
			Dim pi As String
			portNumber = Config.GetRegPi()
			Dim dir As String = My.Application.Info.DirectoryPath & "\"

			pi = Nothing

			' A value of 2 picks pi2.wav and 1 picks pi1.wav. Any other value, or a missing
			' numbered file, falls back to pi.wav.
			If portNumber = 2 AndAlso _
				My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(dir, ".\..\data\pi2.wav")) Then

				pi = My.Computer.FileSystem.CombinePath(dir, ".\..\data\pi2.wav")
			ElseIf portNumber = 1 AndAlso _
				My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(dir, ".\..\data\pi1.wav")) Then

				pi = My.Computer.FileSystem.CombinePath(dir, ".\..\data\pi1.wav")
			ElseIf My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(dir, ".\..\data\pi.wav")) Then

				pi = My.Computer.FileSystem.CombinePath(dir, ".\..\data\pi.wav")
			End If


			' pi stays Nothing when no candidate file exists, so nothing plays.
			If pi IsNot Nothing AndAlso pi.Length > 0 Then
				' Background mode returns at once, without waiting for playback to finish.
				My.Computer.Audio.Play(pi, AudioPlayMode.Background)
			End If

		Catch ex As Exception

		End Try
	End Sub

End Module
