Partial Class MyLogForm
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents LogText As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LogText = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'LogText
        '
        Me.LogText.Location = New System.Drawing.Point(12, 12)
        Me.LogText.Multiline = True
        Me.LogText.Name = "LogText"
        Me.LogText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.LogText.Size = New System.Drawing.Size(268, 249)
        Me.LogText.TabIndex = 1
        '
        'LogForm
        '
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.LogText)
        Me.Name = "LogForm"
        Me.Text = "ログ画面"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
