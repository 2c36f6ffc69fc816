' RegisterSound plays sound files on short-lived background threads, so a caller returns without
' waiting for playback. CheckPi is for key presses and plays only for a single digit key when the
' digit-sound setting is on, while StartPi plays the given file with no such check. Each entry
' point starts a thread that writes the shared fields under soundLock and then calls the private
' routine that reads them. The lock keeps one thread's values from being overwritten by another
' thread before they are read. The RegisterForm2 part only declares two delegate types, one taking
' a Color and one taking a String.
Imports System
Imports Microsoft.VisualBasic
Imports Utility

Partial Public Class RegisterForm2
    Inherits BaseFButtonForm1

#Region "委譲"

    Private Delegate Sub PutTableRowColorInvoker(ByVal c As Color)
    Private Delegate Sub PutTableRowTitle3Invoker(ByVal [text] As String)

#End Region

End Class

#Region "RegisterSound"

Public Class RegisterSound
    ''' <summary>
    ''' The worker threads take no arguments; each thread sets these shared fields under soundLock
    ''' just before it reads them.
    ''' </summary>
    Private Shared filePathPi As String = Nothing
    Private Shared keyChar As String = Nothing
    Private Shared ReadOnly soundLock As New Object()

    ''' <summary>
    ''' テンキー音声
    ''' </summary>
    ''' <param name="filePath">音声ファイル</param>
    ''' <param name="eKeyCahr">キーコード（文字）</param>
    ''' <returns>結果　0:正常 0以外:異常</returns>
    Public Shared Function CheckPi(ByVal filePath As String, ByVal eKeyCahr As String) As Integer
        ' Stays -1 only if creating or starting the thread throws. Otherwise the result is 0 as
        ' soon as the thread starts, whether or not any sound is later played.
        Dim ret As Integer = -1

        Try
            Dim th As New System.Threading.Thread(Sub()
                                                      SyncLock soundLock
                                                          filePathPi = filePath
                                                          keyChar = eKeyCahr
                                                          StartThread1()
                                                      End SyncLock
                                                  End Sub)

            th.Name = "RegisterSound1"
            ' As a background thread it does not keep the process alive if the application exits
            ' while a sound is queued.
            th.IsBackground = True
            th.Start()
            ret = 0
        Catch ex As Exception
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' 操作音声
    ''' </summary>
    ''' <param name="filePath">音声ファイル</param>
    ''' <returns>結果　0:正常 0以外:異常</returns>
    Public Shared Function StartPi(ByVal filePath As String) As Integer
        Dim ret As Integer = -1

        Try
            Dim th As New System.Threading.Thread(Sub()
                                                      SyncLock soundLock
                                                          filePathPi = filePath
                                                          StartThread2()
                                                      End SyncLock
                                                  End Sub)

            th.Name = "RegisterSound2"
            th.IsBackground = True
            th.Start()
            ret = 0
        Catch ex As Exception
        End Try
        Return ret
    End Function

    Private Shared Sub StartThread1()
        ' Only the exact one-character strings "0" to "9" lead on to playback. Any other key text,
        ' including Nothing, returns without touching the audio.
        If keyChar = "1" OrElse keyChar = "2" OrElse keyChar = "3" OrElse keyChar = "4" OrElse keyChar = "5" OrElse keyChar = "6" OrElse keyChar = "7" OrElse keyChar = "8" OrElse keyChar = "9" OrElse keyChar = "0" Then
            If Config.GetRegiDigitSound() = True Then
                PlayPi()
            End If
        End If

    End Sub

    Private Shared Sub PlayPi()
        Try
            If filePathPi IsNot Nothing AndAlso filePathPi.Length > 0 Then
                ' Background mode returns at once, so the lock is released before the sound
                ' finishes.
                My.Computer.Audio.Play(filePathPi, AudioPlayMode.Background)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unlike StartThread1, this plays any non-empty path with no key or configuration check. A
    ''' playback exception is swallowed, just as in PlayPi.
    ''' </summary>
    Private Shared Sub StartThread2()

        Try
            If filePathPi IsNot Nothing AndAlso filePathPi.Length > 0 Then
                My.Computer.Audio.Play(filePathPi)
            End If
        Catch ex As Exception
        End Try

    End Sub

End Class

#End Region
