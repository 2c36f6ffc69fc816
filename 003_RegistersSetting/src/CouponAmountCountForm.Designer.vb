<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CouponAmountCountForm
    Inherits System.Windows.Forms.Form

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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CouponAmountCountForm))
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DigitTextBox2 = New DigitTextBox
        Me.DigitTextBox1 = New DigitTextBox
        Me.OKButtonLabel = New ButtonLabel
        Me.CloseButtonLabel = New ButtonLabel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TenKeyButtonLabel1 = New TenKeyButtonLabel
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(117, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 24)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "円　×"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(452, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 24)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "様"
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789"
        Me.DigitTextBox2.Figure = "3"
        Me.DigitTextBox2.Location = New System.Drawing.Point(205, 49)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.SelectionLength = 0
        Me.DigitTextBox2.Size = New System.Drawing.Size(99, 31)
        Me.DigitTextBox2.TabIndex = 7
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 18.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = ""
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789,"
        Me.DigitTextBox1.Figure = "6"
        Me.DigitTextBox1.Format = "#,#"
        Me.DigitTextBox1.Location = New System.Drawing.Point(12, 49)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.SelectionLength = 0
        Me.DigitTextBox1.Size = New System.Drawing.Size(99, 31)
        Me.DigitTextBox1.TabIndex = 6
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = ""
        '
        'OKButtonLabel
        '
        Me.OKButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OKButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OKButtonLabel.Location = New System.Drawing.Point(12, 107)
        Me.OKButtonLabel.LText = "印字"
        Me.OKButtonLabel.LTextFontSize = 16.0!
        Me.OKButtonLabel.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.OKButtonLabel.Name = "OKButtonLabel"
        Me.OKButtonLabel.RText = "F1"
        Me.OKButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.OKButtonLabel.TabIndex = 135
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(267, 107)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 134
        Me.CloseButtonLabel.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(434, 31)
        Me.TextBox1.TabIndex = 136
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(310, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 24)
        Me.Label3.TabIndex = 137
        Me.Label3.Text = "枚"
        '
        'TenKeyButtonLabel1
        '
        Me.TenKeyButtonLabel1.Location = New System.Drawing.Point(506, 12)
        Me.TenKeyButtonLabel1.Name = "TenKeyButtonLabel1"
        Me.TenKeyButtonLabel1.Size = New System.Drawing.Size(276, 370)
        Me.TenKeyButtonLabel1.TabIndex = 138
        Me.TenKeyButtonLabel1.TabStop = False
        '
        'CouponAmountCountForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 394)
        Me.Controls.Add(Me.TenKeyButtonLabel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.OKButtonLabel)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DigitTextBox2)
        Me.Controls.Add(Me.DigitTextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CouponAmountCountForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "金券印字"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents DigitTextBox2 As DigitTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OKButtonLabel As ButtonLabel
    Private WithEvents CloseButtonLabel As ButtonLabel

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TenKeyButtonLabel1 As TenKeyButtonLabel
End Class
