''' <summary>
''' Shows one shared, non-blocking progress window that a long-running task updates and the user can
''' use to cancel. ShowForm recreates the instance if it has been disposed, resets the cancel state
''' and returns at once, so the caller keeps working and polls GetCancelFlag. SetText and SetText2
''' update the two labels, and CloseForm ends the display.
''' </summary>
Public NotInheritable Class CalcForm

    Private Shared _instance As New CalcForm()
    ''' <summary>
    ''' 0 means running; the close button and F12 set 1, and any closing of the form sets -1, so
    ''' every nonzero value counts as a cancel.
    ''' </summary>
    Private Shared cancelFlag As Integer = 0

    Private Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function ShowForm(ByVal parent As System.Windows.Forms.Form, ByVal title As String, ByVal button As String, ByVal label2 As String) As Integer
        _instance.CloseButtonLabel.LText = button
        ' Label2 is set only after the show, because the two-argument ShowForm blanks both labels.
        Dim rc As Integer = ShowForm(parent, title)
        _instance.SetLabelText2(label2)
        Return rc
    End Function

    Public Shared Function ShowForm(ByVal parent As System.Windows.Forms.Form, Optional ByVal title As String = "処理中", Optional ByVal buttonVisible As Boolean = True) As Integer
        Dim rc As Integer = 1
        cancelFlag = 0
        If _instance.IsDisposed Then _instance = New CalcForm()
        With _instance
            .Text = title
            .Label1.Text = ""
            .Label2.Text = ""
            .CloseButtonLabel.Visible = buttonVisible
            .Visible = False
            .Show(parent)
        End With
        ' The flag was cleared just above and Show does not block, so this returns 0 unless a
        ' handler changed the flag during Show.
        If cancelFlag = 0 Then
            rc = 0
        End If
        Return rc
    End Function

    Public Shared Function GetCancelFlag() As Boolean
        Dim c As Boolean = False
        ' A nonzero value tests as True, so both 1 and -1 report a cancel.
        If cancelFlag Then
            c = True
        End If
        Return c
    End Function


    Public Shared Sub CloseForm()
        _instance.Close()
    End Sub

    Private Delegate Sub SetLabelTextInvoker(ByVal text As String)
    Private Sub SetLabelText(ByVal text As String)
        ' Marshals the update onto the thread that created the label, so a worker thread can
        ' report progress safely.
        If Label1.InvokeRequired Then
            Label1.Invoke(New SetLabelTextInvoker(AddressOf SetLabelText), text)
            Return
        End If
        Label1.Text = text
    End Sub
    Public Shared Sub SetText(ByVal text As String)
        _instance.SetLabelText(text)
    End Sub


    Private Delegate Sub SetLabelTextInvoker2(ByVal text As String)
    Private Sub SetLabelText2(ByVal text As String)
        If Label2.InvokeRequired Then
            Label2.Invoke(New SetLabelTextInvoker2(AddressOf SetLabelText2), text)
            Return
        End If
        Label2.Text = text
    End Sub
    Public Shared Sub SetText2(ByVal text As String)
        _instance.SetLabelText2(text)
    End Sub

    Protected Overrides Sub F12Button_Click()
        cancelFlag = 1
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        cancelFlag = 1
    End Sub

    Private Sub InputBox_KeyPress( _
        ByVal type As Integer, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs _
    )
        ' Enter, Escape and Tab are marked handled; Enter and Tab also pass to the single-argument
        ' overload.
        If e.KeyChar = Chr(13) OrElse e.KeyChar = Chr(27) OrElse e.KeyChar = Chr(9) Then
            e.Handled = True
            If e.KeyChar = Chr(13) OrElse e.KeyChar = Chr(9) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer)

    End Sub


    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        cancelFlag = -1

    End Sub


End Class
