<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MemberPriceMasterForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MemberPriceMasterForm))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ButtonLabel5 = New ButtonLabel
        Me.ButtonLabel4 = New ButtonLabel
        Me.ButtonLabel3 = New ButtonLabel
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.MemberPriceBox = New DigitTextBox
        Me.ButtonLabel2 = New ButtonLabel
        Me.ButtonLabel1 = New ButtonLabel
        Me.DigitTextBox12 = New DigitTextBox
        Me.DigitTextBox11 = New DigitTextBox
        Me.CheckBoxC12 = New System.Windows.Forms.CheckBox
        Me.CheckBoxC11 = New System.Windows.Forms.CheckBox
        Me.CheckBoxC10 = New System.Windows.Forms.CheckBox
        Me.CheckBoxC9 = New System.Windows.Forms.CheckBox
        Me.CheckBoxC8 = New System.Windows.Forms.CheckBox
        Me.CheckBoxC7 = New System.Windows.Forms.CheckBox
        Me.CheckBoxC6 = New System.Windows.Forms.CheckBox
        Me.CheckBoxC13 = New System.Windows.Forms.CheckBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.DateTimePickerC15 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePickerC14 = New System.Windows.Forms.DateTimePicker
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TextBoxC2 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.DateTimePickerC4 = New System.Windows.Forms.DateTimePicker
        Me.CheckBoxC5 = New System.Windows.Forms.CheckBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.DateTimePickerC3 = New System.Windows.Forms.DateTimePicker
        Me.DigitTextBoxC1 = New DigitTextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.MemberCasePriceBox = New DigitTextBox
        Me.ButtonLabel6 = New ButtonLabel
        Me.CasePointCheckBox = New System.Windows.Forms.CheckBox
        Me.ButtonLabel8 = New ButtonLabel
        Me.ButtonLabel7 = New ButtonLabel
        Me.MailPointCheckBox = New System.Windows.Forms.CheckBox
        Me.MailCasePointCheckBox = New System.Windows.Forms.CheckBox
        Me.MailMemberCasePriceBox = New DigitTextBox
        Me.MailMemberPriceBox = New DigitTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.PointCheckBox = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PrintCancelButtonLabel = New ButtonLabel
        Me.ButtonLabel9 = New ButtonLabel
        Me.ButtonLabel10 = New ButtonLabel
        Me.ProPointCheckBox = New System.Windows.Forms.CheckBox
        Me.ProCasePointCheckBox = New System.Windows.Forms.CheckBox
        Me.ProMemberCasePriceBox = New DigitTextBox
        Me.ProMemberPriceBox = New DigitTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ButtonLabel5
        '
        Me.ButtonLabel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel5.Location = New System.Drawing.Point(969, 244)
        Me.ButtonLabel5.LText = "追"
        Me.ButtonLabel5.LTextFontSize = 14.0!
        Me.ButtonLabel5.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.ButtonLabel5.Name = "ButtonLabel5"
        Me.ButtonLabel5.RText = ""
        Me.ButtonLabel5.Size = New System.Drawing.Size(34, 27)
        Me.ButtonLabel5.TabIndex = 133
        '
        'ButtonLabel4
        '
        Me.ButtonLabel4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel4.Location = New System.Drawing.Point(478, 295)
        Me.ButtonLabel4.LText = "変"
        Me.ButtonLabel4.LTextFontSize = 10.0!
        Me.ButtonLabel4.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel4.Name = "ButtonLabel4"
        Me.ButtonLabel4.RText = ""
        Me.ButtonLabel4.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLabel4.TabIndex = 9
        '
        'ButtonLabel3
        '
        Me.ButtonLabel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel3.Location = New System.Drawing.Point(958, 573)
        Me.ButtonLabel3.LText = "消"
        Me.ButtonLabel3.LTextFontSize = 16.0!
        Me.ButtonLabel3.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel3.Name = "ButtonLabel3"
        Me.ButtonLabel3.RText = ""
        Me.ButtonLabel3.Size = New System.Drawing.Size(37, 30)
        Me.ButtonLabel3.TabIndex = 131
        '
        'TextBox3
        '
        Me.TextBox3.Enabled = False
        Me.TextBox3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox3.Location = New System.Drawing.Point(90, 320)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(215, 20)
        Me.TextBox3.TabIndex = 7
        Me.TextBox3.Text = "１２３４５６７８９０1234567890"
        '
        'MemberPriceBox
        '
        Me.MemberPriceBox.AllowString = "0123456789"
        Me.MemberPriceBox.Figure = "8"
        Me.MemberPriceBox.Format = " 0"
        Me.MemberPriceBox.Location = New System.Drawing.Point(405, 320)
        Me.MemberPriceBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.MemberPriceBox.Name = "MemberPriceBox"
        Me.MemberPriceBox.SelectionLength = 10
        Me.MemberPriceBox.Size = New System.Drawing.Size(97, 23)
        Me.MemberPriceBox.TabIndex = 9
        Me.MemberPriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MemberPriceBox.TextFontSize = 10.0!
        Me.MemberPriceBox.ToolTipCaption = ""
        Me.MemberPriceBox.Value = "1234567890"
        '
        'ButtonLabel2
        '
        Me.ButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel2.Location = New System.Drawing.Point(924, 573)
        Me.ButtonLabel2.LText = "↓"
        Me.ButtonLabel2.LTextFontSize = 16.0!
        Me.ButtonLabel2.Margin = New System.Windows.Forms.Padding(15, 12, 15, 12)
        Me.ButtonLabel2.Name = "ButtonLabel2"
        Me.ButtonLabel2.RText = ""
        Me.ButtonLabel2.Size = New System.Drawing.Size(34, 30)
        Me.ButtonLabel2.TabIndex = 128
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel1.Location = New System.Drawing.Point(890, 573)
        Me.ButtonLabel1.LText = "↑"
        Me.ButtonLabel1.LTextFontSize = 16.0!
        Me.ButtonLabel1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = ""
        Me.ButtonLabel1.Size = New System.Drawing.Size(34, 30)
        Me.ButtonLabel1.TabIndex = 127
        '
        'DigitTextBox12
        '
        Me.DigitTextBox12.AllowString = "0123456789"
        Me.DigitTextBox12.Enabled = False
        Me.DigitTextBox12.Figure = "8"
        Me.DigitTextBox12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DigitTextBox12.Format = "0"
        Me.DigitTextBox12.Location = New System.Drawing.Point(307, 320)
        Me.DigitTextBox12.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox12.Name = "DigitTextBox12"
        Me.DigitTextBox12.SelectionLength = 15
        Me.DigitTextBox12.Size = New System.Drawing.Size(97, 23)
        Me.DigitTextBox12.TabIndex = 8
        Me.DigitTextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox12.TextFontSize = 10.0!
        Me.DigitTextBox12.ToolTipCaption = ""
        Me.DigitTextBox12.Value = "123456789012345"
        '
        'DigitTextBox11
        '
        Me.DigitTextBox11.AllowString = "0123456789"
        Me.DigitTextBox11.Enabled = False
        Me.DigitTextBox11.Figure = "8"
        Me.DigitTextBox11.Format = " 0"
        Me.DigitTextBox11.Location = New System.Drawing.Point(12, 320)
        Me.DigitTextBox11.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox11.Name = "DigitTextBox11"
        Me.DigitTextBox11.SelectionLength = 10
        Me.DigitTextBox11.Size = New System.Drawing.Size(76, 23)
        Me.DigitTextBox11.TabIndex = 6
        Me.DigitTextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox11.TextFontSize = 10.0!
        Me.DigitTextBox11.ToolTipCaption = ""
        Me.DigitTextBox11.Value = "1234567890"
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
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Items.AddRange(New Object() {"商品コード|   商  品  名                 |ＰＬＵコード |   価  格    | ケース価格  | ﾒｰﾙ会員価格 |ﾒｰﾙ会員CS価格|業務会員価格 |業務会員C価格|1:ポイント除外"})
        Me.ListBox1.Location = New System.Drawing.Point(12, 341)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(999, 225)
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
        Me.Label17.Text = "会員価格番号"
        '
        'MemberCasePriceBox
        '
        Me.MemberCasePriceBox.AllowString = "0123456789"
        Me.MemberCasePriceBox.Figure = "8"
        Me.MemberCasePriceBox.Format = " 0"
        Me.MemberCasePriceBox.Location = New System.Drawing.Point(503, 320)
        Me.MemberCasePriceBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.MemberCasePriceBox.Name = "MemberCasePriceBox"
        Me.MemberCasePriceBox.SelectionLength = 10
        Me.MemberCasePriceBox.Size = New System.Drawing.Size(97, 23)
        Me.MemberCasePriceBox.TabIndex = 10
        Me.MemberCasePriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MemberCasePriceBox.TextFontSize = 10.0!
        Me.MemberCasePriceBox.ToolTipCaption = ""
        Me.MemberCasePriceBox.Value = "1234567890"
        '
        'ButtonLabel6
        '
        Me.ButtonLabel6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel6.Location = New System.Drawing.Point(576, 295)
        Me.ButtonLabel6.LText = "変"
        Me.ButtonLabel6.LTextFontSize = 10.0!
        Me.ButtonLabel6.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel6.Name = "ButtonLabel6"
        Me.ButtonLabel6.RText = ""
        Me.ButtonLabel6.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLabel6.TabIndex = 10
        '
        'CasePointCheckBox
        '
        Me.CasePointCheckBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CasePointCheckBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CasePointCheckBox.Location = New System.Drawing.Point(504, 298)
        Me.CasePointCheckBox.Name = "CasePointCheckBox"
        Me.CasePointCheckBox.Size = New System.Drawing.Size(78, 20)
        Me.CasePointCheckBox.TabIndex = 136
        Me.CasePointCheckBox.Text = "ﾎﾟｲﾝﾄ除外"
        Me.CasePointCheckBox.UseVisualStyleBackColor = False
        '
        'ButtonLabel8
        '
        Me.ButtonLabel8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel8.Location = New System.Drawing.Point(772, 295)
        Me.ButtonLabel8.LText = "変"
        Me.ButtonLabel8.LTextFontSize = 10.0!
        Me.ButtonLabel8.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel8.Name = "ButtonLabel8"
        Me.ButtonLabel8.RText = ""
        Me.ButtonLabel8.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLabel8.TabIndex = 141
        '
        'ButtonLabel7
        '
        Me.ButtonLabel7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel7.Location = New System.Drawing.Point(674, 295)
        Me.ButtonLabel7.LText = "変"
        Me.ButtonLabel7.LTextFontSize = 10.0!
        Me.ButtonLabel7.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel7.Name = "ButtonLabel7"
        Me.ButtonLabel7.RText = ""
        Me.ButtonLabel7.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLabel7.TabIndex = 138
        '
        'MailPointCheckBox
        '
        Me.MailPointCheckBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MailPointCheckBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MailPointCheckBox.Location = New System.Drawing.Point(602, 298)
        Me.MailPointCheckBox.Name = "MailPointCheckBox"
        Me.MailPointCheckBox.Size = New System.Drawing.Size(78, 20)
        Me.MailPointCheckBox.TabIndex = 143
        Me.MailPointCheckBox.Text = "ﾎﾟｲﾝﾄ除外"
        Me.MailPointCheckBox.UseVisualStyleBackColor = False
        '
        'MailCasePointCheckBox
        '
        Me.MailCasePointCheckBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MailCasePointCheckBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MailCasePointCheckBox.Location = New System.Drawing.Point(700, 298)
        Me.MailCasePointCheckBox.Name = "MailCasePointCheckBox"
        Me.MailCasePointCheckBox.Size = New System.Drawing.Size(78, 20)
        Me.MailCasePointCheckBox.TabIndex = 142
        Me.MailCasePointCheckBox.Text = "ﾎﾟｲﾝﾄ除外"
        Me.MailCasePointCheckBox.UseVisualStyleBackColor = False
        '
        'MailMemberCasePriceBox
        '
        Me.MailMemberCasePriceBox.AllowString = "0123456789"
        Me.MailMemberCasePriceBox.Figure = "8"
        Me.MailMemberCasePriceBox.Format = " 0"
        Me.MailMemberCasePriceBox.Location = New System.Drawing.Point(699, 320)
        Me.MailMemberCasePriceBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.MailMemberCasePriceBox.Name = "MailMemberCasePriceBox"
        Me.MailMemberCasePriceBox.SelectionLength = 0
        Me.MailMemberCasePriceBox.Size = New System.Drawing.Size(97, 23)
        Me.MailMemberCasePriceBox.TabIndex = 140
        Me.MailMemberCasePriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MailMemberCasePriceBox.TextFontSize = 10.0!
        Me.MailMemberCasePriceBox.ToolTipCaption = ""
        Me.MailMemberCasePriceBox.Value = ""
        '
        'MailMemberPriceBox
        '
        Me.MailMemberPriceBox.AllowString = "0123456789"
        Me.MailMemberPriceBox.Figure = "8"
        Me.MailMemberPriceBox.Format = " 0"
        Me.MailMemberPriceBox.Location = New System.Drawing.Point(601, 320)
        Me.MailMemberPriceBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.MailMemberPriceBox.Name = "MailMemberPriceBox"
        Me.MailMemberPriceBox.SelectionLength = 0
        Me.MailMemberPriceBox.Size = New System.Drawing.Size(97, 23)
        Me.MailMemberPriceBox.TabIndex = 139
        Me.MailMemberPriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MailMemberPriceBox.TextFontSize = 10.0!
        Me.MailMemberPriceBox.ToolTipCaption = ""
        Me.MailMemberPriceBox.Value = ""
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(405, 272)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(195, 71)
        Me.Label4.TabIndex = 144
        Me.Label4.Text = "  会員価格   会員ｹｰｽ価格"
        '
        'PointCheckBox
        '
        Me.PointCheckBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PointCheckBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PointCheckBox.Location = New System.Drawing.Point(406, 298)
        Me.PointCheckBox.Name = "PointCheckBox"
        Me.PointCheckBox.Size = New System.Drawing.Size(78, 20)
        Me.PointCheckBox.TabIndex = 137
        Me.PointCheckBox.Text = "ﾎﾟｲﾝﾄ除外"
        Me.PointCheckBox.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(601, 272)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(195, 71)
        Me.Label1.TabIndex = 145
        Me.Label1.Text = " ﾒｰﾙ会員価格　 ﾒｰﾙ会員" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　　　　　 ｹｰｽ価格"
        '
        'PrintCancelButtonLabel
        '
        Me.PrintCancelButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PrintCancelButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrintCancelButtonLabel.Location = New System.Drawing.Point(908, 94)
        Me.PrintCancelButtonLabel.LText = "印刷クリア"
        Me.PrintCancelButtonLabel.LTextFontSize = 10.0!
        Me.PrintCancelButtonLabel.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.PrintCancelButtonLabel.Name = "PrintCancelButtonLabel"
        Me.PrintCancelButtonLabel.RText = ""
        Me.PrintCancelButtonLabel.Size = New System.Drawing.Size(88, 20)
        Me.PrintCancelButtonLabel.TabIndex = 146
        Me.PrintCancelButtonLabel.TabStop = False
        '
        'ButtonLabel9
        '
        Me.ButtonLabel9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel9.Location = New System.Drawing.Point(968, 295)
        Me.ButtonLabel9.LText = "変"
        Me.ButtonLabel9.LTextFontSize = 10.0!
        Me.ButtonLabel9.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel9.Name = "ButtonLabel9"
        Me.ButtonLabel9.RText = ""
        Me.ButtonLabel9.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLabel9.TabIndex = 150
        '
        'ButtonLabel10
        '
        Me.ButtonLabel10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel10.Location = New System.Drawing.Point(870, 295)
        Me.ButtonLabel10.LText = "変"
        Me.ButtonLabel10.LTextFontSize = 10.0!
        Me.ButtonLabel10.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel10.Name = "ButtonLabel10"
        Me.ButtonLabel10.RText = ""
        Me.ButtonLabel10.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLabel10.TabIndex = 147
        '
        'ProPointCheckBox
        '
        Me.ProPointCheckBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ProPointCheckBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProPointCheckBox.Location = New System.Drawing.Point(798, 298)
        Me.ProPointCheckBox.Name = "ProPointCheckBox"
        Me.ProPointCheckBox.Size = New System.Drawing.Size(78, 20)
        Me.ProPointCheckBox.TabIndex = 152
        Me.ProPointCheckBox.Text = "ﾎﾟｲﾝﾄ除外"
        Me.ProPointCheckBox.UseVisualStyleBackColor = False
        '
        'ProCasePointCheckBox
        '
        Me.ProCasePointCheckBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ProCasePointCheckBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProCasePointCheckBox.Location = New System.Drawing.Point(896, 298)
        Me.ProCasePointCheckBox.Name = "ProCasePointCheckBox"
        Me.ProCasePointCheckBox.Size = New System.Drawing.Size(78, 20)
        Me.ProCasePointCheckBox.TabIndex = 151
        Me.ProCasePointCheckBox.Text = "ﾎﾟｲﾝﾄ除外"
        Me.ProCasePointCheckBox.UseVisualStyleBackColor = False
        '
        'ProMemberCasePriceBox
        '
        Me.ProMemberCasePriceBox.AllowString = "0123456789"
        Me.ProMemberCasePriceBox.Figure = "8"
        Me.ProMemberCasePriceBox.Format = " 0"
        Me.ProMemberCasePriceBox.Location = New System.Drawing.Point(895, 320)
        Me.ProMemberCasePriceBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.ProMemberCasePriceBox.Name = "ProMemberCasePriceBox"
        Me.ProMemberCasePriceBox.SelectionLength = 0
        Me.ProMemberCasePriceBox.Size = New System.Drawing.Size(97, 23)
        Me.ProMemberCasePriceBox.TabIndex = 149
        Me.ProMemberCasePriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ProMemberCasePriceBox.TextFontSize = 10.0!
        Me.ProMemberCasePriceBox.ToolTipCaption = ""
        Me.ProMemberCasePriceBox.Value = ""
        '
        'ProMemberPriceBox
        '
        Me.ProMemberPriceBox.AllowString = "0123456789"
        Me.ProMemberPriceBox.Figure = "8"
        Me.ProMemberPriceBox.Format = " 0"
        Me.ProMemberPriceBox.Location = New System.Drawing.Point(797, 320)
        Me.ProMemberPriceBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.ProMemberPriceBox.Name = "ProMemberPriceBox"
        Me.ProMemberPriceBox.SelectionLength = 0
        Me.ProMemberPriceBox.Size = New System.Drawing.Size(97, 23)
        Me.ProMemberPriceBox.TabIndex = 148
        Me.ProMemberPriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ProMemberPriceBox.TextFontSize = 10.0!
        Me.ProMemberPriceBox.ToolTipCaption = ""
        Me.ProMemberPriceBox.Value = ""
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(797, 272)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(195, 71)
        Me.Label2.TabIndex = 153
        Me.Label2.Text = "業務会員価格　 業務会員" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　　　　　 ｹｰｽ価格"
        '
        'MemberPriceMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.ButtonLabel9)
        Me.Controls.Add(Me.ButtonLabel10)
        Me.Controls.Add(Me.ProPointCheckBox)
        Me.Controls.Add(Me.ProCasePointCheckBox)
        Me.Controls.Add(Me.ProMemberCasePriceBox)
        Me.Controls.Add(Me.ProMemberPriceBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PrintCancelButtonLabel)
        Me.Controls.Add(Me.ButtonLabel8)
        Me.Controls.Add(Me.ButtonLabel7)
        Me.Controls.Add(Me.MailPointCheckBox)
        Me.Controls.Add(Me.MailCasePointCheckBox)
        Me.Controls.Add(Me.MailMemberCasePriceBox)
        Me.Controls.Add(Me.MailMemberPriceBox)
        Me.Controls.Add(Me.ButtonLabel6)
        Me.Controls.Add(Me.ButtonLabel4)
        Me.Controls.Add(Me.PointCheckBox)
        Me.Controls.Add(Me.CasePointCheckBox)
        Me.Controls.Add(Me.MemberCasePriceBox)
        Me.Controls.Add(Me.ButtonLabel5)
        Me.Controls.Add(Me.ButtonLabel3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.MemberPriceBox)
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
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.F12Text = "閉じる"
        Me.F1Text = "登録"
        Me.F2Text = "リスト"
        Me.F3Text = "商品追加"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MemberPriceMasterForm"
        Me.Text = "会員価格登録画面"
        Me.Title = "会員価格登録画面"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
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
        Me.Controls.SetChildIndex(Me.MemberPriceBox, 0)
        Me.Controls.SetChildIndex(Me.TextBox3, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel3, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel5, 0)
        Me.Controls.SetChildIndex(Me.MemberCasePriceBox, 0)
        Me.Controls.SetChildIndex(Me.CasePointCheckBox, 0)
        Me.Controls.SetChildIndex(Me.PointCheckBox, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel4, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel6, 0)
        Me.Controls.SetChildIndex(Me.MailMemberPriceBox, 0)
        Me.Controls.SetChildIndex(Me.MailMemberCasePriceBox, 0)
        Me.Controls.SetChildIndex(Me.MailCasePointCheckBox, 0)
        Me.Controls.SetChildIndex(Me.MailPointCheckBox, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel7, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel8, 0)
        Me.Controls.SetChildIndex(Me.PrintCancelButtonLabel, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.ProMemberPriceBox, 0)
        Me.Controls.SetChildIndex(Me.ProMemberCasePriceBox, 0)
        Me.Controls.SetChildIndex(Me.ProCasePointCheckBox, 0)
        Me.Controls.SetChildIndex(Me.ProPointCheckBox, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel10, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel9, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ButtonLabel5 As ButtonLabel
    Friend WithEvents ButtonLabel4 As ButtonLabel
    Friend WithEvents ButtonLabel3 As ButtonLabel
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents MemberPriceBox As DigitTextBox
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
    Friend WithEvents MemberCasePriceBox As DigitTextBox
    Friend WithEvents ButtonLabel6 As ButtonLabel
    Friend WithEvents CasePointCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonLabel8 As ButtonLabel
    Friend WithEvents ButtonLabel7 As ButtonLabel
    Friend WithEvents MailPointCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MailCasePointCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MailMemberCasePriceBox As DigitTextBox
    Friend WithEvents MailMemberPriceBox As DigitTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PointCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PrintCancelButtonLabel As ButtonLabel
    Friend WithEvents ButtonLabel9 As ButtonLabel
    Friend WithEvents ButtonLabel10 As ButtonLabel
    Friend WithEvents ProPointCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProCasePointCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProMemberCasePriceBox As DigitTextBox
    Friend WithEvents ProMemberPriceBox As DigitTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
