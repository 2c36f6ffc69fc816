<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegisterForm1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RegisterForm1))
        Me.ReceiptNumberLabel = New System.Windows.Forms.Label
        Me.RegisterGoodsTable1 = New RegisterGoodsTable
        Me.TotalNameLabel = New System.Windows.Forms.Label
        Me.TotalLabel = New System.Windows.Forms.Label
        Me.ReceiptMoneyNameLabel = New System.Windows.Forms.Label
        Me.ReceiptMoneyLabel = New System.Windows.Forms.Label
        Me.ChangeNameLabel = New System.Windows.Forms.Label
        Me.ChangeLabel = New System.Windows.Forms.Label
        Me.InputTextBox = New System.Windows.Forms.TextBox
        Me.TotalSubLabel = New System.Windows.Forms.Label
        Me.TotalSubLabel2 = New MyLabel1
        Me.MemberLabel1 = New System.Windows.Forms.Label
        Me.MemberButtonLabel = New ButtonLabel
        Me.TotalSubLabel3 = New System.Windows.Forms.Label
        Me.CaseLabel = New MyLabel1
        Me.PauseLabel = New System.Windows.Forms.Label
        Me.NonReceiptLabel = New System.Windows.Forms.Label
        Me.TrainingLabel = New System.Windows.Forms.Label
        Me.RegTimeLabel = New System.Windows.Forms.Label
        Me.TouchCallLabel = New ButtonLabel
        Me.MemberLabel2 = New System.Windows.Forms.Label
        Me.ButtonLabelGiftPresent = New ButtonLabel
        Me.TotalSubLabel4 = New MyLabel1
        Me.TotalSubLabel5 = New MyLabel1
        Me.SubTotalPanel = New System.Windows.Forms.Panel
        Me.subTotalLabel7 = New MyLabel1
        Me.subTotalLabel6 = New MyLabel1
        Me.subTotalLabel5 = New MyLabel1
        Me.subTotalLabel4 = New MyLabel1
        Me.subTotalLabel3 = New MyLabel1
        Me.subTotalLabel2 = New MyLabel1
        Me.subTotalLabel1 = New MyLabel1
        Me.SubTotalPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "レジ [売上]"
        '
        'ReceiptNumberLabel
        '
        Me.ReceiptNumberLabel.AutoSize = True
        Me.ReceiptNumberLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptNumberLabel.Location = New System.Drawing.Point(866, 87)
        Me.ReceiptNumberLabel.Name = "ReceiptNumberLabel"
        Me.ReceiptNumberLabel.Size = New System.Drawing.Size(130, 24)
        Me.ReceiptNumberLabel.TabIndex = 9
        Me.ReceiptNumberLabel.Text = "0000000000"
        Me.ReceiptNumberLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RegisterGoodsTable1
        '
        Me.RegisterGoodsTable1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RegisterGoodsTable1.Location = New System.Drawing.Point(12, 114)
        Me.RegisterGoodsTable1.MinimumSize = New System.Drawing.Size(984, 83)
        Me.RegisterGoodsTable1.Name = "RegisterGoodsTable1"
        Me.RegisterGoodsTable1.RowForeColor = System.Drawing.SystemColors.ControlText
        Me.RegisterGoodsTable1.RowLength = 11
        Me.RegisterGoodsTable1.SelectedRow = 0
        Me.RegisterGoodsTable1.Size = New System.Drawing.Size(984, 341)
        Me.RegisterGoodsTable1.TabIndex = 10
        Me.RegisterGoodsTable1.TabStop = False
        Me.RegisterGoodsTable1.VisibleRow = 11
        '
        'TotalNameLabel
        '
        Me.TotalNameLabel.AutoSize = True
        Me.TotalNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalNameLabel.Location = New System.Drawing.Point(614, 459)
        Me.TotalNameLabel.Name = "TotalNameLabel"
        Me.TotalNameLabel.Size = New System.Drawing.Size(81, 33)
        Me.TotalNameLabel.TabIndex = 15
        Me.TotalNameLabel.Text = "合計"
        Me.TotalNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TotalLabel
        '
        Me.TotalLabel.BackColor = System.Drawing.SystemColors.Window
        Me.TotalLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TotalLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalLabel.Location = New System.Drawing.Point(701, 458)
        Me.TotalLabel.Name = "TotalLabel"
        Me.TotalLabel.Size = New System.Drawing.Size(187, 35)
        Me.TotalLabel.TabIndex = 16
        Me.TotalLabel.Text = "12,345,678"
        Me.TotalLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ReceiptMoneyNameLabel
        '
        Me.ReceiptMoneyNameLabel.AutoSize = True
        Me.ReceiptMoneyNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptMoneyNameLabel.Location = New System.Drawing.Point(614, 495)
        Me.ReceiptMoneyNameLabel.Name = "ReceiptMoneyNameLabel"
        Me.ReceiptMoneyNameLabel.Size = New System.Drawing.Size(81, 33)
        Me.ReceiptMoneyNameLabel.TabIndex = 17
        Me.ReceiptMoneyNameLabel.Text = "預り"
        Me.ReceiptMoneyNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ReceiptMoneyLabel
        '
        Me.ReceiptMoneyLabel.BackColor = System.Drawing.SystemColors.Window
        Me.ReceiptMoneyLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ReceiptMoneyLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptMoneyLabel.Location = New System.Drawing.Point(701, 494)
        Me.ReceiptMoneyLabel.Name = "ReceiptMoneyLabel"
        Me.ReceiptMoneyLabel.Size = New System.Drawing.Size(187, 35)
        Me.ReceiptMoneyLabel.TabIndex = 18
        Me.ReceiptMoneyLabel.Text = "12,345,678"
        Me.ReceiptMoneyLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ChangeNameLabel
        '
        Me.ChangeNameLabel.AutoSize = True
        Me.ChangeNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChangeNameLabel.ForeColor = System.Drawing.Color.Red
        Me.ChangeNameLabel.Location = New System.Drawing.Point(582, 530)
        Me.ChangeNameLabel.Name = "ChangeNameLabel"
        Me.ChangeNameLabel.Size = New System.Drawing.Size(95, 37)
        Me.ChangeNameLabel.TabIndex = 19
        Me.ChangeNameLabel.Text = "釣り"
        Me.ChangeNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChangeLabel
        '
        Me.ChangeLabel.BackColor = System.Drawing.SystemColors.Window
        Me.ChangeLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ChangeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChangeLabel.ForeColor = System.Drawing.Color.Red
        Me.ChangeLabel.Location = New System.Drawing.Point(669, 530)
        Me.ChangeLabel.Name = "ChangeLabel"
        Me.ChangeLabel.Size = New System.Drawing.Size(219, 40)
        Me.ChangeLabel.TabIndex = 20
        Me.ChangeLabel.Text = "12,345,678"
        Me.ChangeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InputTextBox
        '
        Me.InputTextBox.Font = New System.Drawing.Font("MS UI Gothic", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.InputTextBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.InputTextBox.Location = New System.Drawing.Point(12, 543)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.Size = New System.Drawing.Size(564, 37)
        Me.InputTextBox.TabIndex = 21
        Me.InputTextBox.Text = "1234567890123"
        Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalSubLabel
        '
        Me.TotalSubLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel.Location = New System.Drawing.Point(894, 465)
        Me.TotalSubLabel.Name = "TotalSubLabel"
        Me.TotalSubLabel.Size = New System.Drawing.Size(102, 26)
        Me.TotalSubLabel.TabIndex = 22
        Me.TotalSubLabel.Text = "1 差額"
        Me.TotalSubLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TotalSubLabel2
        '
        Me.TotalSubLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TotalSubLabel2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel2.Location = New System.Drawing.Point(894, 501)
        Me.TotalSubLabel2.LText = "万券"
        Me.TotalSubLabel2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.TotalSubLabel2.Name = "TotalSubLabel2"
        Me.TotalSubLabel2.Size = New System.Drawing.Size(102, 26)
        Me.TotalSubLabel2.TabIndex = 23
        Me.TotalSubLabel2.TabStop = False
        Me.TotalSubLabel2.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TotalSubLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'MemberLabel1
        '
        Me.MemberLabel1.AutoSize = True
        Me.MemberLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MemberLabel1.Location = New System.Drawing.Point(12, 490)
        Me.MemberLabel1.Name = "MemberLabel1"
        Me.MemberLabel1.Size = New System.Drawing.Size(274, 48)
        Me.MemberLabel1.TabIndex = 26
        Me.MemberLabel1.Text = "会員（00000000）" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Xポイント [メール会員]"
        '
        'MemberButtonLabel
        '
        Me.MemberButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MemberButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MemberButtonLabel.ButtonBackColor = -657931
        Me.MemberButtonLabel.Location = New System.Drawing.Point(12, 458)
        Me.MemberButtonLabel.LText = "会員..."
        Me.MemberButtonLabel.LTextFontSize = 16.0!
        Me.MemberButtonLabel.Name = "MemberButtonLabel"
        Me.MemberButtonLabel.RText = "M"
        Me.MemberButtonLabel.Size = New System.Drawing.Size(144, 29)
        Me.MemberButtonLabel.TabIndex = 27
        Me.MemberButtonLabel.TabStop = False
        Me.MemberButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'TotalSubLabel3
        '
        Me.TotalSubLabel3.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel3.Location = New System.Drawing.Point(894, 537)
        Me.TotalSubLabel3.Name = "TotalSubLabel3"
        Me.TotalSubLabel3.Size = New System.Drawing.Size(102, 26)
        Me.TotalSubLabel3.TabIndex = 28
        Me.TotalSubLabel3.Text = "3 P"
        Me.TotalSubLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CaseLabel
        '
        Me.CaseLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CaseLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CaseLabel.ForeColor = System.Drawing.Color.Red
        Me.CaseLabel.Location = New System.Drawing.Point(541, 466)
        Me.CaseLabel.LText = "ケース"
        Me.CaseLabel.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.CaseLabel.Name = "CaseLabel"
        Me.CaseLabel.Size = New System.Drawing.Size(67, 24)
        Me.CaseLabel.TabIndex = 29
        Me.CaseLabel.TabStop = False
        Me.CaseLabel.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CaseLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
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
        Me.PauseLabel.TabIndex = 30
        Me.PauseLabel.Text = "保留呼出あり"
        Me.PauseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NonReceiptLabel
        '
        Me.NonReceiptLabel.AutoSize = True
        Me.NonReceiptLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NonReceiptLabel.ForeColor = System.Drawing.Color.Red
        Me.NonReceiptLabel.Location = New System.Drawing.Point(499, 502)
        Me.NonReceiptLabel.Name = "NonReceiptLabel"
        Me.NonReceiptLabel.Size = New System.Drawing.Size(109, 24)
        Me.NonReceiptLabel.TabIndex = 31
        Me.NonReceiptLabel.Text = "レシート無"
        Me.NonReceiptLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TrainingLabel
        '
        Me.TrainingLabel.AutoSize = True
        Me.TrainingLabel.BackColor = System.Drawing.Color.Red
        Me.TrainingLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TrainingLabel.ForeColor = System.Drawing.Color.Yellow
        Me.TrainingLabel.Location = New System.Drawing.Point(15, 90)
        Me.TrainingLabel.Name = "TrainingLabel"
        Me.TrainingLabel.Size = New System.Drawing.Size(183, 24)
        Me.TrainingLabel.TabIndex = 32
        Me.TrainingLabel.Text = "トレーニングモード"
        Me.TrainingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RegTimeLabel
        '
        Me.RegTimeLabel.AutoSize = True
        Me.RegTimeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RegTimeLabel.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.RegTimeLabel.Location = New System.Drawing.Point(996, 86)
        Me.RegTimeLabel.Name = "RegTimeLabel"
        Me.RegTimeLabel.Size = New System.Drawing.Size(15, 27)
        Me.RegTimeLabel.TabIndex = 33
        Me.RegTimeLabel.Text = "12" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "00" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "00"
        Me.RegTimeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TouchCallLabel
        '
        Me.TouchCallLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TouchCallLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TouchCallLabel.ButtonBackColor = -657931
        Me.TouchCallLabel.Location = New System.Drawing.Point(922, 566)
        Me.TouchCallLabel.LText = "タッチパネル"
        Me.TouchCallLabel.LTextFontSize = 8.0!
        Me.TouchCallLabel.Name = "TouchCallLabel"
        Me.TouchCallLabel.RText = ""
        Me.TouchCallLabel.Size = New System.Drawing.Size(73, 17)
        Me.TouchCallLabel.TabIndex = 34
        Me.TouchCallLabel.TabStop = False
        Me.TouchCallLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'MemberLabel2
        '
        Me.MemberLabel2.AutoSize = True
        Me.MemberLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MemberLabel2.Location = New System.Drawing.Point(162, 458)
        Me.MemberLabel2.Name = "MemberLabel2"
        Me.MemberLabel2.Size = New System.Drawing.Size(49, 26)
        Me.MemberLabel2.TabIndex = 209
        Me.MemberLabel2.Text = "aあ1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　aaあ"
        '
        'ButtonLabelGiftPresent
        '
        Me.ButtonLabelGiftPresent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabelGiftPresent.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabelGiftPresent.ButtonBackColor = -657931
        Me.ButtonLabelGiftPresent.Location = New System.Drawing.Point(391, 458)
        Me.ButtonLabelGiftPresent.LText = "景品..."
        Me.ButtonLabelGiftPresent.LTextFontSize = 16.0!
        Me.ButtonLabelGiftPresent.Name = "ButtonLabelGiftPresent"
        Me.ButtonLabelGiftPresent.RText = ""
        Me.ButtonLabelGiftPresent.Size = New System.Drawing.Size(144, 29)
        Me.ButtonLabelGiftPresent.TabIndex = 210
        Me.ButtonLabelGiftPresent.TabStop = False
        Me.ButtonLabelGiftPresent.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'TotalSubLabel4
        '
        Me.TotalSubLabel4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TotalSubLabel4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel4.Location = New System.Drawing.Point(701, 569)
        Me.TotalSubLabel4.Name = "TotalSubLabel4"
        Me.TotalSubLabel4.Size = New System.Drawing.Size(221, 15)
        Me.TotalSubLabel4.TabIndex = 211
        Me.TotalSubLabel4.TabStop = False
        Me.TotalSubLabel4.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TotalSubLabel4.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'TotalSubLabel5
        '
        Me.TotalSubLabel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TotalSubLabel5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalSubLabel5.Location = New System.Drawing.Point(582, 569)
        Me.TotalSubLabel5.LText = "商品数：６"
        Me.TotalSubLabel5.Name = "TotalSubLabel5"
        Me.TotalSubLabel5.Size = New System.Drawing.Size(119, 15)
        Me.TotalSubLabel5.TabIndex = 214
        Me.TotalSubLabel5.TabStop = False
        Me.TotalSubLabel5.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TotalSubLabel5.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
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
        Me.SubTotalPanel.Size = New System.Drawing.Size(924, 313)
        Me.SubTotalPanel.TabIndex = 217
        '
        'subTotalLabel7
        '
        Me.subTotalLabel7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.subTotalLabel7.Location = New System.Drawing.Point(518, 146)
        Me.subTotalLabel7.Name = "subTotalLabel7"
        Me.subTotalLabel7.Size = New System.Drawing.Size(173, 52)
        Me.subTotalLabel7.TabIndex = 8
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
        Me.subTotalLabel6.TabIndex = 6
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
        Me.subTotalLabel5.TabIndex = 5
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
        Me.subTotalLabel4.TabIndex = 4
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
        Me.subTotalLabel3.TabIndex = 3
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
        Me.subTotalLabel2.TabIndex = 2
        Me.subTotalLabel2.TabStop = False
        Me.subTotalLabel2.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.subTotalLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'subTotalLabel1
        '
        Me.subTotalLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.subTotalLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.subTotalLabel1.Frame = True
        Me.subTotalLabel1.Location = New System.Drawing.Point(96, 34)
        Me.subTotalLabel1.Name = "subTotalLabel1"
        Me.subTotalLabel1.Size = New System.Drawing.Size(189, 83)
        Me.subTotalLabel1.TabIndex = 1
        Me.subTotalLabel1.TabStop = False
        Me.subTotalLabel1.TextBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.subTotalLabel1.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'RegisterForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1016, 733)
        Me.Controls.Add(Me.TrainingLabel)
        Me.Controls.Add(Me.SubTotalPanel)
        Me.Controls.Add(Me.ButtonLabelGiftPresent)
        Me.Controls.Add(Me.MemberLabel2)
        Me.Controls.Add(Me.TouchCallLabel)
        Me.Controls.Add(Me.RegTimeLabel)
        Me.Controls.Add(Me.ChangeLabel)
        Me.Controls.Add(Me.NonReceiptLabel)
        Me.Controls.Add(Me.PauseLabel)
        Me.Controls.Add(Me.CaseLabel)
        Me.Controls.Add(Me.TotalSubLabel3)
        Me.Controls.Add(Me.MemberLabel1)
        Me.Controls.Add(Me.MemberButtonLabel)
        Me.Controls.Add(Me.TotalSubLabel2)
        Me.Controls.Add(Me.TotalSubLabel)
        Me.Controls.Add(Me.ReceiptNumberLabel)
        Me.Controls.Add(Me.RegisterGoodsTable1)
        Me.Controls.Add(Me.TotalNameLabel)
        Me.Controls.Add(Me.TotalLabel)
        Me.Controls.Add(Me.ReceiptMoneyNameLabel)
        Me.Controls.Add(Me.ReceiptMoneyLabel)
        Me.Controls.Add(Me.ChangeNameLabel)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.TotalSubLabel4)
        Me.Controls.Add(Me.TotalSubLabel5)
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
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RegisterForm1"
        Me.Text = "レジ [売上]"
        Me.Title = "レジ [売上]"
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TotalSubLabel5, 0)
        Me.Controls.SetChildIndex(Me.TotalSubLabel4, 0)
        Me.Controls.SetChildIndex(Me.InputTextBox, 0)
        Me.Controls.SetChildIndex(Me.ChangeNameLabel, 0)
        Me.Controls.SetChildIndex(Me.ReceiptMoneyLabel, 0)
        Me.Controls.SetChildIndex(Me.ReceiptMoneyNameLabel, 0)
        Me.Controls.SetChildIndex(Me.TotalLabel, 0)
        Me.Controls.SetChildIndex(Me.TotalNameLabel, 0)
        Me.Controls.SetChildIndex(Me.RegisterGoodsTable1, 0)
        Me.Controls.SetChildIndex(Me.ReceiptNumberLabel, 0)
        Me.Controls.SetChildIndex(Me.TotalSubLabel, 0)
        Me.Controls.SetChildIndex(Me.TotalSubLabel2, 0)
        Me.Controls.SetChildIndex(Me.MemberButtonLabel, 0)
        Me.Controls.SetChildIndex(Me.MemberLabel1, 0)
        Me.Controls.SetChildIndex(Me.TotalSubLabel3, 0)
        Me.Controls.SetChildIndex(Me.CaseLabel, 0)
        Me.Controls.SetChildIndex(Me.PauseLabel, 0)
        Me.Controls.SetChildIndex(Me.NonReceiptLabel, 0)
        Me.Controls.SetChildIndex(Me.ChangeLabel, 0)
        Me.Controls.SetChildIndex(Me.RegTimeLabel, 0)
        Me.Controls.SetChildIndex(Me.TouchCallLabel, 0)
        Me.Controls.SetChildIndex(Me.MemberLabel2, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelGiftPresent, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.SubTotalPanel, 0)
        Me.Controls.SetChildIndex(Me.TrainingLabel, 0)
        Me.SubTotalPanel.ResumeLayout(False)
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
    Private WithEvents TouchCallLabel As ButtonLabel
    Private WithEvents MemberLabel2 As System.Windows.Forms.Label
    Private WithEvents ButtonLabelGiftPresent As ButtonLabel
    Friend WithEvents TotalSubLabel4 As MyLabel1
    Friend WithEvents TotalSubLabel5 As MyLabel1
    Friend WithEvents SubTotalPanel As System.Windows.Forms.Panel
    Friend WithEvents subTotalLabel6 As MyLabel1
    Friend WithEvents subTotalLabel5 As MyLabel1
    Friend WithEvents subTotalLabel4 As MyLabel1
    Friend WithEvents subTotalLabel3 As MyLabel1
    Friend WithEvents subTotalLabel2 As MyLabel1
    Friend WithEvents subTotalLabel1 As MyLabel1
    Friend WithEvents subTotalLabel7 As MyLabel1

End Class
