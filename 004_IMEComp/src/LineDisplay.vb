' Wraps an OPOS line display control so the program can open a named device, write or clear text,
' and run effects such as teletype output, scrolling, a marquee window, bold and reverse text, a
' custom glyph and a bitmap. The constructor must run first, because every member uses the device
' it opens. Quit sets the field to Nothing, and after that only Clear and WriteString check for
' it. Status text kept in message2 goes into WriteString's error messages.
Imports OposLineDisplay_CCO

Public Class LineDisplay
    'OPOSLineDisplayオブジェクト定義
    Private WithEvents oposDisplay As OPOSLineDisplayClass
    ''' <summary>
    ''' Set by the status handler and added in parentheses to WriteString error messages; empty text
    ''' is used while it is Nothing.
    ''' </summary>
    Private message2 As String

    ''' <summary>WriteStringの戻り値</summary>
    Public Enum ERROR_TYPE
        SUCCESS = 0
    End Enum

    ''' <summary>
    ''' Opens, claims and enables the named display.
    ''' </summary>
    Public Sub New(ByVal deviceName As String)
        oposDisplay = New OPOSLineDisplayClass
        oposDisplay.Open(deviceName)
        ' 1000 is the claim timeout in milliseconds.
        oposDisplay.ClaimDevice(1000)
        oposDisplay.DeviceEnabled = True
    End Sub

    ''' <summary>
    ''' ディスプレイの解放
    ''' </summary>
    Public Sub Quit()
        ' Undoes the constructor's steps in reverse order: disable, release, close.
        If oposDisplay IsNot Nothing Then
            oposDisplay.DeviceEnabled = False
            oposDisplay.ReleaseDevice()
            oposDisplay.Close()
            oposDisplay = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Codes other than the four listed leave message2 unchanged.
    ''' </summary>
    Private Sub OPOSLineDisplay_StatusUpdateEvent(ByVal data As Integer)
        Dim msg As String

        Select Case data
            Case 2001
                msg = "ready"
                message2 = "レディ状態"
            Case 2002
                msg = "OFF"
                message2 = "電源オフor未接続"
            Case 2003
                msg = "not ready"
                message2 = "電源オン:動作不能"
            Case 2004
                msg = "Offline"
                message2 = "電源オフorオフライン"
        End Select
    End Sub

    Public Sub Clear()
        Try
            If Not oposDisplay Is Nothing Then
                oposDisplay.ClearText()
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 only when the display exists and no call throws; otherwise it returns 1 and fills
    ''' errMsg, with ":1" when the display is Nothing and ":0" plus the exception text when a call
    ''' fails. Empty or Nothing text still clears the display and returns 0.
    ''' </summary>
    Public Function WriteString(ByVal text As String, ByVal type As Integer, ByRef errMsg As String) As Integer
        WriteString = 1
        Try
            If Not oposDisplay Is Nothing Then
                oposDisplay.ClearText()
                ' Reset on each call so an earlier teletype wait does not carry over.
                oposDisplay.InterCharacterWait = 0

                '文字列出力
                If text Is Nothing = False AndAlso text.Length > 0 Then
                    If type = 1 Then
                        'ティーチレター
                        oposDisplay.InterCharacterWait = 1000
                    End If
                    oposDisplay.DisplayTextAt(0, 0, text, 0)
                End If
                WriteString = 0
            Else
                errMsg = "ラインディスプレー:1" & vbCrLf & _
                    "(" & CStr(IIf(message2 Is Nothing, "", message2)) & ")"
            End If
        Catch ex As Exception
            errMsg = "ラインディスプレー:0" & vbCrLf & _
                    "(" & CStr(IIf(message2 Is Nothing, "", message2)) & ", " & ex.Message & ")"
        Finally
        End Try
    End Function

    Private Sub WriteGlyph()
        With oposDisplay
            If .CapCustomGlyph Then
                ' BinaryConversion is 1 only while the glyph string is passed, and it is set back
                ' to 0 before the "_" is written at column 10.
                .BinaryConversion = 1
                .DefineGlyph(95, "08041209040201")
                .BinaryConversion = 0
                .DisplayTextAt(0, 10, "_", 0)
            End If
        End With
    End Sub

    Private Sub Blink()
        oposDisplay.DisplayText("Blink", 1)
    End Sub

    'ティーチタイプ
    Public Sub Teletype()
        oposDisplay.InterCharacterWait = 1000
        oposDisplay.DisplayText("Teletype", 0)
    End Sub

    Public Sub StopTeletype()
        oposDisplay.InterCharacterWait = 0
    End Sub
    'スクロール
    Public Sub Scroll(ByVal index As Integer)
        ' A positive count passes 3, a negative one passes 4 with its magnitude, and zero does
        ' nothing.
        If index > 0 Then
            oposDisplay.ScrollText(3, index)
        ElseIf index < 0 Then
            oposDisplay.ScrollText(4, -index)
        End If
    End Sub
    'マーキー
    Public Sub ControlWindow()
        With oposDisplay
            .CreateWindow(1, 10, 1, 10, 1, 34)
            .MarqueeFormat = 0
            ' The text is loaded while MarqueeType is 5, and switching to 3 afterwards starts the
            ' marquee; DestroyControlWindow sets 5 again before it removes the window.
            .MarqueeType = 5
            .MarqueeRepeatWait = 1000
            .MarqueeUnitWait = 100
            .DisplayText("Sale! ｾｰﾙ! 50%-20% OFF!", 0)
            .MarqueeType = 3
        End With
    End Sub
    Public Sub DestroyControlWindow()
        With oposDisplay
            .MarqueeType = 5
            .DestroyWindow()
        End With
    End Sub

    Public Sub WriteDecoration()
        Dim str As String = ChrW(&H1B)

        With oposDisplay
            ' Skipped for device names that begin with "DM-D5"; the ESC "|bC" and "|rvC" sequences
            ' give the bold and reversed text named by the katakana labels.
            If .DeviceName.Substring(0, 5) <> "DM-D5" Then
                .ClearText()
                .DisplayTextAt(0, 0, "ﾉｰﾏﾙ " & New String(str.ToCharArray()) & "|bCｷｮｳﾁｮｳ", 0)
                .DisplayTextAt(1, 0, str & "|rvCﾊﾝﾃﾝ" & str & "|bCｷｮｳﾁｮｳ&ﾊﾝﾃﾝ", 0)
                .DisplayText(ChrW(&H1B) & "|bC ｷｮｳﾁｮｳ", 0)
            End If
        End With
    End Sub

    Public Sub WriteBitmap()
        Dim str As String = ChrW(&H1B)

        With oposDisplay
            If .DeviceName.Substring(0, 5) <> "DM-D5" Then
                ' The bitmap path is relative to the working directory.
                .DirectIO(3, 1, ".\..\img\logo.bmp")

                .DirectIO(2, 0, "")
                .CreateWindow(0, 0, 64, 256, 64, 256)
                .DisplayText(str & "|1B", 0)
                .DestroyWindow()
            End If
        End With
    End Sub
    Public Sub DestroyWriteBitmap()
        With oposDisplay
            If .DeviceName.Substring(0, 5) <> "DM-D5" Then
                .DestroyWindow()
            End If
        End With
    End Sub
End Class
