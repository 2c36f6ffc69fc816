' Plays a video file inside PictureBox1 through a DirectShow filter graph from QuartzTypeLib, and
' draws sample text onto the picture box's image using scaling and rotation transforms. The test
' method builds the graph from VIDEOFILE1, parents the video window to the picture box, fits it to
' the box, and asks the graph to post WM_GRAPHNOTIFY to this form. WndProc then drains the graph's
' event queue on that message. The mc, vw and mevtx fields are shared between the two, and WndProc
' reads events only once mevtx is set.
Imports QuartzTypeLib

Public Class Tmp1Form

    Const VIDEOFILE1 As String = "C:\Users\sollavan\Desktop\work\Program\LiquorPOS\Register\bin\x86\SubDisplayData\video3\5_澪_登場篇CM_V300.mpeg"
    Const VIDEOFILE2 As String = "C:\Users\sollavan\Desktop\work\Program\LiquorPOS\Register\bin\x86\SubDisplayData\video\Record_2011_7_11_18_7_44.avi"

    ''' <summary>
    ''' The filter graph. vw and mevtx below are the same COM object, cast to its video-window and
    ''' event interfaces.
    ''' </summary>
    Dim mc As FilgraphManager
    Dim vw As IVideoWindow
    Dim mevtx As IMediaEventEx

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Prepends each key code, so the newest key appears at the top of the label.
        Label1.Text = e.KeyCode.ToString & vbCrLf & Label1.Text
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub test()
        mc = New FilgraphManagerClass

        mc.RenderFile(VIDEOFILE1)  '←ファイル名

        ' These 100x100 defaults remain in use if GetVideoSize throws, because the exception is
        ' swallowed.
        Dim w As Integer = 100
        Dim h As Integer = 100
        Try
            CType(mc, IBasicVideo).GetVideoSize(w, h)
        Catch ex As Exception

        End Try

        vw = CType(mc, IVideoWindow)

        With Me.PictureBox1
            ' The box is resized to the client area before the fit calculation below reads its
            ' Width and Height.
            .Size = Me.ClientSize
            .SizeMode = PictureBoxSizeMode.Zoom
            If .Image Is Nothing = False Then
                .Image.Dispose()
                .Image = Nothing
            End If
        End With

        Try
            ' Hands the picture box's window handle to the video window, so the video renders
            ' inside the box.
            vw.Owner = PictureBox1.Handle.ToInt32
            vw.WindowStyle = &H40000000
        Catch ex As Exception
        End Try

        With Me.PictureBox1
            ' rotateType is fixed at 1, so both branches pin the video to the top-left. 2 or 4
            ' would align it to the bottom, 3 or 4 to the right, and other values would centre it.
            Dim rotateType As Integer = 1
            Dim left As Integer = 0
            Dim top As Integer = 0
            Dim iw As Integer = 0
            Dim ih As Integer = 0
            If w = .Width AndAlso h = .Height Then
                vw.SetWindowPosition(0, 0, w, h)
            ElseIf w / .Width > h / .Height Then
                ih = (h * .Width) / w
                If rotateType = 1 OrElse rotateType = 3 Then
                    left = 0
                    top = 0
                ElseIf rotateType = 2 OrElse rotateType = 4 Then
                    left = 0
                    top = .Height - ih
                Else
                    left = 0
                    top = (.Height - ih) / 2
                End If
                vw.SetWindowPosition(left, top, .Width, ih)
            Else
                iw = (w * .Height) / h
                If rotateType = 1 OrElse rotateType = 2 Then
                    left = 0
                    top = 0
                ElseIf rotateType = 3 OrElse rotateType = 4 Then
                    left = .Width - iw
                    top = 0
                Else
                    left = (.Width - iw) / 2
                    top = 0
                End If
                Try
                    vw.SetWindowPosition(left, top, iw, .Height)
                Catch ex As Exception
                End Try
            End If
        End With

        Try
            ' Passing the MessageDrain property ByRef makes VB write the parsed form handle back
            ' into it.
            Integer.TryParse(Me.Handle.ToString, vw.MessageDrain)
        Catch ex As Exception

        End Try

        mevtx = mc   '←メッセージを受け取る

        ' The graph posts WM_GRAPHNOTIFY to this form whenever events are queued. The constant
        ' must match the one WndProc checks.
        mevtx.SetNotifyWindow(Me.Handle.ToInt32, WM_GRAPHNOTIFY, 0)

        Dim ba As IBasicAudio
        ba = mc

        ' Starts playback. DoEvents then processes messages already queued.
        mc.Run()
        Application.DoEvents()


    End Sub

    Const WM_GRAPHNOTIFY As Integer = &H8001
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Lets the base handler run first, then rewrites a result of 1 to 2. The Return skips the
        ' base call at the end of the method.
        If m.Msg = &H84 Then
            MyBase.WndProc(m)
            If m.Result.ToInt32 = 1 Then
                m.Result = New System.IntPtr(2)
            End If
            Return
        ElseIf m.Msg = WM_GRAPHNOTIFY Then
            If mevtx Is Nothing = False Then

                Const EC_COMPLETE As Integer = 1
                Const EC_USERABORT As Integer = 2

                Dim evcode As Integer
                Dim param1, param2 As Integer
                ' Drains every queued event. GetEvent with a zero timeout throws once the queue is
                ' empty, and the Catch ends the loop. FreeEventParams releases each event's
                ' parameters.
                Do
                    Try
                        mevtx.GetEvent(evcode, param1, param2, 0)
                        mevtx.FreeEventParams(evcode, param1, param2)

                        ' When playback finishes or is aborted, the graph is stopped and a box is
                        ' shown.
                        If evcode = EC_COMPLETE OrElse evcode = EC_USERABORT Then
                            mc.StopWhenReady()

                            MsgBox("end")
                        End If
                    Catch ex As Exception
                        Exit Do
                    Finally
                    End Try
                Loop
            End If
        ElseIf m.Msg = &H21 Then
            ' Answers this message with 3 and skips base handling.
            m.Result = New System.IntPtr(3)
            Return
        ElseIf m.Msg = &HA1 AndAlso m.WParam.ToInt32 = 2 Then
        ElseIf m.Msg = &HA3 AndAlso m.WParam.ToInt32 = 2 Then
        ElseIf m.Msg = &HA4 AndAlso m.WParam.ToInt32 = 2 Then
        ElseIf m.Msg = &H112 Then
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Builds a new bitmap only when there is none or the box size has changed, so later Paint
    ''' events at the same size return early without redrawing. The text is drawn onto that bitmap,
    ''' not onto e.Graphics.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        With Me.PictureBox1
            If .Image Is Nothing = False AndAlso .Image.Size = .Size Then
                Exit Sub
            End If
            Dim oldImage As Image = .Image
            .Image = New Bitmap(.Width, .Height)
            If oldImage Is Nothing = False Then
                oldImage.Dispose()
            End If
        End With
        Dim g As Graphics = Graphics.FromImage(Me.PictureBox1.Image)

        Dim font As New Font("ＭＳ ゴシック", 14)

        '描画単位をmm（ミリメートル)にする
        g.PageUnit = GraphicsUnit.Millimeter

        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias


        '文字を描画する
        '位置を(3mm, 5mm)として、通常のサイズで描画
        g.TranslateTransform(3, 5)
        g.ScaleTransform(1, 1)
        g.DrawString("通常のサイズの文字", font, Brushes.Black, 0, 0)
        g.ResetTransform()

        '横に2倍に拡大（水平のdpiを2倍）して描画
        g.TranslateTransform(3, 20)
        g.ScaleTransform(2, 1)
        g.DrawString("横倍角文字", font, Brushes.Red, 0, 0)
        g.ResetTransform()

        '横に半分に縮小して描画
        g.TranslateTransform(3, 50)
        ' Scales both axes by 0.5, so the text is half size in width and height.
        g.ScaleTransform(0.5F, 0.5F)
        g.DrawString("横倍角文字", font, Brushes.Red, 0, 0)
        g.ResetTransform()

        '縦に2倍に拡大（垂直のdpiを2倍）して描画
        g.TranslateTransform(3, 35)
        g.ScaleTransform(1, 2)
        g.DrawString("縦倍角文字", font, Brushes.Green, 0, 0)
        g.ResetTransform()

        '回転表示
        Dim degree As Integer = 0
        ' Draws 13 times around the point (85, 27) mm at 0, 30, …, 360 degrees; the 0 and 360
        ' draws overlap. ResetTransform after each draw keeps the rotations from accumulating.
        Do
            g.TranslateTransform(85, 27)
            g.ScaleTransform(1, 1)
            g.RotateTransform(degree)
            g.DrawString("←回転表示", font, Brushes.Blue, 0, 0)
            g.ResetTransform()

            degree += 30
        Loop While degree <= 360

        font.Dispose()
        g.Dispose()
    End Sub

End Class
