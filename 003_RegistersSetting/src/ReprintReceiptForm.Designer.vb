<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReprintReceiptForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReprintReceiptForm))
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.PgDnButtonLabel = New ButtonLabel
        Me.PgUpButtonLabel = New ButtonLabel
        Me.CloseButtonLabel = New ButtonLabel
        Me.TenKeyButtonLabel1 = New TenKeyButtonLabel
        Me.ButtonLabel2 = New ButtonLabel
        Me.ButtonLabel1 = New ButtonLabel
        Me.InputTextBox = New DigitTextBox
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(6, 98)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(100, 28)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "領収書"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(6, 64)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(109, 28)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "リプリント"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(238, 166)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(6, 30)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(209, 28)
        Me.RadioButton3.TabIndex = 1
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "レシート番号 (F11)"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 181)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(538, 24)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "１２３４５６７８９０１２３４５６７８９０１２"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(12, 205)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(550, 24)
        Me.Panel1.TabIndex = 145
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(538, 24)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "１２３４５６７８９０１２３４５６７８９０１２"
        '
        'PgDnButtonLabel
        '
        Me.PgDnButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PgDnButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PgDnButtonLabel.ButtonBackColor = CType(-657931, Integer)
        Me.PgDnButtonLabel.Location = New System.Drawing.Point(677, 480)
        Me.PgDnButtonLabel.LText = "下へ"
        Me.PgDnButtonLabel.LTextFontSize = 12.0!
        Me.PgDnButtonLabel.Name = "PgDnButtonLabel"
        Me.PgDnButtonLabel.RText = "Pg Dn"
        Me.PgDnButtonLabel.Size = New System.Drawing.Size(182, 44)
        Me.PgDnButtonLabel.TabIndex = 144
        Me.PgDnButtonLabel.TabStop = False
        Me.PgDnButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'PgUpButtonLabel
        '
        Me.PgUpButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PgUpButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PgUpButtonLabel.ButtonBackColor = CType(-657931, Integer)
        Me.PgUpButtonLabel.Location = New System.Drawing.Point(677, 430)
        Me.PgUpButtonLabel.LText = "上へ"
        Me.PgUpButtonLabel.LTextFontSize = 12.0!
        Me.PgUpButtonLabel.Name = "PgUpButtonLabel"
        Me.PgUpButtonLabel.RText = "Pg Up"
        Me.PgUpButtonLabel.Size = New System.Drawing.Size(182, 44)
        Me.PgUpButtonLabel.TabIndex = 143
        Me.PgUpButtonLabel.TabStop = False
        Me.PgUpButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CloseButtonLabel.ButtonBackColor = CType(-657931, Integer)
        Me.CloseButtonLabel.Location = New System.Drawing.Point(779, 12)
        Me.CloseButtonLabel.LText = "　閉じる"
        Me.CloseButtonLabel.LTextFontSize = 12.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = ""
        Me.CloseButtonLabel.Size = New System.Drawing.Size(80, 36)
        Me.CloseButtonLabel.TabIndex = 142
        Me.CloseButtonLabel.TabStop = False
        Me.CloseButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'TenKeyButtonLabel1
        '
        Me.TenKeyButtonLabel1.Location = New System.Drawing.Point(583, 54)
        Me.TenKeyButtonLabel1.Name = "TenKeyButtonLabel1"
        Me.TenKeyButtonLabel1.Size = New System.Drawing.Size(276, 370)
        Me.TenKeyButtonLabel1.TabIndex = 141
        Me.TenKeyButtonLabel1.TabStop = False
        '
        'ButtonLabel2
        '
        Me.ButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel2.ButtonBackColor = CType(-657931, Integer)
        Me.ButtonLabel2.Location = New System.Drawing.Point(524, 58)
        Me.ButtonLabel2.LText = "▼"
        Me.ButtonLabel2.LTextFontSize = 9.0!
        Me.ButtonLabel2.Name = "ButtonLabel2"
        Me.ButtonLabel2.RText = ""
        Me.ButtonLabel2.Size = New System.Drawing.Size(19, 15)
        Me.ButtonLabel2.TabIndex = 34
        Me.ButtonLabel2.TabStop = False
        Me.ButtonLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel1.ButtonBackColor = CType(-657931, Integer)
        Me.ButtonLabel1.Location = New System.Drawing.Point(524, 12)
        Me.ButtonLabel1.LText = "▲"
        Me.ButtonLabel1.LTextFontSize = 22.0!
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = ""
        Me.ButtonLabel1.Size = New System.Drawing.Size(43, 45)
        Me.ButtonLabel1.TabIndex = 33
        Me.ButtonLabel1.TabStop = False
        Me.ButtonLabel1.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'InputTextBox
        '
        Me.InputTextBox.AllowString = "0123456789"
        Me.InputTextBox.Location = New System.Drawing.Point(256, 42)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.SelectionLength = 0
        Me.InputTextBox.Size = New System.Drawing.Size(268, 31)
        Me.InputTextBox.TabIndex = 0
        Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.InputTextBox.TextFontSize = 18.0!
        Me.InputTextBox.ToolTipCaption = ""
        Me.InputTextBox.Value = ""
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(6, 132)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(230, 28)
        Me.RadioButton4.TabIndex = 4
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "領収書発行済 (F11)"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'ReprintReceiptForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(871, 536)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PgDnButtonLabel)
        Me.Controls.Add(Me.PgUpButtonLabel)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.TenKeyButtonLabel1)
        Me.Controls.Add(Me.ButtonLabel2)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.InputTextBox)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReprintReceiptForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "リプリント・領収書"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents InputTextBox As DigitTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents ButtonLabel1 As ButtonLabel
    Private WithEvents ButtonLabel2 As ButtonLabel
    Friend WithEvents TenKeyButtonLabel1 As TenKeyButtonLabel
    Private WithEvents CloseButtonLabel As ButtonLabel
    Private WithEvents PgUpButtonLabel As ButtonLabel
    Private WithEvents PgDnButtonLabel As ButtonLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
End Class
