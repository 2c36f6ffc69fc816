' Wraps an OPOS cash drawer control object. The constructor opens, claims and enables a named
' device. OpenCashDrawer pulses the drawer and turns the outcome into a return code plus a
' Japanese operator message. Quit releases the device. The status texts in message1 and message2
' are appended to every message, so the last known drawer and power state travel with each error.
Imports OposCashDrawer_CCO

Public Class CashDrawer
    ''' <summary>
    ''' Drawer position text, set for status 0 or 1. It stays Nothing until one arrives, and the
    ''' messages then show an empty slot, e.g. "(, )".
    ''' </summary>
    Dim message1 As String
    ''' <summary>
    ''' Power or readiness text, set for status 2001 to 2004. It is kept apart from message1 so both
    ''' can be shown together, e.g. "(ドロワーは閉じています, レディ状態)".
    ''' </summary>
    Dim message2 As String
    Private WithEvents oposDrawer As OPOSCashDrawerClass

    ''' <summary>OpenCashDrawerの戻り値</summary>
    Public Enum ERROR_TYPE
        ''' <summary>
        ''' Matches the 0 and 1 results of OpenCashDrawer. Its -1 error result has no member here.
        ''' </summary>
        SUCCESS = 0
        BUSY = 1
    End Enum

    ''' <summary>
    ''' Opens, claims and enables the named drawer.
    ''' </summary>
    Public Sub New(ByVal deviceName As String)
        oposDrawer = New OPOSCashDrawerClass
        oposDrawer.Open(deviceName)
        ' Waits up to 1000 ms for exclusive access; the device is enabled only after the claim.
        oposDrawer.ClaimDevice(1000)
        oposDrawer.DeviceEnabled = True
    End Sub

    ''' <summary>
    ''' ドロワーの解放
    ''' </summary>
    Public Sub Quit()
        If oposDrawer IsNot Nothing Then
            ' Teardown runs the constructor's steps in reverse. Clearing the field makes a second
            ' Quit do nothing, and a later OpenCashDrawer reports error 1.
            oposDrawer.DeviceEnabled = False
            oposDrawer.ReleaseDevice()
            oposDrawer.Close()
            oposDrawer = Nothing
        End If
    End Sub
    Private Sub OPOSCashDrawer_StatusUpdateEvent(ByVal data As Integer)
        ' Codes not listed leave both texts untouched, so the last known state persists.
        Select Case data
            Case 0
                Dim msg = "Close"
                message1 = "ドロワーは閉じています"
            Case 1
                Dim msg = "Open"
                message1 = "ドロワーは開いています"
            Case 2001
                Dim msg = "ready"
                message2 = "レディ状態"
            Case 2002
                Dim msg = "OFF"
                message2 = "電源オフor未接続"
            Case 2003
                Dim msg = "not ready"
                message2 = "電源オン:動作不能"
            Case 2004
                Dim msg = "Offline"
                message2 = "電源オフorオフライン"
        End Select
    End Sub
    ''' <summary>
    ''' Returns 0 once OpenDrawer has been called, even when it reported a failure and errMsg was
    ''' set. Returns 1 when the drawer already reports open, and -1 when there is no device or
    ''' anything threw. On success errMsg is not assigned, so the caller's previous text survives.
    ''' </summary>
    Public Function OpenCashDrawer(ByRef errMsg As String) As Integer
        Dim result As Integer = -1
        Try
            If oposDrawer IsNot Nothing Then
                If Not oposDrawer.DrawerOpened Then
                    oposDrawer.OpenDrawer()
                    ' Extended codes 201 to 203 are checked first and give printer-side messages
                    ' whatever ResultCode is. Any other outcome gets the error 2 text only when
                    ' ResultCode is non-zero.
                    Select Case oposDrawer.ResultCodeExtended
                        Case 201
                            errMsg = "ドロワーエラー:3" & vbCrLf & _
                            "プリンタカバーが開いています" & vbCrLf & _
                            "(" & IIf(message1 Is Nothing, "", message1) & ", " & IIf(message2 Is Nothing, "", message2) & ")"
                        Case 202
                            errMsg = "ドロワーエラー:3" & vbCrLf & _
                            "プリンタジャーナルが空です" & vbCrLf & _
                            "(" & IIf(message1 Is Nothing, "", message1) & ", " & IIf(message2 Is Nothing, "", message2) & ")"
                        Case 203
                            errMsg = "ドロワーエラー:3" & vbCrLf & _
                            "レシートが空です" & vbCrLf & _
                            "(" & IIf(message1 Is Nothing, "", message1) & ", " & IIf(message2 Is Nothing, "", message2) & ")"
                        Case Else
                            If oposDrawer.ResultCode <> 0 Then
                                errMsg = "ドロワーエラー:2" & vbCrLf & _
                                "(" & IIf(message1 Is Nothing, "", message1) & ", " & IIf(message2 Is Nothing, "", message2) & ")" & vbCrLf & _
                                "ドロワーの開閉を手動にてお願いします。" & vbCrLf & _
                                "ドロワーエラーを繰り返す場合は、再起動をお願いします。"
                            End If
                    End Select
                    result = 0
                Else
                    ' DrawerOpened is read before opening, so an open drawer is not pulsed again.
                    ' The text asks for manual handling in case the flag is stale.
                    errMsg = "ドロワーは既に開いています。" & vbCrLf & _
                    "開いていない場合には、手動にて開閉をお願いします。" & vbCrLf & _
                    "(" & IIf(message1 Is Nothing, "", message1) & ", " & IIf(message2 Is Nothing, "", message2) & ")"
                    result = 1
                End If
            Else
                ' Reached after Quit has cleared the device.
                errMsg = "ドロワーエラー:1" & vbCrLf & _
                "(" & IIf(message1 Is Nothing, "", message1) & ", " & IIf(message2 Is Nothing, "", message2) & ")" & vbCrLf & _
                "ドロワーの開閉を手動にてお願いします。" & vbCrLf & _
                "ドロワーエラーを繰り返す場合は、再起動をお願いします。"
            End If
        Catch
            ' Any exception lands here with result still -1.
            errMsg = "ドロワーエラー:0" & vbCrLf & _
            "(" & IIf(message1 Is Nothing, "", message1) & ", " & IIf(message2 Is Nothing, "", message2) & ")" & vbCrLf & _
            "ドロワーの開閉を手動にてお願いします。" & vbCrLf & _
            "ドロワーエラーを繰り返す場合は、再起動をお願いします。"
        Finally
        End Try
        Return result
    End Function

End Class
