<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CampaignMasterForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CampaignMasterForm))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ButtonLabel5 = New ButtonLabel()
        Me.ButtonLabel4 = New ButtonLabel()
        Me.ButtonLabel3 = New ButtonLabel()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.CampaignPriceBox = New DigitTextBox()
        Me.ButtonLabel2 = New ButtonLabel()
        Me.ButtonLabel1 = New ButtonLabel()
        Me.DigitTextBox12 = New DigitTextBox()
        Me.DigitTextBox11 = New DigitTextBox()
        Me.CheckBoxC12 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC11 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC10 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC9 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC8 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC7 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC6 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC13 = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.DateTimePickerC15 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerC14 = New System.Windows.Forms.DateTimePicker()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.TextBoxC2 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.DateTimePickerC4 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBoxC5 = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.DateTimePickerC3 = New System.Windows.Forms.DateTimePicker()
        Me.DigitTextBoxC1 = New DigitTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CampaignCasePriceBox = New DigitTextBox()
        Me.ButtonLabel6 = New ButtonLabel()
        Me.CasePointCheckBox = New System.Windows.Forms.CheckBox()
        Me.PointCheckBox = New System.Windows.Forms.CheckBox()
        Me.PrintCancelButtonLabel = New ButtonLabel()
        Me.StoreCodeBox = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "キャンペーン登録画面"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ButtonLabel5
        '
        Me.ButtonLabel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel5.ButtonBackColor = CType(-657931, Long)
        Me.ButtonLabel5.Location = New System.Drawing.Point(958, 245)
        Me.ButtonLabel5.LText = "追"
        Me.ButtonLabel5.LTextFontSize = 16.0!
        Me.ButtonLabel5.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.ButtonLabel5.Name = "ButtonLabel5"
        Me.ButtonLabel5.RText = ""
        Me.ButtonLabel5.Size = New System.Drawing.Size(37, 30)
        Me.ButtonLabel5.TabIndex = 133
        Me.ButtonLabel5.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonLabel5.ToolTipText = "商品追加 F3"
        '
        'ButtonLabel4
        '
        Me.ButtonLabel4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel4.ButtonBackColor = CType(-657931, Long)
        Me.ButtonLabel4.Location = New System.Drawing.Point(747, 245)
        Me.ButtonLabel4.LText = "変"
        Me.ButtonLabel4.LTextFontSize = 16.0!
        Me.ButtonLabel4.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel4.Name = "ButtonLabel4"
        Me.ButtonLabel4.RText = ""
        Me.ButtonLabel4.Size = New System.Drawing.Size(37, 30)
        Me.ButtonLabel4.TabIndex = 9
        Me.ButtonLabel4.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel3
        '
        Me.ButtonLabel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel3.ButtonBackColor = CType(-657931, Long)
        Me.ButtonLabel3.Location = New System.Drawing.Point(958, 565)
        Me.ButtonLabel3.LText = "消"
        Me.ButtonLabel3.LTextFontSize = 16.0!
        Me.ButtonLabel3.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel3.Name = "ButtonLabel3"
        Me.ButtonLabel3.RText = ""
        Me.ButtonLabel3.Size = New System.Drawing.Size(37, 30)
        Me.ButtonLabel3.TabIndex = 131
        Me.ButtonLabel3.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonLabel3.ToolTipText = "選択商品を削除"
        '
        'TextBox3
        '
        Me.TextBox3.Enabled = False
        Me.TextBox3.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox3.Location = New System.Drawing.Point(136, 276)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(340, 31)
        Me.TextBox3.TabIndex = 7
        '
        'CampaignPriceBox
        '
        Me.CampaignPriceBox.AllowString = "0123456789"
        Me.CampaignPriceBox.Figure = "8"
        Me.CampaignPriceBox.Format = " 0"
        Me.CampaignPriceBox.Location = New System.Drawing.Point(653, 276)
        Me.CampaignPriceBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.CampaignPriceBox.Name = "CampaignPriceBox"
        Me.CampaignPriceBox.SelectionLength = 0
        Me.CampaignPriceBox.Size = New System.Drawing.Size(131, 31)
        Me.CampaignPriceBox.TabIndex = 9
        Me.CampaignPriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CampaignPriceBox.TextFontSize = 18.0!
        Me.CampaignPriceBox.ToolTipCaption = ""
        Me.CampaignPriceBox.Value = ""
        '
        'ButtonLabel2
        '
        Me.ButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel2.ButtonBackColor = CType(-657931, Long)
        Me.ButtonLabel2.Location = New System.Drawing.Point(924, 565)
        Me.ButtonLabel2.LText = "↓"
        Me.ButtonLabel2.LTextFontSize = 16.0!
        Me.ButtonLabel2.Margin = New System.Windows.Forms.Padding(15, 12, 15, 12)
        Me.ButtonLabel2.Name = "ButtonLabel2"
        Me.ButtonLabel2.RText = ""
        Me.ButtonLabel2.Size = New System.Drawing.Size(34, 30)
        Me.ButtonLabel2.TabIndex = 128
        Me.ButtonLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonLabel2.ToolTipText = "選択商品を下へ移動"
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel1.ButtonBackColor = CType(-657931, Long)
        Me.ButtonLabel1.Location = New System.Drawing.Point(890, 565)
        Me.ButtonLabel1.LText = "↑"
        Me.ButtonLabel1.LTextFontSize = 16.0!
        Me.ButtonLabel1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = ""
        Me.ButtonLabel1.Size = New System.Drawing.Size(34, 30)
        Me.ButtonLabel1.TabIndex = 127
        Me.ButtonLabel1.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonLabel1.ToolTipText = "選択商品を上へ移動"
        '
        'DigitTextBox12
        '
        Me.DigitTextBox12.AllowString = "0123456789"
        Me.DigitTextBox12.Enabled = False
        Me.DigitTextBox12.Figure = "8"
        Me.DigitTextBox12.Format = "0"
        Me.DigitTextBox12.Location = New System.Drawing.Point(477, 276)
        Me.DigitTextBox12.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox12.Name = "DigitTextBox12"
        Me.DigitTextBox12.Size = New System.Drawing.Size(175, 31)
        Me.DigitTextBox12.TabIndex = 8
        Me.DigitTextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox12.TextFontSize = 18.0!
        Me.DigitTextBox12.ToolTipCaption = ""
        Me.DigitTextBox12.Value = "0"
        '
        'DigitTextBox11
        '
        Me.DigitTextBox11.AllowString = "0123456789"
        Me.DigitTextBox11.Enabled = False
        Me.DigitTextBox11.Figure = "8"
        Me.DigitTextBox11.Format = " 0"
        Me.DigitTextBox11.Location = New System.Drawing.Point(16, 276)
        Me.DigitTextBox11.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox11.Name = "DigitTextBox11"
        Me.DigitTextBox11.SelectionLength = 0
        Me.DigitTextBox11.Size = New System.Drawing.Size(119, 31)
        Me.DigitTextBox11.TabIndex = 6
        Me.DigitTextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox11.TextFontSize = 18.0!
        Me.DigitTextBox11.ToolTipCaption = ""
        Me.DigitTextBox11.Value = ""
        '
        'CheckBoxC12
        '
        Me.CheckBoxC12.AutoSize = True
        Me.CheckBoxC12.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC12.Location = New System.Drawing.Point(644, 210)
        Me.CheckBoxC12.Name = "CheckBoxC12"
        Me.CheckBoxC12.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC12.TabIndex = 4
        Me.CheckBoxC12.Text = "土"
        Me.CheckBoxC12.UseVisualStyleBackColor = True
        '
        'CheckBoxC11
        '
        Me.CheckBoxC11.AutoSize = True
        Me.CheckBoxC11.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC11.Location = New System.Drawing.Point(586, 210)
        Me.CheckBoxC11.Name = "CheckBoxC11"
        Me.CheckBoxC11.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC11.TabIndex = 4
        Me.CheckBoxC11.Text = "金"
        Me.CheckBoxC11.UseVisualStyleBackColor = True
        '
        'CheckBoxC10
        '
        Me.CheckBoxC10.AutoSize = True
        Me.CheckBoxC10.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC10.Location = New System.Drawing.Point(528, 210)
        Me.CheckBoxC10.Name = "CheckBoxC10"
        Me.CheckBoxC10.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC10.TabIndex = 4
        Me.CheckBoxC10.Text = "木"
        Me.CheckBoxC10.UseVisualStyleBackColor = True
        '
        'CheckBoxC9
        '
        Me.CheckBoxC9.AutoSize = True
        Me.CheckBoxC9.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC9.Location = New System.Drawing.Point(470, 210)
        Me.CheckBoxC9.Name = "CheckBoxC9"
        Me.CheckBoxC9.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC9.TabIndex = 4
        Me.CheckBoxC9.Text = "水"
        Me.CheckBoxC9.UseVisualStyleBackColor = True
        '
        'CheckBoxC8
        '
        Me.CheckBoxC8.AutoSize = True
        Me.CheckBoxC8.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC8.Location = New System.Drawing.Point(412, 210)
        Me.CheckBoxC8.Name = "CheckBoxC8"
        Me.CheckBoxC8.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC8.TabIndex = 4
        Me.CheckBoxC8.Text = "火"
        Me.CheckBoxC8.UseVisualStyleBackColor = True
        '
        'CheckBoxC7
        '
        Me.CheckBoxC7.AutoSize = True
        Me.CheckBoxC7.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC7.Location = New System.Drawing.Point(354, 210)
        Me.CheckBoxC7.Name = "CheckBoxC7"
        Me.CheckBoxC7.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC7.TabIndex = 4
        Me.CheckBoxC7.Text = "月"
        Me.CheckBoxC7.UseVisualStyleBackColor = True
        '
        'CheckBoxC6
        '
        Me.CheckBoxC6.AutoSize = True
        Me.CheckBoxC6.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC6.Location = New System.Drawing.Point(296, 210)
        Me.CheckBoxC6.Name = "CheckBoxC6"
        Me.CheckBoxC6.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC6.TabIndex = 4
        Me.CheckBoxC6.Text = "日"
        Me.CheckBoxC6.UseVisualStyleBackColor = True
        '
        'CheckBoxC13
        '
        Me.CheckBoxC13.AutoSize = True
        Me.CheckBoxC13.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC13.Location = New System.Drawing.Point(214, 242)
        Me.CheckBoxC13.Name = "CheckBoxC13"
        Me.CheckBoxC13.Size = New System.Drawing.Size(77, 28)
        Me.CheckBoxC13.TabIndex = 5
        Me.CheckBoxC13.Text = "指定"
        Me.CheckBoxC13.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(388, 243)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(34, 24)
        Me.Label24.TabIndex = 116
        Me.Label24.Text = "～"
        '
        'DateTimePickerC15
        '
        Me.DateTimePickerC15.CustomFormat = "HH:mm"
        Me.DateTimePickerC15.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePickerC15.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerC15.Location = New System.Drawing.Point(428, 240)
        Me.DateTimePickerC15.Name = "DateTimePickerC15"
        Me.DateTimePickerC15.ShowUpDown = True
        Me.DateTimePickerC15.Size = New System.Drawing.Size(82, 31)
        Me.DateTimePickerC15.TabIndex = 5
        '
        'DateTimePickerC14
        '
        Me.DateTimePickerC14.CustomFormat = "HH:mm"
        Me.DateTimePickerC14.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePickerC14.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerC14.Location = New System.Drawing.Point(298, 240)
        Me.DateTimePickerC14.Name = "DateTimePickerC14"
        Me.DateTimePickerC14.ShowUpDown = True
        Me.DateTimePickerC14.Size = New System.Drawing.Size(82, 31)
        Me.DateTimePickerC14.TabIndex = 5
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 21
        Me.ListBox1.Location = New System.Drawing.Point(16, 308)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(979, 256)
        Me.ListBox1.TabIndex = 11
        '
        'TextBoxC2
        '
        Me.TextBoxC2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxC2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBoxC2.Location = New System.Drawing.Point(214, 145)
        Me.TextBoxC2.Name = "TextBoxC2"
        Me.TextBoxC2.Size = New System.Drawing.Size(781, 31)
        Me.TextBoxC2.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(504, 180)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 24)
        Me.Label22.TabIndex = 111
        Me.Label22.Text = "～"
        '
        'DateTimePickerC4
        '
        Me.DateTimePickerC4.CustomFormat = "yyyy/MM/dd (ddd) HH:mm"
        Me.DateTimePickerC4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePickerC4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerC4.Location = New System.Drawing.Point(541, 177)
        Me.DateTimePickerC4.Name = "DateTimePickerC4"
        Me.DateTimePickerC4.Size = New System.Drawing.Size(289, 31)
        Me.DateTimePickerC4.TabIndex = 3
        '
        'CheckBoxC5
        '
        Me.CheckBoxC5.AutoSize = True
        Me.CheckBoxC5.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC5.Location = New System.Drawing.Point(214, 210)
        Me.CheckBoxC5.Name = "CheckBoxC5"
        Me.CheckBoxC5.Size = New System.Drawing.Size(77, 28)
        Me.CheckBoxC5.TabIndex = 4
        Me.CheckBoxC5.Text = "指定"
        Me.CheckBoxC5.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(12, 243)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(202, 24)
        Me.Label21.TabIndex = 108
        Me.Label21.Text = "時間"
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(12, 211)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(202, 24)
        Me.Label20.TabIndex = 107
        Me.Label20.Text = "曜日"
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(12, 180)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(202, 24)
        Me.Label18.TabIndex = 106
        Me.Label18.Text = "期間"
        '
        'DateTimePickerC3
        '
        Me.DateTimePickerC3.CustomFormat = "yyyy/MM/dd (ddd) HH:mm"
        Me.DateTimePickerC3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePickerC3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerC3.Location = New System.Drawing.Point(214, 177)
        Me.DateTimePickerC3.Name = "DateTimePickerC3"
        Me.DateTimePickerC3.Size = New System.Drawing.Size(289, 31)
        Me.DateTimePickerC3.TabIndex = 2
        '
        'DigitTextBoxC1
        '
        Me.DigitTextBoxC1.AllowString = "0123456789"
        Me.DigitTextBoxC1.Figure = "8"
        Me.DigitTextBoxC1.Format = " 0"
        Me.DigitTextBoxC1.Location = New System.Drawing.Point(214, 113)
        Me.DigitTextBoxC1.Margin = New System.Windows.Forms.Padding(15, 12, 15, 12)
        Me.DigitTextBoxC1.Name = "DigitTextBoxC1"
        Me.DigitTextBoxC1.SelectionLength = 0
        Me.DigitTextBoxC1.Size = New System.Drawing.Size(150, 31)
        Me.DigitTextBoxC1.TabIndex = 0
        Me.DigitTextBoxC1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBoxC1.TextFontSize = 18.0!
        Me.DigitTextBoxC1.ToolTipCaption = ""
        Me.DigitTextBoxC1.Value = ""
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(12, 116)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(202, 24)
        Me.Label17.TabIndex = 104
        Me.Label17.Text = "キャンペーン番号"
        '
        'CampaignCasePriceBox
        '
        Me.CampaignCasePriceBox.AllowString = "0123456789"
        Me.CampaignCasePriceBox.Figure = "8"
        Me.CampaignCasePriceBox.Format = " 0"
        Me.CampaignCasePriceBox.Location = New System.Drawing.Point(785, 276)
        Me.CampaignCasePriceBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.CampaignCasePriceBox.Name = "CampaignCasePriceBox"
        Me.CampaignCasePriceBox.SelectionLength = 0
        Me.CampaignCasePriceBox.Size = New System.Drawing.Size(131, 31)
        Me.CampaignCasePriceBox.TabIndex = 10
        Me.CampaignCasePriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CampaignCasePriceBox.TextFontSize = 18.0!
        Me.CampaignCasePriceBox.ToolTipCaption = ""
        Me.CampaignCasePriceBox.Value = ""
        '
        'ButtonLabel6
        '
        Me.ButtonLabel6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel6.ButtonBackColor = CType(-657931, Long)
        Me.ButtonLabel6.Location = New System.Drawing.Point(879, 245)
        Me.ButtonLabel6.LText = "変"
        Me.ButtonLabel6.LTextFontSize = 16.0!
        Me.ButtonLabel6.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel6.Name = "ButtonLabel6"
        Me.ButtonLabel6.RText = ""
        Me.ButtonLabel6.Size = New System.Drawing.Size(37, 30)
        Me.ButtonLabel6.TabIndex = 10
        Me.ButtonLabel6.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'CasePointCheckBox
        '
        Me.CasePointCheckBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CasePointCheckBox.Location = New System.Drawing.Point(785, 251)
        Me.CasePointCheckBox.Name = "CasePointCheckBox"
        Me.CasePointCheckBox.Size = New System.Drawing.Size(99, 20)
        Me.CasePointCheckBox.TabIndex = 136
        Me.CasePointCheckBox.Text = "ﾎﾟｲﾝﾄ除外"
        Me.CasePointCheckBox.UseVisualStyleBackColor = True
        '
        'PointCheckBox
        '
        Me.PointCheckBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PointCheckBox.Location = New System.Drawing.Point(653, 251)
        Me.PointCheckBox.Name = "PointCheckBox"
        Me.PointCheckBox.Size = New System.Drawing.Size(99, 20)
        Me.PointCheckBox.TabIndex = 137
        Me.PointCheckBox.Text = "ﾎﾟｲﾝﾄ除外"
        Me.PointCheckBox.UseVisualStyleBackColor = True
        '
        'PrintCancelButtonLabel
        '
        Me.PrintCancelButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PrintCancelButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrintCancelButtonLabel.ButtonBackColor = CType(-657931, Long)
        Me.PrintCancelButtonLabel.Location = New System.Drawing.Point(908, 94)
        Me.PrintCancelButtonLabel.LText = "印刷クリア"
        Me.PrintCancelButtonLabel.LTextFontSize = 10.0!
        Me.PrintCancelButtonLabel.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.PrintCancelButtonLabel.Name = "PrintCancelButtonLabel"
        Me.PrintCancelButtonLabel.RText = ""
        Me.PrintCancelButtonLabel.Size = New System.Drawing.Size(88, 20)
        Me.PrintCancelButtonLabel.TabIndex = 138
        Me.PrintCancelButtonLabel.TabStop = False
        Me.PrintCancelButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'StoreCodeBox
        '
        Me.StoreCodeBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StoreCodeBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StoreCodeBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StoreCodeBox.FormattingEnabled = True
        Me.StoreCodeBox.Location = New System.Drawing.Point(454, 113)
        Me.StoreCodeBox.Name = "StoreCodeBox"
        Me.StoreCodeBox.Size = New System.Drawing.Size(251, 32)
        Me.StoreCodeBox.TabIndex = 139
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(365, 116)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(83, 24)
        Me.Label16.TabIndex = 141
        Me.Label16.Text = ".で検索"
        '
        'CampaignMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.StoreCodeBox)
        Me.Controls.Add(Me.PrintCancelButtonLabel)
        Me.Controls.Add(Me.ButtonLabel6)
        Me.Controls.Add(Me.ButtonLabel4)
        Me.Controls.Add(Me.PointCheckBox)
        Me.Controls.Add(Me.CasePointCheckBox)
        Me.Controls.Add(Me.CampaignCasePriceBox)
        Me.Controls.Add(Me.ButtonLabel5)
        Me.Controls.Add(Me.ButtonLabel3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.CampaignPriceBox)
        Me.Controls.Add(Me.ButtonLabel2)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.DigitTextBox12)
        Me.Controls.Add(Me.DigitTextBox11)
        Me.Controls.Add(Me.CheckBoxC12)
        Me.Controls.Add(Me.CheckBoxC11)
        Me.Controls.Add(Me.CheckBoxC10)
        Me.Controls.Add(Me.CheckBoxC9)
        Me.Controls.Add(Me.CheckBoxC8)
        Me.Controls.Add(Me.CheckBoxC7)
        Me.Controls.Add(Me.CheckBoxC6)
        Me.Controls.Add(Me.CheckBoxC13)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.DateTimePickerC15)
        Me.Controls.Add(Me.DateTimePickerC14)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.TextBoxC2)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.DateTimePickerC4)
        Me.Controls.Add(Me.CheckBoxC5)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.DateTimePickerC3)
        Me.Controls.Add(Me.DigitTextBoxC1)
        Me.Controls.Add(Me.Label17)
        Me.F10Text = "登録"
        Me.F11Text = "印刷"
        Me.F12Text = "閉じる"
        Me.F13Text = ""
        Me.F14Text = ""
        Me.F15Text = ""
        Me.F1Text = "登録"
        Me.F2Text = "リスト選択"
        Me.F3Text = "商品追加"
        Me.F4Text = "編集モード移行"
        Me.F5Text = ""
        Me.F6Text = ""
        Me.F7Text = ""
        Me.F8Text = ""
        Me.F9Text = ""
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CampaignMasterForm"
        Me.Text = "キャンペーン登録画面"
        Me.Title = "キャンペーン登録画面"
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.DigitTextBoxC1, 0)
        Me.Controls.SetChildIndex(Me.DateTimePickerC3, 0)
        Me.Controls.SetChildIndex(Me.Label18, 0)
        Me.Controls.SetChildIndex(Me.Label20, 0)
        Me.Controls.SetChildIndex(Me.Label21, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC5, 0)
        Me.Controls.SetChildIndex(Me.DateTimePickerC4, 0)
        Me.Controls.SetChildIndex(Me.Label22, 0)
        Me.Controls.SetChildIndex(Me.TextBoxC2, 0)
        Me.Controls.SetChildIndex(Me.ListBox1, 0)
        Me.Controls.SetChildIndex(Me.DateTimePickerC14, 0)
        Me.Controls.SetChildIndex(Me.DateTimePickerC15, 0)
        Me.Controls.SetChildIndex(Me.Label24, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC13, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC6, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC7, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC8, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC9, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC10, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC11, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC12, 0)
        Me.Controls.SetChildIndex(Me.DigitTextBox11, 0)
        Me.Controls.SetChildIndex(Me.DigitTextBox12, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel1, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel2, 0)
        Me.Controls.SetChildIndex(Me.CampaignPriceBox, 0)
        Me.Controls.SetChildIndex(Me.TextBox3, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel3, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel5, 0)
        Me.Controls.SetChildIndex(Me.CampaignCasePriceBox, 0)
        Me.Controls.SetChildIndex(Me.CasePointCheckBox, 0)
        Me.Controls.SetChildIndex(Me.PointCheckBox, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel4, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel6, 0)
        Me.Controls.SetChildIndex(Me.PrintCancelButtonLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreCodeBox, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ButtonLabel5 As ButtonLabel
    Friend WithEvents ButtonLabel4 As ButtonLabel
    Friend WithEvents ButtonLabel3 As ButtonLabel
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CampaignPriceBox As DigitTextBox
    Friend WithEvents ButtonLabel2 As ButtonLabel
    Friend WithEvents ButtonLabel1 As ButtonLabel
    Friend WithEvents DigitTextBox12 As DigitTextBox
    Friend WithEvents DigitTextBox11 As DigitTextBox
    Friend WithEvents CheckBoxC12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC13 As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerC15 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerC14 As System.Windows.Forms.DateTimePicker
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TextBoxC2 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerC4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBoxC5 As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerC3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DigitTextBoxC1 As DigitTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CampaignCasePriceBox As DigitTextBox
    Friend WithEvents ButtonLabel6 As ButtonLabel
    Friend WithEvents CasePointCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PointCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrintCancelButtonLabel As ButtonLabel
    Friend WithEvents StoreCodeBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label

End Class
