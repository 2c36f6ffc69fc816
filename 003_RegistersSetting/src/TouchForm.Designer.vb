Partial Class TouchForm
    Inherits BaseSmallForm2

    'メモ: このプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonLabelD1 = New ButtonLabel()
        Me.ButtonLabelD2 = New ButtonLabel()
        Me.ButtonLabelD3 = New ButtonLabel()
        Me.ButtonLabelD4 = New ButtonLabel()
        Me.ButtonLabelD5 = New ButtonLabel()
        Me.ButtonLabelD6 = New ButtonLabel()
        Me.ButtonLabelD7 = New ButtonLabel()
        Me.ButtonLabelD8 = New ButtonLabel()
        Me.ButtonLabelD9 = New ButtonLabel()
        Me.ButtonLabelD0 = New ButtonLabel()
        Me.ButtonLabelD00 = New ButtonLabel()
        Me.ButtonLabelSlash = New ButtonLabel()
        Me.ButtonLabelPlus = New ButtonLabel()
        Me.ButtonLabelEnter = New ButtonLabel()
        Me.ButtonLabelDEL = New ButtonLabel()
        Me.ButtonLabelBS = New ButtonLabel()
        Me.ButtonLabelRad1 = New ButtonLabel()
        Me.ButtonLabelRad2 = New ButtonLabel()
        Me.ButtonLabelRad3 = New ButtonLabel()
        Me.ButtonLabelRad4 = New ButtonLabel()
        Me.ButtonLabelRad5 = New ButtonLabel()
        Me.ButtonLabelRad6 = New ButtonLabel()
        Me.ButtonLabelRad7 = New ButtonLabel()
        Me.ButtonLabelRad8 = New ButtonLabel()
        Me.ButtonLabelRad9 = New ButtonLabel()
        Me.ButtonLabelRad10 = New ButtonLabel()
        Me.ButtonLabel18 = New ButtonLabel()
        Me.ButtonLabel17 = New ButtonLabel()
        Me.ButtonLabel16 = New ButtonLabel()
        Me.ButtonLabel15 = New ButtonLabel()
        Me.ButtonLabel14 = New ButtonLabel()
        Me.ButtonLabel13 = New ButtonLabel()
        Me.ButtonLabel12 = New ButtonLabel()
        Me.ButtonLabelF8 = New ButtonLabel()
        Me.ButtonLabelF7 = New ButtonLabel()
        Me.ButtonLabelF6 = New ButtonLabel()
        Me.ButtonLabelF5 = New ButtonLabel()
        Me.ButtonLabelF4 = New ButtonLabel()
        Me.ButtonLabelF3 = New ButtonLabel()
        Me.ButtonLabelF2 = New ButtonLabel()
        Me.ButtonLabelF1 = New ButtonLabel()
        Me.ButtonLabelF12 = New ButtonLabel()
        Me.ButtonLabelF11 = New ButtonLabel()
        Me.ButtonLabelF10 = New ButtonLabel()
        Me.ButtonLabelF9 = New ButtonLabel()
        Me.ButtonLabelDecimal = New ButtonLabel()
        Me.ButtonLabelPGUP = New ButtonLabel()
        Me.ButtonLabelPGDN = New ButtonLabel()
        Me.ButtonLabelMinus = New ButtonLabel()
        Me.ButtonLabelAsterisk = New ButtonLabel()
        Me.ButtonLabelESC = New ButtonLabel()
        Me.ButtonLabelLEFT = New ButtonLabel()
        Me.ButtonLabelRIGHT = New ButtonLabel()
        Me.ButtonLabelDOWN = New ButtonLabel()
        Me.ButtonLabelUP = New ButtonLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonLabelBtn1 = New ButtonLabel()
        Me.ButtonLabelBtn2 = New ButtonLabel()
        Me.ButtonLabelBtn3 = New ButtonLabel()
        Me.ButtonLabelBtn4 = New ButtonLabel()
        Me.ButtonLabelBtn5 = New ButtonLabel()
        Me.ButtonLabelBtn6 = New ButtonLabel()
        Me.ButtonLabelBtn7 = New ButtonLabel()
        Me.ButtonLabelBtn8 = New ButtonLabel()
        Me.ButtonLabel11 = New ButtonLabel()
        Me.ButtonLabel21 = New ButtonLabel()
        Me.ButtonLabel27 = New ButtonLabel()
        Me.ButtonLabel26 = New ButtonLabel()
        Me.ButtonLabel25 = New ButtonLabel()
        Me.ButtonLabel24 = New ButtonLabel()
        Me.ButtonLabel23 = New ButtonLabel()
        Me.ButtonLabel22 = New ButtonLabel()
        Me.ButtonLabel28 = New ButtonLabel()
        Me.ButtonLabel31 = New ButtonLabel()
        Me.ButtonLabel37 = New ButtonLabel()
        Me.ButtonLabel36 = New ButtonLabel()
        Me.ButtonLabel35 = New ButtonLabel()
        Me.ButtonLabel34 = New ButtonLabel()
        Me.ButtonLabel33 = New ButtonLabel()
        Me.ButtonLabel32 = New ButtonLabel()
        Me.ButtonLabel38 = New ButtonLabel()
        Me.ButtonLabel41 = New ButtonLabel()
        Me.ButtonLabel47 = New ButtonLabel()
        Me.ButtonLabel46 = New ButtonLabel()
        Me.ButtonLabel45 = New ButtonLabel()
        Me.ButtonLabel44 = New ButtonLabel()
        Me.ButtonLabel43 = New ButtonLabel()
        Me.ButtonLabel42 = New ButtonLabel()
        Me.ButtonLabel48 = New ButtonLabel()
        Me.ButtonLabel51 = New ButtonLabel()
        Me.ButtonLabel57 = New ButtonLabel()
        Me.ButtonLabel56 = New ButtonLabel()
        Me.ButtonLabel55 = New ButtonLabel()
        Me.ButtonLabel54 = New ButtonLabel()
        Me.ButtonLabel53 = New ButtonLabel()
        Me.ButtonLabel52 = New ButtonLabel()
        Me.ButtonLabel58 = New ButtonLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonLabelBtn9 = New ButtonLabel()
        Me.ButtonLabelBtn10 = New ButtonLabel()
        Me.ButtonLabelBtn11 = New ButtonLabel()
        Me.ButtonLabelBtn13 = New ButtonLabel()
        Me.ButtonLabelBtn12 = New ButtonLabel()
        Me.ButtonLabelBtn14 = New ButtonLabel()
        Me.ButtonLabelBtn15 = New ButtonLabel()
        Me.ButtonLabelBtn16 = New ButtonLabel()
        Me.ButtonLabelBtn17 = New ButtonLabel()
        Me.ButtonLabelBtn18 = New ButtonLabel()
        Me.ButtonLabelBtn19 = New ButtonLabel()
        Me.ButtonLabelBtn20 = New ButtonLabel()
        Me.ButtonLabel61 = New ButtonLabel()
        Me.ButtonLabel62 = New ButtonLabel()
        Me.ButtonLabel63 = New ButtonLabel()
        Me.ButtonLabel64 = New ButtonLabel()
        Me.ButtonLabel65 = New ButtonLabel()
        Me.ButtonLabel66 = New ButtonLabel()
        Me.ButtonLabel67 = New ButtonLabel()
        Me.ButtonLabel68 = New ButtonLabel()
        Me.ButtonLabelRad11 = New ButtonLabel()
        Me.ButtonLabelRad12 = New ButtonLabel()
        Me.SuspendLayout()
        '
        'ButtonLabelD1
        '
        Me.ButtonLabelD1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD1.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD1.Location = New System.Drawing.Point(765, 240)
        Me.ButtonLabelD1.LText = "１"
        Me.ButtonLabelD1.LTextFontSize = 36.0!
        Me.ButtonLabelD1.Name = "ButtonLabelD1"
        Me.ButtonLabelD1.RText = ""
        Me.ButtonLabelD1.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD1.TabIndex = 0
        '
        'ButtonLabelD2
        '
        Me.ButtonLabelD2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD2.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD2.Location = New System.Drawing.Point(822, 240)
        Me.ButtonLabelD2.LText = "２"
        Me.ButtonLabelD2.LTextFontSize = 36.0!
        Me.ButtonLabelD2.Name = "ButtonLabelD2"
        Me.ButtonLabelD2.RText = ""
        Me.ButtonLabelD2.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD2.TabIndex = 1
        '
        'ButtonLabelD3
        '
        Me.ButtonLabelD3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD3.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD3.Location = New System.Drawing.Point(879, 240)
        Me.ButtonLabelD3.LText = "３"
        Me.ButtonLabelD3.LTextFontSize = 36.0!
        Me.ButtonLabelD3.Name = "ButtonLabelD3"
        Me.ButtonLabelD3.RText = ""
        Me.ButtonLabelD3.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD3.TabIndex = 2
        '
        'ButtonLabelD4
        '
        Me.ButtonLabelD4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD4.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD4.Location = New System.Drawing.Point(765, 183)
        Me.ButtonLabelD4.LText = "４"
        Me.ButtonLabelD4.LTextFontSize = 36.0!
        Me.ButtonLabelD4.Name = "ButtonLabelD4"
        Me.ButtonLabelD4.RText = ""
        Me.ButtonLabelD4.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD4.TabIndex = 3
        '
        'ButtonLabelD5
        '
        Me.ButtonLabelD5.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD5.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD5.Location = New System.Drawing.Point(822, 183)
        Me.ButtonLabelD5.LText = "５"
        Me.ButtonLabelD5.LTextFontSize = 36.0!
        Me.ButtonLabelD5.Name = "ButtonLabelD5"
        Me.ButtonLabelD5.RText = ""
        Me.ButtonLabelD5.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD5.TabIndex = 4
        '
        'ButtonLabelD6
        '
        Me.ButtonLabelD6.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD6.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD6.Location = New System.Drawing.Point(879, 183)
        Me.ButtonLabelD6.LText = "６"
        Me.ButtonLabelD6.LTextFontSize = 36.0!
        Me.ButtonLabelD6.Name = "ButtonLabelD6"
        Me.ButtonLabelD6.RText = ""
        Me.ButtonLabelD6.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD6.TabIndex = 5
        '
        'ButtonLabelD7
        '
        Me.ButtonLabelD7.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD7.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD7.Location = New System.Drawing.Point(765, 126)
        Me.ButtonLabelD7.LText = "７"
        Me.ButtonLabelD7.LTextFontSize = 36.0!
        Me.ButtonLabelD7.Name = "ButtonLabelD7"
        Me.ButtonLabelD7.RText = ""
        Me.ButtonLabelD7.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD7.TabIndex = 6
        '
        'ButtonLabelD8
        '
        Me.ButtonLabelD8.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD8.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD8.Location = New System.Drawing.Point(822, 126)
        Me.ButtonLabelD8.LText = "８"
        Me.ButtonLabelD8.LTextFontSize = 36.0!
        Me.ButtonLabelD8.Name = "ButtonLabelD8"
        Me.ButtonLabelD8.RText = ""
        Me.ButtonLabelD8.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD8.TabIndex = 7
        '
        'ButtonLabelD9
        '
        Me.ButtonLabelD9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD9.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD9.Location = New System.Drawing.Point(879, 126)
        Me.ButtonLabelD9.LText = "９"
        Me.ButtonLabelD9.LTextFontSize = 36.0!
        Me.ButtonLabelD9.Name = "ButtonLabelD9"
        Me.ButtonLabelD9.RText = ""
        Me.ButtonLabelD9.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD9.TabIndex = 8
        '
        'ButtonLabelD0
        '
        Me.ButtonLabelD0.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD0.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD0.Location = New System.Drawing.Point(765, 297)
        Me.ButtonLabelD0.LText = "０"
        Me.ButtonLabelD0.LTextFontSize = 36.0!
        Me.ButtonLabelD0.Name = "ButtonLabelD0"
        Me.ButtonLabelD0.RText = ""
        Me.ButtonLabelD0.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD0.TabIndex = 9
        '
        'ButtonLabelD00
        '
        Me.ButtonLabelD00.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD00.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD00.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelD00.Location = New System.Drawing.Point(822, 297)
        Me.ButtonLabelD00.LText = "00"
        Me.ButtonLabelD00.LTextFontSize = 24.0!
        Me.ButtonLabelD00.Name = "ButtonLabelD00"
        Me.ButtonLabelD00.RText = ""
        Me.ButtonLabelD00.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelD00.TabIndex = 10
        '
        'ButtonLabelSlash
        '
        Me.ButtonLabelSlash.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelSlash.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelSlash.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelSlash.Location = New System.Drawing.Point(822, 69)
        Me.ButtonLabelSlash.LText = "/"
        Me.ButtonLabelSlash.LTextFontSize = 36.0!
        Me.ButtonLabelSlash.Name = "ButtonLabelSlash"
        Me.ButtonLabelSlash.RText = ""
        Me.ButtonLabelSlash.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelSlash.TabIndex = 12
        '
        'ButtonLabelPlus
        '
        Me.ButtonLabelPlus.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelPlus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelPlus.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelPlus.Location = New System.Drawing.Point(936, 183)
        Me.ButtonLabelPlus.LText = "＋"
        Me.ButtonLabelPlus.LTextFontSize = 36.0!
        Me.ButtonLabelPlus.Name = "ButtonLabelPlus"
        Me.ButtonLabelPlus.RText = ""
        Me.ButtonLabelPlus.Size = New System.Drawing.Size(66, 51)
        Me.ButtonLabelPlus.TabIndex = 13
        '
        'ButtonLabelEnter
        '
        Me.ButtonLabelEnter.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelEnter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelEnter.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelEnter.Location = New System.Drawing.Point(936, 240)
        Me.ButtonLabelEnter.LText = "Enter"
        Me.ButtonLabelEnter.LTextFontSize = 14.0!
        Me.ButtonLabelEnter.Name = "ButtonLabelEnter"
        Me.ButtonLabelEnter.RText = ""
        Me.ButtonLabelEnter.Size = New System.Drawing.Size(66, 108)
        Me.ButtonLabelEnter.TabIndex = 14
        '
        'ButtonLabelDEL
        '
        Me.ButtonLabelDEL.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelDEL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelDEL.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelDEL.Location = New System.Drawing.Point(936, 12)
        Me.ButtonLabelDEL.LText = "Delete"
        Me.ButtonLabelDEL.LTextFontSize = 12.0!
        Me.ButtonLabelDEL.Name = "ButtonLabelDEL"
        Me.ButtonLabelDEL.RText = ""
        Me.ButtonLabelDEL.Size = New System.Drawing.Size(66, 51)
        Me.ButtonLabelDEL.TabIndex = 15
        '
        'ButtonLabelBS
        '
        Me.ButtonLabelBS.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBS.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBS.Location = New System.Drawing.Point(936, 69)
        Me.ButtonLabelBS.LText = "Back Space"
        Me.ButtonLabelBS.LTextFontSize = 12.0!
        Me.ButtonLabelBS.Name = "ButtonLabelBS"
        Me.ButtonLabelBS.RText = ""
        Me.ButtonLabelBS.Size = New System.Drawing.Size(66, 51)
        Me.ButtonLabelBS.TabIndex = 16
        '
        'ButtonLabelRad1
        '
        Me.ButtonLabelRad1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad1.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad1.Location = New System.Drawing.Point(587, 12)
        Me.ButtonLabelRad1.LText = ""
        Me.ButtonLabelRad1.LTextFontSize = 10.0!
        Me.ButtonLabelRad1.Name = "ButtonLabelRad1"
        Me.ButtonLabelRad1.RadioButton = True
        Me.ButtonLabelRad1.RText = ""
        Me.ButtonLabelRad1.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad1.TabIndex = 32
        '
        'ButtonLabelRad2
        '
        Me.ButtonLabelRad2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad2.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad2.Location = New System.Drawing.Point(658, 12)
        Me.ButtonLabelRad2.LText = ""
        Me.ButtonLabelRad2.LTextFontSize = 10.0!
        Me.ButtonLabelRad2.Name = "ButtonLabelRad2"
        Me.ButtonLabelRad2.RadioButton = True
        Me.ButtonLabelRad2.RText = ""
        Me.ButtonLabelRad2.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad2.TabIndex = 24
        '
        'ButtonLabelRad3
        '
        Me.ButtonLabelRad3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad3.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad3.Location = New System.Drawing.Point(587, 68)
        Me.ButtonLabelRad3.LText = ""
        Me.ButtonLabelRad3.LTextFontSize = 10.0!
        Me.ButtonLabelRad3.Name = "ButtonLabelRad3"
        Me.ButtonLabelRad3.RadioButton = True
        Me.ButtonLabelRad3.RText = ""
        Me.ButtonLabelRad3.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad3.TabIndex = 57
        '
        'ButtonLabelRad4
        '
        Me.ButtonLabelRad4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad4.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad4.Location = New System.Drawing.Point(658, 68)
        Me.ButtonLabelRad4.LText = ""
        Me.ButtonLabelRad4.LTextFontSize = 10.0!
        Me.ButtonLabelRad4.Name = "ButtonLabelRad4"
        Me.ButtonLabelRad4.RadioButton = True
        Me.ButtonLabelRad4.RText = ""
        Me.ButtonLabelRad4.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad4.TabIndex = 56
        '
        'ButtonLabelRad5
        '
        Me.ButtonLabelRad5.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad5.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad5.Location = New System.Drawing.Point(587, 124)
        Me.ButtonLabelRad5.LText = ""
        Me.ButtonLabelRad5.LTextFontSize = 10.0!
        Me.ButtonLabelRad5.Name = "ButtonLabelRad5"
        Me.ButtonLabelRad5.RadioButton = True
        Me.ButtonLabelRad5.RText = ""
        Me.ButtonLabelRad5.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad5.TabIndex = 59
        '
        'ButtonLabelRad6
        '
        Me.ButtonLabelRad6.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad6.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad6.Location = New System.Drawing.Point(658, 124)
        Me.ButtonLabelRad6.LText = ""
        Me.ButtonLabelRad6.LTextFontSize = 10.0!
        Me.ButtonLabelRad6.Name = "ButtonLabelRad6"
        Me.ButtonLabelRad6.RadioButton = True
        Me.ButtonLabelRad6.RText = ""
        Me.ButtonLabelRad6.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad6.TabIndex = 58
        '
        'ButtonLabelRad7
        '
        Me.ButtonLabelRad7.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad7.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad7.Location = New System.Drawing.Point(587, 180)
        Me.ButtonLabelRad7.LText = ""
        Me.ButtonLabelRad7.LTextFontSize = 10.0!
        Me.ButtonLabelRad7.Name = "ButtonLabelRad7"
        Me.ButtonLabelRad7.RadioButton = True
        Me.ButtonLabelRad7.RText = ""
        Me.ButtonLabelRad7.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad7.TabIndex = 61
        '
        'ButtonLabelRad8
        '
        Me.ButtonLabelRad8.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad8.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad8.Location = New System.Drawing.Point(658, 180)
        Me.ButtonLabelRad8.LText = ""
        Me.ButtonLabelRad8.LTextFontSize = 10.0!
        Me.ButtonLabelRad8.Name = "ButtonLabelRad8"
        Me.ButtonLabelRad8.RadioButton = True
        Me.ButtonLabelRad8.RText = ""
        Me.ButtonLabelRad8.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad8.TabIndex = 60
        '
        'ButtonLabelRad9
        '
        Me.ButtonLabelRad9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad9.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad9.Location = New System.Drawing.Point(587, 236)
        Me.ButtonLabelRad9.LText = ""
        Me.ButtonLabelRad9.LTextFontSize = 10.0!
        Me.ButtonLabelRad9.Name = "ButtonLabelRad9"
        Me.ButtonLabelRad9.RadioButton = True
        Me.ButtonLabelRad9.RText = ""
        Me.ButtonLabelRad9.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad9.TabIndex = 63
        '
        'ButtonLabelRad10
        '
        Me.ButtonLabelRad10.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad10.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad10.Location = New System.Drawing.Point(658, 236)
        Me.ButtonLabelRad10.LText = ""
        Me.ButtonLabelRad10.LTextFontSize = 10.0!
        Me.ButtonLabelRad10.Name = "ButtonLabelRad10"
        Me.ButtonLabelRad10.RadioButton = True
        Me.ButtonLabelRad10.RText = ""
        Me.ButtonLabelRad10.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad10.TabIndex = 62
        '
        'ButtonLabel18
        '
        Me.ButtonLabel18.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel18.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel18.Location = New System.Drawing.Point(509, 12)
        Me.ButtonLabel18.LText = ""
        Me.ButtonLabel18.LTextFontSize = 10.0!
        Me.ButtonLabel18.Name = "ButtonLabel18"
        Me.ButtonLabel18.RText = ""
        Me.ButtonLabel18.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel18.TabIndex = 23
        '
        'ButtonLabel17
        '
        Me.ButtonLabel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel17.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel17.Location = New System.Drawing.Point(438, 12)
        Me.ButtonLabel17.LText = ""
        Me.ButtonLabel17.LTextFontSize = 10.0!
        Me.ButtonLabel17.Name = "ButtonLabel17"
        Me.ButtonLabel17.RText = ""
        Me.ButtonLabel17.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel17.TabIndex = 31
        '
        'ButtonLabel16
        '
        Me.ButtonLabel16.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel16.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel16.Location = New System.Drawing.Point(367, 12)
        Me.ButtonLabel16.LText = ""
        Me.ButtonLabel16.LTextFontSize = 10.0!
        Me.ButtonLabel16.Name = "ButtonLabel16"
        Me.ButtonLabel16.RText = ""
        Me.ButtonLabel16.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel16.TabIndex = 30
        '
        'ButtonLabel15
        '
        Me.ButtonLabel15.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel15.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel15.Location = New System.Drawing.Point(296, 12)
        Me.ButtonLabel15.LText = ""
        Me.ButtonLabel15.LTextFontSize = 10.0!
        Me.ButtonLabel15.Name = "ButtonLabel15"
        Me.ButtonLabel15.RText = ""
        Me.ButtonLabel15.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel15.TabIndex = 29
        '
        'ButtonLabel14
        '
        Me.ButtonLabel14.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel14.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel14.Location = New System.Drawing.Point(225, 12)
        Me.ButtonLabel14.LText = ""
        Me.ButtonLabel14.LTextFontSize = 10.0!
        Me.ButtonLabel14.Name = "ButtonLabel14"
        Me.ButtonLabel14.RText = ""
        Me.ButtonLabel14.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel14.TabIndex = 28
        '
        'ButtonLabel13
        '
        Me.ButtonLabel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel13.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel13.Location = New System.Drawing.Point(154, 12)
        Me.ButtonLabel13.LText = ""
        Me.ButtonLabel13.LTextFontSize = 10.0!
        Me.ButtonLabel13.Name = "ButtonLabel13"
        Me.ButtonLabel13.RText = ""
        Me.ButtonLabel13.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel13.TabIndex = 27
        '
        'ButtonLabel12
        '
        Me.ButtonLabel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel12.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel12.Location = New System.Drawing.Point(83, 12)
        Me.ButtonLabel12.LText = ""
        Me.ButtonLabel12.LTextFontSize = 10.0!
        Me.ButtonLabel12.Name = "ButtonLabel12"
        Me.ButtonLabel12.RText = ""
        Me.ButtonLabel12.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel12.TabIndex = 26
        '
        'ButtonLabelF8
        '
        Me.ButtonLabelF8.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF8.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF8.Location = New System.Drawing.Point(618, 501)
        Me.ButtonLabelF8.LText = "F8"
        Me.ButtonLabelF8.LTextFontSize = 18.0!
        Me.ButtonLabelF8.Name = "ButtonLabelF8"
        Me.ButtonLabelF8.RText = ""
        Me.ButtonLabelF8.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF8.TabIndex = 40
        '
        'ButtonLabelF7
        '
        Me.ButtonLabelF7.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF7.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF7.Location = New System.Drawing.Point(540, 501)
        Me.ButtonLabelF7.LText = "F7"
        Me.ButtonLabelF7.LTextFontSize = 18.0!
        Me.ButtonLabelF7.Name = "ButtonLabelF7"
        Me.ButtonLabelF7.RText = ""
        Me.ButtonLabelF7.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF7.TabIndex = 39
        '
        'ButtonLabelF6
        '
        Me.ButtonLabelF6.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF6.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF6.Location = New System.Drawing.Point(462, 501)
        Me.ButtonLabelF6.LText = "F6"
        Me.ButtonLabelF6.LTextFontSize = 18.0!
        Me.ButtonLabelF6.Name = "ButtonLabelF6"
        Me.ButtonLabelF6.RText = ""
        Me.ButtonLabelF6.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF6.TabIndex = 38
        '
        'ButtonLabelF5
        '
        Me.ButtonLabelF5.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF5.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF5.Location = New System.Drawing.Point(384, 501)
        Me.ButtonLabelF5.LText = "F5"
        Me.ButtonLabelF5.LTextFontSize = 18.0!
        Me.ButtonLabelF5.Name = "ButtonLabelF5"
        Me.ButtonLabelF5.RText = ""
        Me.ButtonLabelF5.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF5.TabIndex = 37
        '
        'ButtonLabelF4
        '
        Me.ButtonLabelF4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF4.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF4.Location = New System.Drawing.Point(306, 501)
        Me.ButtonLabelF4.LText = "F4"
        Me.ButtonLabelF4.LTextFontSize = 18.0!
        Me.ButtonLabelF4.Name = "ButtonLabelF4"
        Me.ButtonLabelF4.RText = ""
        Me.ButtonLabelF4.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF4.TabIndex = 36
        '
        'ButtonLabelF3
        '
        Me.ButtonLabelF3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF3.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF3.Location = New System.Drawing.Point(228, 501)
        Me.ButtonLabelF3.LText = "F3"
        Me.ButtonLabelF3.LTextFontSize = 18.0!
        Me.ButtonLabelF3.Name = "ButtonLabelF3"
        Me.ButtonLabelF3.RText = ""
        Me.ButtonLabelF3.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF3.TabIndex = 35
        '
        'ButtonLabelF2
        '
        Me.ButtonLabelF2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF2.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF2.Location = New System.Drawing.Point(150, 501)
        Me.ButtonLabelF2.LText = "F2"
        Me.ButtonLabelF2.LTextFontSize = 18.0!
        Me.ButtonLabelF2.Name = "ButtonLabelF2"
        Me.ButtonLabelF2.RText = ""
        Me.ButtonLabelF2.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF2.TabIndex = 34
        '
        'ButtonLabelF1
        '
        Me.ButtonLabelF1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF1.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF1.Location = New System.Drawing.Point(72, 501)
        Me.ButtonLabelF1.LText = "F1"
        Me.ButtonLabelF1.LTextFontSize = 18.0!
        Me.ButtonLabelF1.Name = "ButtonLabelF1"
        Me.ButtonLabelF1.RText = ""
        Me.ButtonLabelF1.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF1.TabIndex = 33
        '
        'ButtonLabelF12
        '
        Me.ButtonLabelF12.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF12.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF12.Location = New System.Drawing.Point(930, 501)
        Me.ButtonLabelF12.LText = "F12"
        Me.ButtonLabelF12.LTextFontSize = 18.0!
        Me.ButtonLabelF12.Name = "ButtonLabelF12"
        Me.ButtonLabelF12.RText = ""
        Me.ButtonLabelF12.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF12.TabIndex = 44
        '
        'ButtonLabelF11
        '
        Me.ButtonLabelF11.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF11.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF11.Location = New System.Drawing.Point(852, 501)
        Me.ButtonLabelF11.LText = "F11"
        Me.ButtonLabelF11.LTextFontSize = 18.0!
        Me.ButtonLabelF11.Name = "ButtonLabelF11"
        Me.ButtonLabelF11.RText = ""
        Me.ButtonLabelF11.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF11.TabIndex = 43
        '
        'ButtonLabelF10
        '
        Me.ButtonLabelF10.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF10.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF10.Location = New System.Drawing.Point(774, 501)
        Me.ButtonLabelF10.LText = "F10"
        Me.ButtonLabelF10.LTextFontSize = 18.0!
        Me.ButtonLabelF10.Name = "ButtonLabelF10"
        Me.ButtonLabelF10.RText = ""
        Me.ButtonLabelF10.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF10.TabIndex = 42
        '
        'ButtonLabelF9
        '
        Me.ButtonLabelF9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelF9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelF9.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelF9.Location = New System.Drawing.Point(696, 501)
        Me.ButtonLabelF9.LText = "F9"
        Me.ButtonLabelF9.LTextFontSize = 18.0!
        Me.ButtonLabelF9.Name = "ButtonLabelF9"
        Me.ButtonLabelF9.RText = ""
        Me.ButtonLabelF9.Size = New System.Drawing.Size(72, 51)
        Me.ButtonLabelF9.TabIndex = 41
        '
        'ButtonLabelDecimal
        '
        Me.ButtonLabelDecimal.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelDecimal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelDecimal.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelDecimal.Location = New System.Drawing.Point(879, 297)
        Me.ButtonLabelDecimal.LText = "."
        Me.ButtonLabelDecimal.LTextFontSize = 24.0!
        Me.ButtonLabelDecimal.Name = "ButtonLabelDecimal"
        Me.ButtonLabelDecimal.RText = ""
        Me.ButtonLabelDecimal.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelDecimal.TabIndex = 45
        '
        'ButtonLabelPGUP
        '
        Me.ButtonLabelPGUP.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelPGUP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelPGUP.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelPGUP.Location = New System.Drawing.Point(765, 12)
        Me.ButtonLabelPGUP.LText = "Page Up"
        Me.ButtonLabelPGUP.LTextFontSize = 12.0!
        Me.ButtonLabelPGUP.Name = "ButtonLabelPGUP"
        Me.ButtonLabelPGUP.RText = ""
        Me.ButtonLabelPGUP.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelPGUP.TabIndex = 46
        '
        'ButtonLabelPGDN
        '
        Me.ButtonLabelPGDN.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelPGDN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelPGDN.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelPGDN.Location = New System.Drawing.Point(822, 12)
        Me.ButtonLabelPGDN.LText = "Page Down"
        Me.ButtonLabelPGDN.LTextFontSize = 12.0!
        Me.ButtonLabelPGDN.Name = "ButtonLabelPGDN"
        Me.ButtonLabelPGDN.RText = ""
        Me.ButtonLabelPGDN.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelPGDN.TabIndex = 47
        '
        'ButtonLabelMinus
        '
        Me.ButtonLabelMinus.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelMinus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelMinus.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelMinus.Location = New System.Drawing.Point(936, 126)
        Me.ButtonLabelMinus.LText = "-"
        Me.ButtonLabelMinus.LTextFontSize = 36.0!
        Me.ButtonLabelMinus.Name = "ButtonLabelMinus"
        Me.ButtonLabelMinus.RText = ""
        Me.ButtonLabelMinus.Size = New System.Drawing.Size(66, 51)
        Me.ButtonLabelMinus.TabIndex = 48
        '
        'ButtonLabelAsterisk
        '
        Me.ButtonLabelAsterisk.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelAsterisk.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelAsterisk.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelAsterisk.Location = New System.Drawing.Point(879, 69)
        Me.ButtonLabelAsterisk.LText = "*"
        Me.ButtonLabelAsterisk.LTextFontSize = 36.0!
        Me.ButtonLabelAsterisk.Name = "ButtonLabelAsterisk"
        Me.ButtonLabelAsterisk.RText = ""
        Me.ButtonLabelAsterisk.Size = New System.Drawing.Size(51, 51)
        Me.ButtonLabelAsterisk.TabIndex = 49
        '
        'ButtonLabelESC
        '
        Me.ButtonLabelESC.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelESC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelESC.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelESC.Location = New System.Drawing.Point(12, 501)
        Me.ButtonLabelESC.LText = "Esc"
        Me.ButtonLabelESC.LTextFontSize = 18.0!
        Me.ButtonLabelESC.Name = "ButtonLabelESC"
        Me.ButtonLabelESC.RText = ""
        Me.ButtonLabelESC.Size = New System.Drawing.Size(54, 51)
        Me.ButtonLabelESC.TabIndex = 50
        '
        'ButtonLabelLEFT
        '
        Me.ButtonLabelLEFT.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelLEFT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelLEFT.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelLEFT.Location = New System.Drawing.Point(765, 426)
        Me.ButtonLabelLEFT.LText = "←"
        Me.ButtonLabelLEFT.LTextFontSize = 24.0!
        Me.ButtonLabelLEFT.Name = "ButtonLabelLEFT"
        Me.ButtonLabelLEFT.RText = ""
        Me.ButtonLabelLEFT.Size = New System.Drawing.Size(75, 51)
        Me.ButtonLabelLEFT.TabIndex = 51
        '
        'ButtonLabelRIGHT
        '
        Me.ButtonLabelRIGHT.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRIGHT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRIGHT.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRIGHT.Location = New System.Drawing.Point(927, 426)
        Me.ButtonLabelRIGHT.LText = "→"
        Me.ButtonLabelRIGHT.LTextFontSize = 24.0!
        Me.ButtonLabelRIGHT.Name = "ButtonLabelRIGHT"
        Me.ButtonLabelRIGHT.RText = ""
        Me.ButtonLabelRIGHT.Size = New System.Drawing.Size(75, 51)
        Me.ButtonLabelRIGHT.TabIndex = 52
        '
        'ButtonLabelDOWN
        '
        Me.ButtonLabelDOWN.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelDOWN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelDOWN.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelDOWN.Location = New System.Drawing.Point(846, 426)
        Me.ButtonLabelDOWN.LText = "↓"
        Me.ButtonLabelDOWN.LTextFontSize = 24.0!
        Me.ButtonLabelDOWN.Name = "ButtonLabelDOWN"
        Me.ButtonLabelDOWN.RText = ""
        Me.ButtonLabelDOWN.Size = New System.Drawing.Size(75, 51)
        Me.ButtonLabelDOWN.TabIndex = 54
        '
        'ButtonLabelUP
        '
        Me.ButtonLabelUP.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelUP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelUP.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelUP.Location = New System.Drawing.Point(846, 369)
        Me.ButtonLabelUP.LText = "↑"
        Me.ButtonLabelUP.LTextFontSize = 24.0!
        Me.ButtonLabelUP.Name = "ButtonLabelUP"
        Me.ButtonLabelUP.RText = ""
        Me.ButtonLabelUP.Size = New System.Drawing.Size(75, 51)
        Me.ButtonLabelUP.TabIndex = 53
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightCyan
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(571, 338)
        Me.Label1.TabIndex = 55
        '
        'ButtonLabelBtn1
        '
        Me.ButtonLabelBtn1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn1.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn1.Location = New System.Drawing.Point(12, 371)
        Me.ButtonLabelBtn1.LText = "リプリント"
        Me.ButtonLabelBtn1.LTextFontSize = 10.0!
        Me.ButtonLabelBtn1.Name = "ButtonLabelBtn1"
        Me.ButtonLabelBtn1.RText = ""
        Me.ButtonLabelBtn1.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn1.TabIndex = 65
        '
        'ButtonLabelBtn2
        '
        Me.ButtonLabelBtn2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn2.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn2.Location = New System.Drawing.Point(83, 371)
        Me.ButtonLabelBtn2.LText = "レシート無"
        Me.ButtonLabelBtn2.LTextFontSize = 10.0!
        Me.ButtonLabelBtn2.Name = "ButtonLabelBtn2"
        Me.ButtonLabelBtn2.RText = ""
        Me.ButtonLabelBtn2.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn2.TabIndex = 66
        '
        'ButtonLabelBtn3
        '
        Me.ButtonLabelBtn3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn3.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn3.Location = New System.Drawing.Point(154, 371)
        Me.ButtonLabelBtn3.LText = "レシート確認"
        Me.ButtonLabelBtn3.LTextFontSize = 10.0!
        Me.ButtonLabelBtn3.Name = "ButtonLabelBtn3"
        Me.ButtonLabelBtn3.RText = ""
        Me.ButtonLabelBtn3.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn3.TabIndex = 67
        '
        'ButtonLabelBtn4
        '
        Me.ButtonLabelBtn4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn4.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn4.Location = New System.Drawing.Point(225, 371)
        Me.ButtonLabelBtn4.LText = "保留"
        Me.ButtonLabelBtn4.LTextFontSize = 10.0!
        Me.ButtonLabelBtn4.Name = "ButtonLabelBtn4"
        Me.ButtonLabelBtn4.RText = ""
        Me.ButtonLabelBtn4.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn4.TabIndex = 68
        '
        'ButtonLabelBtn5
        '
        Me.ButtonLabelBtn5.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn5.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn5.Location = New System.Drawing.Point(296, 371)
        Me.ButtonLabelBtn5.LText = "戻"
        Me.ButtonLabelBtn5.LTextFontSize = 10.0!
        Me.ButtonLabelBtn5.Name = "ButtonLabelBtn5"
        Me.ButtonLabelBtn5.RText = ""
        Me.ButtonLabelBtn5.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn5.TabIndex = 69
        '
        'ButtonLabelBtn6
        '
        Me.ButtonLabelBtn6.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn6.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn6.Location = New System.Drawing.Point(367, 371)
        Me.ButtonLabelBtn6.LText = "ケース"
        Me.ButtonLabelBtn6.LTextFontSize = 10.0!
        Me.ButtonLabelBtn6.Name = "ButtonLabelBtn6"
        Me.ButtonLabelBtn6.RText = ""
        Me.ButtonLabelBtn6.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn6.TabIndex = 70
        '
        'ButtonLabelBtn7
        '
        Me.ButtonLabelBtn7.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn7.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn7.Location = New System.Drawing.Point(438, 371)
        Me.ButtonLabelBtn7.LText = "両替"
        Me.ButtonLabelBtn7.LTextFontSize = 10.0!
        Me.ButtonLabelBtn7.Name = "ButtonLabelBtn7"
        Me.ButtonLabelBtn7.RText = ""
        Me.ButtonLabelBtn7.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn7.TabIndex = 71
        '
        'ButtonLabelBtn8
        '
        Me.ButtonLabelBtn8.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn8.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn8.Location = New System.Drawing.Point(509, 371)
        Me.ButtonLabelBtn8.LText = "JAN?"
        Me.ButtonLabelBtn8.LTextFontSize = 10.0!
        Me.ButtonLabelBtn8.Name = "ButtonLabelBtn8"
        Me.ButtonLabelBtn8.RText = ""
        Me.ButtonLabelBtn8.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn8.TabIndex = 64
        '
        'ButtonLabel11
        '
        Me.ButtonLabel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel11.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel11.Location = New System.Drawing.Point(12, 12)
        Me.ButtonLabel11.LText = ""
        Me.ButtonLabel11.LTextFontSize = 10.0!
        Me.ButtonLabel11.Name = "ButtonLabel11"
        Me.ButtonLabel11.RText = ""
        Me.ButtonLabel11.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel11.TabIndex = 72
        '
        'ButtonLabel21
        '
        Me.ButtonLabel21.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel21.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel21.Location = New System.Drawing.Point(12, 68)
        Me.ButtonLabel21.LText = ""
        Me.ButtonLabel21.LTextFontSize = 10.0!
        Me.ButtonLabel21.Name = "ButtonLabel21"
        Me.ButtonLabel21.RText = ""
        Me.ButtonLabel21.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel21.TabIndex = 80
        '
        'ButtonLabel27
        '
        Me.ButtonLabel27.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel27.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel27.Location = New System.Drawing.Point(438, 68)
        Me.ButtonLabel27.LText = ""
        Me.ButtonLabel27.LTextFontSize = 10.0!
        Me.ButtonLabel27.Name = "ButtonLabel27"
        Me.ButtonLabel27.RText = ""
        Me.ButtonLabel27.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel27.TabIndex = 79
        '
        'ButtonLabel26
        '
        Me.ButtonLabel26.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel26.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel26.Location = New System.Drawing.Point(367, 68)
        Me.ButtonLabel26.LText = ""
        Me.ButtonLabel26.LTextFontSize = 10.0!
        Me.ButtonLabel26.Name = "ButtonLabel26"
        Me.ButtonLabel26.RText = ""
        Me.ButtonLabel26.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel26.TabIndex = 78
        '
        'ButtonLabel25
        '
        Me.ButtonLabel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel25.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel25.Location = New System.Drawing.Point(296, 68)
        Me.ButtonLabel25.LText = ""
        Me.ButtonLabel25.LTextFontSize = 10.0!
        Me.ButtonLabel25.Name = "ButtonLabel25"
        Me.ButtonLabel25.RText = ""
        Me.ButtonLabel25.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel25.TabIndex = 77
        '
        'ButtonLabel24
        '
        Me.ButtonLabel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel24.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel24.Location = New System.Drawing.Point(225, 68)
        Me.ButtonLabel24.LText = ""
        Me.ButtonLabel24.LTextFontSize = 10.0!
        Me.ButtonLabel24.Name = "ButtonLabel24"
        Me.ButtonLabel24.RText = ""
        Me.ButtonLabel24.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel24.TabIndex = 76
        '
        'ButtonLabel23
        '
        Me.ButtonLabel23.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel23.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel23.Location = New System.Drawing.Point(154, 68)
        Me.ButtonLabel23.LText = ""
        Me.ButtonLabel23.LTextFontSize = 10.0!
        Me.ButtonLabel23.Name = "ButtonLabel23"
        Me.ButtonLabel23.RText = ""
        Me.ButtonLabel23.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel23.TabIndex = 75
        '
        'ButtonLabel22
        '
        Me.ButtonLabel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel22.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel22.Location = New System.Drawing.Point(83, 68)
        Me.ButtonLabel22.LText = ""
        Me.ButtonLabel22.LTextFontSize = 10.0!
        Me.ButtonLabel22.Name = "ButtonLabel22"
        Me.ButtonLabel22.RText = ""
        Me.ButtonLabel22.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel22.TabIndex = 74
        '
        'ButtonLabel28
        '
        Me.ButtonLabel28.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel28.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel28.Location = New System.Drawing.Point(509, 68)
        Me.ButtonLabel28.LText = ""
        Me.ButtonLabel28.LTextFontSize = 10.0!
        Me.ButtonLabel28.Name = "ButtonLabel28"
        Me.ButtonLabel28.RText = ""
        Me.ButtonLabel28.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel28.TabIndex = 73
        '
        'ButtonLabel31
        '
        Me.ButtonLabel31.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel31.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel31.Location = New System.Drawing.Point(12, 124)
        Me.ButtonLabel31.LText = ""
        Me.ButtonLabel31.LTextFontSize = 10.0!
        Me.ButtonLabel31.Name = "ButtonLabel31"
        Me.ButtonLabel31.RText = ""
        Me.ButtonLabel31.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel31.TabIndex = 88
        '
        'ButtonLabel37
        '
        Me.ButtonLabel37.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel37.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel37.Location = New System.Drawing.Point(438, 124)
        Me.ButtonLabel37.LText = ""
        Me.ButtonLabel37.LTextFontSize = 10.0!
        Me.ButtonLabel37.Name = "ButtonLabel37"
        Me.ButtonLabel37.RText = ""
        Me.ButtonLabel37.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel37.TabIndex = 87
        '
        'ButtonLabel36
        '
        Me.ButtonLabel36.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel36.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel36.Location = New System.Drawing.Point(367, 124)
        Me.ButtonLabel36.LText = ""
        Me.ButtonLabel36.LTextFontSize = 10.0!
        Me.ButtonLabel36.Name = "ButtonLabel36"
        Me.ButtonLabel36.RText = ""
        Me.ButtonLabel36.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel36.TabIndex = 86
        '
        'ButtonLabel35
        '
        Me.ButtonLabel35.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel35.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel35.Location = New System.Drawing.Point(296, 124)
        Me.ButtonLabel35.LText = ""
        Me.ButtonLabel35.LTextFontSize = 10.0!
        Me.ButtonLabel35.Name = "ButtonLabel35"
        Me.ButtonLabel35.RText = ""
        Me.ButtonLabel35.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel35.TabIndex = 85
        '
        'ButtonLabel34
        '
        Me.ButtonLabel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel34.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel34.Location = New System.Drawing.Point(225, 124)
        Me.ButtonLabel34.LText = ""
        Me.ButtonLabel34.LTextFontSize = 10.0!
        Me.ButtonLabel34.Name = "ButtonLabel34"
        Me.ButtonLabel34.RText = ""
        Me.ButtonLabel34.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel34.TabIndex = 84
        '
        'ButtonLabel33
        '
        Me.ButtonLabel33.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel33.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel33.Location = New System.Drawing.Point(154, 124)
        Me.ButtonLabel33.LText = ""
        Me.ButtonLabel33.LTextFontSize = 10.0!
        Me.ButtonLabel33.Name = "ButtonLabel33"
        Me.ButtonLabel33.RText = ""
        Me.ButtonLabel33.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel33.TabIndex = 83
        '
        'ButtonLabel32
        '
        Me.ButtonLabel32.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel32.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel32.Location = New System.Drawing.Point(83, 124)
        Me.ButtonLabel32.LText = ""
        Me.ButtonLabel32.LTextFontSize = 10.0!
        Me.ButtonLabel32.Name = "ButtonLabel32"
        Me.ButtonLabel32.RText = ""
        Me.ButtonLabel32.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel32.TabIndex = 82
        '
        'ButtonLabel38
        '
        Me.ButtonLabel38.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel38.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel38.Location = New System.Drawing.Point(509, 124)
        Me.ButtonLabel38.LText = ""
        Me.ButtonLabel38.LTextFontSize = 10.0!
        Me.ButtonLabel38.Name = "ButtonLabel38"
        Me.ButtonLabel38.RText = ""
        Me.ButtonLabel38.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel38.TabIndex = 81
        '
        'ButtonLabel41
        '
        Me.ButtonLabel41.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel41.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel41.Location = New System.Drawing.Point(12, 180)
        Me.ButtonLabel41.LText = ""
        Me.ButtonLabel41.LTextFontSize = 10.0!
        Me.ButtonLabel41.Name = "ButtonLabel41"
        Me.ButtonLabel41.RText = ""
        Me.ButtonLabel41.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel41.TabIndex = 96
        '
        'ButtonLabel47
        '
        Me.ButtonLabel47.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel47.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel47.Location = New System.Drawing.Point(438, 180)
        Me.ButtonLabel47.LText = ""
        Me.ButtonLabel47.LTextFontSize = 10.0!
        Me.ButtonLabel47.Name = "ButtonLabel47"
        Me.ButtonLabel47.RText = ""
        Me.ButtonLabel47.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel47.TabIndex = 95
        '
        'ButtonLabel46
        '
        Me.ButtonLabel46.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel46.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel46.Location = New System.Drawing.Point(367, 180)
        Me.ButtonLabel46.LText = ""
        Me.ButtonLabel46.LTextFontSize = 10.0!
        Me.ButtonLabel46.Name = "ButtonLabel46"
        Me.ButtonLabel46.RText = ""
        Me.ButtonLabel46.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel46.TabIndex = 94
        '
        'ButtonLabel45
        '
        Me.ButtonLabel45.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel45.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel45.Location = New System.Drawing.Point(296, 180)
        Me.ButtonLabel45.LText = ""
        Me.ButtonLabel45.LTextFontSize = 10.0!
        Me.ButtonLabel45.Name = "ButtonLabel45"
        Me.ButtonLabel45.RText = ""
        Me.ButtonLabel45.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel45.TabIndex = 93
        '
        'ButtonLabel44
        '
        Me.ButtonLabel44.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel44.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel44.Location = New System.Drawing.Point(225, 180)
        Me.ButtonLabel44.LText = ""
        Me.ButtonLabel44.LTextFontSize = 10.0!
        Me.ButtonLabel44.Name = "ButtonLabel44"
        Me.ButtonLabel44.RText = ""
        Me.ButtonLabel44.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel44.TabIndex = 92
        '
        'ButtonLabel43
        '
        Me.ButtonLabel43.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel43.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel43.Location = New System.Drawing.Point(154, 180)
        Me.ButtonLabel43.LText = ""
        Me.ButtonLabel43.LTextFontSize = 10.0!
        Me.ButtonLabel43.Name = "ButtonLabel43"
        Me.ButtonLabel43.RText = ""
        Me.ButtonLabel43.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel43.TabIndex = 91
        '
        'ButtonLabel42
        '
        Me.ButtonLabel42.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel42.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel42.Location = New System.Drawing.Point(83, 180)
        Me.ButtonLabel42.LText = ""
        Me.ButtonLabel42.LTextFontSize = 10.0!
        Me.ButtonLabel42.Name = "ButtonLabel42"
        Me.ButtonLabel42.RText = ""
        Me.ButtonLabel42.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel42.TabIndex = 90
        '
        'ButtonLabel48
        '
        Me.ButtonLabel48.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel48.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel48.Location = New System.Drawing.Point(509, 180)
        Me.ButtonLabel48.LText = ""
        Me.ButtonLabel48.LTextFontSize = 10.0!
        Me.ButtonLabel48.Name = "ButtonLabel48"
        Me.ButtonLabel48.RText = ""
        Me.ButtonLabel48.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel48.TabIndex = 89
        '
        'ButtonLabel51
        '
        Me.ButtonLabel51.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel51.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel51.Location = New System.Drawing.Point(12, 236)
        Me.ButtonLabel51.LText = ""
        Me.ButtonLabel51.LTextFontSize = 10.0!
        Me.ButtonLabel51.Name = "ButtonLabel51"
        Me.ButtonLabel51.RText = ""
        Me.ButtonLabel51.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel51.TabIndex = 104
        '
        'ButtonLabel57
        '
        Me.ButtonLabel57.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel57.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel57.Location = New System.Drawing.Point(438, 236)
        Me.ButtonLabel57.LText = ""
        Me.ButtonLabel57.LTextFontSize = 10.0!
        Me.ButtonLabel57.Name = "ButtonLabel57"
        Me.ButtonLabel57.RText = ""
        Me.ButtonLabel57.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel57.TabIndex = 103
        '
        'ButtonLabel56
        '
        Me.ButtonLabel56.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel56.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel56.Location = New System.Drawing.Point(367, 236)
        Me.ButtonLabel56.LText = ""
        Me.ButtonLabel56.LTextFontSize = 10.0!
        Me.ButtonLabel56.Name = "ButtonLabel56"
        Me.ButtonLabel56.RText = ""
        Me.ButtonLabel56.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel56.TabIndex = 102
        '
        'ButtonLabel55
        '
        Me.ButtonLabel55.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel55.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel55.Location = New System.Drawing.Point(296, 236)
        Me.ButtonLabel55.LText = ""
        Me.ButtonLabel55.LTextFontSize = 10.0!
        Me.ButtonLabel55.Name = "ButtonLabel55"
        Me.ButtonLabel55.RText = ""
        Me.ButtonLabel55.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel55.TabIndex = 101
        '
        'ButtonLabel54
        '
        Me.ButtonLabel54.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel54.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel54.Location = New System.Drawing.Point(225, 236)
        Me.ButtonLabel54.LText = ""
        Me.ButtonLabel54.LTextFontSize = 10.0!
        Me.ButtonLabel54.Name = "ButtonLabel54"
        Me.ButtonLabel54.RText = ""
        Me.ButtonLabel54.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel54.TabIndex = 100
        '
        'ButtonLabel53
        '
        Me.ButtonLabel53.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel53.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel53.Location = New System.Drawing.Point(154, 236)
        Me.ButtonLabel53.LText = ""
        Me.ButtonLabel53.LTextFontSize = 10.0!
        Me.ButtonLabel53.Name = "ButtonLabel53"
        Me.ButtonLabel53.RText = ""
        Me.ButtonLabel53.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel53.TabIndex = 99
        '
        'ButtonLabel52
        '
        Me.ButtonLabel52.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel52.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel52.Location = New System.Drawing.Point(83, 236)
        Me.ButtonLabel52.LText = ""
        Me.ButtonLabel52.LTextFontSize = 10.0!
        Me.ButtonLabel52.Name = "ButtonLabel52"
        Me.ButtonLabel52.RText = ""
        Me.ButtonLabel52.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel52.TabIndex = 98
        '
        'ButtonLabel58
        '
        Me.ButtonLabel58.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel58.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel58.Location = New System.Drawing.Point(509, 236)
        Me.ButtonLabel58.LText = ""
        Me.ButtonLabel58.LTextFontSize = 10.0!
        Me.ButtonLabel58.Name = "ButtonLabel58"
        Me.ButtonLabel58.RText = ""
        Me.ButtonLabel58.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel58.TabIndex = 97
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(585, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 337)
        Me.Label2.TabIndex = 105
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LightYellow
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(10, 369)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(713, 108)
        Me.Label3.TabIndex = 106
        '
        'ButtonLabelBtn9
        '
        Me.ButtonLabelBtn9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn9.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn9.Location = New System.Drawing.Point(580, 371)
        Me.ButtonLabelBtn9.LText = "万券"
        Me.ButtonLabelBtn9.LTextFontSize = 10.0!
        Me.ButtonLabelBtn9.Name = "ButtonLabelBtn9"
        Me.ButtonLabelBtn9.RText = ""
        Me.ButtonLabelBtn9.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn9.TabIndex = 107
        '
        'ButtonLabelBtn10
        '
        Me.ButtonLabelBtn10.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn10.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn10.Location = New System.Drawing.Point(651, 371)
        Me.ButtonLabelBtn10.LText = "価格確認"
        Me.ButtonLabelBtn10.LTextFontSize = 10.0!
        Me.ButtonLabelBtn10.Name = "ButtonLabelBtn10"
        Me.ButtonLabelBtn10.RText = ""
        Me.ButtonLabelBtn10.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn10.TabIndex = 108
        '
        'ButtonLabelBtn11
        '
        Me.ButtonLabelBtn11.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn11.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn11.Location = New System.Drawing.Point(12, 423)
        Me.ButtonLabelBtn11.LText = "会員"
        Me.ButtonLabelBtn11.LTextFontSize = 10.0!
        Me.ButtonLabelBtn11.Name = "ButtonLabelBtn11"
        Me.ButtonLabelBtn11.RText = ""
        Me.ButtonLabelBtn11.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn11.TabIndex = 109
        '
        'ButtonLabelBtn13
        '
        Me.ButtonLabelBtn13.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn13.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn13.Location = New System.Drawing.Point(154, 423)
        Me.ButtonLabelBtn13.LText = "休止画面"
        Me.ButtonLabelBtn13.LTextFontSize = 10.0!
        Me.ButtonLabelBtn13.Name = "ButtonLabelBtn13"
        Me.ButtonLabelBtn13.RText = ""
        Me.ButtonLabelBtn13.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn13.TabIndex = 111
        '
        'ButtonLabelBtn12
        '
        Me.ButtonLabelBtn12.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn12.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn12.Location = New System.Drawing.Point(83, 423)
        Me.ButtonLabelBtn12.LText = "係員交代"
        Me.ButtonLabelBtn12.LTextFontSize = 10.0!
        Me.ButtonLabelBtn12.Name = "ButtonLabelBtn12"
        Me.ButtonLabelBtn12.RText = ""
        Me.ButtonLabelBtn12.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn12.TabIndex = 110
        '
        'ButtonLabelBtn14
        '
        Me.ButtonLabelBtn14.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn14.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn14.Location = New System.Drawing.Point(225, 423)
        Me.ButtonLabelBtn14.LText = "休止画面"
        Me.ButtonLabelBtn14.LTextFontSize = 10.0!
        Me.ButtonLabelBtn14.Name = "ButtonLabelBtn14"
        Me.ButtonLabelBtn14.RText = ""
        Me.ButtonLabelBtn14.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn14.TabIndex = 112
        '
        'ButtonLabelBtn15
        '
        Me.ButtonLabelBtn15.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn15.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn15.Location = New System.Drawing.Point(296, 423)
        Me.ButtonLabelBtn15.LText = "休止画面"
        Me.ButtonLabelBtn15.LTextFontSize = 10.0!
        Me.ButtonLabelBtn15.Name = "ButtonLabelBtn15"
        Me.ButtonLabelBtn15.RText = ""
        Me.ButtonLabelBtn15.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn15.TabIndex = 113
        '
        'ButtonLabelBtn16
        '
        Me.ButtonLabelBtn16.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn16.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn16.Location = New System.Drawing.Point(367, 423)
        Me.ButtonLabelBtn16.LText = "休止画面"
        Me.ButtonLabelBtn16.LTextFontSize = 10.0!
        Me.ButtonLabelBtn16.Name = "ButtonLabelBtn16"
        Me.ButtonLabelBtn16.RText = ""
        Me.ButtonLabelBtn16.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn16.TabIndex = 114
        '
        'ButtonLabelBtn17
        '
        Me.ButtonLabelBtn17.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn17.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn17.Location = New System.Drawing.Point(438, 423)
        Me.ButtonLabelBtn17.LText = "休止画面"
        Me.ButtonLabelBtn17.LTextFontSize = 10.0!
        Me.ButtonLabelBtn17.Name = "ButtonLabelBtn17"
        Me.ButtonLabelBtn17.RText = ""
        Me.ButtonLabelBtn17.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn17.TabIndex = 115
        '
        'ButtonLabelBtn18
        '
        Me.ButtonLabelBtn18.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn18.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn18.Location = New System.Drawing.Point(509, 423)
        Me.ButtonLabelBtn18.LText = "休止画面"
        Me.ButtonLabelBtn18.LTextFontSize = 10.0!
        Me.ButtonLabelBtn18.Name = "ButtonLabelBtn18"
        Me.ButtonLabelBtn18.RText = ""
        Me.ButtonLabelBtn18.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn18.TabIndex = 116
        '
        'ButtonLabelBtn19
        '
        Me.ButtonLabelBtn19.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn19.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn19.Location = New System.Drawing.Point(580, 423)
        Me.ButtonLabelBtn19.LText = "休止画面"
        Me.ButtonLabelBtn19.LTextFontSize = 10.0!
        Me.ButtonLabelBtn19.Name = "ButtonLabelBtn19"
        Me.ButtonLabelBtn19.RText = ""
        Me.ButtonLabelBtn19.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn19.TabIndex = 117
        '
        'ButtonLabelBtn20
        '
        Me.ButtonLabelBtn20.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBtn20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBtn20.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelBtn20.Location = New System.Drawing.Point(651, 423)
        Me.ButtonLabelBtn20.LText = "休止画面"
        Me.ButtonLabelBtn20.LTextFontSize = 10.0!
        Me.ButtonLabelBtn20.Name = "ButtonLabelBtn20"
        Me.ButtonLabelBtn20.RText = ""
        Me.ButtonLabelBtn20.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelBtn20.TabIndex = 118
        '
        'ButtonLabel61
        '
        Me.ButtonLabel61.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel61.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel61.Location = New System.Drawing.Point(12, 292)
        Me.ButtonLabel61.LText = ""
        Me.ButtonLabel61.LTextFontSize = 10.0!
        Me.ButtonLabel61.Name = "ButtonLabel61"
        Me.ButtonLabel61.RText = ""
        Me.ButtonLabel61.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel61.TabIndex = 119
        '
        'ButtonLabel62
        '
        Me.ButtonLabel62.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel62.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel62.Location = New System.Drawing.Point(83, 292)
        Me.ButtonLabel62.LText = ""
        Me.ButtonLabel62.LTextFontSize = 10.0!
        Me.ButtonLabel62.Name = "ButtonLabel62"
        Me.ButtonLabel62.RText = ""
        Me.ButtonLabel62.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel62.TabIndex = 120
        '
        'ButtonLabel63
        '
        Me.ButtonLabel63.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel63.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel63.Location = New System.Drawing.Point(154, 292)
        Me.ButtonLabel63.LText = ""
        Me.ButtonLabel63.LTextFontSize = 10.0!
        Me.ButtonLabel63.Name = "ButtonLabel63"
        Me.ButtonLabel63.RText = ""
        Me.ButtonLabel63.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel63.TabIndex = 121
        '
        'ButtonLabel64
        '
        Me.ButtonLabel64.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel64.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel64.Location = New System.Drawing.Point(225, 292)
        Me.ButtonLabel64.LText = ""
        Me.ButtonLabel64.LTextFontSize = 10.0!
        Me.ButtonLabel64.Name = "ButtonLabel64"
        Me.ButtonLabel64.RText = ""
        Me.ButtonLabel64.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel64.TabIndex = 122
        '
        'ButtonLabel65
        '
        Me.ButtonLabel65.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel65.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel65.Location = New System.Drawing.Point(296, 292)
        Me.ButtonLabel65.LText = ""
        Me.ButtonLabel65.LTextFontSize = 10.0!
        Me.ButtonLabel65.Name = "ButtonLabel65"
        Me.ButtonLabel65.RText = ""
        Me.ButtonLabel65.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel65.TabIndex = 123
        '
        'ButtonLabel66
        '
        Me.ButtonLabel66.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel66.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel66.Location = New System.Drawing.Point(367, 292)
        Me.ButtonLabel66.LText = ""
        Me.ButtonLabel66.LTextFontSize = 10.0!
        Me.ButtonLabel66.Name = "ButtonLabel66"
        Me.ButtonLabel66.RText = ""
        Me.ButtonLabel66.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel66.TabIndex = 124
        '
        'ButtonLabel67
        '
        Me.ButtonLabel67.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel67.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel67.Location = New System.Drawing.Point(438, 292)
        Me.ButtonLabel67.LText = ""
        Me.ButtonLabel67.LTextFontSize = 10.0!
        Me.ButtonLabel67.Name = "ButtonLabel67"
        Me.ButtonLabel67.RText = ""
        Me.ButtonLabel67.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel67.TabIndex = 125
        '
        'ButtonLabel68
        '
        Me.ButtonLabel68.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel68.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel68.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabel68.Location = New System.Drawing.Point(509, 292)
        Me.ButtonLabel68.LText = ""
        Me.ButtonLabel68.LTextFontSize = 10.0!
        Me.ButtonLabel68.Name = "ButtonLabel68"
        Me.ButtonLabel68.RText = ""
        Me.ButtonLabel68.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabel68.TabIndex = 126
        '
        'ButtonLabelRad11
        '
        Me.ButtonLabelRad11.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad11.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad11.Location = New System.Drawing.Point(587, 292)
        Me.ButtonLabelRad11.LText = " 1 - 10"
        Me.ButtonLabelRad11.LTextFontSize = 12.0!
        Me.ButtonLabelRad11.Name = "ButtonLabelRad11"
        Me.ButtonLabelRad11.RadioButton = True
        Me.ButtonLabelRad11.RText = ""
        Me.ButtonLabelRad11.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad11.TabIndex = 127
        '
        'ButtonLabelRad12
        '
        Me.ButtonLabelRad12.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad12.ButtonType = ButtonLabel.BUTTON_TYPE.White
        Me.ButtonLabelRad12.Location = New System.Drawing.Point(658, 292)
        Me.ButtonLabelRad12.LText = "11 - 20"
        Me.ButtonLabelRad12.LTextFontSize = 12.0!
        Me.ButtonLabelRad12.Name = "ButtonLabelRad12"
        Me.ButtonLabelRad12.RadioButton = True
        Me.ButtonLabelRad12.RText = ""
        Me.ButtonLabelRad12.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad12.TabIndex = 128
        Me.ButtonLabelRad12.ToolTipText = "a"
        '
        'TouchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1014, 564)
        Me.Controls.Add(Me.ButtonLabelRad12)
        Me.Controls.Add(Me.ButtonLabelRad11)
        Me.Controls.Add(Me.ButtonLabel68)
        Me.Controls.Add(Me.ButtonLabel67)
        Me.Controls.Add(Me.ButtonLabel66)
        Me.Controls.Add(Me.ButtonLabel65)
        Me.Controls.Add(Me.ButtonLabel64)
        Me.Controls.Add(Me.ButtonLabel63)
        Me.Controls.Add(Me.ButtonLabel62)
        Me.Controls.Add(Me.ButtonLabel61)
        Me.Controls.Add(Me.ButtonLabelBtn20)
        Me.Controls.Add(Me.ButtonLabelBtn19)
        Me.Controls.Add(Me.ButtonLabelBtn18)
        Me.Controls.Add(Me.ButtonLabelBtn17)
        Me.Controls.Add(Me.ButtonLabelBtn16)
        Me.Controls.Add(Me.ButtonLabelBtn15)
        Me.Controls.Add(Me.ButtonLabelBtn14)
        Me.Controls.Add(Me.ButtonLabelBtn13)
        Me.Controls.Add(Me.ButtonLabelBtn12)
        Me.Controls.Add(Me.ButtonLabelBtn11)
        Me.Controls.Add(Me.ButtonLabelBtn10)
        Me.Controls.Add(Me.ButtonLabelBtn9)
        Me.Controls.Add(Me.ButtonLabel51)
        Me.Controls.Add(Me.ButtonLabel57)
        Me.Controls.Add(Me.ButtonLabel56)
        Me.Controls.Add(Me.ButtonLabel55)
        Me.Controls.Add(Me.ButtonLabel54)
        Me.Controls.Add(Me.ButtonLabel53)
        Me.Controls.Add(Me.ButtonLabel52)
        Me.Controls.Add(Me.ButtonLabel58)
        Me.Controls.Add(Me.ButtonLabel41)
        Me.Controls.Add(Me.ButtonLabel47)
        Me.Controls.Add(Me.ButtonLabel46)
        Me.Controls.Add(Me.ButtonLabel45)
        Me.Controls.Add(Me.ButtonLabel44)
        Me.Controls.Add(Me.ButtonLabel43)
        Me.Controls.Add(Me.ButtonLabel42)
        Me.Controls.Add(Me.ButtonLabel48)
        Me.Controls.Add(Me.ButtonLabel31)
        Me.Controls.Add(Me.ButtonLabel37)
        Me.Controls.Add(Me.ButtonLabel36)
        Me.Controls.Add(Me.ButtonLabel35)
        Me.Controls.Add(Me.ButtonLabel34)
        Me.Controls.Add(Me.ButtonLabel33)
        Me.Controls.Add(Me.ButtonLabel32)
        Me.Controls.Add(Me.ButtonLabel38)
        Me.Controls.Add(Me.ButtonLabel21)
        Me.Controls.Add(Me.ButtonLabel27)
        Me.Controls.Add(Me.ButtonLabel26)
        Me.Controls.Add(Me.ButtonLabel25)
        Me.Controls.Add(Me.ButtonLabel24)
        Me.Controls.Add(Me.ButtonLabel23)
        Me.Controls.Add(Me.ButtonLabel22)
        Me.Controls.Add(Me.ButtonLabel28)
        Me.Controls.Add(Me.ButtonLabel11)
        Me.Controls.Add(Me.ButtonLabelBtn7)
        Me.Controls.Add(Me.ButtonLabelBtn6)
        Me.Controls.Add(Me.ButtonLabelBtn5)
        Me.Controls.Add(Me.ButtonLabelBtn4)
        Me.Controls.Add(Me.ButtonLabelBtn3)
        Me.Controls.Add(Me.ButtonLabelBtn2)
        Me.Controls.Add(Me.ButtonLabelBtn1)
        Me.Controls.Add(Me.ButtonLabelBtn8)
        Me.Controls.Add(Me.ButtonLabelRad9)
        Me.Controls.Add(Me.ButtonLabelRad10)
        Me.Controls.Add(Me.ButtonLabelRad7)
        Me.Controls.Add(Me.ButtonLabelRad8)
        Me.Controls.Add(Me.ButtonLabelRad5)
        Me.Controls.Add(Me.ButtonLabelRad6)
        Me.Controls.Add(Me.ButtonLabelRad3)
        Me.Controls.Add(Me.ButtonLabelRad4)
        Me.Controls.Add(Me.ButtonLabelDOWN)
        Me.Controls.Add(Me.ButtonLabelUP)
        Me.Controls.Add(Me.ButtonLabelRIGHT)
        Me.Controls.Add(Me.ButtonLabelLEFT)
        Me.Controls.Add(Me.ButtonLabelESC)
        Me.Controls.Add(Me.ButtonLabelAsterisk)
        Me.Controls.Add(Me.ButtonLabelMinus)
        Me.Controls.Add(Me.ButtonLabelPGDN)
        Me.Controls.Add(Me.ButtonLabelPGUP)
        Me.Controls.Add(Me.ButtonLabelDecimal)
        Me.Controls.Add(Me.ButtonLabelF12)
        Me.Controls.Add(Me.ButtonLabelF11)
        Me.Controls.Add(Me.ButtonLabelF10)
        Me.Controls.Add(Me.ButtonLabelF9)
        Me.Controls.Add(Me.ButtonLabelF8)
        Me.Controls.Add(Me.ButtonLabelF7)
        Me.Controls.Add(Me.ButtonLabelF6)
        Me.Controls.Add(Me.ButtonLabelF5)
        Me.Controls.Add(Me.ButtonLabelF4)
        Me.Controls.Add(Me.ButtonLabelF3)
        Me.Controls.Add(Me.ButtonLabelF2)
        Me.Controls.Add(Me.ButtonLabelF1)
        Me.Controls.Add(Me.ButtonLabelRad1)
        Me.Controls.Add(Me.ButtonLabel17)
        Me.Controls.Add(Me.ButtonLabel16)
        Me.Controls.Add(Me.ButtonLabel15)
        Me.Controls.Add(Me.ButtonLabel14)
        Me.Controls.Add(Me.ButtonLabel13)
        Me.Controls.Add(Me.ButtonLabel12)
        Me.Controls.Add(Me.ButtonLabelRad2)
        Me.Controls.Add(Me.ButtonLabel18)
        Me.Controls.Add(Me.ButtonLabelBS)
        Me.Controls.Add(Me.ButtonLabelDEL)
        Me.Controls.Add(Me.ButtonLabelEnter)
        Me.Controls.Add(Me.ButtonLabelPlus)
        Me.Controls.Add(Me.ButtonLabelSlash)
        Me.Controls.Add(Me.ButtonLabelD00)
        Me.Controls.Add(Me.ButtonLabelD0)
        Me.Controls.Add(Me.ButtonLabelD9)
        Me.Controls.Add(Me.ButtonLabelD8)
        Me.Controls.Add(Me.ButtonLabelD7)
        Me.Controls.Add(Me.ButtonLabelD6)
        Me.Controls.Add(Me.ButtonLabelD5)
        Me.Controls.Add(Me.ButtonLabelD4)
        Me.Controls.Add(Me.ButtonLabelD3)
        Me.Controls.Add(Me.ButtonLabelD2)
        Me.Controls.Add(Me.ButtonLabelD1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1024, 600)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1024, 600)
        Me.Name = "TouchForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ResumeLayout(False)

    End Sub
End Class
