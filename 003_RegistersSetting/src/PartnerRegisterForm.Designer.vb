<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PartnerRegisterForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PartnerRegisterForm))
        Me.RegisterGoodsTable1 = New RegisterGoodsTable2()
        Me.NewEditLabel = New System.Windows.Forms.Label()
        Me.SumLabel = New System.Windows.Forms.Label()
        Me.GoodsCodeBox = New System.Windows.Forms.TextBox()
        Me.GoodsNameBox = New System.Windows.Forms.TextBox()
        Me.TaxConfigBox = New System.Windows.Forms.ComboBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.QuantityLabel = New System.Windows.Forms.Label()
        Me.SlipDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.PriceLabel = New System.Windows.Forms.Label()
        Me.GoodsNameLabel = New System.Windows.Forms.Label()
        Me.GoodsCodeLabel = New System.Windows.Forms.Label()
        Me.SlipDateLabel = New System.Windows.Forms.Label()
        Me.PartnerNameLabel1 = New System.Windows.Forms.Label()
        Me.PartnerCodeLabel = New System.Windows.Forms.Label()
        Me.QuantityBox = New DigitTextBox()
        Me.PriceBox = New DigitTextBox()
        Me.PartnerCodeBox = New DigitTextBox()
        Me.ReceiptNumberLabel = New System.Windows.Forms.Label()
        Me.SumLabel1 = New System.Windows.Forms.Label()
        Me.CapCALabel = New System.Windows.Forms.Label()
        Me.LabelPreNow = New System.Windows.Forms.Label()
        Me.ProfitLabel = New System.Windows.Forms.Label()
        Me.ButtonLabel5 = New ButtonLabel()
        Me.ButtonLabel1 = New ButtonLabel()
        Me.LogLabel = New System.Windows.Forms.Label()
        Me.PartnerNameLabel2 = New System.Windows.Forms.Label()
        Me.NotesLabel = New System.Windows.Forms.Label()
        Me.PartnerSlipNumberBox = New DigitTextBox()
        Me.SupplierSlipLabel = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ButtonLabel2 = New ButtonLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "外商画面"
        '
        'RegisterGoodsTable1
        '
        Me.RegisterGoodsTable1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RegisterGoodsTable1.Location = New System.Drawing.Point(12, 114)
        Me.RegisterGoodsTable1.MinimumSize = New System.Drawing.Size(984, 83)
        Me.RegisterGoodsTable1.Name = "RegisterGoodsTable1"
        Me.RegisterGoodsTable1.RowLength = 9
        Me.RegisterGoodsTable1.SelectedRow = 0
        Me.RegisterGoodsTable1.Size = New System.Drawing.Size(1248, 335)
        Me.RegisterGoodsTable1.TabIndex = 10
        Me.RegisterGoodsTable1.TabStop = False
        Me.RegisterGoodsTable1.VisibleRow = 9
        '
        'NewEditLabel
        '
        Me.NewEditLabel.AutoSize = True
        Me.NewEditLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NewEditLabel.Location = New System.Drawing.Point(8, 452)
        Me.NewEditLabel.Name = "NewEditLabel"
        Me.NewEditLabel.Size = New System.Drawing.Size(202, 24)
        Me.NewEditLabel.TabIndex = 107
        Me.NewEditLabel.Text = "新規(0000000000)"
        '
        'SumLabel
        '
        Me.SumLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SumLabel.Location = New System.Drawing.Point(887, 452)
        Me.SumLabel.Name = "SumLabel"
        Me.SumLabel.Size = New System.Drawing.Size(130, 24)
        Me.SumLabel.TabIndex = 106
        Me.SumLabel.Text = "0"
        Me.SumLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GoodsCodeBox
        '
        Me.GoodsCodeBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsCodeBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.GoodsCodeBox.Location = New System.Drawing.Point(12, 555)
        Me.GoodsCodeBox.Name = "GoodsCodeBox"
        Me.GoodsCodeBox.Size = New System.Drawing.Size(175, 31)
        Me.GoodsCodeBox.TabIndex = 6
        Me.GoodsCodeBox.TabStop = False
        Me.GoodsCodeBox.Text = "+12345678901234"
        Me.ToolTip1.SetToolTip(Me.GoodsCodeBox, "+でＰＬＵコード入力できます")
        '
        'GoodsNameBox
        '
        Me.GoodsNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsNameBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.GoodsNameBox.Location = New System.Drawing.Point(188, 555)
        Me.GoodsNameBox.Name = "GoodsNameBox"
        Me.GoodsNameBox.Size = New System.Drawing.Size(483, 31)
        Me.GoodsNameBox.TabIndex = 8
        Me.GoodsNameBox.Text = "あいうえお亜以宇江於１２３４５６７８９０"
        '
        'TaxConfigBox
        '
        Me.TaxConfigBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TaxConfigBox.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TaxConfigBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TaxConfigBox.FormattingEnabled = True
        Me.TaxConfigBox.Items.AddRange(New Object() {"非課税", "外税", "内税"})
        Me.TaxConfigBox.Location = New System.Drawing.Point(1168, 554)
        Me.TaxConfigBox.Name = "TaxConfigBox"
        Me.TaxConfigBox.Size = New System.Drawing.Size(92, 32)
        Me.TaxConfigBox.TabIndex = 17
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(957, 571)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(51, 16)
        Me.RadioButton2.TabIndex = 13
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "ケース"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(957, 555)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(41, 16)
        Me.RadioButton1.TabIndex = 12
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "バラ"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'QuantityLabel
        '
        Me.QuantityLabel.AutoSize = True
        Me.QuantityLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.QuantityLabel.Location = New System.Drawing.Point(792, 536)
        Me.QuantityLabel.Name = "QuantityLabel"
        Me.QuantityLabel.Size = New System.Drawing.Size(40, 16)
        Me.QuantityLabel.TabIndex = 10
        Me.QuantityLabel.Text = "数量"
        '
        'SlipDateTimePicker
        '
        Me.SlipDateTimePicker.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SlipDateTimePicker.Location = New System.Drawing.Point(891, 502)
        Me.SlipDateTimePicker.Name = "SlipDateTimePicker"
        Me.SlipDateTimePicker.Size = New System.Drawing.Size(188, 31)
        Me.SlipDateTimePicker.TabIndex = 4
        '
        'PriceLabel
        '
        Me.PriceLabel.AutoSize = True
        Me.PriceLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PriceLabel.Location = New System.Drawing.Point(1005, 536)
        Me.PriceLabel.Name = "PriceLabel"
        Me.PriceLabel.Size = New System.Drawing.Size(40, 16)
        Me.PriceLabel.TabIndex = 14
        Me.PriceLabel.Text = "単価"
        Me.ToolTip1.SetToolTip(Me.PriceLabel, "ダブルクリックで桁数を設定できます。")
        '
        'GoodsNameLabel
        '
        Me.GoodsNameLabel.AutoSize = True
        Me.GoodsNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsNameLabel.Location = New System.Drawing.Point(185, 536)
        Me.GoodsNameLabel.Name = "GoodsNameLabel"
        Me.GoodsNameLabel.Size = New System.Drawing.Size(40, 16)
        Me.GoodsNameLabel.TabIndex = 7
        Me.GoodsNameLabel.Text = "名称"
        '
        'GoodsCodeLabel
        '
        Me.GoodsCodeLabel.AutoSize = True
        Me.GoodsCodeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsCodeLabel.Location = New System.Drawing.Point(12, 536)
        Me.GoodsCodeLabel.Name = "GoodsCodeLabel"
        Me.GoodsCodeLabel.Size = New System.Drawing.Size(88, 16)
        Me.GoodsCodeLabel.TabIndex = 5
        Me.GoodsCodeLabel.Text = "商品コード"
        '
        'SlipDateLabel
        '
        Me.SlipDateLabel.AutoSize = True
        Me.SlipDateLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SlipDateLabel.Location = New System.Drawing.Point(888, 483)
        Me.SlipDateLabel.Name = "SlipDateLabel"
        Me.SlipDateLabel.Size = New System.Drawing.Size(72, 16)
        Me.SlipDateLabel.TabIndex = 3
        Me.SlipDateLabel.Text = "伝票日付"
        '
        'PartnerNameLabel1
        '
        Me.PartnerNameLabel1.AutoSize = True
        Me.PartnerNameLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PartnerNameLabel1.Location = New System.Drawing.Point(177, 506)
        Me.PartnerNameLabel1.Name = "PartnerNameLabel1"
        Me.PartnerNameLabel1.Size = New System.Drawing.Size(394, 24)
        Me.PartnerNameLabel1.TabIndex = 2
        Me.PartnerNameLabel1.Text = "得意先名称あああああああああああ"
        '
        'PartnerCodeLabel
        '
        Me.PartnerCodeLabel.AutoSize = True
        Me.PartnerCodeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PartnerCodeLabel.Location = New System.Drawing.Point(12, 483)
        Me.PartnerCodeLabel.Name = "PartnerCodeLabel"
        Me.PartnerCodeLabel.Size = New System.Drawing.Size(104, 16)
        Me.PartnerCodeLabel.TabIndex = 0
        Me.PartnerCodeLabel.Text = "得意先コード"
        '
        'QuantityBox
        '
        Me.QuantityBox.AllowString = "0123456789-"
        Me.QuantityBox.Location = New System.Drawing.Point(795, 555)
        Me.QuantityBox.Name = "QuantityBox"
        Me.QuantityBox.SelectionLength = 0
        Me.QuantityBox.Size = New System.Drawing.Size(159, 31)
        Me.QuantityBox.TabIndex = 11
        Me.QuantityBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.QuantityBox.TextFontSize = 18.0!
        Me.QuantityBox.ToolTipCaption = ""
        Me.QuantityBox.Value = ""
        '
        'PriceBox
        '
        Me.PriceBox.AllowString = "0123456789.-"
        Me.PriceBox.Format = "0.000"
        Me.PriceBox.Location = New System.Drawing.Point(1008, 555)
        Me.PriceBox.Name = "PriceBox"
        Me.PriceBox.SelectionLength = 0
        Me.PriceBox.Size = New System.Drawing.Size(159, 31)
        Me.PriceBox.TabIndex = 15
        Me.PriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PriceBox.TextFontSize = 18.0!
        Me.PriceBox.ToolTipCaption = ""
        Me.PriceBox.Value = ""
        '
        'PartnerCodeBox
        '
        Me.PartnerCodeBox.AllowString = "0123456789"
        Me.PartnerCodeBox.Format = " #"
        Me.PartnerCodeBox.Location = New System.Drawing.Point(12, 502)
        Me.PartnerCodeBox.Name = "PartnerCodeBox"
        Me.PartnerCodeBox.SelectionLength = 0
        Me.PartnerCodeBox.Size = New System.Drawing.Size(159, 31)
        Me.PartnerCodeBox.TabIndex = 1
        Me.PartnerCodeBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PartnerCodeBox.TextFontSize = 18.0!
        Me.PartnerCodeBox.ToolTipCaption = ""
        Me.PartnerCodeBox.Value = ""
        '
        'ReceiptNumberLabel
        '
        Me.ReceiptNumberLabel.AutoSize = True
        Me.ReceiptNumberLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptNumberLabel.Location = New System.Drawing.Point(1130, 87)
        Me.ReceiptNumberLabel.Name = "ReceiptNumberLabel"
        Me.ReceiptNumberLabel.Size = New System.Drawing.Size(130, 24)
        Me.ReceiptNumberLabel.TabIndex = 108
        Me.ReceiptNumberLabel.Text = "0000000000"
        Me.ReceiptNumberLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SumLabel1
        '
        Me.SumLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SumLabel1.Location = New System.Drawing.Point(270, 452)
        Me.SumLabel1.Name = "SumLabel1"
        Me.SumLabel1.Size = New System.Drawing.Size(459, 31)
        Me.SumLabel1.TabIndex = 111
        Me.SumLabel1.Text = "外税対象額              0  外掛税              0.00" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "内税対象額       " & _
            "       0  内掛税              0.00" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.SumLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CapCALabel
        '
        Me.CapCALabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CapCALabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CapCALabel.Location = New System.Drawing.Point(672, 555)
        Me.CapCALabel.Name = "CapCALabel"
        Me.CapCALabel.Size = New System.Drawing.Size(121, 31)
        Me.CapCALabel.TabIndex = 9
        Me.CapCALabel.Text = "容量：10,000,000" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入数："
        '
        'LabelPreNow
        '
        Me.LabelPreNow.AutoSize = True
        Me.LabelPreNow.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelPreNow.ForeColor = System.Drawing.Color.Red
        Me.LabelPreNow.Location = New System.Drawing.Point(12, 98)
        Me.LabelPreNow.Name = "LabelPreNow"
        Me.LabelPreNow.Size = New System.Drawing.Size(0, 13)
        Me.LabelPreNow.TabIndex = 113
        '
        'ProfitLabel
        '
        Me.ProfitLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProfitLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProfitLabel.Location = New System.Drawing.Point(1085, 502)
        Me.ProfitLabel.Name = "ProfitLabel"
        Me.ProfitLabel.Size = New System.Drawing.Size(175, 31)
        Me.ProfitLabel.TabIndex = 18
        Me.ProfitLabel.Text = "利益額：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "利益率："
        '
        'ButtonLabel5
        '
        Me.ButtonLabel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel5.ButtonBackColor = -657931
        Me.ButtonLabel5.Location = New System.Drawing.Point(1085, 534)
        Me.ButtonLabel5.LText = "特単登録*"
        Me.ButtonLabel5.LTextFontSize = 10.0!
        Me.ButtonLabel5.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.ButtonLabel5.Name = "ButtonLabel5"
        Me.ButtonLabel5.RText = ""
        Me.ButtonLabel5.Size = New System.Drawing.Size(82, 20)
        Me.ButtonLabel5.TabIndex = 16
        Me.ButtonLabel5.TabStop = False
        Me.ButtonLabel5.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel1.ButtonBackColor = -657931
        Me.ButtonLabel1.Location = New System.Drawing.Point(225, 534)
        Me.ButtonLabel1.LText = "行編集解除"
        Me.ButtonLabel1.LTextFontSize = 10.0!
        Me.ButtonLabel1.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = ""
        Me.ButtonLabel1.Size = New System.Drawing.Size(89, 20)
        Me.ButtonLabel1.TabIndex = 119
        Me.ButtonLabel1.TabStop = False
        Me.ButtonLabel1.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'LogLabel
        '
        Me.LogLabel.AutoSize = True
        Me.LogLabel.BackColor = System.Drawing.Color.Transparent
        Me.LogLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogLabel.Location = New System.Drawing.Point(838, 534)
        Me.LogLabel.Name = "LogLabel"
        Me.LogLabel.Size = New System.Drawing.Size(89, 22)
        Me.LogLabel.TabIndex = 120
        Me.LogLabel.Text = "+:納品先履歴" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/:期間納品履歴"
        '
        'PartnerNameLabel2
        '
        Me.PartnerNameLabel2.AutoSize = True
        Me.PartnerNameLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PartnerNameLabel2.Location = New System.Drawing.Point(313, 529)
        Me.PartnerNameLabel2.Name = "PartnerNameLabel2"
        Me.PartnerNameLabel2.Size = New System.Drawing.Size(63, 13)
        Me.PartnerNameLabel2.TabIndex = 121
        Me.PartnerNameLabel2.Text = "電話番号"
        '
        'NotesLabel
        '
        Me.NotesLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.NotesLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NotesLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NotesLabel.Location = New System.Drawing.Point(971, 474)
        Me.NotesLabel.Name = "NotesLabel"
        Me.NotesLabel.Size = New System.Drawing.Size(289, 28)
        Me.NotesLabel.TabIndex = 124
        Me.NotesLabel.Text = "あいうえおかきくけこさしすせそたちつてとなにぬねの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.NotesLabel, "クリックすると備考を設定できます")
        '
        'PartnerSlipNumberBox
        '
        Me.PartnerSlipNumberBox.AllowString = "0123456789"
        Me.PartnerSlipNumberBox.Format = " #"
        Me.PartnerSlipNumberBox.Location = New System.Drawing.Point(725, 502)
        Me.PartnerSlipNumberBox.Name = "PartnerSlipNumberBox"
        Me.PartnerSlipNumberBox.SelectionLength = 0
        Me.PartnerSlipNumberBox.Size = New System.Drawing.Size(160, 31)
        Me.PartnerSlipNumberBox.TabIndex = 126
        Me.PartnerSlipNumberBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PartnerSlipNumberBox.TextFontSize = 18.0!
        Me.PartnerSlipNumberBox.ToolTipCaption = ""
        Me.PartnerSlipNumberBox.Value = ""
        '
        'SupplierSlipLabel
        '
        Me.SupplierSlipLabel.AutoSize = True
        Me.SupplierSlipLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SupplierSlipLabel.Location = New System.Drawing.Point(725, 483)
        Me.SupplierSlipLabel.Name = "SupplierSlipLabel"
        Me.SupplierSlipLabel.Size = New System.Drawing.Size(120, 16)
        Me.SupplierSlipLabel.TabIndex = 125
        Me.SupplierSlipLabel.Text = "仕入先伝票番号"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(97, 538)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(60, 16)
        Me.CheckBox1.TabIndex = 127
        Me.CheckBox1.Text = "取引先"
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "取引先商品コードで入力できます")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ButtonLabel2
        '
        Me.ButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel2.ButtonBackColor = -657931
        Me.ButtonLabel2.Location = New System.Drawing.Point(1172, 453)
        Me.ButtonLabel2.LText = "印刷クリア"
        Me.ButtonLabel2.LTextFontSize = 10.0!
        Me.ButtonLabel2.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.ButtonLabel2.Name = "ButtonLabel2"
        Me.ButtonLabel2.RText = ""
        Me.ButtonLabel2.Size = New System.Drawing.Size(88, 20)
        Me.ButtonLabel2.TabIndex = 128
        Me.ButtonLabel2.TabStop = False
        Me.ButtonLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonLabel2.ToolTipText = "印刷中、印刷待ちを削除します"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(1041, 449)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 25)
        Me.Label1.TabIndex = 129
        Me.Label1.Text = "0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(0%)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PartnerRegisterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1272, 734)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonLabel2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.PartnerSlipNumberBox)
        Me.Controls.Add(Me.SupplierSlipLabel)
        Me.Controls.Add(Me.SlipDateTimePicker)
        Me.Controls.Add(Me.NotesLabel)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.GoodsCodeLabel)
        Me.Controls.Add(Me.GoodsNameLabel)
        Me.Controls.Add(Me.ButtonLabel5)
        Me.Controls.Add(Me.LabelPreNow)
        Me.Controls.Add(Me.CapCALabel)
        Me.Controls.Add(Me.SumLabel1)
        Me.Controls.Add(Me.ReceiptNumberLabel)
        Me.Controls.Add(Me.NewEditLabel)
        Me.Controls.Add(Me.SumLabel)
        Me.Controls.Add(Me.GoodsCodeBox)
        Me.Controls.Add(Me.GoodsNameBox)
        Me.Controls.Add(Me.TaxConfigBox)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.QuantityLabel)
        Me.Controls.Add(Me.PriceLabel)
        Me.Controls.Add(Me.SlipDateLabel)
        Me.Controls.Add(Me.PartnerNameLabel1)
        Me.Controls.Add(Me.PartnerCodeLabel)
        Me.Controls.Add(Me.QuantityBox)
        Me.Controls.Add(Me.ProfitLabel)
        Me.Controls.Add(Me.PriceBox)
        Me.Controls.Add(Me.PartnerCodeBox)
        Me.Controls.Add(Me.RegisterGoodsTable1)
        Me.Controls.Add(Me.LogLabel)
        Me.Controls.Add(Me.PartnerNameLabel2)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F10Text = "登録"
        Me.F11Text = "伝票訂正"
        Me.F12Text = "閉じる"
        Me.F13Text = "商品登録..."
        Me.F14Text = ""
        Me.F15Text = ""
        Me.F1Text = ""
        Me.F2Text = "得意先選択"
        Me.F3Text = "商品検索"
        Me.F4Text = "行編集"
        Me.F5Text = "画面クリア"
        Me.F6Text = "伝票値引"
        Me.F7Text = "得意先商品履歴"
        Me.F8Text = "空容器"
        Me.F9Text = "入金"
        Me.FormType = 2
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PartnerRegisterForm"
        Me.Text = "外商画面"
        Me.Title = "外商画面"
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.PartnerNameLabel2, 0)
        Me.Controls.SetChildIndex(Me.LogLabel, 0)
        Me.Controls.SetChildIndex(Me.RegisterGoodsTable1, 0)
        Me.Controls.SetChildIndex(Me.PartnerCodeBox, 0)
        Me.Controls.SetChildIndex(Me.PriceBox, 0)
        Me.Controls.SetChildIndex(Me.ProfitLabel, 0)
        Me.Controls.SetChildIndex(Me.QuantityBox, 0)
        Me.Controls.SetChildIndex(Me.PartnerCodeLabel, 0)
        Me.Controls.SetChildIndex(Me.PartnerNameLabel1, 0)
        Me.Controls.SetChildIndex(Me.SlipDateLabel, 0)
        Me.Controls.SetChildIndex(Me.PriceLabel, 0)
        Me.Controls.SetChildIndex(Me.QuantityLabel, 0)
        Me.Controls.SetChildIndex(Me.RadioButton1, 0)
        Me.Controls.SetChildIndex(Me.RadioButton2, 0)
        Me.Controls.SetChildIndex(Me.TaxConfigBox, 0)
        Me.Controls.SetChildIndex(Me.GoodsNameBox, 0)
        Me.Controls.SetChildIndex(Me.GoodsCodeBox, 0)
        Me.Controls.SetChildIndex(Me.SumLabel, 0)
        Me.Controls.SetChildIndex(Me.NewEditLabel, 0)
        Me.Controls.SetChildIndex(Me.ReceiptNumberLabel, 0)
        Me.Controls.SetChildIndex(Me.SumLabel1, 0)
        Me.Controls.SetChildIndex(Me.CapCALabel, 0)
        Me.Controls.SetChildIndex(Me.LabelPreNow, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel5, 0)
        Me.Controls.SetChildIndex(Me.GoodsNameLabel, 0)
        Me.Controls.SetChildIndex(Me.GoodsCodeLabel, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel1, 0)
        Me.Controls.SetChildIndex(Me.NotesLabel, 0)
        Me.Controls.SetChildIndex(Me.SlipDateTimePicker, 0)
        Me.Controls.SetChildIndex(Me.SupplierSlipLabel, 0)
        Me.Controls.SetChildIndex(Me.PartnerSlipNumberBox, 0)
        Me.Controls.SetChildIndex(Me.CheckBox1, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RegisterGoodsTable1 As RegisterGoodsTable2
    Private WithEvents NewEditLabel As System.Windows.Forms.Label
    Private WithEvents SumLabel As System.Windows.Forms.Label
    Friend WithEvents GoodsCodeBox As System.Windows.Forms.TextBox
    Friend WithEvents GoodsNameBox As System.Windows.Forms.TextBox
    Friend WithEvents TaxConfigBox As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Private WithEvents QuantityLabel As System.Windows.Forms.Label
    Friend WithEvents SlipDateTimePicker As System.Windows.Forms.DateTimePicker
    Private WithEvents PriceLabel As System.Windows.Forms.Label
    Private WithEvents GoodsNameLabel As System.Windows.Forms.Label
    Private WithEvents GoodsCodeLabel As System.Windows.Forms.Label
    Private WithEvents SlipDateLabel As System.Windows.Forms.Label
    Private WithEvents PartnerNameLabel1 As System.Windows.Forms.Label
    Private WithEvents PartnerCodeLabel As System.Windows.Forms.Label
    Friend WithEvents QuantityBox As DigitTextBox
    Friend WithEvents PriceBox As DigitTextBox
    Friend WithEvents PartnerCodeBox As DigitTextBox
    Friend WithEvents ReceiptNumberLabel As System.Windows.Forms.Label
    Private WithEvents SumLabel1 As System.Windows.Forms.Label
    Friend WithEvents CapCALabel As System.Windows.Forms.Label
    Friend WithEvents LabelPreNow As System.Windows.Forms.Label
    Friend WithEvents ProfitLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonLabel5 As ButtonLabel
    Friend WithEvents ButtonLabel1 As ButtonLabel
    Private WithEvents LogLabel As System.Windows.Forms.Label
    Private WithEvents PartnerNameLabel2 As System.Windows.Forms.Label
    Private WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents PartnerSlipNumberBox As DigitTextBox
    Private WithEvents SupplierSlipLabel As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonLabel2 As ButtonLabel
    Private WithEvents Label1 As System.Windows.Forms.Label
End Class
