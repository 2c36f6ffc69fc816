Partial Public Class RegisterForm2
    Inherits BaseFButtonForm1

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TrainingLabel = New System.Windows.Forms.Label
        Me.CaseLabel = New MyLabel1
        Me.NonReceiptLabel = New System.Windows.Forms.Label
        Me.PauseLabel = New System.Windows.Forms.Label
        Me.ReceiptNumberLabel = New System.Windows.Forms.Label
        Me.RegTimeLabel = New System.Windows.Forms.Label
        Me.RegisterGoodsTable1 = New RegisterGoodsTable
        Me.SubTotalPanel = New System.Windows.Forms.Panel
        Me.subTotalLabel7 = New MyLabel1
        Me.subTotalLabel6 = New MyLabel1
        Me.subTotalLabel5 = New MyLabel1
        Me.subTotalLabel4 = New MyLabel1
        Me.subTotalLabel3 = New MyLabel1
        Me.subTotalLabel2 = New MyLabel1
        Me.subTotalLabel1 = New MyLabel1
        Me.PanelMember = New System.Windows.Forms.Panel
        Me.MemberButtonLabel = New ButtonLabel
        Me.ButtonLabelGiftPresent = New ButtonLabel
        Me.MemberButtonLabelSub = New ButtonLabel
        Me.MemberLabel1 = New System.Windows.Forms.Label
        Me.MemberLabel2 = New System.Windows.Forms.Label
        Me.ButtonLabelBtn1 = New ButtonLabel
        Me.ButtonLabelBtn2 = New ButtonLabel
        Me.ButtonLabelBtn3 = New ButtonLabel
        Me.ButtonLabelBtn4 = New ButtonLabel
        Me.ButtonLabelBtn5 = New ButtonLabel
        Me.ButtonLabelBtn6 = New ButtonLabel
        Me.ButtonLabelBtn7 = New ButtonLabel
        Me.ButtonLabelBtn8 = New ButtonLabel
        Me.ButtonLabelBtn9 = New ButtonLabel
        Me.ButtonLabelBtn10 = New ButtonLabel
        Me.ButtonLabelBtn11 = New ButtonLabel
        Me.ButtonLabelBtn12 = New ButtonLabel
        Me.ButtonLabelBtn13 = New ButtonLabel
        Me.ButtonLabelBtn10000 = New ButtonLabel
        Me.ButtonLabelBtnCoupon = New ButtonLabel
        Me.ButtonLabelBtnMail = New ButtonLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.PanelMoney = New System.Windows.Forms.Panel
        Me.InputTextBox = New System.Windows.Forms.TextBox
        Me.TotalNameLabel = New System.Windows.Forms.Label
        Me.TotalLabel = New System.Windows.Forms.Label
        Me.TotalSubLabel = New System.Windows.Forms.Label
        Me.ReceiptMoneyNameLabel = New System.Windows.Forms.Label
        Me.ReceiptMoneyLabel = New System.Windows.Forms.Label
        Me.TotalSubLabel2 = New MyLabel1
        Me.ChangeNameLabel = New System.Windows.Forms.Label
        Me.ChangeLabel = New System.Windows.Forms.Label
        Me.TotalSubLabel3 = New System.Windows.Forms.Label
        Me.TotalSubLabel6 = New MyLabel1
        Me.TotalSubLabel4 = New MyLabel1
        Me.TotalSubLabel5 = New System.Windows.Forms.Label
        Me.PanelTenKey = New System.Windows.Forms.Panel
        Me.ButtonLabelD7 = New ButtonLabel
        Me.ButtonLabelD8 = New ButtonLabel
        Me.ButtonLabelD9 = New ButtonLabel
        Me.ButtonLabelBS = New ButtonLabel
        Me.ButtonLabelDEL = New ButtonLabel
        Me.ButtonLabelESC = New ButtonLabel
        Me.ButtonLabelD4 = New ButtonLabel
        Me.ButtonLabelD5 = New ButtonLabel
        Me.ButtonLabelD6 = New ButtonLabel
        Me.ButtonLabelAsterisk = New ButtonLabel
        Me.ButtonLabelDecimal = New ButtonLabel
        Me.ButtonLabelEnter = New ButtonLabel
        Me.ButtonLabelD1 = New ButtonLabel
        Me.ButtonLabelD2 = New ButtonLabel
        Me.ButtonLabelD3 = New ButtonLabel
        Me.ButtonLabelD0 = New ButtonLabel
        Me.ButtonLabelD00 = New ButtonLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.PanelButton = New System.Windows.Forms.Panel
        Me.ButtonLabelRad11 = New ButtonLabel
        Me.ButtonLabelRad1 = New ButtonLabel
        Me.ButtonLabelRad2 = New ButtonLabel
        Me.ButtonLabelRad3 = New ButtonLabel
        Me.ButtonLabelRad4 = New ButtonLabel
        Me.ButtonLabelRad5 = New ButtonLabel
        Me.ButtonLabelRad6 = New ButtonLabel
        Me.ButtonLabelRad7 = New ButtonLabel
        Me.ButtonLabelRad8 = New ButtonLabel
        Me.ButtonLabelRad9 = New ButtonLabel
        Me.ButtonLabelRad10 = New ButtonLabel
        Me.ButtonLabelRad12 = New ButtonLabel
        Me.ButtonLabel11 = New ButtonLabel
        Me.ButtonLabel12 = New ButtonLabel
        Me.ButtonLabel13 = New ButtonLabel
        Me.ButtonLabel14 = New ButtonLabel
        Me.ButtonLabel15 = New ButtonLabel
        Me.ButtonLabel16 = New ButtonLabel
        Me.ButtonLabel21 = New ButtonLabel
        Me.ButtonLabel22 = New ButtonLabel
        Me.ButtonLabel23 = New ButtonLabel
        Me.ButtonLabel24 = New ButtonLabel
        Me.ButtonLabel25 = New ButtonLabel
        Me.ButtonLabel26 = New ButtonLabel
        Me.ButtonLabel31 = New ButtonLabel
        Me.ButtonLabel32 = New ButtonLabel
        Me.ButtonLabel33 = New ButtonLabel
        Me.ButtonLabel34 = New ButtonLabel
        Me.ButtonLabel35 = New ButtonLabel
        Me.ButtonLabel36 = New ButtonLabel
        Me.ButtonLabel41 = New ButtonLabel
        Me.ButtonLabel42 = New ButtonLabel
        Me.ButtonLabel43 = New ButtonLabel
        Me.ButtonLabel44 = New ButtonLabel
        Me.ButtonLabel45 = New ButtonLabel
        Me.ButtonLabel46 = New ButtonLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelMember.SuspendLayout()
        Me.PanelMoney.SuspendLayout()
        Me.PanelTenKey.SuspendLayout()
        Me.PanelButton.SuspendLayout()
        Me.SubTotalPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "レジ [売上]"
        '
        'TrainingLabel
        '
        Me.TrainingLabel.AutoSize = True
        Me.TrainingLabel.BackColor = System.Drawing.Color.Red
        Me.TrainingLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TrainingLabel.ForeColor = System.Drawing.Color.Yellow
        Me.TrainingLabel.Location = New System.Drawing.Point(352, 58)
        Me.TrainingLabel.Name = "TrainingLabel"
        Me.TrainingLabel.Size = New System.Drawing.Size(183, 24)
        Me.TrainingLabel.TabIndex = 1
        Me.TrainingLabel.Text = "トレーニングモード"
        Me.TrainingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CaseLabel
        '
        Me.CaseLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CaseLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CaseLabel.ForeColor = System.Drawing.Color.Red
        Me.CaseLabel.LText = "ケース"
        Me.CaseLabel.Location = New System.Drawing.Point(541, 58)
        Me.CaseLabel.Name = "CaseLabel"
        Me.CaseLabel.Size = New System.Drawing.Size(67, 24)
        Me.CaseLabel.TabIndex = 2
        Me.CaseLabel.TabStop = False
        Me.CaseLabel.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CaseLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'NonReceiptLabel
        '
        Me.NonReceiptLabel.AutoSize = True
        Me.NonReceiptLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NonReceiptLabel.ForeColor = System.Drawing.Color.Red
        Me.NonReceiptLabel.Location = New System.Drawing.Point(614, 58)
        Me.NonReceiptLabel.Name = "NonReceiptLabel"
        Me.NonReceiptLabel.Size = New System.Drawing.Size(109, 24)
        Me.NonReceiptLabel.TabIndex = 3
        Me.NonReceiptLabel.Text = "レシート無"
        Me.NonReceiptLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PauseLabel
        '
        Me.PauseLabel.AutoSize = True
        Me.PauseLabel.BackColor = System.Drawing.Color.Ivory
        Me.PauseLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PauseLabel.ForeColor = System.Drawing.Color.Red
        Me.PauseLabel.Location = New System.Drawing.Point(719, 87)
        Me.PauseLabel.Name = "PauseLabel"
        Me.PauseLabel.Size = New System.Drawing.Size(147, 24)
        Me.PauseLabel.TabIndex = 4
        Me.PauseLabel.Text = "保留呼出あり"
        Me.PauseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ReceiptNumberLabel
        '
        Me.ReceiptNumberLabel.AutoSize = True
        Me.ReceiptNumberLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptNumberLabel.Location = New System.Drawing.Point(866, 87)
        Me.ReceiptNumberLabel.Name = "ReceiptNumberLabel"
        Me.ReceiptNumberLabel.Size = New System.Drawing.Size(130, 24)
        Me.ReceiptNumberLabel.TabIndex = 5
        Me.ReceiptNumberLabel.Text = "0000000000"
        Me.ReceiptNumberLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RegTimeLabel
        '
        Me.RegTimeLabel.AutoSize = True
        Me.RegTimeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RegTimeLabel.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.RegTimeLabel.Location = New System.Drawing.Point(996, 86)
        Me.RegTimeLabel.Name = "RegTimeLabel"
        Me.RegTimeLabel.Size = New System.Drawing.Size(15, 27)
        Me.RegTimeLabel.TabIndex = 6
        Me.RegTimeLabel.Text = ""
        Me.RegTimeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RegisterGoodsTable1
        '
        Me.RegisterGoodsTable1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RegisterGoodsTable1.Location = New System.Drawing.Point(12, 114)
        Me.RegisterGoodsTable1.MinimumSize = New System.Drawing.Size(600, 83)
        Me.RegisterGoodsTable1.Name = "RegisterGoodsTable1"
        Me.RegisterGoodsTable1.RowForeColor = System.Drawing.SystemColors.ControlText
        Me.RegisterGoodsTable1.RowLength = 11
        Me.RegisterGoodsTable1.SelectedRow = 0
        Me.RegisterGoodsTable1.Size = New System.Drawing.Size(686, 259)
        Me.RegisterGoodsTable1.TabIndex = 7
        Me.RegisterGoodsTable1.TabStop = False
        '
        'SubTotalPanel
        '
        Me.SubTotalPanel.BackColor = System.Drawing.Color.LightSlateGray
        Me.SubTotalPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SubTotalPanel.Controls.Add(Me.subTotalLabel7)
        Me.SubTotalPanel.Controls.Add(Me.subTotalLabel6)
        Me.SubTotalPanel.Controls.Add(Me.subTotalLabel5)
        Me.SubTotalPanel.Controls.Add(Me.subTotalLabel4)
        Me.SubTotalPanel.Controls.Add(Me.subTotalLabel3)
        Me.SubTotalPanel.Controls.Add(Me.subTotalLabel2)
        Me.SubTotalPanel.Controls.Add(Me.subTotalLabel1)
        Me.SubTotalPanel.Location = New System.Drawing.Point(12, 114)
        Me.SubTotalPanel.Name = "SubTotalPanel"
        Me.SubTotalPanel.Size = New System.Drawing.Size(686, 302)
        Me.SubTotalPanel.TabIndex = 8
        '
        'subTotalLabel7
        '
        Me.subTotalLabel7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.subTotalLabel7.Location = New System.Drawing.Point(518, 146)
        Me.subTotalLabel7.Name = "subTotalLabel7"
        Me.subTotalLabel7.Size = New System.Drawing.Size(173, 52)
        Me.subTotalLabel7.TabIndex = 9
        Me.subTotalLabel7.TabStop = False
        Me.subTotalLabel7.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.subTotalLabel7.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'subTotalLabel6
        '
        Me.subTotalLabel6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.subTotalLabel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.subTotalLabel6.Frame = True
        Me.subTotalLabel6.Location = New System.Drawing.Point(340, 218)
        Me.subTotalLabel6.Name = "subTotalLabel6"
        Me.subTotalLabel6.Size = New System.Drawing.Size(173, 52)
        Me.subTotalLabel6.TabIndex = 10
        Me.subTotalLabel6.TabStop = False
        Me.subTotalLabel6.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.subTotalLabel6.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'subTotalLabel5
        '
        Me.subTotalLabel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.subTotalLabel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.subTotalLabel5.Frame = True
        Me.subTotalLabel5.Location = New System.Drawing.Point(330, 137)
        Me.subTotalLabel5.Name = "subTotalLabel5"
        Me.subTotalLabel5.Size = New System.Drawing.Size(173, 52)
        Me.subTotalLabel5.TabIndex = 11
        Me.subTotalLabel5.TabStop = False
        Me.subTotalLabel5.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.subTotalLabel5.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'subTotalLabel4
        '
        Me.subTotalLabel4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.subTotalLabel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.subTotalLabel4.Frame = True
        Me.subTotalLabel4.Location = New System.Drawing.Point(330, 57)
        Me.subTotalLabel4.Name = "subTotalLabel4"
        Me.subTotalLabel4.Size = New System.Drawing.Size(173, 52)
        Me.subTotalLabel4.TabIndex = 12
        Me.subTotalLabel4.TabStop = False
        Me.subTotalLabel4.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.subTotalLabel4.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'subTotalLabel3
        '
        Me.subTotalLabel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.subTotalLabel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.subTotalLabel3.Frame = True
        Me.subTotalLabel3.Location = New System.Drawing.Point(115, 218)
        Me.subTotalLabel3.Name = "subTotalLabel3"
        Me.subTotalLabel3.Size = New System.Drawing.Size(173, 52)
        Me.subTotalLabel3.TabIndex = 13
        Me.subTotalLabel3.TabStop = False
        Me.subTotalLabel3.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.subTotalLabel3.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'subTotalLabel2
        '
        Me.subTotalLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.subTotalLabel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.subTotalLabel2.Frame = True
        Me.subTotalLabel2.Location = New System.Drawing.Point(115, 137)
        Me.subTotalLabel2.Name = "subTotalLabel2"
        Me.subTotalLabel2.Size = New System.Drawing.Size(173, 52)
        Me.subTotalLabel2.TabIndex = 14
        Me.subTotalLabel2.TabStop = False
        Me.subTotalLabel2.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.subTotalLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'subTotalLabel1
        '
        Me.subTotalLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.subTotalLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.subTotalLabel1.Frame = True
        Me.subTotalLabel1.Location = New System.Drawing.Point(96, 34)
        Me.subTotalLabel1.Name = "subTotalLabel1"
        Me.subTotalLabel1.Size = New System.Drawing.Size(189, 83)
        Me.subTotalLabel1.TabIndex = 15
        Me.subTotalLabel1.TabStop = False
        Me.subTotalLabel1.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.subTotalLabel1.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'PanelMember
        '
        Me.PanelMember.Controls.Add(Me.MemberButtonLabel)
        Me.PanelMember.Controls.Add(Me.ButtonLabelGiftPresent)
        Me.PanelMember.Controls.Add(Me.MemberButtonLabelSub)
        Me.PanelMember.Controls.Add(Me.MemberLabel1)
        Me.PanelMember.Controls.Add(Me.MemberLabel2)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn1)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn2)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn3)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn4)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn5)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn6)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn7)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn8)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn9)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn10)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn11)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn12)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn13)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtn10000)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtnCoupon)
        Me.PanelMember.Controls.Add(Me.ButtonLabelBtnMail)
        Me.PanelMember.Controls.Add(Me.Label3)
        Me.PanelMember.Location = New System.Drawing.Point(704, 114)
        Me.PanelMember.Name = "PanelMember"
        Me.PanelMember.Size = New System.Drawing.Size(300, 220)
        Me.PanelMember.TabIndex = 16
        '
        'MemberButtonLabel
        '
        Me.MemberButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MemberButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MemberButtonLabel.ButtonBackColor = -657931
        Me.MemberButtonLabel.LText = "会員..."
        Me.MemberButtonLabel.LTextFontSize = 16.0!
        Me.MemberButtonLabel.Location = New System.Drawing.Point(0, 0)
        Me.MemberButtonLabel.Name = "MemberButtonLabel"
        Me.MemberButtonLabel.RText = "M"
        Me.MemberButtonLabel.Size = New System.Drawing.Size(147, 32)
        Me.MemberButtonLabel.TabIndex = 17
        Me.MemberButtonLabel.TabStop = False
        '
        'ButtonLabelGiftPresent
        '
        Me.ButtonLabelGiftPresent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabelGiftPresent.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelGiftPresent.ButtonBackColor = -657931
        Me.ButtonLabelGiftPresent.LText = "景品..."
        Me.ButtonLabelGiftPresent.LTextFontSize = 16.0!
        Me.ButtonLabelGiftPresent.Location = New System.Drawing.Point(153, 0)
        Me.ButtonLabelGiftPresent.Name = "ButtonLabelGiftPresent"
        Me.ButtonLabelGiftPresent.RText = ""
        Me.ButtonLabelGiftPresent.Size = New System.Drawing.Size(147, 32)
        Me.ButtonLabelGiftPresent.TabIndex = 18
        Me.ButtonLabelGiftPresent.TabStop = False
        '
        'MemberButtonLabelSub
        '
        Me.MemberButtonLabelSub.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MemberButtonLabelSub.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MemberButtonLabelSub.ButtonBackColor = -657931
        Me.MemberButtonLabelSub.LText = ""
        Me.MemberButtonLabelSub.LTextFontSize = 16.0!
        Me.MemberButtonLabelSub.Location = New System.Drawing.Point(0, 0)
        Me.MemberButtonLabelSub.Name = "MemberButtonLabelSub"
        Me.MemberButtonLabelSub.RText = ""
        Me.MemberButtonLabelSub.Size = New System.Drawing.Size(147, 32)
        Me.MemberButtonLabelSub.TabIndex = 19
        Me.MemberButtonLabelSub.TabStop = False
        Me.MemberButtonLabelSub.Visible = False
        '
        'MemberLabel1
        '
        Me.MemberLabel1.AutoSize = True
        Me.MemberLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MemberLabel1.Location = New System.Drawing.Point(0, 35)
        Me.MemberLabel1.Name = "MemberLabel1"
        Me.MemberLabel1.Size = New System.Drawing.Size(176, 26)
        Me.MemberLabel1.TabIndex = 20
        Me.MemberLabel1.Text = ""
        '
        'MemberLabel2
        '
        Me.MemberLabel2.AutoSize = True
        Me.MemberLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MemberLabel2.Location = New System.Drawing.Point(180, 35)
        Me.MemberLabel2.Name = "MemberLabel2"
        Me.MemberLabel2.Size = New System.Drawing.Size(49, 26)
        Me.MemberLabel2.TabIndex = 21
        Me.MemberLabel2.Text = ""
        '
        'ButtonLabelBtn1
        '
        Me.ButtonLabelBtn1.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn1.ButtonType = 3
        Me.ButtonLabelBtn1.LText = ""
        Me.ButtonLabelBtn1.LTextFontSize = 10.0!
        Me.ButtonLabelBtn1.Location = New System.Drawing.Point(2, 66)
        Me.ButtonLabelBtn1.Name = "ButtonLabelBtn1"
        Me.ButtonLabelBtn1.RText = ""
        Me.ButtonLabelBtn1.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn1.TabIndex = 22
        Me.ButtonLabelBtn1.TabStop = False
        '
        'ButtonLabelBtn2
        '
        Me.ButtonLabelBtn2.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn2.ButtonType = 3
        Me.ButtonLabelBtn2.LText = ""
        Me.ButtonLabelBtn2.LTextFontSize = 10.0!
        Me.ButtonLabelBtn2.Location = New System.Drawing.Point(76, 66)
        Me.ButtonLabelBtn2.Name = "ButtonLabelBtn2"
        Me.ButtonLabelBtn2.RText = ""
        Me.ButtonLabelBtn2.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn2.TabIndex = 23
        Me.ButtonLabelBtn2.TabStop = False
        '
        'ButtonLabelBtn3
        '
        Me.ButtonLabelBtn3.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn3.ButtonType = 3
        Me.ButtonLabelBtn3.LText = ""
        Me.ButtonLabelBtn3.LTextFontSize = 10.0!
        Me.ButtonLabelBtn3.Location = New System.Drawing.Point(150, 66)
        Me.ButtonLabelBtn3.Name = "ButtonLabelBtn3"
        Me.ButtonLabelBtn3.RText = ""
        Me.ButtonLabelBtn3.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn3.TabIndex = 24
        Me.ButtonLabelBtn3.TabStop = False
        '
        'ButtonLabelBtn4
        '
        Me.ButtonLabelBtn4.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn4.ButtonType = 3
        Me.ButtonLabelBtn4.LText = ""
        Me.ButtonLabelBtn4.LTextFontSize = 10.0!
        Me.ButtonLabelBtn4.Location = New System.Drawing.Point(224, 66)
        Me.ButtonLabelBtn4.Name = "ButtonLabelBtn4"
        Me.ButtonLabelBtn4.RText = ""
        Me.ButtonLabelBtn4.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn4.TabIndex = 25
        Me.ButtonLabelBtn4.TabStop = False
        '
        'ButtonLabelBtn5
        '
        Me.ButtonLabelBtn5.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn5.ButtonType = 3
        Me.ButtonLabelBtn5.LText = ""
        Me.ButtonLabelBtn5.LTextFontSize = 10.0!
        Me.ButtonLabelBtn5.Location = New System.Drawing.Point(2, 104)
        Me.ButtonLabelBtn5.Name = "ButtonLabelBtn5"
        Me.ButtonLabelBtn5.RText = ""
        Me.ButtonLabelBtn5.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn5.TabIndex = 26
        Me.ButtonLabelBtn5.TabStop = False
        '
        'ButtonLabelBtn6
        '
        Me.ButtonLabelBtn6.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn6.ButtonType = 3
        Me.ButtonLabelBtn6.LText = ""
        Me.ButtonLabelBtn6.LTextFontSize = 10.0!
        Me.ButtonLabelBtn6.Location = New System.Drawing.Point(76, 104)
        Me.ButtonLabelBtn6.Name = "ButtonLabelBtn6"
        Me.ButtonLabelBtn6.RText = ""
        Me.ButtonLabelBtn6.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn6.TabIndex = 27
        Me.ButtonLabelBtn6.TabStop = False
        '
        'ButtonLabelBtn7
        '
        Me.ButtonLabelBtn7.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn7.ButtonType = 3
        Me.ButtonLabelBtn7.LText = ""
        Me.ButtonLabelBtn7.LTextFontSize = 10.0!
        Me.ButtonLabelBtn7.Location = New System.Drawing.Point(150, 104)
        Me.ButtonLabelBtn7.Name = "ButtonLabelBtn7"
        Me.ButtonLabelBtn7.RText = ""
        Me.ButtonLabelBtn7.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn7.TabIndex = 28
        Me.ButtonLabelBtn7.TabStop = False
        '
        'ButtonLabelBtn8
        '
        Me.ButtonLabelBtn8.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn8.ButtonType = 3
        Me.ButtonLabelBtn8.LText = ""
        Me.ButtonLabelBtn8.LTextFontSize = 10.0!
        Me.ButtonLabelBtn8.Location = New System.Drawing.Point(224, 104)
        Me.ButtonLabelBtn8.Name = "ButtonLabelBtn8"
        Me.ButtonLabelBtn8.RText = ""
        Me.ButtonLabelBtn8.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn8.TabIndex = 29
        Me.ButtonLabelBtn8.TabStop = False
        '
        'ButtonLabelBtn9
        '
        Me.ButtonLabelBtn9.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn9.ButtonType = 3
        Me.ButtonLabelBtn9.LText = ""
        Me.ButtonLabelBtn9.LTextFontSize = 10.0!
        Me.ButtonLabelBtn9.Location = New System.Drawing.Point(2, 142)
        Me.ButtonLabelBtn9.Name = "ButtonLabelBtn9"
        Me.ButtonLabelBtn9.RText = ""
        Me.ButtonLabelBtn9.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn9.TabIndex = 30
        Me.ButtonLabelBtn9.TabStop = False
        '
        'ButtonLabelBtn10
        '
        Me.ButtonLabelBtn10.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn10.ButtonType = 3
        Me.ButtonLabelBtn10.LText = ""
        Me.ButtonLabelBtn10.LTextFontSize = 10.0!
        Me.ButtonLabelBtn10.Location = New System.Drawing.Point(76, 142)
        Me.ButtonLabelBtn10.Name = "ButtonLabelBtn10"
        Me.ButtonLabelBtn10.RText = ""
        Me.ButtonLabelBtn10.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn10.TabIndex = 31
        Me.ButtonLabelBtn10.TabStop = False
        '
        'ButtonLabelBtn11
        '
        Me.ButtonLabelBtn11.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn11.ButtonType = 3
        Me.ButtonLabelBtn11.LText = ""
        Me.ButtonLabelBtn11.LTextFontSize = 10.0!
        Me.ButtonLabelBtn11.Location = New System.Drawing.Point(150, 142)
        Me.ButtonLabelBtn11.Name = "ButtonLabelBtn11"
        Me.ButtonLabelBtn11.RText = ""
        Me.ButtonLabelBtn11.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn11.TabIndex = 32
        Me.ButtonLabelBtn11.TabStop = False
        '
        'ButtonLabelBtn12
        '
        Me.ButtonLabelBtn12.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn12.ButtonType = 3
        Me.ButtonLabelBtn12.LText = ""
        Me.ButtonLabelBtn12.LTextFontSize = 10.0!
        Me.ButtonLabelBtn12.Location = New System.Drawing.Point(224, 142)
        Me.ButtonLabelBtn12.Name = "ButtonLabelBtn12"
        Me.ButtonLabelBtn12.RText = ""
        Me.ButtonLabelBtn12.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn12.TabIndex = 33
        Me.ButtonLabelBtn12.TabStop = False
        '
        'ButtonLabelBtn13
        '
        Me.ButtonLabelBtn13.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn13.ButtonType = 3
        Me.ButtonLabelBtn13.LText = ""
        Me.ButtonLabelBtn13.LTextFontSize = 10.0!
        Me.ButtonLabelBtn13.Location = New System.Drawing.Point(2, 180)
        Me.ButtonLabelBtn13.Name = "ButtonLabelBtn13"
        Me.ButtonLabelBtn13.RText = ""
        Me.ButtonLabelBtn13.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn13.TabIndex = 34
        Me.ButtonLabelBtn13.TabStop = False
        '
        'ButtonLabelBtn10000
        '
        Me.ButtonLabelBtn10000.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtn10000.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtn10000.ButtonType = 3
        Me.ButtonLabelBtn10000.LText = "1万円"
        Me.ButtonLabelBtn10000.LTextFontSize = 10.0!
        Me.ButtonLabelBtn10000.Location = New System.Drawing.Point(76, 180)
        Me.ButtonLabelBtn10000.Name = "ButtonLabelBtn10000"
        Me.ButtonLabelBtn10000.RText = ""
        Me.ButtonLabelBtn10000.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtn10000.TabIndex = 35
        Me.ButtonLabelBtn10000.TabStop = False
        '
        'ButtonLabelBtnCoupon
        '
        Me.ButtonLabelBtnCoupon.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtnCoupon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtnCoupon.ButtonType = 3
        Me.ButtonLabelBtnCoupon.LText = "クーポン"
        Me.ButtonLabelBtnCoupon.LTextFontSize = 10.0!
        Me.ButtonLabelBtnCoupon.Location = New System.Drawing.Point(150, 180)
        Me.ButtonLabelBtnCoupon.Name = "ButtonLabelBtnCoupon"
        Me.ButtonLabelBtnCoupon.RText = ""
        Me.ButtonLabelBtnCoupon.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtnCoupon.TabIndex = 36
        Me.ButtonLabelBtnCoupon.TabStop = False
        '
        'ButtonLabelBtnMail
        '
        Me.ButtonLabelBtnMail.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBtnMail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBtnMail.ButtonType = 3
        Me.ButtonLabelBtnMail.LText = "メール"
        Me.ButtonLabelBtnMail.LTextFontSize = 10.0!
        Me.ButtonLabelBtnMail.Location = New System.Drawing.Point(224, 180)
        Me.ButtonLabelBtnMail.Name = "ButtonLabelBtnMail"
        Me.ButtonLabelBtnMail.RText = ""
        Me.ButtonLabelBtnMail.Size = New System.Drawing.Size(72, 36)
        Me.ButtonLabelBtnMail.TabIndex = 37
        Me.ButtonLabelBtnMail.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(0, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 156)
        Me.Label3.TabIndex = 38
        '
        'PanelMoney
        '
        Me.PanelMoney.Controls.Add(Me.InputTextBox)
        Me.PanelMoney.Controls.Add(Me.TotalNameLabel)
        Me.PanelMoney.Controls.Add(Me.TotalLabel)
        Me.PanelMoney.Controls.Add(Me.TotalSubLabel)
        Me.PanelMoney.Controls.Add(Me.ReceiptMoneyNameLabel)
        Me.PanelMoney.Controls.Add(Me.ReceiptMoneyLabel)
        Me.PanelMoney.Controls.Add(Me.TotalSubLabel2)
        Me.PanelMoney.Controls.Add(Me.ChangeNameLabel)
        Me.PanelMoney.Controls.Add(Me.ChangeLabel)
        Me.PanelMoney.Controls.Add(Me.TotalSubLabel3)
        Me.PanelMoney.Controls.Add(Me.TotalSubLabel6)
        Me.PanelMoney.Controls.Add(Me.TotalSubLabel4)
        Me.PanelMoney.Controls.Add(Me.TotalSubLabel5)
        Me.PanelMoney.Location = New System.Drawing.Point(704, 340)
        Me.PanelMoney.Name = "PanelMoney"
        Me.PanelMoney.Size = New System.Drawing.Size(300, 160)
        Me.PanelMoney.TabIndex = 39
        '
        'InputTextBox
        '
        Me.InputTextBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.InputTextBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.InputTextBox.Location = New System.Drawing.Point(0, 0)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.Size = New System.Drawing.Size(300, 31)
        Me.InputTextBox.TabIndex = 40
        Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalNameLabel
        '
        Me.TotalNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalNameLabel.Location = New System.Drawing.Point(0, 36)
        Me.TotalNameLabel.Name = "TotalNameLabel"
        Me.TotalNameLabel.Size = New System.Drawing.Size(64, 30)
        Me.TotalNameLabel.TabIndex = 41
        Me.TotalNameLabel.Text = "合計"
        Me.TotalNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TotalLabel
        '
        Me.TotalLabel.BackColor = System.Drawing.SystemColors.Window
        Me.TotalLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TotalLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalLabel.Location = New System.Drawing.Point(66, 36)
        Me.TotalLabel.Name = "TotalLabel"
        Me.TotalLabel.Size = New System.Drawing.Size(170, 30)
        Me.TotalLabel.TabIndex = 42
        Me.TotalLabel.Text = ""
        Me.TotalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TotalSubLabel
        '
        Me.TotalSubLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel.Location = New System.Drawing.Point(238, 36)
        Me.TotalSubLabel.Name = "TotalSubLabel"
        Me.TotalSubLabel.Size = New System.Drawing.Size(62, 30)
        Me.TotalSubLabel.TabIndex = 43
        Me.TotalSubLabel.Text = ""
        Me.TotalSubLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ReceiptMoneyNameLabel
        '
        Me.ReceiptMoneyNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptMoneyNameLabel.Location = New System.Drawing.Point(0, 69)
        Me.ReceiptMoneyNameLabel.Name = "ReceiptMoneyNameLabel"
        Me.ReceiptMoneyNameLabel.Size = New System.Drawing.Size(64, 30)
        Me.ReceiptMoneyNameLabel.TabIndex = 44
        Me.ReceiptMoneyNameLabel.Text = "預り"
        Me.ReceiptMoneyNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ReceiptMoneyLabel
        '
        Me.ReceiptMoneyLabel.BackColor = System.Drawing.SystemColors.Window
        Me.ReceiptMoneyLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ReceiptMoneyLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptMoneyLabel.Location = New System.Drawing.Point(66, 69)
        Me.ReceiptMoneyLabel.Name = "ReceiptMoneyLabel"
        Me.ReceiptMoneyLabel.Size = New System.Drawing.Size(170, 30)
        Me.ReceiptMoneyLabel.TabIndex = 45
        Me.ReceiptMoneyLabel.Text = ""
        Me.ReceiptMoneyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TotalSubLabel2
        '
        Me.TotalSubLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TotalSubLabel2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel2.Location = New System.Drawing.Point(238, 69)
        Me.TotalSubLabel2.Name = "TotalSubLabel2"
        Me.TotalSubLabel2.Size = New System.Drawing.Size(62, 30)
        Me.TotalSubLabel2.TabIndex = 46
        Me.TotalSubLabel2.TabStop = False
        Me.TotalSubLabel2.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TotalSubLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ChangeNameLabel
        '
        Me.ChangeNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChangeNameLabel.ForeColor = System.Drawing.Color.Red
        Me.ChangeNameLabel.Location = New System.Drawing.Point(0, 102)
        Me.ChangeNameLabel.Name = "ChangeNameLabel"
        Me.ChangeNameLabel.Size = New System.Drawing.Size(64, 30)
        Me.ChangeNameLabel.TabIndex = 47
        Me.ChangeNameLabel.Text = "釣り"
        Me.ChangeNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChangeLabel
        '
        Me.ChangeLabel.BackColor = System.Drawing.SystemColors.Window
        Me.ChangeLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ChangeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChangeLabel.ForeColor = System.Drawing.Color.Red
        Me.ChangeLabel.Location = New System.Drawing.Point(66, 102)
        Me.ChangeLabel.Name = "ChangeLabel"
        Me.ChangeLabel.Size = New System.Drawing.Size(170, 30)
        Me.ChangeLabel.TabIndex = 48
        Me.ChangeLabel.Text = ""
        Me.ChangeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TotalSubLabel3
        '
        Me.TotalSubLabel3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel3.Location = New System.Drawing.Point(238, 102)
        Me.TotalSubLabel3.Name = "TotalSubLabel3"
        Me.TotalSubLabel3.Size = New System.Drawing.Size(62, 30)
        Me.TotalSubLabel3.TabIndex = 49
        Me.TotalSubLabel3.Text = ""
        Me.TotalSubLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TotalSubLabel6
        '
        Me.TotalSubLabel6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TotalSubLabel6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel6.Location = New System.Drawing.Point(0, 135)
        Me.TotalSubLabel6.Name = "TotalSubLabel6"
        Me.TotalSubLabel6.Size = New System.Drawing.Size(100, 24)
        Me.TotalSubLabel6.TabIndex = 50
        Me.TotalSubLabel6.TabStop = False
        Me.TotalSubLabel6.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TotalSubLabel6.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'TotalSubLabel4
        '
        Me.TotalSubLabel4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TotalSubLabel4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel4.Location = New System.Drawing.Point(100, 135)
        Me.TotalSubLabel4.Name = "TotalSubLabel4"
        Me.TotalSubLabel4.Size = New System.Drawing.Size(138, 24)
        Me.TotalSubLabel4.TabIndex = 51
        Me.TotalSubLabel4.TabStop = False
        Me.TotalSubLabel4.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TotalSubLabel4.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'TotalSubLabel5
        '
        Me.TotalSubLabel5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel5.Location = New System.Drawing.Point(238, 135)
        Me.TotalSubLabel5.Name = "TotalSubLabel5"
        Me.TotalSubLabel5.Size = New System.Drawing.Size(62, 24)
        Me.TotalSubLabel5.TabIndex = 52
        Me.TotalSubLabel5.Text = ""
        '
        'PanelTenKey
        '
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD7)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD8)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD9)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelBS)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelDEL)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelESC)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD4)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD5)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD6)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelAsterisk)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelDecimal)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelEnter)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD1)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD2)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD3)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD0)
        Me.PanelTenKey.Controls.Add(Me.ButtonLabelD00)
        Me.PanelTenKey.Controls.Add(Me.Label2)
        Me.PanelTenKey.Location = New System.Drawing.Point(704, 503)
        Me.PanelTenKey.Name = "PanelTenKey"
        Me.PanelTenKey.Size = New System.Drawing.Size(300, 103)
        Me.PanelTenKey.TabIndex = 53
        '
        'ButtonLabelD7
        '
        Me.ButtonLabelD7.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD7.ButtonType = 3
        Me.ButtonLabelD7.LText = "７"
        Me.ButtonLabelD7.LTextFontSize = 20.0!
        Me.ButtonLabelD7.Location = New System.Drawing.Point(1, 1)
        Me.ButtonLabelD7.Name = "ButtonLabelD7"
        Me.ButtonLabelD7.RText = ""
        Me.ButtonLabelD7.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD7.TabIndex = 54
        Me.ButtonLabelD7.TabStop = False
        '
        'ButtonLabelD8
        '
        Me.ButtonLabelD8.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD8.ButtonType = 3
        Me.ButtonLabelD8.LText = "８"
        Me.ButtonLabelD8.LTextFontSize = 20.0!
        Me.ButtonLabelD8.Location = New System.Drawing.Point(51, 1)
        Me.ButtonLabelD8.Name = "ButtonLabelD8"
        Me.ButtonLabelD8.RText = ""
        Me.ButtonLabelD8.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD8.TabIndex = 55
        Me.ButtonLabelD8.TabStop = False
        '
        'ButtonLabelD9
        '
        Me.ButtonLabelD9.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD9.ButtonType = 3
        Me.ButtonLabelD9.LText = "９"
        Me.ButtonLabelD9.LTextFontSize = 20.0!
        Me.ButtonLabelD9.Location = New System.Drawing.Point(101, 1)
        Me.ButtonLabelD9.Name = "ButtonLabelD9"
        Me.ButtonLabelD9.RText = ""
        Me.ButtonLabelD9.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD9.TabIndex = 56
        Me.ButtonLabelD9.TabStop = False
        '
        'ButtonLabelBS
        '
        Me.ButtonLabelBS.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelBS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelBS.ButtonType = 3
        Me.ButtonLabelBS.LText = "BS"
        Me.ButtonLabelBS.LTextFontSize = 12.0!
        Me.ButtonLabelBS.Location = New System.Drawing.Point(151, 1)
        Me.ButtonLabelBS.Name = "ButtonLabelBS"
        Me.ButtonLabelBS.RText = ""
        Me.ButtonLabelBS.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelBS.TabIndex = 57
        Me.ButtonLabelBS.TabStop = False
        '
        'ButtonLabelDEL
        '
        Me.ButtonLabelDEL.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelDEL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelDEL.ButtonType = 3
        Me.ButtonLabelDEL.LText = "Del"
        Me.ButtonLabelDEL.LTextFontSize = 12.0!
        Me.ButtonLabelDEL.Location = New System.Drawing.Point(201, 1)
        Me.ButtonLabelDEL.Name = "ButtonLabelDEL"
        Me.ButtonLabelDEL.RText = ""
        Me.ButtonLabelDEL.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelDEL.TabIndex = 58
        Me.ButtonLabelDEL.TabStop = False
        '
        'ButtonLabelESC
        '
        Me.ButtonLabelESC.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelESC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelESC.ButtonType = 3
        Me.ButtonLabelESC.LText = "クリア"
        Me.ButtonLabelESC.LTextFontSize = 10.0!
        Me.ButtonLabelESC.Location = New System.Drawing.Point(251, 1)
        Me.ButtonLabelESC.Name = "ButtonLabelESC"
        Me.ButtonLabelESC.RText = ""
        Me.ButtonLabelESC.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelESC.TabIndex = 59
        Me.ButtonLabelESC.TabStop = False
        '
        'ButtonLabelD4
        '
        Me.ButtonLabelD4.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD4.ButtonType = 3
        Me.ButtonLabelD4.LText = "４"
        Me.ButtonLabelD4.LTextFontSize = 20.0!
        Me.ButtonLabelD4.Location = New System.Drawing.Point(1, 35)
        Me.ButtonLabelD4.Name = "ButtonLabelD4"
        Me.ButtonLabelD4.RText = ""
        Me.ButtonLabelD4.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD4.TabIndex = 60
        Me.ButtonLabelD4.TabStop = False
        '
        'ButtonLabelD5
        '
        Me.ButtonLabelD5.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD5.ButtonType = 3
        Me.ButtonLabelD5.LText = "５"
        Me.ButtonLabelD5.LTextFontSize = 20.0!
        Me.ButtonLabelD5.Location = New System.Drawing.Point(51, 35)
        Me.ButtonLabelD5.Name = "ButtonLabelD5"
        Me.ButtonLabelD5.RText = ""
        Me.ButtonLabelD5.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD5.TabIndex = 61
        Me.ButtonLabelD5.TabStop = False
        '
        'ButtonLabelD6
        '
        Me.ButtonLabelD6.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD6.ButtonType = 3
        Me.ButtonLabelD6.LText = "６"
        Me.ButtonLabelD6.LTextFontSize = 20.0!
        Me.ButtonLabelD6.Location = New System.Drawing.Point(101, 35)
        Me.ButtonLabelD6.Name = "ButtonLabelD6"
        Me.ButtonLabelD6.RText = ""
        Me.ButtonLabelD6.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD6.TabIndex = 62
        Me.ButtonLabelD6.TabStop = False
        '
        'ButtonLabelAsterisk
        '
        Me.ButtonLabelAsterisk.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelAsterisk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelAsterisk.ButtonType = 3
        Me.ButtonLabelAsterisk.LText = "×"
        Me.ButtonLabelAsterisk.LTextFontSize = 18.0!
        Me.ButtonLabelAsterisk.Location = New System.Drawing.Point(151, 35)
        Me.ButtonLabelAsterisk.Name = "ButtonLabelAsterisk"
        Me.ButtonLabelAsterisk.RText = ""
        Me.ButtonLabelAsterisk.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelAsterisk.TabIndex = 63
        Me.ButtonLabelAsterisk.TabStop = False
        '
        'ButtonLabelDecimal
        '
        Me.ButtonLabelDecimal.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelDecimal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelDecimal.ButtonType = 3
        Me.ButtonLabelDecimal.LText = "．"
        Me.ButtonLabelDecimal.LTextFontSize = 18.0!
        Me.ButtonLabelDecimal.Location = New System.Drawing.Point(201, 35)
        Me.ButtonLabelDecimal.Name = "ButtonLabelDecimal"
        Me.ButtonLabelDecimal.RText = ""
        Me.ButtonLabelDecimal.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelDecimal.TabIndex = 64
        Me.ButtonLabelDecimal.TabStop = False
        '
        'ButtonLabelEnter
        '
        Me.ButtonLabelEnter.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelEnter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelEnter.ButtonType = 3
        Me.ButtonLabelEnter.LText = "Enter"
        Me.ButtonLabelEnter.LTextFontSize = 12.0!
        Me.ButtonLabelEnter.Location = New System.Drawing.Point(251, 35)
        Me.ButtonLabelEnter.Name = "ButtonLabelEnter"
        Me.ButtonLabelEnter.RText = ""
        Me.ButtonLabelEnter.Size = New System.Drawing.Size(48, 66)
        Me.ButtonLabelEnter.TabIndex = 65
        Me.ButtonLabelEnter.TabStop = False
        '
        'ButtonLabelD1
        '
        Me.ButtonLabelD1.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD1.ButtonType = 3
        Me.ButtonLabelD1.LText = "１"
        Me.ButtonLabelD1.LTextFontSize = 20.0!
        Me.ButtonLabelD1.Location = New System.Drawing.Point(1, 69)
        Me.ButtonLabelD1.Name = "ButtonLabelD1"
        Me.ButtonLabelD1.RText = ""
        Me.ButtonLabelD1.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD1.TabIndex = 66
        Me.ButtonLabelD1.TabStop = False
        '
        'ButtonLabelD2
        '
        Me.ButtonLabelD2.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD2.ButtonType = 3
        Me.ButtonLabelD2.LText = "２"
        Me.ButtonLabelD2.LTextFontSize = 20.0!
        Me.ButtonLabelD2.Location = New System.Drawing.Point(51, 69)
        Me.ButtonLabelD2.Name = "ButtonLabelD2"
        Me.ButtonLabelD2.RText = ""
        Me.ButtonLabelD2.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD2.TabIndex = 67
        Me.ButtonLabelD2.TabStop = False
        '
        'ButtonLabelD3
        '
        Me.ButtonLabelD3.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD3.ButtonType = 3
        Me.ButtonLabelD3.LText = "３"
        Me.ButtonLabelD3.LTextFontSize = 20.0!
        Me.ButtonLabelD3.Location = New System.Drawing.Point(101, 69)
        Me.ButtonLabelD3.Name = "ButtonLabelD3"
        Me.ButtonLabelD3.RText = ""
        Me.ButtonLabelD3.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD3.TabIndex = 68
        Me.ButtonLabelD3.TabStop = False
        '
        'ButtonLabelD0
        '
        Me.ButtonLabelD0.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD0.ButtonType = 3
        Me.ButtonLabelD0.LText = "０"
        Me.ButtonLabelD0.LTextFontSize = 20.0!
        Me.ButtonLabelD0.Location = New System.Drawing.Point(151, 69)
        Me.ButtonLabelD0.Name = "ButtonLabelD0"
        Me.ButtonLabelD0.RText = ""
        Me.ButtonLabelD0.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD0.TabIndex = 69
        Me.ButtonLabelD0.TabStop = False
        '
        'ButtonLabelD00
        '
        Me.ButtonLabelD00.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelD00.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelD00.ButtonType = 3
        Me.ButtonLabelD00.LText = "00"
        Me.ButtonLabelD00.LTextFontSize = 18.0!
        Me.ButtonLabelD00.Location = New System.Drawing.Point(201, 69)
        Me.ButtonLabelD00.Name = "ButtonLabelD00"
        Me.ButtonLabelD00.RText = ""
        Me.ButtonLabelD00.Size = New System.Drawing.Size(48, 32)
        Me.ButtonLabelD00.TabIndex = 70
        Me.ButtonLabelD00.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 103)
        Me.Label2.TabIndex = 71
        '
        'PanelButton
        '
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad11)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad1)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad2)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad3)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad4)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad5)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad6)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad7)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad8)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad9)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad10)
        Me.PanelButton.Controls.Add(Me.ButtonLabelRad12)
        Me.PanelButton.Controls.Add(Me.ButtonLabel11)
        Me.PanelButton.Controls.Add(Me.ButtonLabel12)
        Me.PanelButton.Controls.Add(Me.ButtonLabel13)
        Me.PanelButton.Controls.Add(Me.ButtonLabel14)
        Me.PanelButton.Controls.Add(Me.ButtonLabel15)
        Me.PanelButton.Controls.Add(Me.ButtonLabel16)
        Me.PanelButton.Controls.Add(Me.ButtonLabel21)
        Me.PanelButton.Controls.Add(Me.ButtonLabel22)
        Me.PanelButton.Controls.Add(Me.ButtonLabel23)
        Me.PanelButton.Controls.Add(Me.ButtonLabel24)
        Me.PanelButton.Controls.Add(Me.ButtonLabel25)
        Me.PanelButton.Controls.Add(Me.ButtonLabel26)
        Me.PanelButton.Controls.Add(Me.ButtonLabel31)
        Me.PanelButton.Controls.Add(Me.ButtonLabel32)
        Me.PanelButton.Controls.Add(Me.ButtonLabel33)
        Me.PanelButton.Controls.Add(Me.ButtonLabel34)
        Me.PanelButton.Controls.Add(Me.ButtonLabel35)
        Me.PanelButton.Controls.Add(Me.ButtonLabel36)
        Me.PanelButton.Controls.Add(Me.ButtonLabel41)
        Me.PanelButton.Controls.Add(Me.ButtonLabel42)
        Me.PanelButton.Controls.Add(Me.ButtonLabel43)
        Me.PanelButton.Controls.Add(Me.ButtonLabel44)
        Me.PanelButton.Controls.Add(Me.ButtonLabel45)
        Me.PanelButton.Controls.Add(Me.ButtonLabel46)
        Me.PanelButton.Controls.Add(Me.Label1)
        Me.PanelButton.Location = New System.Drawing.Point(12, 376)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.Size = New System.Drawing.Size(686, 230)
        Me.PanelButton.TabIndex = 72
        '
        'ButtonLabelRad11
        '
        Me.ButtonLabelRad11.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad11.ButtonType = 3
        Me.ButtonLabelRad11.LText = " 1 - 10"
        Me.ButtonLabelRad11.LTextFontSize = 10.0!
        Me.ButtonLabelRad11.Location = New System.Drawing.Point(2, 2)
        Me.ButtonLabelRad11.Name = "ButtonLabelRad11"
        Me.ButtonLabelRad11.RText = ""
        Me.ButtonLabelRad11.RadioButton = True
        Me.ButtonLabelRad11.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad11.TabIndex = 73
        Me.ButtonLabelRad11.TabStop = False
        '
        'ButtonLabelRad1
        '
        Me.ButtonLabelRad1.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad1.ButtonType = 3
        Me.ButtonLabelRad1.LText = ""
        Me.ButtonLabelRad1.LTextFontSize = 10.0!
        Me.ButtonLabelRad1.Location = New System.Drawing.Point(59, 2)
        Me.ButtonLabelRad1.Name = "ButtonLabelRad1"
        Me.ButtonLabelRad1.RText = ""
        Me.ButtonLabelRad1.RadioButton = True
        Me.ButtonLabelRad1.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad1.TabIndex = 74
        Me.ButtonLabelRad1.TabStop = False
        '
        'ButtonLabelRad2
        '
        Me.ButtonLabelRad2.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad2.ButtonType = 3
        Me.ButtonLabelRad2.LText = ""
        Me.ButtonLabelRad2.LTextFontSize = 10.0!
        Me.ButtonLabelRad2.Location = New System.Drawing.Point(116, 2)
        Me.ButtonLabelRad2.Name = "ButtonLabelRad2"
        Me.ButtonLabelRad2.RText = ""
        Me.ButtonLabelRad2.RadioButton = True
        Me.ButtonLabelRad2.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad2.TabIndex = 75
        Me.ButtonLabelRad2.TabStop = False
        '
        'ButtonLabelRad3
        '
        Me.ButtonLabelRad3.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad3.ButtonType = 3
        Me.ButtonLabelRad3.LText = ""
        Me.ButtonLabelRad3.LTextFontSize = 10.0!
        Me.ButtonLabelRad3.Location = New System.Drawing.Point(173, 2)
        Me.ButtonLabelRad3.Name = "ButtonLabelRad3"
        Me.ButtonLabelRad3.RText = ""
        Me.ButtonLabelRad3.RadioButton = True
        Me.ButtonLabelRad3.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad3.TabIndex = 76
        Me.ButtonLabelRad3.TabStop = False
        '
        'ButtonLabelRad4
        '
        Me.ButtonLabelRad4.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad4.ButtonType = 3
        Me.ButtonLabelRad4.LText = ""
        Me.ButtonLabelRad4.LTextFontSize = 10.0!
        Me.ButtonLabelRad4.Location = New System.Drawing.Point(230, 2)
        Me.ButtonLabelRad4.Name = "ButtonLabelRad4"
        Me.ButtonLabelRad4.RText = ""
        Me.ButtonLabelRad4.RadioButton = True
        Me.ButtonLabelRad4.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad4.TabIndex = 77
        Me.ButtonLabelRad4.TabStop = False
        '
        'ButtonLabelRad5
        '
        Me.ButtonLabelRad5.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad5.ButtonType = 3
        Me.ButtonLabelRad5.LText = ""
        Me.ButtonLabelRad5.LTextFontSize = 10.0!
        Me.ButtonLabelRad5.Location = New System.Drawing.Point(287, 2)
        Me.ButtonLabelRad5.Name = "ButtonLabelRad5"
        Me.ButtonLabelRad5.RText = ""
        Me.ButtonLabelRad5.RadioButton = True
        Me.ButtonLabelRad5.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad5.TabIndex = 78
        Me.ButtonLabelRad5.TabStop = False
        '
        'ButtonLabelRad6
        '
        Me.ButtonLabelRad6.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad6.ButtonType = 3
        Me.ButtonLabelRad6.LText = ""
        Me.ButtonLabelRad6.LTextFontSize = 10.0!
        Me.ButtonLabelRad6.Location = New System.Drawing.Point(344, 2)
        Me.ButtonLabelRad6.Name = "ButtonLabelRad6"
        Me.ButtonLabelRad6.RText = ""
        Me.ButtonLabelRad6.RadioButton = True
        Me.ButtonLabelRad6.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad6.TabIndex = 79
        Me.ButtonLabelRad6.TabStop = False
        '
        'ButtonLabelRad7
        '
        Me.ButtonLabelRad7.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad7.ButtonType = 3
        Me.ButtonLabelRad7.LText = ""
        Me.ButtonLabelRad7.LTextFontSize = 10.0!
        Me.ButtonLabelRad7.Location = New System.Drawing.Point(401, 2)
        Me.ButtonLabelRad7.Name = "ButtonLabelRad7"
        Me.ButtonLabelRad7.RText = ""
        Me.ButtonLabelRad7.RadioButton = True
        Me.ButtonLabelRad7.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad7.TabIndex = 80
        Me.ButtonLabelRad7.TabStop = False
        '
        'ButtonLabelRad8
        '
        Me.ButtonLabelRad8.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad8.ButtonType = 3
        Me.ButtonLabelRad8.LText = ""
        Me.ButtonLabelRad8.LTextFontSize = 10.0!
        Me.ButtonLabelRad8.Location = New System.Drawing.Point(458, 2)
        Me.ButtonLabelRad8.Name = "ButtonLabelRad8"
        Me.ButtonLabelRad8.RText = ""
        Me.ButtonLabelRad8.RadioButton = True
        Me.ButtonLabelRad8.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad8.TabIndex = 81
        Me.ButtonLabelRad8.TabStop = False
        '
        'ButtonLabelRad9
        '
        Me.ButtonLabelRad9.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad9.ButtonType = 3
        Me.ButtonLabelRad9.LText = ""
        Me.ButtonLabelRad9.LTextFontSize = 10.0!
        Me.ButtonLabelRad9.Location = New System.Drawing.Point(515, 2)
        Me.ButtonLabelRad9.Name = "ButtonLabelRad9"
        Me.ButtonLabelRad9.RText = ""
        Me.ButtonLabelRad9.RadioButton = True
        Me.ButtonLabelRad9.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad9.TabIndex = 82
        Me.ButtonLabelRad9.TabStop = False
        '
        'ButtonLabelRad10
        '
        Me.ButtonLabelRad10.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad10.ButtonType = 3
        Me.ButtonLabelRad10.LText = ""
        Me.ButtonLabelRad10.LTextFontSize = 10.0!
        Me.ButtonLabelRad10.Location = New System.Drawing.Point(572, 2)
        Me.ButtonLabelRad10.Name = "ButtonLabelRad10"
        Me.ButtonLabelRad10.RText = ""
        Me.ButtonLabelRad10.RadioButton = True
        Me.ButtonLabelRad10.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad10.TabIndex = 83
        Me.ButtonLabelRad10.TabStop = False
        '
        'ButtonLabelRad12
        '
        Me.ButtonLabelRad12.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabelRad12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelRad12.ButtonType = 3
        Me.ButtonLabelRad12.LText = "11 - 20"
        Me.ButtonLabelRad12.LTextFontSize = 10.0!
        Me.ButtonLabelRad12.Location = New System.Drawing.Point(629, 2)
        Me.ButtonLabelRad12.Name = "ButtonLabelRad12"
        Me.ButtonLabelRad12.RText = ""
        Me.ButtonLabelRad12.RadioButton = True
        Me.ButtonLabelRad12.Size = New System.Drawing.Size(54, 36)
        Me.ButtonLabelRad12.TabIndex = 84
        Me.ButtonLabelRad12.TabStop = False
        '
        'ButtonLabel11
        '
        Me.ButtonLabel11.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel11.ButtonType = 3
        Me.ButtonLabel11.LText = ""
        Me.ButtonLabel11.LTextFontSize = 12.0!
        Me.ButtonLabel11.Location = New System.Drawing.Point(2, 44)
        Me.ButtonLabel11.Name = "ButtonLabel11"
        Me.ButtonLabel11.RText = ""
        Me.ButtonLabel11.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel11.TabIndex = 85
        Me.ButtonLabel11.TabStop = False
        '
        'ButtonLabel12
        '
        Me.ButtonLabel12.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel12.ButtonType = 3
        Me.ButtonLabel12.LText = ""
        Me.ButtonLabel12.LTextFontSize = 12.0!
        Me.ButtonLabel12.Location = New System.Drawing.Point(116, 44)
        Me.ButtonLabel12.Name = "ButtonLabel12"
        Me.ButtonLabel12.RText = ""
        Me.ButtonLabel12.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel12.TabIndex = 86
        Me.ButtonLabel12.TabStop = False
        '
        'ButtonLabel13
        '
        Me.ButtonLabel13.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel13.ButtonType = 3
        Me.ButtonLabel13.LText = ""
        Me.ButtonLabel13.LTextFontSize = 12.0!
        Me.ButtonLabel13.Location = New System.Drawing.Point(230, 44)
        Me.ButtonLabel13.Name = "ButtonLabel13"
        Me.ButtonLabel13.RText = ""
        Me.ButtonLabel13.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel13.TabIndex = 87
        Me.ButtonLabel13.TabStop = False
        '
        'ButtonLabel14
        '
        Me.ButtonLabel14.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel14.ButtonType = 3
        Me.ButtonLabel14.LText = ""
        Me.ButtonLabel14.LTextFontSize = 12.0!
        Me.ButtonLabel14.Location = New System.Drawing.Point(344, 44)
        Me.ButtonLabel14.Name = "ButtonLabel14"
        Me.ButtonLabel14.RText = ""
        Me.ButtonLabel14.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel14.TabIndex = 88
        Me.ButtonLabel14.TabStop = False
        '
        'ButtonLabel15
        '
        Me.ButtonLabel15.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel15.ButtonType = 3
        Me.ButtonLabel15.LText = ""
        Me.ButtonLabel15.LTextFontSize = 12.0!
        Me.ButtonLabel15.Location = New System.Drawing.Point(458, 44)
        Me.ButtonLabel15.Name = "ButtonLabel15"
        Me.ButtonLabel15.RText = ""
        Me.ButtonLabel15.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel15.TabIndex = 89
        Me.ButtonLabel15.TabStop = False
        '
        'ButtonLabel16
        '
        Me.ButtonLabel16.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel16.ButtonType = 3
        Me.ButtonLabel16.LText = ""
        Me.ButtonLabel16.LTextFontSize = 12.0!
        Me.ButtonLabel16.Location = New System.Drawing.Point(572, 44)
        Me.ButtonLabel16.Name = "ButtonLabel16"
        Me.ButtonLabel16.RText = ""
        Me.ButtonLabel16.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel16.TabIndex = 90
        Me.ButtonLabel16.TabStop = False
        '
        'ButtonLabel21
        '
        Me.ButtonLabel21.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel21.ButtonType = 3
        Me.ButtonLabel21.LText = ""
        Me.ButtonLabel21.LTextFontSize = 12.0!
        Me.ButtonLabel21.Location = New System.Drawing.Point(2, 91)
        Me.ButtonLabel21.Name = "ButtonLabel21"
        Me.ButtonLabel21.RText = ""
        Me.ButtonLabel21.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel21.TabIndex = 91
        Me.ButtonLabel21.TabStop = False
        '
        'ButtonLabel22
        '
        Me.ButtonLabel22.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel22.ButtonType = 3
        Me.ButtonLabel22.LText = ""
        Me.ButtonLabel22.LTextFontSize = 12.0!
        Me.ButtonLabel22.Location = New System.Drawing.Point(116, 91)
        Me.ButtonLabel22.Name = "ButtonLabel22"
        Me.ButtonLabel22.RText = ""
        Me.ButtonLabel22.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel22.TabIndex = 92
        Me.ButtonLabel22.TabStop = False
        '
        'ButtonLabel23
        '
        Me.ButtonLabel23.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel23.ButtonType = 3
        Me.ButtonLabel23.LText = ""
        Me.ButtonLabel23.LTextFontSize = 12.0!
        Me.ButtonLabel23.Location = New System.Drawing.Point(230, 91)
        Me.ButtonLabel23.Name = "ButtonLabel23"
        Me.ButtonLabel23.RText = ""
        Me.ButtonLabel23.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel23.TabIndex = 93
        Me.ButtonLabel23.TabStop = False
        '
        'ButtonLabel24
        '
        Me.ButtonLabel24.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel24.ButtonType = 3
        Me.ButtonLabel24.LText = ""
        Me.ButtonLabel24.LTextFontSize = 12.0!
        Me.ButtonLabel24.Location = New System.Drawing.Point(344, 91)
        Me.ButtonLabel24.Name = "ButtonLabel24"
        Me.ButtonLabel24.RText = ""
        Me.ButtonLabel24.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel24.TabIndex = 94
        Me.ButtonLabel24.TabStop = False
        '
        'ButtonLabel25
        '
        Me.ButtonLabel25.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel25.ButtonType = 3
        Me.ButtonLabel25.LText = ""
        Me.ButtonLabel25.LTextFontSize = 12.0!
        Me.ButtonLabel25.Location = New System.Drawing.Point(458, 91)
        Me.ButtonLabel25.Name = "ButtonLabel25"
        Me.ButtonLabel25.RText = ""
        Me.ButtonLabel25.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel25.TabIndex = 95
        Me.ButtonLabel25.TabStop = False
        '
        'ButtonLabel26
        '
        Me.ButtonLabel26.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel26.ButtonType = 3
        Me.ButtonLabel26.LText = ""
        Me.ButtonLabel26.LTextFontSize = 12.0!
        Me.ButtonLabel26.Location = New System.Drawing.Point(572, 91)
        Me.ButtonLabel26.Name = "ButtonLabel26"
        Me.ButtonLabel26.RText = ""
        Me.ButtonLabel26.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel26.TabIndex = 96
        Me.ButtonLabel26.TabStop = False
        '
        'ButtonLabel31
        '
        Me.ButtonLabel31.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel31.ButtonType = 3
        Me.ButtonLabel31.LText = ""
        Me.ButtonLabel31.LTextFontSize = 12.0!
        Me.ButtonLabel31.Location = New System.Drawing.Point(2, 138)
        Me.ButtonLabel31.Name = "ButtonLabel31"
        Me.ButtonLabel31.RText = ""
        Me.ButtonLabel31.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel31.TabIndex = 97
        Me.ButtonLabel31.TabStop = False
        '
        'ButtonLabel32
        '
        Me.ButtonLabel32.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel32.ButtonType = 3
        Me.ButtonLabel32.LText = ""
        Me.ButtonLabel32.LTextFontSize = 12.0!
        Me.ButtonLabel32.Location = New System.Drawing.Point(116, 138)
        Me.ButtonLabel32.Name = "ButtonLabel32"
        Me.ButtonLabel32.RText = ""
        Me.ButtonLabel32.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel32.TabIndex = 98
        Me.ButtonLabel32.TabStop = False
        '
        'ButtonLabel33
        '
        Me.ButtonLabel33.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel33.ButtonType = 3
        Me.ButtonLabel33.LText = ""
        Me.ButtonLabel33.LTextFontSize = 12.0!
        Me.ButtonLabel33.Location = New System.Drawing.Point(230, 138)
        Me.ButtonLabel33.Name = "ButtonLabel33"
        Me.ButtonLabel33.RText = ""
        Me.ButtonLabel33.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel33.TabIndex = 99
        Me.ButtonLabel33.TabStop = False
        '
        'ButtonLabel34
        '
        Me.ButtonLabel34.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel34.ButtonType = 3
        Me.ButtonLabel34.LText = ""
        Me.ButtonLabel34.LTextFontSize = 12.0!
        Me.ButtonLabel34.Location = New System.Drawing.Point(344, 138)
        Me.ButtonLabel34.Name = "ButtonLabel34"
        Me.ButtonLabel34.RText = ""
        Me.ButtonLabel34.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel34.TabIndex = 100
        Me.ButtonLabel34.TabStop = False
        '
        'ButtonLabel35
        '
        Me.ButtonLabel35.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel35.ButtonType = 3
        Me.ButtonLabel35.LText = ""
        Me.ButtonLabel35.LTextFontSize = 12.0!
        Me.ButtonLabel35.Location = New System.Drawing.Point(458, 138)
        Me.ButtonLabel35.Name = "ButtonLabel35"
        Me.ButtonLabel35.RText = ""
        Me.ButtonLabel35.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel35.TabIndex = 101
        Me.ButtonLabel35.TabStop = False
        '
        'ButtonLabel36
        '
        Me.ButtonLabel36.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel36.ButtonType = 3
        Me.ButtonLabel36.LText = ""
        Me.ButtonLabel36.LTextFontSize = 12.0!
        Me.ButtonLabel36.Location = New System.Drawing.Point(572, 138)
        Me.ButtonLabel36.Name = "ButtonLabel36"
        Me.ButtonLabel36.RText = ""
        Me.ButtonLabel36.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel36.TabIndex = 102
        Me.ButtonLabel36.TabStop = False
        '
        'ButtonLabel41
        '
        Me.ButtonLabel41.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel41.ButtonType = 3
        Me.ButtonLabel41.LText = ""
        Me.ButtonLabel41.LTextFontSize = 12.0!
        Me.ButtonLabel41.Location = New System.Drawing.Point(2, 185)
        Me.ButtonLabel41.Name = "ButtonLabel41"
        Me.ButtonLabel41.RText = ""
        Me.ButtonLabel41.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel41.TabIndex = 103
        Me.ButtonLabel41.TabStop = False
        '
        'ButtonLabel42
        '
        Me.ButtonLabel42.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel42.ButtonType = 3
        Me.ButtonLabel42.LText = ""
        Me.ButtonLabel42.LTextFontSize = 12.0!
        Me.ButtonLabel42.Location = New System.Drawing.Point(116, 185)
        Me.ButtonLabel42.Name = "ButtonLabel42"
        Me.ButtonLabel42.RText = ""
        Me.ButtonLabel42.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel42.TabIndex = 104
        Me.ButtonLabel42.TabStop = False
        '
        'ButtonLabel43
        '
        Me.ButtonLabel43.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel43.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel43.ButtonType = 3
        Me.ButtonLabel43.LText = ""
        Me.ButtonLabel43.LTextFontSize = 12.0!
        Me.ButtonLabel43.Location = New System.Drawing.Point(230, 185)
        Me.ButtonLabel43.Name = "ButtonLabel43"
        Me.ButtonLabel43.RText = ""
        Me.ButtonLabel43.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel43.TabIndex = 105
        Me.ButtonLabel43.TabStop = False
        '
        'ButtonLabel44
        '
        Me.ButtonLabel44.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel44.ButtonType = 3
        Me.ButtonLabel44.LText = ""
        Me.ButtonLabel44.LTextFontSize = 12.0!
        Me.ButtonLabel44.Location = New System.Drawing.Point(344, 185)
        Me.ButtonLabel44.Name = "ButtonLabel44"
        Me.ButtonLabel44.RText = ""
        Me.ButtonLabel44.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel44.TabIndex = 106
        Me.ButtonLabel44.TabStop = False
        '
        'ButtonLabel45
        '
        Me.ButtonLabel45.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel45.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel45.ButtonType = 3
        Me.ButtonLabel45.LText = ""
        Me.ButtonLabel45.LTextFontSize = 12.0!
        Me.ButtonLabel45.Location = New System.Drawing.Point(458, 185)
        Me.ButtonLabel45.Name = "ButtonLabel45"
        Me.ButtonLabel45.RText = ""
        Me.ButtonLabel45.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel45.TabIndex = 107
        Me.ButtonLabel45.TabStop = False
        '
        'ButtonLabel46
        '
        Me.ButtonLabel46.BackColor = System.Drawing.Color.Lavender
        Me.ButtonLabel46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel46.ButtonType = 3
        Me.ButtonLabel46.LText = ""
        Me.ButtonLabel46.LTextFontSize = 12.0!
        Me.ButtonLabel46.Location = New System.Drawing.Point(572, 185)
        Me.ButtonLabel46.Name = "ButtonLabel46"
        Me.ButtonLabel46.RText = ""
        Me.ButtonLabel46.Size = New System.Drawing.Size(111, 44)
        Me.ButtonLabel46.TabIndex = 108
        Me.ButtonLabel46.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(686, 40)
        Me.Label1.TabIndex = 109
        '
        'RegisterForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1016, 733)
        Me.Controls.Add(Me.TrainingLabel)
        Me.Controls.Add(Me.CaseLabel)
        Me.Controls.Add(Me.NonReceiptLabel)
        Me.Controls.Add(Me.PauseLabel)
        Me.Controls.Add(Me.ReceiptNumberLabel)
        Me.Controls.Add(Me.RegTimeLabel)
        Me.Controls.Add(Me.RegisterGoodsTable1)
        Me.Controls.Add(Me.SubTotalPanel)
        Me.Controls.Add(Me.PanelMember)
        Me.Controls.Add(Me.PanelMoney)
        Me.Controls.Add(Me.PanelTenKey)
        Me.Controls.Add(Me.PanelButton)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F10Text = "現計"
        Me.F11Text = "リプリント/領収書..."
        Me.F12Text = "保留/中止/閉..."
        Me.F1Text = "返品/入金/支払..."
        Me.F2Text = "×(かける)"
        Me.F3Text = "手入力(部門/金額)..."
        Me.F4Text = "修正(価/数/戻)..."
        Me.F5Text = "クリア"
        Me.F6Text = "値引/割引..."
        Me.F7Text = "ビール券/カードなど..."
        Me.F8Text = "空瓶返却..."
        Me.F9Text = "小計"
        Me.Name = "RegisterForm2"
        Me.Text = "レジ [売上]"
        Me.Title = "レジ [売上]"
        Me.Controls.SetChildIndex(Me.RegisterGoodsTable1, 0)
        Me.Controls.SetChildIndex(Me.SubTotalPanel, 0)
        Me.Controls.SetChildIndex(Me.PauseLabel, 0)
        Me.Controls.SetChildIndex(Me.ReceiptNumberLabel, 0)
        Me.Controls.SetChildIndex(Me.RegTimeLabel, 0)
        Me.Controls.SetChildIndex(Me.TrainingLabel, 0)
        Me.Controls.SetChildIndex(Me.NonReceiptLabel, 0)
        Me.Controls.SetChildIndex(Me.CaseLabel, 0)
        Me.PanelMember.ResumeLayout(False)
        Me.PanelMoney.ResumeLayout(False)
        Me.PanelTenKey.ResumeLayout(False)
        Me.PanelButton.ResumeLayout(False)
        Me.SubTotalPanel.ResumeLayout(False)
        Me.PanelMember.PerformLayout()
        Me.PanelMoney.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ReceiptNumberLabel As System.Windows.Forms.Label
    Friend WithEvents RegisterGoodsTable1 As RegisterGoodsTable
    Friend WithEvents TotalNameLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents ReceiptMoneyNameLabel As System.Windows.Forms.Label
    Friend WithEvents ReceiptMoneyLabel As System.Windows.Forms.Label
    Friend WithEvents ChangeNameLabel As System.Windows.Forms.Label
    Friend WithEvents ChangeLabel As System.Windows.Forms.Label
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TotalSubLabel As System.Windows.Forms.Label
    Friend WithEvents TotalSubLabel2 As MyLabel1
    Private WithEvents MemberLabel1 As System.Windows.Forms.Label
    Private WithEvents MemberButtonLabel As ButtonLabel
    Friend WithEvents TotalSubLabel3 As System.Windows.Forms.Label
    Friend WithEvents CaseLabel As MyLabel1
    Friend WithEvents PauseLabel As System.Windows.Forms.Label
    Friend WithEvents NonReceiptLabel As System.Windows.Forms.Label
    Friend WithEvents TrainingLabel As System.Windows.Forms.Label
    Friend WithEvents RegTimeLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonLabel41 As ButtonLabel
    Friend WithEvents ButtonLabel46 As ButtonLabel
    Friend WithEvents ButtonLabel45 As ButtonLabel
    Friend WithEvents ButtonLabel44 As ButtonLabel
    Friend WithEvents ButtonLabel43 As ButtonLabel
    Friend WithEvents ButtonLabel42 As ButtonLabel
    Friend WithEvents ButtonLabel31 As ButtonLabel
    Friend WithEvents ButtonLabel36 As ButtonLabel
    Friend WithEvents ButtonLabel35 As ButtonLabel
    Friend WithEvents ButtonLabel34 As ButtonLabel
    Friend WithEvents ButtonLabel33 As ButtonLabel
    Friend WithEvents ButtonLabel32 As ButtonLabel
    Friend WithEvents ButtonLabel21 As ButtonLabel
    Friend WithEvents ButtonLabel26 As ButtonLabel
    Friend WithEvents ButtonLabel25 As ButtonLabel
    Friend WithEvents ButtonLabel24 As ButtonLabel
    Friend WithEvents ButtonLabel23 As ButtonLabel
    Friend WithEvents ButtonLabel22 As ButtonLabel
    Friend WithEvents ButtonLabel11 As ButtonLabel
    Friend WithEvents ButtonLabel16 As ButtonLabel
    Friend WithEvents ButtonLabel15 As ButtonLabel
    Friend WithEvents ButtonLabel14 As ButtonLabel
    Friend WithEvents ButtonLabel13 As ButtonLabel
    Friend WithEvents ButtonLabel12 As ButtonLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonLabelBtn12 As ButtonLabel
    Friend WithEvents ButtonLabelBtn11 As ButtonLabel
    Friend WithEvents ButtonLabelBtn10000 As ButtonLabel
    Friend WithEvents ButtonLabelBtn10 As ButtonLabel
    Friend WithEvents ButtonLabelBtn9 As ButtonLabel
    Friend WithEvents ButtonLabelBtn7 As ButtonLabel
    Friend WithEvents ButtonLabelBtn6 As ButtonLabel
    Friend WithEvents ButtonLabelBtn5 As ButtonLabel
    Friend WithEvents ButtonLabelBtn4 As ButtonLabel
    Friend WithEvents ButtonLabelBtn3 As ButtonLabel
    Friend WithEvents ButtonLabelBtn2 As ButtonLabel
    Friend WithEvents ButtonLabelBtn1 As ButtonLabel
    Friend WithEvents ButtonLabelBtn8 As ButtonLabel

End Class
