<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputPageForm
    Inherits BaseSmallForm2

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.InputTextBox = New DigitTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonLabel2 = New ButtonLabel()
        Me.ButtonLabel1 = New ButtonLabel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 24)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "移動先ページ"
        '
        'InputTextBox
        '
        Me.InputTextBox.AllowString = "0123456789,."
        Me.InputTextBox.Figure = "6"
        Me.InputTextBox.Format = "#"
        Me.InputTextBox.Location = New System.Drawing.Point(12, 36)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.Size = New System.Drawing.Size(99, 31)
        Me.InputTextBox.TabIndex = 2
        Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.InputTextBox.TextFontSize = 18.0!
        Me.InputTextBox.ToolTipCaption = ""
        Me.InputTextBox.Value = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 24)
        Me.Label2.TabIndex = 4
        '
        'ButtonLabel2
        '
        Me.ButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel2.Location = New System.Drawing.Point(111, 52)
        Me.ButtonLabel2.LText = "▼"
        Me.ButtonLabel2.LTextFontSize = 9.0!
        Me.ButtonLabel2.Name = "ButtonLabel2"
        Me.ButtonLabel2.RText = ""
        Me.ButtonLabel2.Size = New System.Drawing.Size(19, 15)
        Me.ButtonLabel2.TabIndex = 36
        Me.ButtonLabel2.TabStop = False
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel1.Location = New System.Drawing.Point(111, 36)
        Me.ButtonLabel1.LText = "▲"
        Me.ButtonLabel1.LTextFontSize = 9.0!
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = ""
        Me.ButtonLabel1.Size = New System.Drawing.Size(19, 15)
        Me.ButtonLabel1.TabIndex = 35
        Me.ButtonLabel1.TabStop = False
        '
        'InputPageForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(178, 103)
        Me.Controls.Add(Me.ButtonLabel2)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputPageForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "指定ページ移動"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InputTextBox As DigitTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents ButtonLabel2 As ButtonLabel
    Private WithEvents ButtonLabel1 As ButtonLabel
End Class
