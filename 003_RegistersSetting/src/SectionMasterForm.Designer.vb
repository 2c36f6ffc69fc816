<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SectionMasterForm
    Inherits BaseFButtonForm1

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SectionMasterForm))
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ButtonDeleteLabel1 = New System.Windows.Forms.Label
        Me.DigitTextBox1 = New DigitTextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.DigitTextBox3 = New DigitTextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.DateTimePickerC3 = New System.Windows.Forms.DateTimePicker
        Me.DigitTextBox4 = New DigitTextBox
        Me.ButtonDeleteLabel2 = New System.Windows.Forms.Label
        Me.DigitTextBox2 = New DigitTextBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "部門登録画面"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Items.AddRange(New Object() {"0000000000 | ｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘ", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000円", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000"})
        Me.ListBox1.Location = New System.Drawing.Point(33, 35)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(697, 404)
        Me.ListBox1.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox1.Location = New System.Drawing.Point(167, 3)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(359, 31)
        Me.TextBox1.TabIndex = 2
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox2.Location = New System.Drawing.Point(167, 3)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(359, 31)
        Me.TextBox2.TabIndex = 6
        '
        'ListBox2
        '
        Me.ListBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 16
        Me.ListBox2.Items.AddRange(New Object() {"0000000000 | ｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘ", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000円", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000"})
        Me.ListBox2.Location = New System.Drawing.Point(33, 35)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(493, 404)
        Me.ListBox2.TabIndex = 4
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(164, 30)
        Me.TabControl1.Location = New System.Drawing.Point(12, 114)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(984, 488)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 45
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.ButtonDeleteLabel1)
        Me.TabPage1.Controls.Add(Me.DigitTextBox1)
        Me.TabPage1.Controls.Add(Me.ComboBox1)
        Me.TabPage1.Controls.Add(Me.DigitTextBox3)
        Me.TabPage1.Controls.Add(Me.ListBox1)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 34)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(976, 450)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "部門設定"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ButtonDeleteLabel1
        '
        Me.ButtonDeleteLabel1.AutoSize = True
        Me.ButtonDeleteLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonDeleteLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDeleteLabel1.Location = New System.Drawing.Point(736, 16)
        Me.ButtonDeleteLabel1.Name = "ButtonDeleteLabel1"
        Me.ButtonDeleteLabel1.Size = New System.Drawing.Size(42, 18)
        Me.ButtonDeleteLabel1.TabIndex = 167
        Me.ButtonDeleteLabel1.Text = "削除"
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789"
        Me.DigitTextBox1.Figure = "2"
        Me.DigitTextBox1.Format = "0"
        Me.DigitTextBox1.Location = New System.Drawing.Point(33, 3)
        Me.DigitTextBox1.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.SelectionLength = 10
        Me.DigitTextBox1.Size = New System.Drawing.Size(135, 31)
        Me.DigitTextBox1.TabIndex = 15
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = "1234567890"
        '
        'ComboBox1
        '
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 17.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"非課税", "外税", "内税"})
        Me.ComboBox1.Location = New System.Drawing.Point(638, 3)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(92, 31)
        Me.ComboBox1.TabIndex = 14
        '
        'DigitTextBox3
        '
        Me.DigitTextBox3.AllowString = "0123456789"
        Me.DigitTextBox3.Figure = "2"
        Me.DigitTextBox3.Format = "0"
        Me.DigitTextBox3.Location = New System.Drawing.Point(525, 3)
        Me.DigitTextBox3.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox3.Name = "DigitTextBox3"
        Me.DigitTextBox3.SelectionLength = 10
        Me.DigitTextBox3.Size = New System.Drawing.Size(114, 31)
        Me.DigitTextBox3.TabIndex = 3
        Me.DigitTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox3.TextFontSize = 18.0!
        Me.DigitTextBox3.ToolTipCaption = ""
        Me.DigitTextBox3.Value = "1234567890"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.DateTimePickerC3)
        Me.TabPage2.Controls.Add(Me.DigitTextBox4)
        Me.TabPage2.Controls.Add(Me.ButtonDeleteLabel2)
        Me.TabPage2.Controls.Add(Me.DigitTextBox2)
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Controls.Add(Me.ListBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 34)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(976, 450)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "酒部門設定"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DateTimePickerC3
        '
        Me.DateTimePickerC3.CustomFormat = "yyyy/MM/dd (ddd) HH:mm"
        Me.DateTimePickerC3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePickerC3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerC3.Location = New System.Drawing.Point(532, 35)
        Me.DateTimePickerC3.Name = "DateTimePickerC3"
        Me.DateTimePickerC3.Size = New System.Drawing.Size(289, 31)
        Me.DateTimePickerC3.TabIndex = 169
        '
        'DigitTextBox4
        '
        Me.DigitTextBox4.AllowString = "0123456789"
        Me.DigitTextBox4.Figure = "2"
        Me.DigitTextBox4.Format = "0"
        Me.DigitTextBox4.Location = New System.Drawing.Point(532, 3)
        Me.DigitTextBox4.Margin = New System.Windows.Forms.Padding(338, 192, 338, 192)
        Me.DigitTextBox4.Name = "DigitTextBox4"
        Me.DigitTextBox4.SelectionLength = 10
        Me.DigitTextBox4.Size = New System.Drawing.Size(289, 31)
        Me.DigitTextBox4.TabIndex = 168
        Me.DigitTextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox4.TextFontSize = 18.0!
        Me.DigitTextBox4.ToolTipCaption = ""
        Me.DigitTextBox4.Value = "1234567890"
        '
        'ButtonDeleteLabel2
        '
        Me.ButtonDeleteLabel2.AutoSize = True
        Me.ButtonDeleteLabel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonDeleteLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDeleteLabel2.Location = New System.Drawing.Point(532, 69)
        Me.ButtonDeleteLabel2.Name = "ButtonDeleteLabel2"
        Me.ButtonDeleteLabel2.Size = New System.Drawing.Size(42, 18)
        Me.ButtonDeleteLabel2.TabIndex = 167
        Me.ButtonDeleteLabel2.Text = "削除"
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789"
        Me.DigitTextBox2.Figure = "2"
        Me.DigitTextBox2.Format = "0"
        Me.DigitTextBox2.Location = New System.Drawing.Point(33, 3)
        Me.DigitTextBox2.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.SelectionLength = 10
        Me.DigitTextBox2.Size = New System.Drawing.Size(135, 31)
        Me.DigitTextBox2.TabIndex = 7
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 18.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = "1234567890"
        '
        'SectionMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.TabControl1)
        Me.F12Text = "閉じる"
        Me.F1Text = "登録"
        Me.F2Text = "リスト"
        Me.F3Text = "商品追加"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SectionMasterForm"
        Me.Text = "部門登録画面"
        Me.Title = "部門登録画面"
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents DigitTextBox3 As DigitTextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents DigitTextBox2 As DigitTextBox
    Friend WithEvents ButtonDeleteLabel1 As System.Windows.Forms.Label
    Friend WithEvents ButtonDeleteLabel2 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox4 As DigitTextBox
    Friend WithEvents DateTimePickerC3 As System.Windows.Forms.DateTimePicker
End Class
