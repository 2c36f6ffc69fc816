Partial Class GoodsMasterForm
    Inherits BaseFButtonForm1

    '設計管理で必要です。
    '修正するには、設計ツールを使用してください。
    'コード エディタで修正しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GoodsMasterForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label32 = New System.Windows.Forms.Label
        Me.PackCaseNumLabel = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.SupplierNameLabel = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.DigitTextBox14 = New DigitTextBox
        Me.DigitTextBox13 = New DigitTextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.DigitTextBox12 = New DigitTextBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.DigitTextBox11 = New DigitTextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.DigitTextBox10 = New DigitTextBox
        Me.DigitTextBox9 = New DigitTextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.DigitTextBox7 = New DigitTextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.DigitTextBox8 = New DigitTextBox
        Me.DigitTextBox5 = New DigitTextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.DigitTextBox6 = New DigitTextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.DigitTextBox4 = New DigitTextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.DigitTextBox3 = New DigitTextBox
        Me.DigitTextBox2 = New DigitTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.DigitTextBox1 = New DigitTextBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.TextBox111 = New System.Windows.Forms.TextBox
        Me.TextBox222 = New System.Windows.Forms.TextBox
        Me.TextBox58 = New System.Windows.Forms.TextBox
        Me.TextBox57 = New System.Windows.Forms.TextBox
        Me.Label581 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label571 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.TextBox55 = New System.Windows.Forms.TextBox
        Me.TextBox54 = New System.Windows.Forms.TextBox
        Me.Label551 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label541 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.PrintCancelButtonLabel = New ButtonLabel
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "商品登録画面"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(148, 30)
        Me.TabControl1.Location = New System.Drawing.Point(12, 114)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(984, 488)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 44
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.Label32)
        Me.TabPage1.Controls.Add(Me.PackCaseNumLabel)
        Me.TabPage1.Controls.Add(Me.Label30)
        Me.TabPage1.Controls.Add(Me.Label29)
        Me.TabPage1.Controls.Add(Me.Label28)
        Me.TabPage1.Controls.Add(Me.Label27)
        Me.TabPage1.Controls.Add(Me.ComboBox5)
        Me.TabPage1.Controls.Add(Me.Label26)
        Me.TabPage1.Controls.Add(Me.Label24)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.SupplierNameLabel)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Controls.Add(Me.CheckBox3)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.DigitTextBox14)
        Me.TabPage1.Controls.Add(Me.DigitTextBox13)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.DigitTextBox12)
        Me.TabPage1.Controls.Add(Me.ComboBox4)
        Me.TabPage1.Controls.Add(Me.TextBox4)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.ComboBox3)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.DigitTextBox11)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.DigitTextBox10)
        Me.TabPage1.Controls.Add(Me.DigitTextBox9)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.DigitTextBox7)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.ComboBox2)
        Me.TabPage1.Controls.Add(Me.DigitTextBox8)
        Me.TabPage1.Controls.Add(Me.DigitTextBox5)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.DigitTextBox6)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.DigitTextBox4)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.ComboBox1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.DigitTextBox3)
        Me.TabPage1.Controls.Add(Me.DigitTextBox2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.DigitTextBox1)
        Me.TabPage1.Controls.Add(Me.CheckBox2)
        Me.TabPage1.Controls.Add(Me.TextBox2)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Label31)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Location = New System.Drawing.Point(4, 34)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(976, 450)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "商品登録"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label32.Location = New System.Drawing.Point(730, 322)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(18, 36)
        Me.Label32.TabIndex = 134
        Me.Label32.Text = "円" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "円" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "円" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Label32, "共通価格" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "外税での利益率と利益額です")
        '
        'PackCaseNumLabel
        '
        Me.PackCaseNumLabel.AutoSize = True
        Me.PackCaseNumLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PackCaseNumLabel.Location = New System.Drawing.Point(598, 174)
        Me.PackCaseNumLabel.Name = "PackCaseNumLabel"
        Me.PackCaseNumLabel.Size = New System.Drawing.Size(41, 12)
        Me.PackCaseNumLabel.TabIndex = 133
        Me.PackCaseNumLabel.Text = "構成数"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label30.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.Location = New System.Drawing.Point(326, 420)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(173, 23)
        Me.Label30.TabIndex = 131
        Me.Label30.Text = "簡易登録リスト"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label30, "クリックすると、簡易登録された商品リストを表示します")
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label29.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.Location = New System.Drawing.Point(404, 247)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(219, 15)
        Me.Label29.TabIndex = 130
        Me.Label29.Text = "店舗価格（仕入・販売）の削除"
        Me.ToolTip1.SetToolTip(Me.Label29, "クリックで表示している店舗価格（仕入・販売）を削除します")
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label28.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.Location = New System.Drawing.Point(629, 247)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(183, 15)
        Me.Label28.TabIndex = 124
        Me.Label28.Text = "特単設定の得意先表示(&T)"
        Me.ToolTip1.SetToolTip(Me.Label28, "クリックすると特単設定のしてある得意先が表示されます")
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label27.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.Location = New System.Drawing.Point(798, 148)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(117, 15)
        Me.Label27.TabIndex = 123
        Me.Label27.Text = "重複PLU検索(&P)"
        Me.ToolTip1.SetToolTip(Me.Label27, "クリックするとPLUが重複している商品を表示します。")
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox5.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(638, 102)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(329, 32)
        Me.ComboBox5.TabIndex = 122
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.Location = New System.Drawing.Point(614, 10)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(41, 12)
        Me.Label26.TabIndex = 121
        Me.Label26.Text = "登録日"
        '
        'Label24
        '
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(330, 136)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(94, 31)
        Me.Label24.TabIndex = 120
        Me.Label24.Text = "PLU作成"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label24, "クリックするとPLUコードを作成します")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(529, 393)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(438, 50)
        Me.GroupBox1.TabIndex = 119
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "セット"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(333, 18)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(85, 28)
        Me.RadioButton4.TabIndex = 3
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "ケース"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(248, 18)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(79, 28)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "パック"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(145, 18)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(96, 28)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "組合せ"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(60, 18)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(76, 28)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "通常"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'SupplierNameLabel
        '
        Me.SupplierNameLabel.AutoSize = True
        Me.SupplierNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SupplierNameLabel.Location = New System.Drawing.Point(421, 231)
        Me.SupplierNameLabel.Name = "SupplierNameLabel"
        Me.SupplierNameLabel.Size = New System.Drawing.Size(88, 16)
        Me.SupplierNameLabel.TabIndex = 116
        Me.SupplierNameLabel.Text = "仕入先名称"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(567, 10)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 12)
        Me.Label22.TabIndex = 115
        Me.Label22.Text = "登録日"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(147, 419)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(101, 28)
        Me.CheckBox3.TabIndex = 24
        Me.CheckBox3.Text = "空容器"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(728, 267)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(22, 52)
        Me.Label21.TabIndex = 114
        Me.Label21.Text = "円" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "円" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "円" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "円"
        Me.ToolTip1.SetToolTip(Me.Label21, "外税での利益率と利益額です")
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(693, 299)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(34, 24)
        Me.Label20.TabIndex = 113
        Me.Label20.Text = "円"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(415, 300)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(105, 24)
        Me.Label18.TabIndex = 112
        Me.Label18.Text = "円  ケース"
        '
        'DigitTextBox14
        '
        Me.DigitTextBox14.AllowString = "0123456789.-"
        Me.DigitTextBox14.Figure = "8"
        Me.DigitTextBox14.Format = " 0.000"
        Me.DigitTextBox14.Location = New System.Drawing.Point(522, 296)
        Me.DigitTextBox14.Margin = New System.Windows.Forms.Padding(338, 192, 338, 192)
        Me.DigitTextBox14.Name = "DigitTextBox14"
        Me.DigitTextBox14.SelectionLength = 0
        Me.DigitTextBox14.Size = New System.Drawing.Size(169, 32)
        Me.DigitTextBox14.TabIndex = 17
        Me.DigitTextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox14.TextFontSize = 18.0!
        Me.DigitTextBox14.ToolTipCaption = ""
        Me.DigitTextBox14.Value = ""
        '
        'DigitTextBox13
        '
        Me.DigitTextBox13.AllowString = "0123456789.-"
        Me.DigitTextBox13.Figure = "8"
        Me.DigitTextBox13.Format = " 0.000"
        Me.DigitTextBox13.Location = New System.Drawing.Point(522, 264)
        Me.DigitTextBox13.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.DigitTextBox13.Name = "DigitTextBox13"
        Me.DigitTextBox13.SelectionLength = 0
        Me.DigitTextBox13.Size = New System.Drawing.Size(169, 32)
        Me.DigitTextBox13.TabIndex = 15
        Me.DigitTextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox13.TextFontSize = 18.0!
        Me.DigitTextBox13.ToolTipCaption = ""
        Me.DigitTextBox13.Value = ""
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(608, 139)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(164, 24)
        Me.Label14.TabIndex = 109
        Me.Label14.Text = "．でコードチェック"
        '
        'DigitTextBox12
        '
        Me.DigitTextBox12.AllowString = "0123456789"
        Me.DigitTextBox12.Figure = "8"
        Me.DigitTextBox12.Format = " 0"
        Me.DigitTextBox12.Location = New System.Drawing.Point(425, 136)
        Me.DigitTextBox12.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox12.Name = "DigitTextBox12"
        Me.DigitTextBox12.SelectionLength = 0
        Me.DigitTextBox12.Size = New System.Drawing.Size(180, 32)
        Me.DigitTextBox12.TabIndex = 5
        Me.DigitTextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox12.TextFontSize = 18.0!
        Me.DigitTextBox12.ToolTipCaption = ""
        Me.DigitTextBox12.Value = ""
        '
        'ComboBox4
        '
        Me.ComboBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBox4.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"非課税", "外税", "内税"})
        Me.ComboBox4.Location = New System.Drawing.Point(147, 264)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(92, 32)
        Me.ComboBox4.TabIndex = 13
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TextBox4.Location = New System.Drawing.Point(798, 200)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(169, 31)
        Me.TextBox4.TabIndex = 11
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(612, 202)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(184, 24)
        Me.Label19.TabIndex = 105
        Me.Label19.Text = "仕入先商品コード"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBox3.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"非課税", "外税", "内税"})
        Me.ComboBox3.Location = New System.Drawing.Point(147, 328)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(92, 32)
        Me.ComboBox3.TabIndex = 18
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 24)
        Me.Label5.TabIndex = 101
        Me.Label5.Text = "　　　ｶﾅ"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(693, 331)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 24)
        Me.Label17.TabIndex = 100
        Me.Label17.Text = "円"
        '
        'DigitTextBox11
        '
        Me.DigitTextBox11.AllowString = "0123456789-"
        Me.DigitTextBox11.Figure = "8"
        Me.DigitTextBox11.Format = " 0"
        Me.DigitTextBox11.Location = New System.Drawing.Point(522, 328)
        Me.DigitTextBox11.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox11.Name = "DigitTextBox11"
        Me.DigitTextBox11.SelectionLength = 0
        Me.DigitTextBox11.Size = New System.Drawing.Size(169, 32)
        Me.DigitTextBox11.TabIndex = 20
        Me.DigitTextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox11.TextFontSize = 18.0!
        Me.DigitTextBox11.ToolTipCaption = ""
        Me.DigitTextBox11.Value = ""
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox3.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.TextBox3.Location = New System.Drawing.Point(147, 70)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(369, 31)
        Me.TextBox3.TabIndex = 2
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.Location = New System.Drawing.Point(336, 202)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(82, 24)
        Me.Label25.TabIndex = 97
        Me.Label25.Text = "仕入先"
        '
        'DigitTextBox10
        '
        Me.DigitTextBox10.AllowString = "0123456789"
        Me.DigitTextBox10.Figure = "8"
        Me.DigitTextBox10.Format = " 0"
        Me.DigitTextBox10.Location = New System.Drawing.Point(425, 200)
        Me.DigitTextBox10.Margin = New System.Windows.Forms.Padding(338, 192, 338, 192)
        Me.DigitTextBox10.Name = "DigitTextBox10"
        Me.DigitTextBox10.SelectionLength = 0
        Me.DigitTextBox10.Size = New System.Drawing.Size(169, 32)
        Me.DigitTextBox10.TabIndex = 10
        Me.DigitTextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox10.TextFontSize = 18.0!
        Me.DigitTextBox10.ToolTipCaption = ""
        Me.DigitTextBox10.Value = ""
        '
        'DigitTextBox9
        '
        Me.DigitTextBox9.AllowString = "0123456789."
        Me.DigitTextBox9.Figure = "8"
        Me.DigitTextBox9.Format = " 0.0"
        Me.DigitTextBox9.Location = New System.Drawing.Point(798, 168)
        Me.DigitTextBox9.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.DigitTextBox9.Name = "DigitTextBox9"
        Me.DigitTextBox9.SelectionLength = 0
        Me.DigitTextBox9.Size = New System.Drawing.Size(169, 32)
        Me.DigitTextBox9.TabIndex = 8
        Me.DigitTextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox9.TextFontSize = 18.0!
        Me.DigitTextBox9.ToolTipCaption = ""
        Me.DigitTextBox9.Value = ""
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.Location = New System.Drawing.Point(643, 171)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(153, 24)
        Me.Label23.TabIndex = 93
        Me.Label23.Text = "アルコール度数"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(300, 10)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(261, 24)
        Me.Label16.TabIndex = 91
        Me.Label16.Text = ".で検索(空白で自動採番)"
        '
        'DigitTextBox7
        '
        Me.DigitTextBox7.AllowString = "0123456789-."
        Me.DigitTextBox7.Figure = "8"
        Me.DigitTextBox7.Format = " 0.000"
        Me.DigitTextBox7.Location = New System.Drawing.Point(245, 296)
        Me.DigitTextBox7.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.DigitTextBox7.Name = "DigitTextBox7"
        Me.DigitTextBox7.SelectionLength = 0
        Me.DigitTextBox7.Size = New System.Drawing.Size(169, 32)
        Me.DigitTextBox7.TabIndex = 16
        Me.DigitTextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox7.TextFontSize = 18.0!
        Me.DigitTextBox7.ToolTipCaption = ""
        Me.DigitTextBox7.Value = ""
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(693, 267)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 24)
        Me.Label13.TabIndex = 88
        Me.Label13.Text = "円"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(147, 231)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(251, 32)
        Me.ComboBox2.TabIndex = 12
        '
        'DigitTextBox8
        '
        Me.DigitTextBox8.AllowString = "0123456789"
        Me.DigitTextBox8.Figure = "8"
        Me.DigitTextBox8.Format = " 0"
        Me.DigitTextBox8.Location = New System.Drawing.Point(147, 200)
        Me.DigitTextBox8.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.DigitTextBox8.Name = "DigitTextBox8"
        Me.DigitTextBox8.SelectionLength = 0
        Me.DigitTextBox8.Size = New System.Drawing.Size(134, 32)
        Me.DigitTextBox8.TabIndex = 9
        Me.DigitTextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox8.TextFontSize = 18.0!
        Me.DigitTextBox8.ToolTipCaption = ""
        Me.DigitTextBox8.Value = ""
        '
        'DigitTextBox5
        '
        Me.DigitTextBox5.AllowString = "0123456789"
        Me.DigitTextBox5.Figure = "8"
        Me.DigitTextBox5.Format = " 0"
        Me.DigitTextBox5.Location = New System.Drawing.Point(425, 168)
        Me.DigitTextBox5.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox5.Name = "DigitTextBox5"
        Me.DigitTextBox5.SelectionLength = 0
        Me.DigitTextBox5.Size = New System.Drawing.Size(169, 32)
        Me.DigitTextBox5.TabIndex = 7
        Me.DigitTextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox5.TextFontSize = 18.0!
        Me.DigitTextBox5.ToolTipCaption = ""
        Me.DigitTextBox5.Value = ""
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 202)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(140, 24)
        Me.Label10.TabIndex = 84
        Me.Label10.Text = "メーカ"
        '
        'DigitTextBox6
        '
        Me.DigitTextBox6.AllowString = "0123456789.-"
        Me.DigitTextBox6.Figure = "8"
        Me.DigitTextBox6.Format = " 0.000"
        Me.DigitTextBox6.Location = New System.Drawing.Point(245, 264)
        Me.DigitTextBox6.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox6.Name = "DigitTextBox6"
        Me.DigitTextBox6.SelectionLength = 0
        Me.DigitTextBox6.Size = New System.Drawing.Size(169, 32)
        Me.DigitTextBox6.TabIndex = 14
        Me.DigitTextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox6.TextFontSize = 18.0!
        Me.DigitTextBox6.ToolTipCaption = ""
        Me.DigitTextBox6.Value = ""
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(415, 268)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(105, 24)
        Me.Label8.TabIndex = 82
        Me.Label8.Text = "円  ケース"
        '
        'DigitTextBox4
        '
        Me.DigitTextBox4.AllowString = "0123456789"
        Me.DigitTextBox4.Figure = "8"
        Me.DigitTextBox4.Format = " 0"
        Me.DigitTextBox4.Location = New System.Drawing.Point(147, 168)
        Me.DigitTextBox4.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox4.Name = "DigitTextBox4"
        Me.DigitTextBox4.SelectionLength = 0
        Me.DigitTextBox4.Size = New System.Drawing.Size(169, 32)
        Me.DigitTextBox4.TabIndex = 6
        Me.DigitTextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox4.TextFontSize = 18.0!
        Me.DigitTextBox4.ToolTipCaption = ""
        Me.DigitTextBox4.Value = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(356, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 24)
        Me.Label6.TabIndex = 79
        Me.Label6.Text = "入数"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 170)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 24)
        Me.Label7.TabIndex = 78
        Me.Label7.Text = "容量"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(147, 393)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(173, 28)
        Me.CheckBox1.TabIndex = 22
        Me.CheckBox1.Text = "ポイント対象外"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(147, 102)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(485, 32)
        Me.ComboBox1.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 24)
        Me.Label4.TabIndex = 74
        Me.Label4.Text = "部門"
        '
        'DigitTextBox3
        '
        Me.DigitTextBox3.AllowString = "0123456789"
        Me.DigitTextBox3.Figure = "8"
        Me.DigitTextBox3.Format = " 0"
        Me.DigitTextBox3.Location = New System.Drawing.Point(147, 136)
        Me.DigitTextBox3.Margin = New System.Windows.Forms.Padding(15, 12, 15, 12)
        Me.DigitTextBox3.Name = "DigitTextBox3"
        Me.DigitTextBox3.SelectionLength = 0
        Me.DigitTextBox3.Size = New System.Drawing.Size(180, 32)
        Me.DigitTextBox3.TabIndex = 4
        Me.DigitTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox3.TextFontSize = 18.0!
        Me.DigitTextBox3.ToolTipCaption = ""
        Me.DigitTextBox3.Value = ""
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789-"
        Me.DigitTextBox2.Figure = "8"
        Me.DigitTextBox2.Format = "0"
        Me.DigitTextBox2.Location = New System.Drawing.Point(245, 328)
        Me.DigitTextBox2.Margin = New System.Windows.Forms.Padding(15, 12, 15, 12)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.Size = New System.Drawing.Size(169, 32)
        Me.DigitTextBox2.TabIndex = 19
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 18.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = "0"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 138)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 24)
        Me.Label1.TabIndex = 69
        Me.Label1.Text = "PLUコード"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(415, 332)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 24)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "円  ケース"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 332)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 24)
        Me.Label3.TabIndex = 67
        Me.Label3.Text = "販売価格"
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789+"
        Me.DigitTextBox1.Figure = "8"
        Me.DigitTextBox1.Format = " 0"
        Me.DigitTextBox1.Location = New System.Drawing.Point(147, 6)
        Me.DigitTextBox1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.SelectionLength = 0
        Me.DigitTextBox1.Size = New System.Drawing.Size(150, 32)
        Me.DigitTextBox1.TabIndex = 0
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = ""
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(326, 393)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(197, 28)
        Me.CheckBox2.TabIndex = 23
        Me.CheckBox2.Text = "小計割引対象外"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox2.Location = New System.Drawing.Point(147, 361)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(820, 31)
        Me.TextBox2.TabIndex = 21
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(6, 364)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(140, 24)
        Me.Label15.TabIndex = 55
        Me.Label15.Text = "説明"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 41)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(140, 24)
        Me.Label12.TabIndex = 52
        Me.Label12.Text = "商品名"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(140, 24)
        Me.Label11.TabIndex = 51
        Me.Label11.Text = "商品コード"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox1.Location = New System.Drawing.Point(147, 38)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(485, 31)
        Me.TextBox1.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label31.Location = New System.Drawing.Point(176, 297)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(71, 24)
        Me.Label31.TabIndex = 132
        Me.Label31.Text = "上：伝票" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "下：利益計算"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 267)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 26)
        Me.Label9.TabIndex = 81
        Me.Label9.Text = "仕入価格"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Location = New System.Drawing.Point(4, 34)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(976, 450)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "在庫登録"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Transparent
        Me.TabPage3.Location = New System.Drawing.Point(4, 34)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(976, 450)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "部門登録"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Transparent
        Me.TabPage4.Location = New System.Drawing.Point(4, 34)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(976, 450)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "メニュー場所"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.Transparent
        Me.TabPage5.Controls.Add(Me.TextBox111)
        Me.TabPage5.Controls.Add(Me.TextBox222)
        Me.TabPage5.Controls.Add(Me.TextBox58)
        Me.TabPage5.Controls.Add(Me.TextBox57)
        Me.TabPage5.Controls.Add(Me.Label581)
        Me.TabPage5.Controls.Add(Me.Label57)
        Me.TabPage5.Controls.Add(Me.Label571)
        Me.TabPage5.Controls.Add(Me.Label58)
        Me.TabPage5.Controls.Add(Me.TextBox55)
        Me.TabPage5.Controls.Add(Me.TextBox54)
        Me.TabPage5.Controls.Add(Me.Label551)
        Me.TabPage5.Controls.Add(Me.Label54)
        Me.TabPage5.Controls.Add(Me.Label541)
        Me.TabPage5.Controls.Add(Me.Label55)
        Me.TabPage5.Controls.Add(Me.Label52)
        Me.TabPage5.Controls.Add(Me.Label51)
        Me.TabPage5.Location = New System.Drawing.Point(4, 34)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(976, 450)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "仕入れ値"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TextBox111
        '
        Me.TextBox111.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox111.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox111.Location = New System.Drawing.Point(214, 3)
        Me.TextBox111.Name = "TextBox111"
        Me.TextBox111.Size = New System.Drawing.Size(180, 31)
        Me.TextBox111.TabIndex = 69
        Me.TextBox111.Text = "4512345678906"
        Me.TextBox111.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox222
        '
        Me.TextBox222.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox222.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox222.Location = New System.Drawing.Point(214, 41)
        Me.TextBox222.Name = "TextBox222"
        Me.TextBox222.Size = New System.Drawing.Size(180, 31)
        Me.TextBox222.TabIndex = 68
        Me.TextBox222.Text = "4512345678906"
        Me.TextBox222.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox58
        '
        Me.TextBox58.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox58.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox58.Location = New System.Drawing.Point(214, 193)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(166, 31)
        Me.TextBox58.TabIndex = 67
        Me.TextBox58.Text = "12,345,678.123"
        Me.TextBox58.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox57
        '
        Me.TextBox57.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox57.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox57.Location = New System.Drawing.Point(214, 155)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(166, 31)
        Me.TextBox57.TabIndex = 66
        Me.TextBox57.Text = "12,345,678.123"
        Me.TextBox57.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label581
        '
        Me.Label581.AutoSize = True
        Me.Label581.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label581.Location = New System.Drawing.Point(386, 196)
        Me.Label581.Name = "Label581"
        Me.Label581.Size = New System.Drawing.Size(377, 24)
        Me.Label581.TabIndex = 65
        Me.Label581.Text = "円（2009年12月29日 23時59分適用）"
        '
        'Label57
        '
        Me.Label57.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label57.Location = New System.Drawing.Point(6, 158)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(202, 38)
        Me.Label57.TabIndex = 64
        Me.Label57.Text = "現（ケース）"
        '
        'Label571
        '
        Me.Label571.AutoSize = True
        Me.Label571.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label571.Location = New System.Drawing.Point(386, 158)
        Me.Label571.Name = "Label571"
        Me.Label571.Size = New System.Drawing.Size(377, 24)
        Me.Label571.TabIndex = 63
        Me.Label571.Text = "円（2009年12月29日 23時59分適用）"
        '
        'Label58
        '
        Me.Label58.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label58.Location = New System.Drawing.Point(6, 196)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(202, 38)
        Me.Label58.TabIndex = 62
        Me.Label58.Text = "旧（単品）"
        '
        'TextBox55
        '
        Me.TextBox55.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox55.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox55.Location = New System.Drawing.Point(214, 117)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(166, 31)
        Me.TextBox55.TabIndex = 61
        Me.TextBox55.Text = "12,345,678.123"
        Me.TextBox55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox54
        '
        Me.TextBox54.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox54.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox54.Location = New System.Drawing.Point(214, 79)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(166, 31)
        Me.TextBox54.TabIndex = 60
        Me.TextBox54.Text = "12,345,678.123"
        Me.TextBox54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label551
        '
        Me.Label551.AutoSize = True
        Me.Label551.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label551.Location = New System.Drawing.Point(386, 120)
        Me.Label551.Name = "Label551"
        Me.Label551.Size = New System.Drawing.Size(377, 24)
        Me.Label551.TabIndex = 59
        Me.Label551.Text = "円（2009年12月29日 23時59分適用）"
        '
        'Label54
        '
        Me.Label54.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label54.Location = New System.Drawing.Point(6, 82)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(202, 38)
        Me.Label54.TabIndex = 58
        Me.Label54.Text = "現（単品）"
        '
        'Label541
        '
        Me.Label541.AutoSize = True
        Me.Label541.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label541.Location = New System.Drawing.Point(386, 82)
        Me.Label541.Name = "Label541"
        Me.Label541.Size = New System.Drawing.Size(377, 24)
        Me.Label541.TabIndex = 57
        Me.Label541.Text = "円（2009年12月29日 23時59分適用）"
        '
        'Label55
        '
        Me.Label55.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label55.Location = New System.Drawing.Point(6, 120)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(202, 38)
        Me.Label55.TabIndex = 56
        Me.Label55.Text = "旧（単品）"
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label52.Location = New System.Drawing.Point(6, 44)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(202, 38)
        Me.Label52.TabIndex = 48
        Me.Label52.Text = "仕入先商品コード"
        '
        'Label51
        '
        Me.Label51.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label51.Location = New System.Drawing.Point(6, 6)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(202, 38)
        Me.Label51.TabIndex = 47
        Me.Label51.Text = "仕入先"
        '
        'PrintCancelButtonLabel
        '
        Me.PrintCancelButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PrintCancelButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrintCancelButtonLabel.ButtonBackColor = -657931
        Me.PrintCancelButtonLabel.Location = New System.Drawing.Point(908, 94)
        Me.PrintCancelButtonLabel.LText = "印刷クリア"
        Me.PrintCancelButtonLabel.LTextFontSize = 10.0!
        Me.PrintCancelButtonLabel.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.PrintCancelButtonLabel.Name = "PrintCancelButtonLabel"
        Me.PrintCancelButtonLabel.RText = ""
        Me.PrintCancelButtonLabel.Size = New System.Drawing.Size(88, 20)
        Me.PrintCancelButtonLabel.TabIndex = 129
        Me.PrintCancelButtonLabel.TabStop = False
        Me.PrintCancelButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PrintCancelButtonLabel.ToolTipText = "印刷中、印刷待ちを削除します"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GoodsMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.PrintCancelButtonLabel)
        Me.F10Text = "登録"
        Me.F11Text = "ﾊﾟｯｹｰｼﾞ･ｹｰｽ登録..."
        Me.F12Text = "閉じる"
        Me.F2Text = "削除"
        Me.F3Text = "商品検索..."
        Me.F4Text = "編集モード移行"
        Me.F6Text = "セット･パッケージ..."
        Me.F7Text = "仕入先選択..."
        Me.F8Text = "期間仕入履歴"
        Me.F9Text = "商品マスタ出力"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GoodsMasterForm"
        Me.Text = "商品登録画面"
        Me.Title = "商品登録画面"
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.PrintCancelButtonLabel, 0)
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
