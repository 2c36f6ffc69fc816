''' <summary>
''' Shows a print preview of a caller-supplied PrintDocument in one shared dialog and reports
''' whether the user confirmed it. ShowForm clears the shared okFlag, attaches the document at 80%
''' zoom, and blocks on ShowDialog. F1 or the OK label sets okFlag to 1 before closing, while F12
''' and the close label close without setting it. ShowForm then maps okFlag to its return code: 0
''' for confirmed, 1 otherwise.
''' </summary>
Public NotInheritable Class PreviewForm
    Inherits BaseSmallForm2

#Region " Singleton "
    ''' <summary>
    ''' Built once when the class is first used and reused by every ShowForm call, so controls keep
    ''' their state between calls.
    ''' </summary>
    Private Shared _instance As New PreviewForm

    ''' <summary>
    ''' Set to 1 only by OKButton; ShowForm resets it to 0 before each showing so an earlier
    ''' confirmation cannot carry over.
    ''' </summary>
    Private Shared okFlag As Integer = 0

    Public Shared Function ShowForm(ByVal parent As Form, ByVal pd As System.Drawing.Printing.PrintDocument) As Integer
        Dim ret As Integer = 1

        okFlag = 0

        With _instance
            ' Setting the document before InvalidatePreview makes the control render pages from
            ' this document rather than any previously attached one.
            .PrintPreviewControl1.Document = pd
            .PrintPreviewControl1.Zoom = 0.8
            '最後にプレビューを更新しておく
            .PrintPreviewControl1.InvalidatePreview()

            ' The parent argument is not passed here, so the dialog opens without an owner.
            .ShowDialog()

        End With

        If okFlag = 1 Then
            ret = 0
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Private so that ShowForm and the shared instance are the only way to show this form.
    ''' </summary>
    Private Sub New()
        MyBase.New()

        '     この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '         InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub
#End Region

    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    Protected Overrides Sub F3Button_Click()
    End Sub

    Protected Overrides Sub F12Button_Click()
        Me.Close()
    End Sub

    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OKButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub SearchButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SearchGoods()
    End Sub

    Private Sub OKButton()
        okFlag = 1
        Me.Close()
    End Sub

    Private Sub SearchGoods()
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Return, Escape and Tab are marked handled so the control does not act on them itself;
        ' only Return and Tab go on to the type-specific handler, and Escape is just swallowed.
        If e.KeyChar = ChrW(Keys.Return) OrElse e.KeyChar = ChrW(Keys.Escape) OrElse e.KeyChar = ChrW(Keys.Tab) Then
            e.Handled = True
            If e.KeyChar = ChrW(Keys.Return) OrElse e.KeyChar = ChrW(Keys.Tab) Then

                InputBox_KeyPress(type)
            End If
        End If
    End Sub
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then

        ElseIf type = 2 Then

        End If
    End Sub

End Class
