<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegisterServiceMasterForm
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
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DigitTextBoxC1 = New DigitTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxC2 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.DateTimePickerC3 = New System.Windows.Forms.DateTimePicker()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.DateTimePickerC4 = New System.Windows.Forms.DateTimePicker()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CheckBoxC5 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC6 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC7 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC8 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC9 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC10 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC11 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC12 = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CheckBoxC13 = New System.Windows.Forms.CheckBox()
        Me.DateTimePickerC14 = New System.Windows.Forms.DateTimePicker()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.DateTimePickerC15 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ServiceTypeBox = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.StoreCodeBox = New DigitTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TargetCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TargetCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.TargetCheckBox3 = New System.Windows.Forms.CheckBox()
        Me.TargetCheckBox4 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TaxTreatBox = New System.Windows.Forms.ComboBox()
        Me.PtTreatBox = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BaseAmountBox = New DigitTextBox()
        Me.AmountTypeBox = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LogoCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.OutputStringBox1 = New System.Windows.Forms.TextBox()
        Me.OutputStringBox2 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "レジスターサービス登録画面"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(12, 116)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(202, 24)
        Me.Label17.Text = "サービス番号"
        '
        'DigitTextBoxC1
        '
        Me.DigitTextBoxC1.AllowString = "0123456789"
        Me.DigitTextBoxC1.Figure = "8"
        Me.DigitTextBoxC1.Format = "0"
        Me.DigitTextBoxC1.Location = New System.Drawing.Point(214, 113)
        Me.DigitTextBoxC1.Name = "DigitTextBoxC1"
        Me.DigitTextBoxC1.Size = New System.Drawing.Size(150, 31)
        Me.DigitTextBoxC1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBoxC1.TextFontSize = 18.0!
        Me.DigitTextBoxC1.ToolTipCaption = ""
        Me.DigitTextBoxC1.Value = ""
        Me.DigitTextBoxC1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 148)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(202, 24)
        Me.Label1.Text = "名称"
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
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(12, 180)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(202, 24)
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
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(504, 180)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 24)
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
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(12, 211)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(202, 24)
        Me.Label20.Text = "曜日"
        '
        'CheckBoxC5
        '
        Me.CheckBoxC5.AutoSize = True
        Me.CheckBoxC5.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC5.Location = New System.Drawing.Point(214, 210)
        Me.CheckBoxC5.Name = "CheckBoxC5"
        Me.CheckBoxC5.Size = New System.Drawing.Size(77, 28)
        Me.CheckBoxC5.Text = "指定"
        Me.CheckBoxC5.UseVisualStyleBackColor = True
        Me.CheckBoxC5.TabIndex = 4
        '
        'CheckBoxC6
        '
        Me.CheckBoxC6.AutoSize = True
        Me.CheckBoxC6.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC6.Location = New System.Drawing.Point(296, 210)
        Me.CheckBoxC6.Name = "CheckBoxC6"
        Me.CheckBoxC6.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC6.Text = "日"
        Me.CheckBoxC6.UseVisualStyleBackColor = True
        Me.CheckBoxC6.TabIndex = 5
        '
        'CheckBoxC7
        '
        Me.CheckBoxC7.AutoSize = True
        Me.CheckBoxC7.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC7.Location = New System.Drawing.Point(354, 210)
        Me.CheckBoxC7.Name = "CheckBoxC7"
        Me.CheckBoxC7.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC7.Text = "月"
        Me.CheckBoxC7.UseVisualStyleBackColor = True
        Me.CheckBoxC7.TabIndex = 6
        '
        'CheckBoxC8
        '
        Me.CheckBoxC8.AutoSize = True
        Me.CheckBoxC8.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC8.Location = New System.Drawing.Point(412, 210)
        Me.CheckBoxC8.Name = "CheckBoxC8"
        Me.CheckBoxC8.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC8.Text = "火"
        Me.CheckBoxC8.UseVisualStyleBackColor = True
        Me.CheckBoxC8.TabIndex = 7
        '
        'CheckBoxC9
        '
        Me.CheckBoxC9.AutoSize = True
        Me.CheckBoxC9.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC9.Location = New System.Drawing.Point(470, 210)
        Me.CheckBoxC9.Name = "CheckBoxC9"
        Me.CheckBoxC9.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC9.Text = "水"
        Me.CheckBoxC9.UseVisualStyleBackColor = True
        Me.CheckBoxC9.TabIndex = 8
        '
        'CheckBoxC10
        '
        Me.CheckBoxC10.AutoSize = True
        Me.CheckBoxC10.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC10.Location = New System.Drawing.Point(528, 210)
        Me.CheckBoxC10.Name = "CheckBoxC10"
        Me.CheckBoxC10.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC10.Text = "木"
        Me.CheckBoxC10.UseVisualStyleBackColor = True
        Me.CheckBoxC10.TabIndex = 9
        '
        'CheckBoxC11
        '
        Me.CheckBoxC11.AutoSize = True
        Me.CheckBoxC11.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC11.Location = New System.Drawing.Point(586, 210)
        Me.CheckBoxC11.Name = "CheckBoxC11"
        Me.CheckBoxC11.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC11.Text = "金"
        Me.CheckBoxC11.UseVisualStyleBackColor = True
        Me.CheckBoxC11.TabIndex = 10
        '
        'CheckBoxC12
        '
        Me.CheckBoxC12.AutoSize = True
        Me.CheckBoxC12.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC12.Location = New System.Drawing.Point(644, 210)
        Me.CheckBoxC12.Name = "CheckBoxC12"
        Me.CheckBoxC12.Size = New System.Drawing.Size(53, 28)
        Me.CheckBoxC12.Text = "土"
        Me.CheckBoxC12.UseVisualStyleBackColor = True
        Me.CheckBoxC12.TabIndex = 11
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(12, 243)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(202, 24)
        Me.Label21.Text = "時間"
        '
        'CheckBoxC13
        '
        Me.CheckBoxC13.AutoSize = True
        Me.CheckBoxC13.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxC13.Location = New System.Drawing.Point(214, 242)
        Me.CheckBoxC13.Name = "CheckBoxC13"
        Me.CheckBoxC13.Size = New System.Drawing.Size(77, 28)
        Me.CheckBoxC13.Text = "指定"
        Me.CheckBoxC13.UseVisualStyleBackColor = True
        Me.CheckBoxC13.TabIndex = 12
        '
        'DateTimePickerC14
        '
        Me.DateTimePickerC14.CustomFormat = "HH:mm"
        Me.DateTimePickerC14.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePickerC14.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerC14.Location = New System.Drawing.Point(298, 240)
        Me.DateTimePickerC14.Name = "DateTimePickerC14"
        Me.DateTimePickerC14.ShowUpDown = True
        Me.DateTimePickerC14.Size = New System.Drawing.Size(82, 31)
        Me.DateTimePickerC14.TabIndex = 13
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(388, 243)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(34, 24)
        Me.Label24.Text = "～"
        '
        'DateTimePickerC15
        '
        Me.DateTimePickerC15.CustomFormat = "HH:mm"
        Me.DateTimePickerC15.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePickerC15.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerC15.Location = New System.Drawing.Point(428, 240)
        Me.DateTimePickerC15.Name = "DateTimePickerC15"
        Me.DateTimePickerC15.ShowUpDown = True
        Me.DateTimePickerC15.Size = New System.Drawing.Size(82, 31)
        Me.DateTimePickerC15.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 277)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(202, 24)
        Me.Label2.Text = "種別"
        '
        'ServiceTypeBox
        '
        Me.ServiceTypeBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ServiceTypeBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ServiceTypeBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ServiceTypeBox.Items.AddRange(New Object() {"ギフト・引換券", "お知らせ"})
        Me.ServiceTypeBox.Location = New System.Drawing.Point(214, 274)
        Me.ServiceTypeBox.Name = "ServiceTypeBox"
        Me.ServiceTypeBox.Size = New System.Drawing.Size(251, 32)
        Me.ServiceTypeBox.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(520, 277)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(154, 24)
        Me.Label16.Text = "店番(0:全店)"
        '
        'StoreCodeBox
        '
        Me.StoreCodeBox.AllowString = "0123456789"
        Me.StoreCodeBox.Figure = "4"
        Me.StoreCodeBox.Format = "0"
        Me.StoreCodeBox.Location = New System.Drawing.Point(680, 274)
        Me.StoreCodeBox.Name = "StoreCodeBox"
        Me.StoreCodeBox.Size = New System.Drawing.Size(80, 31)
        Me.StoreCodeBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.StoreCodeBox.TextFontSize = 18.0!
        Me.StoreCodeBox.ToolTipCaption = ""
        Me.StoreCodeBox.Value = ""
        Me.StoreCodeBox.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 311)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(202, 24)
        Me.Label3.Text = "対象"
        '
        'TargetCheckBox1
        '
        Me.TargetCheckBox1.AutoSize = True
        Me.TargetCheckBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TargetCheckBox1.Location = New System.Drawing.Point(214, 310)
        Me.TargetCheckBox1.Name = "TargetCheckBox1"
        Me.TargetCheckBox1.Size = New System.Drawing.Size(140, 28)
        Me.TargetCheckBox1.Text = "非会員"
        Me.TargetCheckBox1.UseVisualStyleBackColor = True
        Me.TargetCheckBox1.TabIndex = 17
        '
        'TargetCheckBox2
        '
        Me.TargetCheckBox2.AutoSize = True
        Me.TargetCheckBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TargetCheckBox2.Location = New System.Drawing.Point(364, 310)
        Me.TargetCheckBox2.Name = "TargetCheckBox2"
        Me.TargetCheckBox2.Size = New System.Drawing.Size(140, 28)
        Me.TargetCheckBox2.Text = "会員"
        Me.TargetCheckBox2.UseVisualStyleBackColor = True
        Me.TargetCheckBox2.TabIndex = 18
        '
        'TargetCheckBox3
        '
        Me.TargetCheckBox3.AutoSize = True
        Me.TargetCheckBox3.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TargetCheckBox3.Location = New System.Drawing.Point(514, 310)
        Me.TargetCheckBox3.Name = "TargetCheckBox3"
        Me.TargetCheckBox3.Size = New System.Drawing.Size(140, 28)
        Me.TargetCheckBox3.Text = "メール会員"
        Me.TargetCheckBox3.UseVisualStyleBackColor = True
        Me.TargetCheckBox3.TabIndex = 19
        '
        'TargetCheckBox4
        '
        Me.TargetCheckBox4.AutoSize = True
        Me.TargetCheckBox4.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TargetCheckBox4.Location = New System.Drawing.Point(664, 310)
        Me.TargetCheckBox4.Name = "TargetCheckBox4"
        Me.TargetCheckBox4.Size = New System.Drawing.Size(140, 28)
        Me.TargetCheckBox4.Text = "プロ会員"
        Me.TargetCheckBox4.UseVisualStyleBackColor = True
        Me.TargetCheckBox4.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 345)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(202, 24)
        Me.Label4.Text = "課税・ポイント"
        '
        'TaxTreatBox
        '
        Me.TaxTreatBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TaxTreatBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TaxTreatBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TaxTreatBox.Items.AddRange(New Object() {"外税", "内税"})
        Me.TaxTreatBox.Location = New System.Drawing.Point(214, 342)
        Me.TaxTreatBox.Name = "TaxTreatBox"
        Me.TaxTreatBox.Size = New System.Drawing.Size(131, 32)
        Me.TaxTreatBox.TabIndex = 21
        '
        'PtTreatBox
        '
        Me.PtTreatBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PtTreatBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PtTreatBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PtTreatBox.Items.AddRange(New Object() {"集計対象額と同じ", "ポイント集計外"})
        Me.PtTreatBox.Location = New System.Drawing.Point(351, 342)
        Me.PtTreatBox.Name = "PtTreatBox"
        Me.PtTreatBox.Size = New System.Drawing.Size(251, 32)
        Me.PtTreatBox.TabIndex = 22
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 379)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(202, 24)
        Me.Label5.Text = "基準金額"
        '
        'BaseAmountBox
        '
        Me.BaseAmountBox.AllowString = "0123456789"
        Me.BaseAmountBox.Figure = "8"
        Me.BaseAmountBox.Format = "0"
        Me.BaseAmountBox.Location = New System.Drawing.Point(214, 376)
        Me.BaseAmountBox.Name = "BaseAmountBox"
        Me.BaseAmountBox.Size = New System.Drawing.Size(150, 31)
        Me.BaseAmountBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BaseAmountBox.TextFontSize = 18.0!
        Me.BaseAmountBox.ToolTipCaption = ""
        Me.BaseAmountBox.Value = ""
        Me.BaseAmountBox.TabIndex = 23
        '
        'AmountTypeBox
        '
        Me.AmountTypeBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AmountTypeBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AmountTypeBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AmountTypeBox.Items.AddRange(New Object() {"以上", "毎"})
        Me.AmountTypeBox.Location = New System.Drawing.Point(370, 376)
        Me.AmountTypeBox.Name = "AmountTypeBox"
        Me.AmountTypeBox.Size = New System.Drawing.Size(95, 32)
        Me.AmountTypeBox.TabIndex = 24
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 412)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(202, 24)
        Me.Label6.Text = "ロゴ"
        '
        'LogoCheckBox
        '
        Me.LogoCheckBox.AutoSize = True
        Me.LogoCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogoCheckBox.Location = New System.Drawing.Point(214, 411)
        Me.LogoCheckBox.Name = "LogoCheckBox"
        Me.LogoCheckBox.Size = New System.Drawing.Size(140, 28)
        Me.LogoCheckBox.Text = "ロゴ印字"
        Me.LogoCheckBox.UseVisualStyleBackColor = True
        Me.LogoCheckBox.TabIndex = 25
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 446)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(202, 24)
        Me.Label7.Text = "出力文字列"
        '
        'OutputStringBox1
        '
        Me.OutputStringBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OutputStringBox1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OutputStringBox1.Location = New System.Drawing.Point(214, 443)
        Me.OutputStringBox1.Name = "OutputStringBox1"
        Me.OutputStringBox1.Size = New System.Drawing.Size(781, 31)
        Me.OutputStringBox1.TabIndex = 26
        '
        'OutputStringBox2
        '
        Me.OutputStringBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OutputStringBox2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OutputStringBox2.Location = New System.Drawing.Point(214, 476)
        Me.OutputStringBox2.Name = "OutputStringBox2"
        Me.OutputStringBox2.Size = New System.Drawing.Size(781, 31)
        Me.OutputStringBox2.TabIndex = 27
        '
        'RegisterServiceMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.OutputStringBox2)
        Me.Controls.Add(Me.OutputStringBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LogoCheckBox)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.AmountTypeBox)
        Me.Controls.Add(Me.BaseAmountBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PtTreatBox)
        Me.Controls.Add(Me.TaxTreatBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TargetCheckBox4)
        Me.Controls.Add(Me.TargetCheckBox3)
        Me.Controls.Add(Me.TargetCheckBox2)
        Me.Controls.Add(Me.TargetCheckBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.StoreCodeBox)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.ServiceTypeBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DateTimePickerC15)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.DateTimePickerC14)
        Me.Controls.Add(Me.CheckBoxC13)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.CheckBoxC12)
        Me.Controls.Add(Me.CheckBoxC11)
        Me.Controls.Add(Me.CheckBoxC10)
        Me.Controls.Add(Me.CheckBoxC9)
        Me.Controls.Add(Me.CheckBoxC8)
        Me.Controls.Add(Me.CheckBoxC7)
        Me.Controls.Add(Me.CheckBoxC6)
        Me.Controls.Add(Me.CheckBoxC5)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.DateTimePickerC4)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.DateTimePickerC3)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBoxC2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DigitTextBoxC1)
        Me.Controls.Add(Me.Label17)
        Me.Name = "RegisterServiceMasterForm"
        Me.Text = "レジスターサービス登録画面"
        Me.Title = "レジスターサービス登録画面"
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.DigitTextBoxC1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.TextBoxC2, 0)
        Me.Controls.SetChildIndex(Me.Label18, 0)
        Me.Controls.SetChildIndex(Me.DateTimePickerC3, 0)
        Me.Controls.SetChildIndex(Me.Label22, 0)
        Me.Controls.SetChildIndex(Me.DateTimePickerC4, 0)
        Me.Controls.SetChildIndex(Me.Label20, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC5, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC6, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC7, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC8, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC9, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC10, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC11, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC12, 0)
        Me.Controls.SetChildIndex(Me.Label21, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxC13, 0)
        Me.Controls.SetChildIndex(Me.DateTimePickerC14, 0)
        Me.Controls.SetChildIndex(Me.Label24, 0)
        Me.Controls.SetChildIndex(Me.DateTimePickerC15, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.ServiceTypeBox, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Controls.SetChildIndex(Me.StoreCodeBox, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.TargetCheckBox1, 0)
        Me.Controls.SetChildIndex(Me.TargetCheckBox2, 0)
        Me.Controls.SetChildIndex(Me.TargetCheckBox3, 0)
        Me.Controls.SetChildIndex(Me.TargetCheckBox4, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.TaxTreatBox, 0)
        Me.Controls.SetChildIndex(Me.PtTreatBox, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.BaseAmountBox, 0)
        Me.Controls.SetChildIndex(Me.AmountTypeBox, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.LogoCheckBox, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.OutputStringBox1, 0)
        Me.Controls.SetChildIndex(Me.OutputStringBox2, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBoxC1 As DigitTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxC2 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerC3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerC4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxC5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxC12 As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxC13 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePickerC14 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerC15 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ServiceTypeBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents StoreCodeBox As DigitTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TargetCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TargetCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TargetCheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents TargetCheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TaxTreatBox As System.Windows.Forms.ComboBox
    Friend WithEvents PtTreatBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BaseAmountBox As DigitTextBox
    Friend WithEvents AmountTypeBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LogoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents OutputStringBox1 As System.Windows.Forms.TextBox
    Friend WithEvents OutputStringBox2 As System.Windows.Forms.TextBox
End Class
