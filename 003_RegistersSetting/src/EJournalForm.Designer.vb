<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EJournalForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EJournalForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DigitTextBox1 = New DigitTextBox()
        Me.DigitTextBox2 = New DigitTextBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DigitTextBox3 = New DigitTextBox()
        Me.DigitTextBox4 = New DigitTextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CloseButtonLabel = New ButtonLabel()
        Me.OKButtonLabel = New ButtonLabel()
        Me.PrintCancelButtonLabel = New ButtonLabel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 24)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "店コード"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789"
        Me.DigitTextBox1.Location = New System.Drawing.Point(172, 44)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.SelectionLength = 0
        Me.DigitTextBox1.Size = New System.Drawing.Size(268, 31)
        Me.DigitTextBox1.TabIndex = 35
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = ""
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789"
        Me.DigitTextBox2.Location = New System.Drawing.Point(486, 44)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.SelectionLength = 0
        Me.DigitTextBox2.Size = New System.Drawing.Size(268, 31)
        Me.DigitTextBox2.TabIndex = 38
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 18.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = ""
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.DateTimePicker1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(172, 81)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.ShowCheckBox = True
        Me.DateTimePicker1.Size = New System.Drawing.Size(229, 31)
        Me.DateTimePicker1.TabIndex = 145
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.DateTimePicker2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(447, 81)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(205, 31)
        Me.DateTimePicker2.TabIndex = 146
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 24)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "日付"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 24)
        Me.Label3.TabIndex = 148
        Me.Label3.Text = "商品名"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 24)
        Me.Label4.TabIndex = 147
        Me.Label4.Text = "金額"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(154, 24)
        Me.Label5.TabIndex = 149
        Me.Label5.Text = "レシート番号"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(172, 6)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(251, 32)
        Me.ComboBox2.TabIndex = 150
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(446, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 24)
        Me.Label6.TabIndex = 151
        Me.Label6.Text = "～"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(407, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 24)
        Me.Label7.TabIndex = 152
        Me.Label7.Text = "～"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(446, 122)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 24)
        Me.Label8.TabIndex = 159
        Me.Label8.Text = "～"
        '
        'DigitTextBox3
        '
        Me.DigitTextBox3.AllowString = "0123456789"
        Me.DigitTextBox3.Location = New System.Drawing.Point(172, 118)
        Me.DigitTextBox3.Name = "DigitTextBox3"
        Me.DigitTextBox3.SelectionLength = 0
        Me.DigitTextBox3.Size = New System.Drawing.Size(268, 31)
        Me.DigitTextBox3.TabIndex = 156
        Me.DigitTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox3.TextFontSize = 18.0!
        Me.DigitTextBox3.ToolTipCaption = ""
        Me.DigitTextBox3.Value = ""
        '
        'DigitTextBox4
        '
        Me.DigitTextBox4.AllowString = "0123456789"
        Me.DigitTextBox4.Location = New System.Drawing.Point(486, 118)
        Me.DigitTextBox4.Name = "DigitTextBox4"
        Me.DigitTextBox4.SelectionLength = 0
        Me.DigitTextBox4.Size = New System.Drawing.Size(268, 31)
        Me.DigitTextBox4.TabIndex = 153
        Me.DigitTextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox4.TextFontSize = 18.0!
        Me.DigitTextBox4.ToolTipCaption = ""
        Me.DigitTextBox4.Value = ""
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox1.Location = New System.Drawing.Point(172, 155)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(485, 31)
        Me.TextBox1.TabIndex = 160
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(573, 192)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 162
        Me.CloseButtonLabel.TabStop = False
        '
        'OKButtonLabel
        '
        Me.OKButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OKButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OKButtonLabel.Location = New System.Drawing.Point(348, 192)
        Me.OKButtonLabel.LText = "プレビュー"
        Me.OKButtonLabel.LTextFontSize = 16.0!
        Me.OKButtonLabel.Name = "OKButtonLabel"
        Me.OKButtonLabel.RText = "F1"
        Me.OKButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.OKButtonLabel.TabIndex = 161
        Me.OKButtonLabel.TabStop = False
        '
        'PrintCancelButtonLabel
        '
        Me.PrintCancelButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PrintCancelButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrintCancelButtonLabel.Location = New System.Drawing.Point(666, 166)
        Me.PrintCancelButtonLabel.LText = "印刷クリア"
        Me.PrintCancelButtonLabel.LTextFontSize = 10.0!
        Me.PrintCancelButtonLabel.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.PrintCancelButtonLabel.Name = "PrintCancelButtonLabel"
        Me.PrintCancelButtonLabel.RText = ""
        Me.PrintCancelButtonLabel.Size = New System.Drawing.Size(88, 20)
        Me.PrintCancelButtonLabel.TabIndex = 163
        Me.PrintCancelButtonLabel.TabStop = False
        '
        'EJournalForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(804, 233)
        Me.Controls.Add(Me.PrintCancelButtonLabel)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.OKButtonLabel)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.DigitTextBox3)
        Me.Controls.Add(Me.DigitTextBox4)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DateTimePicker2)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.DigitTextBox2)
        Me.Controls.Add(Me.DigitTextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EJournalForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "電子ジャーナル"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents DigitTextBox2 As DigitTextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox3 As DigitTextBox
    Friend WithEvents DigitTextBox4 As DigitTextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Private WithEvents CloseButtonLabel As ButtonLabel
    Private WithEvents OKButtonLabel As ButtonLabel
    Friend WithEvents PrintCancelButtonLabel As ButtonLabel
End Class
