Partial Class ConfigForm
    Inherits BaseFButtonForm1

    'NOTE: 次のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigForm))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.AutoUpdateCheckBox = New System.Windows.Forms.CheckBox()
        Me.AutoActionSatCheckBox = New System.Windows.Forms.CheckBox()
        Me.AutoActionFriCheckBox = New System.Windows.Forms.CheckBox()
        Me.AutoActionThuCheckBox = New System.Windows.Forms.CheckBox()
        Me.AutoActionWedCheckBox = New System.Windows.Forms.CheckBox()
        Me.AutoActionTueCheckBox = New System.Windows.Forms.CheckBox()
        Me.AutoActionMonCheckBox = New System.Windows.Forms.CheckBox()
        Me.AutoActionSunCheckBox = New System.Windows.Forms.CheckBox()
        Me.PreDoLabel = New System.Windows.Forms.Label()
        Me.RebootShutDownDigitBox = New DigitTextBox()
        Me.PreInfoLabel = New System.Windows.Forms.Label()
        Me.DBpwUnlockCheckBox = New System.Windows.Forms.CheckBox()
        Me.BackupLabel = New System.Windows.Forms.Label()
        Me.BackupPathTextBox = New System.Windows.Forms.TextBox()
        Me.PreDoDigitBox = New DigitTextBox()
        Me.PreDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.PathTextBox = New System.Windows.Forms.TextBox()
        Me.AutoActionDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.AutoActionCheckBox = New System.Windows.Forms.CheckBox()
        Me.RegiCodeDigitBox = New DigitTextBox()
        Me.StoreCodeDigitBox = New DigitTextBox()
        Me.RegiNameCodeLabel = New System.Windows.Forms.Label()
        Me.RegiNameTextBox = New System.Windows.Forms.TextBox()
        Me.StoreNameCodeLabel = New System.Windows.Forms.Label()
        Me.StoreNameTextBox = New System.Windows.Forms.TextBox()
        Me.PointEditCheckBox = New System.Windows.Forms.CheckBox()
        Me.PointConnectCodeDigitBox = New DigitTextBox()
        Me.PointConnectAddressTextBox = New System.Windows.Forms.TextBox()
        Me.PointConnectAddressLabel = New System.Windows.Forms.Label()
        Me.ConnectAddress2Label = New System.Windows.Forms.Label()
        Me.ConnectAddress2TextBox = New System.Windows.Forms.TextBox()
        Me.PointConnectPortDigitBox = New DigitTextBox()
        Me.ConnectPort2DigitBox = New DigitTextBox()
        Me.ConnectPort1DigitBox = New DigitTextBox()
        Me.ConnectAddress1TextBox = New System.Windows.Forms.TextBox()
        Me.ConnectAddress1Label = New System.Windows.Forms.Label()
        Me.WaitPortDigitBox = New DigitTextBox()
        Me.WaitAddressLabel = New System.Windows.Forms.Label()
        Me.WaitAddressTextBox = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.SameLabelCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.BRTaxConfigCheckBox = New System.Windows.Forms.CheckBox()
        Me.SubTotalDisplayCheckBox = New System.Windows.Forms.CheckBox()
        Me.RegiDigitSoundCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ReceiptSubTotalCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.RegDiscountComboBox = New System.Windows.Forms.ComboBox()
        Me.RegTaxComboBox = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.DigitTextBox6 = New DigitTextBox()
        Me.DigitTextBox4 = New DigitTextBox()
        Me.ACPointCheckBox = New System.Windows.Forms.CheckBox()
        Me.DigitTextBox3 = New DigitTextBox()
        Me.GCChangeCheckBox = New System.Windows.Forms.CheckBox()
        Me.DigitTextBox1 = New DigitTextBox()
        Me.MemberEndDigitBox = New DigitTextBox()
        Me.NonMemberPointCheckBox = New System.Windows.Forms.CheckBox()
        Me.DigitTextBox5 = New DigitTextBox()
        Me.PCPointCheckBox = New System.Windows.Forms.CheckBox()
        Me.DigitTextBox2 = New DigitTextBox()
        Me.CPPointCheckBox = New System.Windows.Forms.CheckBox()
        Me.BRPointCheckBox = New System.Windows.Forms.CheckBox()
        Me.GCPointCheckBox = New System.Windows.Forms.CheckBox()
        Me.CCPointCheckBox = New System.Windows.Forms.CheckBox()
        Me.JournalCheckBox = New System.Windows.Forms.CheckBox()
        Me.StopReceiptCheckBox = New System.Windows.Forms.CheckBox()
        Me.ReceiptPhoneDigitBox = New DigitTextBox()
        Me.ReceiptAddressPhoneLabel = New System.Windows.Forms.Label()
        Me.ReceiptAddressTextBox = New System.Windows.Forms.TextBox()
        Me.MemberStartDigitBox = New DigitTextBox()
        Me.MemberRangeLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.FigureBox = New System.Windows.Forms.ComboBox()
        Me.OS13TextBox = New System.Windows.Forms.TextBox()
        Me.OS12TextBox = New System.Windows.Forms.TextBox()
        Me.OS11TextBox = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.PrinterButtonLabel = New ButtonLabel()
        Me.PreviewButtonLabel = New ButtonLabel()
        Me.LogPeriodBox = New DigitTextBox()
        Me.LogPeriodLabel = New System.Windows.Forms.Label()
        Me.SearchAmountReverseCheckBox = New System.Windows.Forms.CheckBox()
        Me.Fill0FiguresDigitBox = New DigitTextBox()
        Me.Fill0FiguresLabel = New System.Windows.Forms.Label()
        Me.DecimalPointLabel = New System.Windows.Forms.Label()
        Me.ABCLabel = New System.Windows.Forms.Label()
        Me.ABCTextBox = New System.Windows.Forms.TextBox()
        Me.OS3Label = New System.Windows.Forms.Label()
        Me.OS6Label = New System.Windows.Forms.Label()
        Me.OS5Label = New System.Windows.Forms.Label()
        Me.OS4Label = New System.Windows.Forms.Label()
        Me.OS2Label = New System.Windows.Forms.Label()
        Me.OS1Label = New System.Windows.Forms.Label()
        Me.OS3TextBox = New System.Windows.Forms.TextBox()
        Me.OS6TextBox = New System.Windows.Forms.TextBox()
        Me.OS5TextBox = New System.Windows.Forms.TextBox()
        Me.OS2TextBox = New System.Windows.Forms.TextBox()
        Me.OS1TextBox = New System.Windows.Forms.TextBox()
        Me.PrinterTypeDigitBox = New DigitTextBox()
        Me.PrinterNameTextBox = New System.Windows.Forms.TextBox()
        Me.PrinterNameLabel = New System.Windows.Forms.Label()
        Me.PrinterTypeLabel = New System.Windows.Forms.Label()
        Me.OS4TextBox = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.PosPrinter3CheckBox = New System.Windows.Forms.CheckBox()
        Me.CashDrawer2CheckBox = New System.Windows.Forms.CheckBox()
        Me.PosPrinter2CheckBox = New System.Windows.Forms.CheckBox()
        Me.PrinterButtonLabel2 = New ButtonLabel()
        Me.Printer23NameTextBox = New System.Windows.Forms.TextBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SubDisplayPictureVideoButtonLabel = New ButtonLabel()
        Me.SubDisplayDefaultButtonLabel = New ButtonLabel()
        Me.SubDisplayOpenVideoButtonLabel = New ButtonLabel()
        Me.SubDisplaySelectButtonLabel = New ButtonLabel()
        Me.SubDisplayOpenPictureButtonLabel = New ButtonLabel()
        Me.SubDisplaySizeBox = New DigitTextBox()
        Me.SubDisplaySecBox = New DigitTextBox()
        Me.SubDisplaySpanLabel = New System.Windows.Forms.Label()
        Me.SubDisplaySizeLabel = New System.Windows.Forms.Label()
        Me.SubDisplayPosBox = New DigitTextBox()
        Me.SubDisplayPosLabel = New System.Windows.Forms.Label()
        Me.TouchPanelLocBox = New DigitTextBox()
        Me.SubDisplayLocBox = New DigitTextBox()
        Me.PosPrinter1CheckBox = New System.Windows.Forms.CheckBox()
        Me.CashDrawer1CheckBox = New System.Windows.Forms.CheckBox()
        Me.LineDisplayCheckBox = New System.Windows.Forms.CheckBox()
        Me.SubDisplayCheckBox = New System.Windows.Forms.CheckBox()
        Me.SubTouchPanelCheckBox = New System.Windows.Forms.CheckBox()
        Me.DefaultLeftDigitBox = New DigitTextBox()
        Me.DefaultTopDigitBox = New DigitTextBox()
        Me.DefaultHeightDigitBox = New DigitTextBox()
        Me.DefaultWidthDigitBox = New DigitTextBox()
        Me.LeftDigitBox = New DigitTextBox()
        Me.TopDigitBox = New DigitTextBox()
        Me.HeightDigitBox = New DigitTextBox()
        Me.WidthDigitBox = New DigitTextBox()
        Me.WindowConfigCheckBox = New System.Windows.Forms.CheckBox()
        Me.PauseDigitBox = New DigitTextBox()
        Me.PauseTimeLabel = New System.Windows.Forms.Label()
        Me.PauseLabel = New System.Windows.Forms.Label()
        Me.PauseUnlockPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.MainTouchPanelCheckBox = New System.Windows.Forms.CheckBox()
        Me.SubDisplayEasyLabel = New System.Windows.Forms.Label()
        Me.SubDisplayProgLabel = New System.Windows.Forms.Label()
        Me.DisplayNumberLabel = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CostTaxConfigDefaultComboBox = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PriceTaxConfigDefaultComboBox = New System.Windows.Forms.ComboBox()
        Me.PrePluBox = New DigitTextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "設定画面"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(164, 30)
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
        Me.TabPage1.Controls.Add(Me.CheckBox3)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.AutoUpdateCheckBox)
        Me.TabPage1.Controls.Add(Me.AutoActionSatCheckBox)
        Me.TabPage1.Controls.Add(Me.AutoActionFriCheckBox)
        Me.TabPage1.Controls.Add(Me.AutoActionThuCheckBox)
        Me.TabPage1.Controls.Add(Me.AutoActionWedCheckBox)
        Me.TabPage1.Controls.Add(Me.AutoActionTueCheckBox)
        Me.TabPage1.Controls.Add(Me.AutoActionMonCheckBox)
        Me.TabPage1.Controls.Add(Me.AutoActionSunCheckBox)
        Me.TabPage1.Controls.Add(Me.PreDoLabel)
        Me.TabPage1.Controls.Add(Me.RebootShutDownDigitBox)
        Me.TabPage1.Controls.Add(Me.PreInfoLabel)
        Me.TabPage1.Controls.Add(Me.DBpwUnlockCheckBox)
        Me.TabPage1.Controls.Add(Me.BackupLabel)
        Me.TabPage1.Controls.Add(Me.BackupPathTextBox)
        Me.TabPage1.Controls.Add(Me.PreDoDigitBox)
        Me.TabPage1.Controls.Add(Me.PreDateTimePicker)
        Me.TabPage1.Controls.Add(Me.PathLabel)
        Me.TabPage1.Controls.Add(Me.PathTextBox)
        Me.TabPage1.Controls.Add(Me.AutoActionDateTimePicker)
        Me.TabPage1.Controls.Add(Me.AutoActionCheckBox)
        Me.TabPage1.Controls.Add(Me.RegiCodeDigitBox)
        Me.TabPage1.Controls.Add(Me.StoreCodeDigitBox)
        Me.TabPage1.Controls.Add(Me.RegiNameCodeLabel)
        Me.TabPage1.Controls.Add(Me.RegiNameTextBox)
        Me.TabPage1.Controls.Add(Me.StoreNameCodeLabel)
        Me.TabPage1.Controls.Add(Me.StoreNameTextBox)
        Me.TabPage1.Controls.Add(Me.PointEditCheckBox)
        Me.TabPage1.Controls.Add(Me.PointConnectCodeDigitBox)
        Me.TabPage1.Controls.Add(Me.PointConnectAddressTextBox)
        Me.TabPage1.Controls.Add(Me.PointConnectAddressLabel)
        Me.TabPage1.Controls.Add(Me.ConnectAddress2Label)
        Me.TabPage1.Controls.Add(Me.ConnectAddress2TextBox)
        Me.TabPage1.Controls.Add(Me.PointConnectPortDigitBox)
        Me.TabPage1.Controls.Add(Me.ConnectPort2DigitBox)
        Me.TabPage1.Controls.Add(Me.ConnectPort1DigitBox)
        Me.TabPage1.Controls.Add(Me.ConnectAddress1TextBox)
        Me.TabPage1.Controls.Add(Me.ConnectAddress1Label)
        Me.TabPage1.Controls.Add(Me.WaitPortDigitBox)
        Me.TabPage1.Controls.Add(Me.WaitAddressLabel)
        Me.TabPage1.Controls.Add(Me.WaitAddressTextBox)
        Me.TabPage1.Location = New System.Drawing.Point(4, 34)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(976, 450)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "基本設定"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBox3.Location = New System.Drawing.Point(779, 42)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(67, 20)
        Me.CheckBox3.TabIndex = 119
        Me.CheckBox3.Text = "サーバ"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(779, 106)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(191, 20)
        Me.CheckBox1.TabIndex = 118
        Me.CheckBox1.Text = "自レジのみ販売情報検索"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'AutoUpdateCheckBox
        '
        Me.AutoUpdateCheckBox.AutoSize = True
        Me.AutoUpdateCheckBox.Location = New System.Drawing.Point(696, 309)
        Me.AutoUpdateCheckBox.Name = "AutoUpdateCheckBox"
        Me.AutoUpdateCheckBox.Size = New System.Drawing.Size(125, 28)
        Me.AutoUpdateCheckBox.TabIndex = 117
        Me.AutoUpdateCheckBox.Text = "自動更新"
        Me.AutoUpdateCheckBox.UseVisualStyleBackColor = True
        '
        'AutoActionSatCheckBox
        '
        Me.AutoActionSatCheckBox.AutoSize = True
        Me.AutoActionSatCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AutoActionSatCheckBox.Location = New System.Drawing.Point(839, 236)
        Me.AutoActionSatCheckBox.Name = "AutoActionSatCheckBox"
        Me.AutoActionSatCheckBox.Size = New System.Drawing.Size(53, 28)
        Me.AutoActionSatCheckBox.TabIndex = 114
        Me.AutoActionSatCheckBox.Text = "土"
        Me.AutoActionSatCheckBox.UseVisualStyleBackColor = True
        '
        'AutoActionFriCheckBox
        '
        Me.AutoActionFriCheckBox.AutoSize = True
        Me.AutoActionFriCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AutoActionFriCheckBox.Location = New System.Drawing.Point(781, 236)
        Me.AutoActionFriCheckBox.Name = "AutoActionFriCheckBox"
        Me.AutoActionFriCheckBox.Size = New System.Drawing.Size(53, 28)
        Me.AutoActionFriCheckBox.TabIndex = 115
        Me.AutoActionFriCheckBox.Text = "金"
        Me.AutoActionFriCheckBox.UseVisualStyleBackColor = True
        '
        'AutoActionThuCheckBox
        '
        Me.AutoActionThuCheckBox.AutoSize = True
        Me.AutoActionThuCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AutoActionThuCheckBox.Location = New System.Drawing.Point(723, 236)
        Me.AutoActionThuCheckBox.Name = "AutoActionThuCheckBox"
        Me.AutoActionThuCheckBox.Size = New System.Drawing.Size(53, 28)
        Me.AutoActionThuCheckBox.TabIndex = 116
        Me.AutoActionThuCheckBox.Text = "木"
        Me.AutoActionThuCheckBox.UseVisualStyleBackColor = True
        '
        'AutoActionWedCheckBox
        '
        Me.AutoActionWedCheckBox.AutoSize = True
        Me.AutoActionWedCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AutoActionWedCheckBox.Location = New System.Drawing.Point(665, 236)
        Me.AutoActionWedCheckBox.Name = "AutoActionWedCheckBox"
        Me.AutoActionWedCheckBox.Size = New System.Drawing.Size(53, 28)
        Me.AutoActionWedCheckBox.TabIndex = 113
        Me.AutoActionWedCheckBox.Text = "水"
        Me.AutoActionWedCheckBox.UseVisualStyleBackColor = True
        '
        'AutoActionTueCheckBox
        '
        Me.AutoActionTueCheckBox.AutoSize = True
        Me.AutoActionTueCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AutoActionTueCheckBox.Location = New System.Drawing.Point(607, 236)
        Me.AutoActionTueCheckBox.Name = "AutoActionTueCheckBox"
        Me.AutoActionTueCheckBox.Size = New System.Drawing.Size(53, 28)
        Me.AutoActionTueCheckBox.TabIndex = 110
        Me.AutoActionTueCheckBox.Text = "火"
        Me.AutoActionTueCheckBox.UseVisualStyleBackColor = True
        '
        'AutoActionMonCheckBox
        '
        Me.AutoActionMonCheckBox.AutoSize = True
        Me.AutoActionMonCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AutoActionMonCheckBox.Location = New System.Drawing.Point(549, 236)
        Me.AutoActionMonCheckBox.Name = "AutoActionMonCheckBox"
        Me.AutoActionMonCheckBox.Size = New System.Drawing.Size(53, 28)
        Me.AutoActionMonCheckBox.TabIndex = 111
        Me.AutoActionMonCheckBox.Text = "月"
        Me.AutoActionMonCheckBox.UseVisualStyleBackColor = True
        '
        'AutoActionSunCheckBox
        '
        Me.AutoActionSunCheckBox.AutoSize = True
        Me.AutoActionSunCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AutoActionSunCheckBox.Location = New System.Drawing.Point(491, 236)
        Me.AutoActionSunCheckBox.Name = "AutoActionSunCheckBox"
        Me.AutoActionSunCheckBox.Size = New System.Drawing.Size(53, 28)
        Me.AutoActionSunCheckBox.TabIndex = 112
        Me.AutoActionSunCheckBox.Text = "日"
        Me.AutoActionSunCheckBox.UseVisualStyleBackColor = True
        '
        'PreDoLabel
        '
        Me.PreDoLabel.AutoSize = True
        Me.PreDoLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreDoLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PreDoLabel.Location = New System.Drawing.Point(384, 238)
        Me.PreDoLabel.Name = "PreDoLabel"
        Me.PreDoLabel.Size = New System.Drawing.Size(101, 24)
        Me.PreDoLabel.TabIndex = 109
        Me.PreDoLabel.Text = "1:再起動" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2:シャットダウン"
        '
        'RebootShutDownDigitBox
        '
        Me.RebootShutDownDigitBox.AllowString = "0123456789"
        Me.RebootShutDownDigitBox.Format = "0"
        Me.RebootShutDownDigitBox.Location = New System.Drawing.Point(262, 234)
        Me.RebootShutDownDigitBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.RebootShutDownDigitBox.Name = "RebootShutDownDigitBox"
        Me.RebootShutDownDigitBox.Size = New System.Drawing.Size(118, 31)
        Me.RebootShutDownDigitBox.TabIndex = 108
        Me.RebootShutDownDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RebootShutDownDigitBox.TextFontSize = 18.0!
        Me.RebootShutDownDigitBox.ToolTipCaption = ""
        Me.RebootShutDownDigitBox.Value = "0"
        '
        'PreInfoLabel
        '
        Me.PreInfoLabel.AutoSize = True
        Me.PreInfoLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreInfoLabel.Location = New System.Drawing.Point(3, 310)
        Me.PreInfoLabel.Name = "PreInfoLabel"
        Me.PreInfoLabel.Size = New System.Drawing.Size(106, 24)
        Me.PreInfoLabel.TabIndex = 107
        Me.PreInfoLabel.Text = "前回情報"
        '
        'DBpwUnlockCheckBox
        '
        Me.DBpwUnlockCheckBox.AutoSize = True
        Me.DBpwUnlockCheckBox.Location = New System.Drawing.Point(163, 415)
        Me.DBpwUnlockCheckBox.Name = "DBpwUnlockCheckBox"
        Me.DBpwUnlockCheckBox.Size = New System.Drawing.Size(242, 28)
        Me.DBpwUnlockCheckBox.TabIndex = 106
        Me.DBpwUnlockCheckBox.Text = "作業DBパスワード外し"
        Me.DBpwUnlockCheckBox.UseVisualStyleBackColor = True
        '
        'BackupLabel
        '
        Me.BackupLabel.AutoSize = True
        Me.BackupLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BackupLabel.Location = New System.Drawing.Point(3, 381)
        Me.BackupLabel.Name = "BackupLabel"
        Me.BackupLabel.Size = New System.Drawing.Size(154, 24)
        Me.BackupLabel.TabIndex = 105
        Me.BackupLabel.Text = "バックアップ"
        '
        'BackupPathTextBox
        '
        Me.BackupPathTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BackupPathTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.BackupPathTextBox.Location = New System.Drawing.Point(163, 378)
        Me.BackupPathTextBox.Name = "BackupPathTextBox"
        Me.BackupPathTextBox.Size = New System.Drawing.Size(530, 31)
        Me.BackupPathTextBox.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.BackupPathTextBox, "ダブルクリックでも指定できます")
        '
        'PreDoDigitBox
        '
        Me.PreDoDigitBox.AllowString = "0123456789"
        Me.PreDoDigitBox.Format = "0"
        Me.PreDoDigitBox.Location = New System.Drawing.Point(482, 307)
        Me.PreDoDigitBox.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.PreDoDigitBox.Name = "PreDoDigitBox"
        Me.PreDoDigitBox.Size = New System.Drawing.Size(211, 31)
        Me.PreDoDigitBox.TabIndex = 103
        Me.PreDoDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PreDoDigitBox.TextFontSize = 18.0!
        Me.PreDoDigitBox.ToolTipCaption = ""
        Me.PreDoDigitBox.Value = "0"
        '
        'PreDateTimePicker
        '
        Me.PreDateTimePicker.CustomFormat = "yyyy/MM/dd(ddd) HH:mm:ss"
        Me.PreDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.PreDateTimePicker.Location = New System.Drawing.Point(163, 307)
        Me.PreDateTimePicker.Name = "PreDateTimePicker"
        Me.PreDateTimePicker.ShowUpDown = True
        Me.PreDateTimePicker.Size = New System.Drawing.Size(317, 31)
        Me.PreDateTimePicker.TabIndex = 102
        '
        'PathLabel
        '
        Me.PathLabel.AutoSize = True
        Me.PathLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PathLabel.Location = New System.Drawing.Point(3, 273)
        Me.PathLabel.Name = "PathLabel"
        Me.PathLabel.Size = New System.Drawing.Size(154, 24)
        Me.PathLabel.TabIndex = 101
        Me.PathLabel.Text = "外部実行パス"
        '
        'PathTextBox
        '
        Me.PathTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PathTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.PathTextBox.Location = New System.Drawing.Point(163, 270)
        Me.PathTextBox.Name = "PathTextBox"
        Me.PathTextBox.Size = New System.Drawing.Size(530, 31)
        Me.PathTextBox.TabIndex = 100
        '
        'AutoActionDateTimePicker
        '
        Me.AutoActionDateTimePicker.CustomFormat = "HH:mm"
        Me.AutoActionDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.AutoActionDateTimePicker.Location = New System.Drawing.Point(163, 234)
        Me.AutoActionDateTimePicker.Name = "AutoActionDateTimePicker"
        Me.AutoActionDateTimePicker.ShowUpDown = True
        Me.AutoActionDateTimePicker.Size = New System.Drawing.Size(97, 31)
        Me.AutoActionDateTimePicker.TabIndex = 99
        '
        'AutoActionCheckBox
        '
        Me.AutoActionCheckBox.AutoSize = True
        Me.AutoActionCheckBox.Location = New System.Drawing.Point(7, 236)
        Me.AutoActionCheckBox.Name = "AutoActionCheckBox"
        Me.AutoActionCheckBox.Size = New System.Drawing.Size(125, 28)
        Me.AutoActionCheckBox.TabIndex = 98
        Me.AutoActionCheckBox.Text = "自動実行"
        Me.AutoActionCheckBox.UseVisualStyleBackColor = True
        '
        'RegiCodeDigitBox
        '
        Me.RegiCodeDigitBox.AllowString = "0123456789"
        Me.RegiCodeDigitBox.Figure = "8"
        Me.RegiCodeDigitBox.Format = "0000"
        Me.RegiCodeDigitBox.Location = New System.Drawing.Point(444, 163)
        Me.RegiCodeDigitBox.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.RegiCodeDigitBox.Name = "RegiCodeDigitBox"
        Me.RegiCodeDigitBox.SelectionLength = 4
        Me.RegiCodeDigitBox.Size = New System.Drawing.Size(124, 31)
        Me.RegiCodeDigitBox.TabIndex = 76
        Me.RegiCodeDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RegiCodeDigitBox.TextFontSize = 18.0!
        Me.RegiCodeDigitBox.ToolTipCaption = ""
        Me.RegiCodeDigitBox.Value = "0001"
        '
        'StoreCodeDigitBox
        '
        Me.StoreCodeDigitBox.AllowString = "0123456789"
        Me.StoreCodeDigitBox.Figure = "8"
        Me.StoreCodeDigitBox.Format = "00000000"
        Me.StoreCodeDigitBox.Location = New System.Drawing.Point(444, 131)
        Me.StoreCodeDigitBox.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.StoreCodeDigitBox.Name = "StoreCodeDigitBox"
        Me.StoreCodeDigitBox.SelectionLength = 8
        Me.StoreCodeDigitBox.Size = New System.Drawing.Size(124, 31)
        Me.StoreCodeDigitBox.TabIndex = 75
        Me.StoreCodeDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.StoreCodeDigitBox.TextFontSize = 18.0!
        Me.StoreCodeDigitBox.ToolTipCaption = ""
        Me.StoreCodeDigitBox.Value = "00000001"
        '
        'RegiNameCodeLabel
        '
        Me.RegiNameCodeLabel.AutoSize = True
        Me.RegiNameCodeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RegiNameCodeLabel.Location = New System.Drawing.Point(3, 166)
        Me.RegiNameCodeLabel.Name = "RegiNameCodeLabel"
        Me.RegiNameCodeLabel.Size = New System.Drawing.Size(154, 24)
        Me.RegiNameCodeLabel.TabIndex = 74
        Me.RegiNameCodeLabel.Text = "レジ名＆番号"
        '
        'RegiNameTextBox
        '
        Me.RegiNameTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RegiNameTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.RegiNameTextBox.Location = New System.Drawing.Point(163, 163)
        Me.RegiNameTextBox.Name = "RegiNameTextBox"
        Me.RegiNameTextBox.Size = New System.Drawing.Size(280, 31)
        Me.RegiNameTextBox.TabIndex = 73
        '
        'StoreNameCodeLabel
        '
        Me.StoreNameCodeLabel.AutoSize = True
        Me.StoreNameCodeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StoreNameCodeLabel.Location = New System.Drawing.Point(3, 134)
        Me.StoreNameCodeLabel.Name = "StoreNameCodeLabel"
        Me.StoreNameCodeLabel.Size = New System.Drawing.Size(154, 24)
        Me.StoreNameCodeLabel.TabIndex = 72
        Me.StoreNameCodeLabel.Text = "店舗名＆番号"
        '
        'StoreNameTextBox
        '
        Me.StoreNameTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StoreNameTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.StoreNameTextBox.Location = New System.Drawing.Point(163, 131)
        Me.StoreNameTextBox.Name = "StoreNameTextBox"
        Me.StoreNameTextBox.Size = New System.Drawing.Size(280, 31)
        Me.StoreNameTextBox.TabIndex = 71
        '
        'PointEditCheckBox
        '
        Me.PointEditCheckBox.AutoSize = True
        Me.PointEditCheckBox.Location = New System.Drawing.Point(696, 101)
        Me.PointEditCheckBox.Name = "PointEditCheckBox"
        Me.PointEditCheckBox.Size = New System.Drawing.Size(77, 28)
        Me.PointEditCheckBox.TabIndex = 70
        Me.PointEditCheckBox.Text = "編集"
        Me.PointEditCheckBox.UseVisualStyleBackColor = True
        '
        'PointConnectCodeDigitBox
        '
        Me.PointConnectCodeDigitBox.AllowString = "0123456789"
        Me.PointConnectCodeDigitBox.Figure = "8"
        Me.PointConnectCodeDigitBox.Format = "0"
        Me.PointConnectCodeDigitBox.Location = New System.Drawing.Point(569, 99)
        Me.PointConnectCodeDigitBox.Margin = New System.Windows.Forms.Padding(338, 192, 338, 192)
        Me.PointConnectCodeDigitBox.Name = "PointConnectCodeDigitBox"
        Me.PointConnectCodeDigitBox.SelectionLength = 5
        Me.PointConnectCodeDigitBox.Size = New System.Drawing.Size(124, 31)
        Me.PointConnectCodeDigitBox.TabIndex = 68
        Me.PointConnectCodeDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PointConnectCodeDigitBox.TextFontSize = 18.0!
        Me.PointConnectCodeDigitBox.ToolTipCaption = ""
        Me.PointConnectCodeDigitBox.Value = "11012"
        '
        'PointConnectAddressTextBox
        '
        Me.PointConnectAddressTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PointConnectAddressTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.PointConnectAddressTextBox.Location = New System.Drawing.Point(163, 99)
        Me.PointConnectAddressTextBox.Name = "PointConnectAddressTextBox"
        Me.PointConnectAddressTextBox.Size = New System.Drawing.Size(280, 31)
        Me.PointConnectAddressTextBox.TabIndex = 67
        '
        'PointConnectAddressLabel
        '
        Me.PointConnectAddressLabel.AutoSize = True
        Me.PointConnectAddressLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PointConnectAddressLabel.Location = New System.Drawing.Point(3, 102)
        Me.PointConnectAddressLabel.Name = "PointConnectAddressLabel"
        Me.PointConnectAddressLabel.Size = New System.Drawing.Size(130, 24)
        Me.PointConnectAddressLabel.TabIndex = 66
        Me.PointConnectAddressLabel.Text = "ポイント先"
        '
        'ConnectAddress2Label
        '
        Me.ConnectAddress2Label.AutoSize = True
        Me.ConnectAddress2Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConnectAddress2Label.Location = New System.Drawing.Point(3, 70)
        Me.ConnectAddress2Label.Name = "ConnectAddress2Label"
        Me.ConnectAddress2Label.Size = New System.Drawing.Size(130, 24)
        Me.ConnectAddress2Label.TabIndex = 65
        Me.ConnectAddress2Label.Text = "店舗サーバ"
        '
        'ConnectAddress2TextBox
        '
        Me.ConnectAddress2TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConnectAddress2TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.ConnectAddress2TextBox.Location = New System.Drawing.Point(163, 67)
        Me.ConnectAddress2TextBox.Name = "ConnectAddress2TextBox"
        Me.ConnectAddress2TextBox.Size = New System.Drawing.Size(280, 31)
        Me.ConnectAddress2TextBox.TabIndex = 64
        '
        'PointConnectPortDigitBox
        '
        Me.PointConnectPortDigitBox.AllowString = "0123456789"
        Me.PointConnectPortDigitBox.Figure = "8"
        Me.PointConnectPortDigitBox.Format = " 0"
        Me.PointConnectPortDigitBox.Location = New System.Drawing.Point(444, 99)
        Me.PointConnectPortDigitBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.PointConnectPortDigitBox.Name = "PointConnectPortDigitBox"
        Me.PointConnectPortDigitBox.SelectionLength = 5
        Me.PointConnectPortDigitBox.Size = New System.Drawing.Size(124, 31)
        Me.PointConnectPortDigitBox.TabIndex = 63
        Me.PointConnectPortDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PointConnectPortDigitBox.TextFontSize = 18.0!
        Me.PointConnectPortDigitBox.ToolTipCaption = ""
        Me.PointConnectPortDigitBox.Value = "11012"
        '
        'ConnectPort2DigitBox
        '
        Me.ConnectPort2DigitBox.AllowString = "0123456789"
        Me.ConnectPort2DigitBox.Figure = "8"
        Me.ConnectPort2DigitBox.Format = " 0"
        Me.ConnectPort2DigitBox.Location = New System.Drawing.Point(444, 67)
        Me.ConnectPort2DigitBox.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.ConnectPort2DigitBox.Name = "ConnectPort2DigitBox"
        Me.ConnectPort2DigitBox.SelectionLength = 5
        Me.ConnectPort2DigitBox.Size = New System.Drawing.Size(124, 31)
        Me.ConnectPort2DigitBox.TabIndex = 62
        Me.ConnectPort2DigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ConnectPort2DigitBox.TextFontSize = 18.0!
        Me.ConnectPort2DigitBox.ToolTipCaption = ""
        Me.ConnectPort2DigitBox.Value = "11012"
        '
        'ConnectPort1DigitBox
        '
        Me.ConnectPort1DigitBox.AllowString = "0123456789"
        Me.ConnectPort1DigitBox.Figure = "8"
        Me.ConnectPort1DigitBox.Format = " 0"
        Me.ConnectPort1DigitBox.Location = New System.Drawing.Point(444, 35)
        Me.ConnectPort1DigitBox.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.ConnectPort1DigitBox.Name = "ConnectPort1DigitBox"
        Me.ConnectPort1DigitBox.SelectionLength = 5
        Me.ConnectPort1DigitBox.Size = New System.Drawing.Size(124, 31)
        Me.ConnectPort1DigitBox.TabIndex = 61
        Me.ConnectPort1DigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ConnectPort1DigitBox.TextFontSize = 18.0!
        Me.ConnectPort1DigitBox.ToolTipCaption = ""
        Me.ConnectPort1DigitBox.Value = "11012"
        '
        'ConnectAddress1TextBox
        '
        Me.ConnectAddress1TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConnectAddress1TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.ConnectAddress1TextBox.Location = New System.Drawing.Point(163, 35)
        Me.ConnectAddress1TextBox.Name = "ConnectAddress1TextBox"
        Me.ConnectAddress1TextBox.Size = New System.Drawing.Size(280, 31)
        Me.ConnectAddress1TextBox.TabIndex = 60
        '
        'ConnectAddress1Label
        '
        Me.ConnectAddress1Label.AutoSize = True
        Me.ConnectAddress1Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConnectAddress1Label.Location = New System.Drawing.Point(3, 38)
        Me.ConnectAddress1Label.Name = "ConnectAddress1Label"
        Me.ConnectAddress1Label.Size = New System.Drawing.Size(130, 24)
        Me.ConnectAddress1Label.TabIndex = 59
        Me.ConnectAddress1Label.Text = "本部サーバ"
        '
        'WaitPortDigitBox
        '
        Me.WaitPortDigitBox.AllowString = "0123456789"
        Me.WaitPortDigitBox.Figure = "8"
        Me.WaitPortDigitBox.Format = " 0"
        Me.WaitPortDigitBox.Location = New System.Drawing.Point(444, 3)
        Me.WaitPortDigitBox.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.WaitPortDigitBox.Name = "WaitPortDigitBox"
        Me.WaitPortDigitBox.SelectionLength = 5
        Me.WaitPortDigitBox.Size = New System.Drawing.Size(124, 31)
        Me.WaitPortDigitBox.TabIndex = 58
        Me.WaitPortDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.WaitPortDigitBox.TextFontSize = 18.0!
        Me.WaitPortDigitBox.ToolTipCaption = ""
        Me.WaitPortDigitBox.Value = "11012"
        '
        'WaitAddressLabel
        '
        Me.WaitAddressLabel.AutoSize = True
        Me.WaitAddressLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WaitAddressLabel.Location = New System.Drawing.Point(3, 6)
        Me.WaitAddressLabel.Name = "WaitAddressLabel"
        Me.WaitAddressLabel.Size = New System.Drawing.Size(130, 24)
        Me.WaitAddressLabel.TabIndex = 57
        Me.WaitAddressLabel.Text = "自アドレス"
        '
        'WaitAddressTextBox
        '
        Me.WaitAddressTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WaitAddressTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.WaitAddressTextBox.Location = New System.Drawing.Point(163, 3)
        Me.WaitAddressTextBox.Name = "WaitAddressTextBox"
        Me.WaitAddressTextBox.Size = New System.Drawing.Size(280, 31)
        Me.WaitAddressTextBox.TabIndex = 56
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.ComboBox6)
        Me.TabPage2.Controls.Add(Me.SameLabelCheckBox)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Controls.Add(Me.BRTaxConfigCheckBox)
        Me.TabPage2.Controls.Add(Me.SubTotalDisplayCheckBox)
        Me.TabPage2.Controls.Add(Me.RegiDigitSoundCheckBox)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.ComboBox5)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.ComboBox4)
        Me.TabPage2.Controls.Add(Me.ComboBox3)
        Me.TabPage2.Controls.Add(Me.ReceiptSubTotalCheckBox)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.RegDiscountComboBox)
        Me.TabPage2.Controls.Add(Me.RegTaxComboBox)
        Me.TabPage2.Controls.Add(Me.TextBox1)
        Me.TabPage2.Controls.Add(Me.DigitTextBox6)
        Me.TabPage2.Controls.Add(Me.DigitTextBox4)
        Me.TabPage2.Controls.Add(Me.ACPointCheckBox)
        Me.TabPage2.Controls.Add(Me.DigitTextBox3)
        Me.TabPage2.Controls.Add(Me.GCChangeCheckBox)
        Me.TabPage2.Controls.Add(Me.DigitTextBox1)
        Me.TabPage2.Controls.Add(Me.MemberEndDigitBox)
        Me.TabPage2.Controls.Add(Me.NonMemberPointCheckBox)
        Me.TabPage2.Controls.Add(Me.DigitTextBox5)
        Me.TabPage2.Controls.Add(Me.PCPointCheckBox)
        Me.TabPage2.Controls.Add(Me.DigitTextBox2)
        Me.TabPage2.Controls.Add(Me.CPPointCheckBox)
        Me.TabPage2.Controls.Add(Me.BRPointCheckBox)
        Me.TabPage2.Controls.Add(Me.GCPointCheckBox)
        Me.TabPage2.Controls.Add(Me.CCPointCheckBox)
        Me.TabPage2.Controls.Add(Me.JournalCheckBox)
        Me.TabPage2.Controls.Add(Me.StopReceiptCheckBox)
        Me.TabPage2.Controls.Add(Me.ReceiptPhoneDigitBox)
        Me.TabPage2.Controls.Add(Me.ReceiptAddressPhoneLabel)
        Me.TabPage2.Controls.Add(Me.ReceiptAddressTextBox)
        Me.TabPage2.Controls.Add(Me.MemberStartDigitBox)
        Me.TabPage2.Controls.Add(Me.MemberRangeLabel)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 34)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(976, 450)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "レジ設定"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'SameLabelCheckBox
        '
        Me.SameLabelCheckBox.AutoSize = True
        Me.SameLabelCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SameLabelCheckBox.Location = New System.Drawing.Point(764, 142)
        Me.SameLabelCheckBox.Name = "SameLabelCheckBox"
        Me.SameLabelCheckBox.Size = New System.Drawing.Size(173, 28)
        Me.SameLabelCheckBox.TabIndex = 170
        Me.SameLabelCheckBox.Text = "同一商品通知"
        Me.SameLabelCheckBox.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(3, 422)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(94, 24)
        Me.Label14.TabIndex = 169
        Me.Label14.Text = "印刷ﾊﾟｽ"
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox2.Location = New System.Drawing.Point(103, 419)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(308, 31)
        Me.TextBox2.TabIndex = 168
        Me.ToolTip1.SetToolTip(Me.TextBox2, "ダブルクリックでも指定できます")
        '
        'BRTaxConfigCheckBox
        '
        Me.BRTaxConfigCheckBox.AutoSize = True
        Me.BRTaxConfigCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BRTaxConfigCheckBox.Location = New System.Drawing.Point(682, 110)
        Me.BRTaxConfigCheckBox.Name = "BRTaxConfigCheckBox"
        Me.BRTaxConfigCheckBox.Size = New System.Drawing.Size(77, 28)
        Me.BRTaxConfigCheckBox.TabIndex = 167
        Me.BRTaxConfigCheckBox.Text = "表示"
        Me.BRTaxConfigCheckBox.UseVisualStyleBackColor = True
        '
        'SubTotalDisplayCheckBox
        '
        Me.SubTotalDisplayCheckBox.AutoSize = True
        Me.SubTotalDisplayCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SubTotalDisplayCheckBox.Location = New System.Drawing.Point(764, 74)
        Me.SubTotalDisplayCheckBox.Name = "SubTotalDisplayCheckBox"
        Me.SubTotalDisplayCheckBox.Size = New System.Drawing.Size(173, 28)
        Me.SubTotalDisplayCheckBox.TabIndex = 166
        Me.SubTotalDisplayCheckBox.Text = "小計画面表示"
        Me.SubTotalDisplayCheckBox.UseVisualStyleBackColor = True
        '
        'RegiDigitSoundCheckBox
        '
        Me.RegiDigitSoundCheckBox.AutoSize = True
        Me.RegiDigitSoundCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RegiDigitSoundCheckBox.Location = New System.Drawing.Point(764, 244)
        Me.RegiDigitSoundCheckBox.Name = "RegiDigitSoundCheckBox"
        Me.RegiDigitSoundCheckBox.Size = New System.Drawing.Size(101, 28)
        Me.RegiDigitSoundCheckBox.TabIndex = 165
        Me.RegiDigitSoundCheckBox.Text = "数値音"
        Me.RegiDigitSoundCheckBox.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(425, 109)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(106, 24)
        Me.Label11.TabIndex = 164
        Me.Label11.Text = "空瓶税種"
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBox5.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox5.Items.AddRange(New Object() {"非課税", "外税", "内税"})
        Me.ComboBox5.Location = New System.Drawing.Point(537, 109)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(139, 29)
        Me.ComboBox5.TabIndex = 163
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(663, 291)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(202, 12)
        Me.Label10.TabIndex = 162
        Me.Label10.Text = "F11時の表示位置　　 　　　　　　　　音量"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"レジ音（小）", "レジ音（中）", "レジ音（大）"})
        Me.ComboBox4.Location = New System.Drawing.Point(838, 306)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(135, 32)
        Me.ComboBox4.TabIndex = 161
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"レシート番号", "リプリント", "領収書", "領収書発行済"})
        Me.ComboBox3.Location = New System.Drawing.Point(665, 306)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(167, 32)
        Me.ComboBox3.TabIndex = 160
        '
        'ReceiptSubTotalCheckBox
        '
        Me.ReceiptSubTotalCheckBox.AutoSize = True
        Me.ReceiptSubTotalCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptSubTotalCheckBox.Location = New System.Drawing.Point(430, 278)
        Me.ReceiptSubTotalCheckBox.Name = "ReceiptSubTotalCheckBox"
        Me.ReceiptSubTotalCheckBox.Size = New System.Drawing.Size(200, 28)
        Me.ReceiptSubTotalCheckBox.TabIndex = 159
        Me.ReceiptSubTotalCheckBox.Text = "レシート小計表示"
        Me.ReceiptSubTotalCheckBox.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(161, 339)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(153, 12)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "税　　　　　　　　　　　　　　値引"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 309)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 24)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "端数処理"
        '
        'RegDiscountComboBox
        '
        Me.RegDiscountComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RegDiscountComboBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RegDiscountComboBox.FormattingEnabled = True
        Me.RegDiscountComboBox.Items.AddRange(New Object() {"四捨五入", "切捨", "切上"})
        Me.RegDiscountComboBox.Location = New System.Drawing.Point(290, 306)
        Me.RegDiscountComboBox.Name = "RegDiscountComboBox"
        Me.RegDiscountComboBox.Size = New System.Drawing.Size(121, 32)
        Me.RegDiscountComboBox.TabIndex = 141
        '
        'RegTaxComboBox
        '
        Me.RegTaxComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RegTaxComboBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RegTaxComboBox.FormattingEnabled = True
        Me.RegTaxComboBox.Items.AddRange(New Object() {"四捨五入", "切捨", "切上"})
        Me.RegTaxComboBox.Location = New System.Drawing.Point(163, 306)
        Me.RegTaxComboBox.Name = "RegTaxComboBox"
        Me.RegTaxComboBox.Size = New System.Drawing.Size(121, 32)
        Me.RegTaxComboBox.TabIndex = 140
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox1.Location = New System.Drawing.Point(163, 37)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(530, 31)
        Me.TextBox1.TabIndex = 94
        '
        'DigitTextBox6
        '
        Me.DigitTextBox6.AllowString = "0123456789"
        Me.DigitTextBox6.Figure = "8"
        Me.DigitTextBox6.Format = " 0"
        Me.DigitTextBox6.Location = New System.Drawing.Point(764, 417)
        Me.DigitTextBox6.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox6.Name = "DigitTextBox6"
        Me.DigitTextBox6.SelectionLength = 3
        Me.DigitTextBox6.Size = New System.Drawing.Size(124, 32)
        Me.DigitTextBox6.TabIndex = 76
        Me.DigitTextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox6.TextFontSize = 18.0!
        Me.DigitTextBox6.ToolTipCaption = ""
        Me.DigitTextBox6.Value = "500"
        '
        'DigitTextBox4
        '
        Me.DigitTextBox4.AllowString = "0123456789"
        Me.DigitTextBox4.Figure = "8"
        Me.DigitTextBox4.Format = " 0"
        Me.DigitTextBox4.Location = New System.Drawing.Point(764, 385)
        Me.DigitTextBox4.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox4.Name = "DigitTextBox4"
        Me.DigitTextBox4.SelectionLength = 3
        Me.DigitTextBox4.Size = New System.Drawing.Size(124, 32)
        Me.DigitTextBox4.TabIndex = 73
        Me.DigitTextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox4.TextFontSize = 18.0!
        Me.DigitTextBox4.ToolTipCaption = ""
        Me.DigitTextBox4.Value = "500"
        '
        'ACPointCheckBox
        '
        Me.ACPointCheckBox.AutoSize = True
        Me.ACPointCheckBox.Location = New System.Drawing.Point(7, 176)
        Me.ACPointCheckBox.Name = "ACPointCheckBox"
        Me.ACPointCheckBox.Size = New System.Drawing.Size(297, 28)
        Me.ACPointCheckBox.TabIndex = 93
        Me.ACPointCheckBox.Text = "売掛時はポイントを引かない"
        Me.ACPointCheckBox.UseVisualStyleBackColor = True
        '
        'DigitTextBox3
        '
        Me.DigitTextBox3.AllowString = "0123456789"
        Me.DigitTextBox3.Figure = "8"
        Me.DigitTextBox3.Format = " 0"
        Me.DigitTextBox3.Location = New System.Drawing.Point(500, 385)
        Me.DigitTextBox3.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox3.Name = "DigitTextBox3"
        Me.DigitTextBox3.SelectionLength = 3
        Me.DigitTextBox3.Size = New System.Drawing.Size(124, 32)
        Me.DigitTextBox3.TabIndex = 72
        Me.DigitTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox3.TextFontSize = 18.0!
        Me.DigitTextBox3.ToolTipCaption = ""
        Me.DigitTextBox3.Value = "500"
        '
        'GCChangeCheckBox
        '
        Me.GCChangeCheckBox.AutoSize = True
        Me.GCChangeCheckBox.Location = New System.Drawing.Point(429, 210)
        Me.GCChangeCheckBox.Name = "GCChangeCheckBox"
        Me.GCChangeCheckBox.Size = New System.Drawing.Size(247, 28)
        Me.GCChangeCheckBox.TabIndex = 92
        Me.GCChangeCheckBox.Text = "ギフト券のお釣りを出す"
        Me.GCChangeCheckBox.UseVisualStyleBackColor = True
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789"
        Me.DigitTextBox1.Figure = "8"
        Me.DigitTextBox1.Format = " 0"
        Me.DigitTextBox1.Location = New System.Drawing.Point(500, 353)
        Me.DigitTextBox1.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.SelectionLength = 3
        Me.DigitTextBox1.Size = New System.Drawing.Size(124, 32)
        Me.DigitTextBox1.TabIndex = 69
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = "200"
        '
        'MemberEndDigitBox
        '
        Me.MemberEndDigitBox.AllowString = "0123456789"
        Me.MemberEndDigitBox.Figure = "8"
        Me.MemberEndDigitBox.Format = "0"
        Me.MemberEndDigitBox.Location = New System.Drawing.Point(163, 386)
        Me.MemberEndDigitBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.MemberEndDigitBox.Name = "MemberEndDigitBox"
        Me.MemberEndDigitBox.SelectionLength = 13
        Me.MemberEndDigitBox.Size = New System.Drawing.Size(172, 31)
        Me.MemberEndDigitBox.TabIndex = 91
        Me.MemberEndDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MemberEndDigitBox.TextFontSize = 18.0!
        Me.MemberEndDigitBox.ToolTipCaption = ""
        Me.MemberEndDigitBox.Value = "2500000000010"
        '
        'NonMemberPointCheckBox
        '
        Me.NonMemberPointCheckBox.AutoSize = True
        Me.NonMemberPointCheckBox.Location = New System.Drawing.Point(429, 176)
        Me.NonMemberPointCheckBox.Name = "NonMemberPointCheckBox"
        Me.NonMemberPointCheckBox.Size = New System.Drawing.Size(264, 28)
        Me.NonMemberPointCheckBox.TabIndex = 90
        Me.NonMemberPointCheckBox.Text = "会員以外にポイント表示"
        Me.NonMemberPointCheckBox.UseVisualStyleBackColor = True
        '
        'DigitTextBox5
        '
        Me.DigitTextBox5.AllowString = "0123456789"
        Me.DigitTextBox5.Figure = "8"
        Me.DigitTextBox5.Format = " 0"
        Me.DigitTextBox5.Location = New System.Drawing.Point(500, 417)
        Me.DigitTextBox5.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox5.Name = "DigitTextBox5"
        Me.DigitTextBox5.SelectionLength = 3
        Me.DigitTextBox5.Size = New System.Drawing.Size(124, 32)
        Me.DigitTextBox5.TabIndex = 75
        Me.DigitTextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox5.TextFontSize = 18.0!
        Me.DigitTextBox5.ToolTipCaption = ""
        Me.DigitTextBox5.Value = "500"
        '
        'PCPointCheckBox
        '
        Me.PCPointCheckBox.AutoSize = True
        Me.PCPointCheckBox.Location = New System.Drawing.Point(7, 278)
        Me.PCPointCheckBox.Name = "PCPointCheckBox"
        Me.PCPointCheckBox.Size = New System.Drawing.Size(417, 28)
        Me.PCPointCheckBox.TabIndex = 89
        Me.PCPointCheckBox.Text = "ポイント値引使用時はポイントを引かない"
        Me.PCPointCheckBox.UseVisualStyleBackColor = True
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789"
        Me.DigitTextBox2.Figure = "8"
        Me.DigitTextBox2.Format = " 0"
        Me.DigitTextBox2.Location = New System.Drawing.Point(693, 353)
        Me.DigitTextBox2.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.Size = New System.Drawing.Size(124, 32)
        Me.DigitTextBox2.TabIndex = 71
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 18.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = "1"
        '
        'CPPointCheckBox
        '
        Me.CPPointCheckBox.AutoSize = True
        Me.CPPointCheckBox.Location = New System.Drawing.Point(7, 244)
        Me.CPPointCheckBox.Name = "CPPointCheckBox"
        Me.CPPointCheckBox.Size = New System.Drawing.Size(345, 28)
        Me.CPPointCheckBox.TabIndex = 88
        Me.CPPointCheckBox.Text = "金券使用時はポイントを引かない"
        Me.CPPointCheckBox.UseVisualStyleBackColor = True
        '
        'BRPointCheckBox
        '
        Me.BRPointCheckBox.AutoSize = True
        Me.BRPointCheckBox.Location = New System.Drawing.Point(7, 108)
        Me.BRPointCheckBox.Name = "BRPointCheckBox"
        Me.BRPointCheckBox.Size = New System.Drawing.Size(345, 28)
        Me.BRPointCheckBox.TabIndex = 87
        Me.BRPointCheckBox.Text = "空瓶返却代はポイントを引かない"
        Me.BRPointCheckBox.UseVisualStyleBackColor = True
        '
        'GCPointCheckBox
        '
        Me.GCPointCheckBox.AutoSize = True
        Me.GCPointCheckBox.Location = New System.Drawing.Point(7, 210)
        Me.GCPointCheckBox.Name = "GCPointCheckBox"
        Me.GCPointCheckBox.Size = New System.Drawing.Size(374, 28)
        Me.GCPointCheckBox.TabIndex = 86
        Me.GCPointCheckBox.Text = "ギフト券使用分はポイントを引かない"
        Me.GCPointCheckBox.UseVisualStyleBackColor = True
        '
        'CCPointCheckBox
        '
        Me.CCPointCheckBox.AutoSize = True
        Me.CCPointCheckBox.Location = New System.Drawing.Point(7, 142)
        Me.CCPointCheckBox.Name = "CCPointCheckBox"
        Me.CCPointCheckBox.Size = New System.Drawing.Size(383, 28)
        Me.CCPointCheckBox.TabIndex = 85
        Me.CCPointCheckBox.Text = "クレジット使用時はポイントを引かない"
        Me.CCPointCheckBox.UseVisualStyleBackColor = True
        '
        'JournalCheckBox
        '
        Me.JournalCheckBox.AutoSize = True
        Me.JournalCheckBox.Location = New System.Drawing.Point(7, 74)
        Me.JournalCheckBox.Name = "JournalCheckBox"
        Me.JournalCheckBox.Size = New System.Drawing.Size(172, 28)
        Me.JournalCheckBox.TabIndex = 84
        Me.JournalCheckBox.Text = "ジャーナル使用"
        Me.JournalCheckBox.UseVisualStyleBackColor = True
        '
        'StopReceiptCheckBox
        '
        Me.StopReceiptCheckBox.AutoSize = True
        Me.StopReceiptCheckBox.Location = New System.Drawing.Point(430, 74)
        Me.StopReceiptCheckBox.Name = "StopReceiptCheckBox"
        Me.StopReceiptCheckBox.Size = New System.Drawing.Size(243, 28)
        Me.StopReceiptCheckBox.TabIndex = 83
        Me.StopReceiptCheckBox.Text = "中止時にレシート印刷"
        Me.StopReceiptCheckBox.UseVisualStyleBackColor = True
        '
        'ReceiptPhoneDigitBox
        '
        Me.ReceiptPhoneDigitBox.AllowString = "0123456789-()"
        Me.ReceiptPhoneDigitBox.Format = "0-"
        Me.ReceiptPhoneDigitBox.Location = New System.Drawing.Point(694, 3)
        Me.ReceiptPhoneDigitBox.Margin = New System.Windows.Forms.Padding(15, 12, 15, 12)
        Me.ReceiptPhoneDigitBox.Name = "ReceiptPhoneDigitBox"
        Me.ReceiptPhoneDigitBox.SelectionLength = 12
        Me.ReceiptPhoneDigitBox.Size = New System.Drawing.Size(183, 31)
        Me.ReceiptPhoneDigitBox.TabIndex = 82
        Me.ReceiptPhoneDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ReceiptPhoneDigitBox.TextFontSize = 18.0!
        Me.ReceiptPhoneDigitBox.ToolTipCaption = ""
        Me.ReceiptPhoneDigitBox.Value = "0000-00-0000"
        '
        'ReceiptAddressPhoneLabel
        '
        Me.ReceiptAddressPhoneLabel.AutoSize = True
        Me.ReceiptAddressPhoneLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptAddressPhoneLabel.Location = New System.Drawing.Point(3, 6)
        Me.ReceiptAddressPhoneLabel.Name = "ReceiptAddressPhoneLabel"
        Me.ReceiptAddressPhoneLabel.Size = New System.Drawing.Size(130, 24)
        Me.ReceiptAddressPhoneLabel.TabIndex = 81
        Me.ReceiptAddressPhoneLabel.Text = "住所＆電話"
        '
        'ReceiptAddressTextBox
        '
        Me.ReceiptAddressTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptAddressTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.ReceiptAddressTextBox.Location = New System.Drawing.Point(163, 3)
        Me.ReceiptAddressTextBox.Name = "ReceiptAddressTextBox"
        Me.ReceiptAddressTextBox.Size = New System.Drawing.Size(530, 31)
        Me.ReceiptAddressTextBox.TabIndex = 80
        '
        'MemberStartDigitBox
        '
        Me.MemberStartDigitBox.AllowString = "0123456789"
        Me.MemberStartDigitBox.Figure = "8"
        Me.MemberStartDigitBox.Format = "0"
        Me.MemberStartDigitBox.Location = New System.Drawing.Point(163, 354)
        Me.MemberStartDigitBox.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.MemberStartDigitBox.Name = "MemberStartDigitBox"
        Me.MemberStartDigitBox.SelectionLength = 13
        Me.MemberStartDigitBox.Size = New System.Drawing.Size(172, 31)
        Me.MemberStartDigitBox.TabIndex = 61
        Me.MemberStartDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MemberStartDigitBox.TextFontSize = 18.0!
        Me.MemberStartDigitBox.ToolTipCaption = ""
        Me.MemberStartDigitBox.Value = "2500000000010"
        '
        'MemberRangeLabel
        '
        Me.MemberRangeLabel.AutoSize = True
        Me.MemberRangeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MemberRangeLabel.Location = New System.Drawing.Point(3, 357)
        Me.MemberRangeLabel.Name = "MemberRangeLabel"
        Me.MemberRangeLabel.Size = New System.Drawing.Size(190, 48)
        Me.MemberRangeLabel.TabIndex = 60
        Me.MemberRangeLabel.Text = "会員番号範囲" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " 　　読取   ~　"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(339, 357)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(634, 24)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "ポイント設定　　　　　　円で　　　　　　ポイント発行"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(339, 420)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(634, 24)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "　　　金券　　　　　　　ポイントで　　　　　　円発行"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(339, 388)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(634, 24)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "ポイント値引　　　　　　ポイントで　　　　　　円値引"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Transparent
        Me.TabPage3.Controls.Add(Me.FigureBox)
        Me.TabPage3.Controls.Add(Me.OS13TextBox)
        Me.TabPage3.Controls.Add(Me.OS12TextBox)
        Me.TabPage3.Controls.Add(Me.OS11TextBox)
        Me.TabPage3.Controls.Add(Me.ComboBox1)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.ComboBox2)
        Me.TabPage3.Controls.Add(Me.PrinterButtonLabel)
        Me.TabPage3.Controls.Add(Me.PreviewButtonLabel)
        Me.TabPage3.Controls.Add(Me.LogPeriodBox)
        Me.TabPage3.Controls.Add(Me.LogPeriodLabel)
        Me.TabPage3.Controls.Add(Me.SearchAmountReverseCheckBox)
        Me.TabPage3.Controls.Add(Me.Fill0FiguresDigitBox)
        Me.TabPage3.Controls.Add(Me.Fill0FiguresLabel)
        Me.TabPage3.Controls.Add(Me.DecimalPointLabel)
        Me.TabPage3.Controls.Add(Me.ABCLabel)
        Me.TabPage3.Controls.Add(Me.ABCTextBox)
        Me.TabPage3.Controls.Add(Me.OS3Label)
        Me.TabPage3.Controls.Add(Me.OS6Label)
        Me.TabPage3.Controls.Add(Me.OS5Label)
        Me.TabPage3.Controls.Add(Me.OS4Label)
        Me.TabPage3.Controls.Add(Me.OS2Label)
        Me.TabPage3.Controls.Add(Me.OS1Label)
        Me.TabPage3.Controls.Add(Me.OS3TextBox)
        Me.TabPage3.Controls.Add(Me.OS6TextBox)
        Me.TabPage3.Controls.Add(Me.OS5TextBox)
        Me.TabPage3.Controls.Add(Me.OS2TextBox)
        Me.TabPage3.Controls.Add(Me.OS1TextBox)
        Me.TabPage3.Controls.Add(Me.PrinterTypeDigitBox)
        Me.TabPage3.Controls.Add(Me.PrinterNameTextBox)
        Me.TabPage3.Controls.Add(Me.PrinterNameLabel)
        Me.TabPage3.Controls.Add(Me.PrinterTypeLabel)
        Me.TabPage3.Controls.Add(Me.OS4TextBox)
        Me.TabPage3.Location = New System.Drawing.Point(4, 34)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(976, 450)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "外商仕入設定"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'FigureBox
        '
        Me.FigureBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FigureBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FigureBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FigureBox.FormattingEnabled = True
        Me.FigureBox.Items.AddRange(New Object() {"小数なし", "小数第一位", "小数第二位", "小数第三位"})
        Me.FigureBox.Location = New System.Drawing.Point(163, 271)
        Me.FigureBox.Name = "FigureBox"
        Me.FigureBox.Size = New System.Drawing.Size(155, 32)
        Me.FigureBox.TabIndex = 143
        '
        'OS13TextBox
        '
        Me.OS13TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS13TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OS13TextBox.Location = New System.Drawing.Point(659, 114)
        Me.OS13TextBox.Name = "OS13TextBox"
        Me.OS13TextBox.Size = New System.Drawing.Size(314, 31)
        Me.OS13TextBox.TabIndex = 142
        Me.OS13TextBox.Text = "上記正に領収いたしました"
        '
        'OS12TextBox
        '
        Me.OS12TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS12TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OS12TextBox.Location = New System.Drawing.Point(799, 80)
        Me.OS12TextBox.Name = "OS12TextBox"
        Me.OS12TextBox.Size = New System.Drawing.Size(174, 31)
        Me.OS12TextBox.TabIndex = 141
        Me.OS12TextBox.Text = "請求書兼領収書"
        '
        'OS11TextBox
        '
        Me.OS11TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS11TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OS11TextBox.Location = New System.Drawing.Point(799, 43)
        Me.OS11TextBox.Name = "OS11TextBox"
        Me.OS11TextBox.Size = New System.Drawing.Size(174, 31)
        Me.OS11TextBox.TabIndex = 140
        Me.OS11TextBox.Text = "　納　品　書　"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"伝票"})
        Me.ComboBox1.Location = New System.Drawing.Point(163, 337)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 32)
        Me.ComboBox1.TabIndex = 135
        Me.ComboBox1.TabStop = False
        Me.ComboBox1.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 340)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 24)
        Me.Label5.TabIndex = 139
        Me.Label5.Text = "伝票計算"
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(161, 372)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(157, 12)
        Me.Label4.TabIndex = 138
        Me.Label4.Text = "空瓶　　　　　　　　　　　　　値引"
        Me.Label4.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Enabled = False
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"四捨五入", "切捨", "切上"})
        Me.ComboBox2.Location = New System.Drawing.Point(290, 337)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(121, 32)
        Me.ComboBox2.TabIndex = 136
        Me.ComboBox2.TabStop = False
        Me.ComboBox2.Visible = False
        '
        'PrinterButtonLabel
        '
        Me.PrinterButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PrinterButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrinterButtonLabel.ButtonBackColor = -657931
        Me.PrinterButtonLabel.Location = New System.Drawing.Point(552, 3)
        Me.PrinterButtonLabel.LText = "▼"
        Me.PrinterButtonLabel.LTextFontSize = 12.0!
        Me.PrinterButtonLabel.Margin = New System.Windows.Forms.Padding(3436, 1536, 3436, 1536)
        Me.PrinterButtonLabel.Name = "PrinterButtonLabel"
        Me.PrinterButtonLabel.RText = ""
        Me.PrinterButtonLabel.Size = New System.Drawing.Size(26, 31)
        Me.PrinterButtonLabel.TabIndex = 134
        Me.PrinterButtonLabel.TabStop = False
        Me.PrinterButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'PreviewButtonLabel
        '
        Me.PreviewButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PreviewButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PreviewButtonLabel.ButtonBackColor = -657931
        Me.PreviewButtonLabel.Location = New System.Drawing.Point(893, 2)
        Me.PreviewButtonLabel.LText = "プレビュー"
        Me.PreviewButtonLabel.LTextFontSize = 10.0!
        Me.PreviewButtonLabel.Margin = New System.Windows.Forms.Padding(1586, 768, 1586, 768)
        Me.PreviewButtonLabel.Name = "PreviewButtonLabel"
        Me.PreviewButtonLabel.RText = ""
        Me.PreviewButtonLabel.Size = New System.Drawing.Size(80, 32)
        Me.PreviewButtonLabel.TabIndex = 133
        Me.PreviewButtonLabel.TabStop = False
        Me.PreviewButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'LogPeriodBox
        '
        Me.LogPeriodBox.AllowString = "0123456789"
        Me.LogPeriodBox.Figure = "2"
        Me.LogPeriodBox.Format = "0"
        Me.LogPeriodBox.Location = New System.Drawing.Point(163, 305)
        Me.LogPeriodBox.Margin = New System.Windows.Forms.Padding(338, 192, 338, 192)
        Me.LogPeriodBox.Name = "LogPeriodBox"
        Me.LogPeriodBox.Size = New System.Drawing.Size(118, 31)
        Me.LogPeriodBox.TabIndex = 98
        Me.LogPeriodBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LogPeriodBox.TextFontSize = 18.0!
        Me.LogPeriodBox.ToolTipCaption = ""
        Me.LogPeriodBox.Value = "3"
        '
        'LogPeriodLabel
        '
        Me.LogPeriodLabel.AutoSize = True
        Me.LogPeriodLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LogPeriodLabel.Location = New System.Drawing.Point(3, 308)
        Me.LogPeriodLabel.Name = "LogPeriodLabel"
        Me.LogPeriodLabel.Size = New System.Drawing.Size(358, 24)
        Me.LogPeriodLabel.TabIndex = 97
        Me.LogPeriodLabel.Text = "履歴期間             　ヶ月間"
        '
        'SearchAmountReverseCheckBox
        '
        Me.SearchAmountReverseCheckBox.AutoSize = True
        Me.SearchAmountReverseCheckBox.Location = New System.Drawing.Point(385, 307)
        Me.SearchAmountReverseCheckBox.Name = "SearchAmountReverseCheckBox"
        Me.SearchAmountReverseCheckBox.Size = New System.Drawing.Size(285, 28)
        Me.SearchAmountReverseCheckBox.TabIndex = 96
        Me.SearchAmountReverseCheckBox.Text = "商品検索の入数の逆表示"
        Me.SearchAmountReverseCheckBox.UseVisualStyleBackColor = True
        '
        'Fill0FiguresDigitBox
        '
        Me.Fill0FiguresDigitBox.AllowString = "0123456789"
        Me.Fill0FiguresDigitBox.Figure = "8"
        Me.Fill0FiguresDigitBox.Format = "0"
        Me.Fill0FiguresDigitBox.Location = New System.Drawing.Point(646, 273)
        Me.Fill0FiguresDigitBox.Margin = New System.Windows.Forms.Padding(732, 384, 732, 384)
        Me.Fill0FiguresDigitBox.Name = "Fill0FiguresDigitBox"
        Me.Fill0FiguresDigitBox.Size = New System.Drawing.Size(118, 31)
        Me.Fill0FiguresDigitBox.TabIndex = 95
        Me.Fill0FiguresDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Fill0FiguresDigitBox.TextFontSize = 18.0!
        Me.Fill0FiguresDigitBox.ToolTipCaption = ""
        Me.Fill0FiguresDigitBox.Value = "3"
        '
        'Fill0FiguresLabel
        '
        Me.Fill0FiguresLabel.AutoSize = True
        Me.Fill0FiguresLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Fill0FiguresLabel.Location = New System.Drawing.Point(381, 276)
        Me.Fill0FiguresLabel.Name = "Fill0FiguresLabel"
        Me.Fill0FiguresLabel.Size = New System.Drawing.Size(262, 24)
        Me.Fill0FiguresLabel.TabIndex = 93
        Me.Fill0FiguresLabel.Text = "仕入先コード0埋め桁数"
        '
        'DecimalPointLabel
        '
        Me.DecimalPointLabel.AutoSize = True
        Me.DecimalPointLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DecimalPointLabel.Location = New System.Drawing.Point(3, 276)
        Me.DecimalPointLabel.Name = "DecimalPointLabel"
        Me.DecimalPointLabel.Size = New System.Drawing.Size(130, 24)
        Me.DecimalPointLabel.TabIndex = 91
        Me.DecimalPointLabel.Text = "小数点桁数"
        '
        'ABCLabel
        '
        Me.ABCLabel.AutoSize = True
        Me.ABCLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ABCLabel.Location = New System.Drawing.Point(3, 419)
        Me.ABCLabel.Name = "ABCLabel"
        Me.ABCLabel.Size = New System.Drawing.Size(154, 24)
        Me.ABCLabel.TabIndex = 90
        Me.ABCLabel.Text = "外部呼出パス"
        '
        'ABCTextBox
        '
        Me.ABCTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ABCTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.ABCTextBox.Location = New System.Drawing.Point(163, 416)
        Me.ABCTextBox.Name = "ABCTextBox"
        Me.ABCTextBox.Size = New System.Drawing.Size(530, 31)
        Me.ABCTextBox.TabIndex = 89
        Me.ToolTip1.SetToolTip(Me.ABCTextBox, "ダブルクリックでも指定できます")
        '
        'OS3Label
        '
        Me.OS3Label.AutoSize = True
        Me.OS3Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS3Label.Location = New System.Drawing.Point(3, 228)
        Me.OS3Label.Name = "OS3Label"
        Me.OS3Label.Size = New System.Drawing.Size(58, 24)
        Me.OS3Label.TabIndex = 76
        Me.OS3Label.Text = "連絡"
        '
        'OS6Label
        '
        Me.OS6Label.AutoSize = True
        Me.OS6Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS6Label.Location = New System.Drawing.Point(3, 191)
        Me.OS6Label.Name = "OS6Label"
        Me.OS6Label.Size = New System.Drawing.Size(130, 24)
        Me.OS6Label.TabIndex = 75
        Me.OS6Label.Text = "ファックス"
        '
        'OS5Label
        '
        Me.OS5Label.AutoSize = True
        Me.OS5Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS5Label.Location = New System.Drawing.Point(3, 154)
        Me.OS5Label.Name = "OS5Label"
        Me.OS5Label.Size = New System.Drawing.Size(58, 24)
        Me.OS5Label.TabIndex = 74
        Me.OS5Label.Text = "電話"
        '
        'OS4Label
        '
        Me.OS4Label.AutoSize = True
        Me.OS4Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS4Label.Location = New System.Drawing.Point(3, 43)
        Me.OS4Label.Name = "OS4Label"
        Me.OS4Label.Size = New System.Drawing.Size(58, 24)
        Me.OS4Label.TabIndex = 73
        Me.OS4Label.Text = "店名"
        '
        'OS2Label
        '
        Me.OS2Label.AutoSize = True
        Me.OS2Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS2Label.Location = New System.Drawing.Point(3, 117)
        Me.OS2Label.Name = "OS2Label"
        Me.OS2Label.Size = New System.Drawing.Size(58, 24)
        Me.OS2Label.TabIndex = 72
        Me.OS2Label.Text = "住所"
        '
        'OS1Label
        '
        Me.OS1Label.AutoSize = True
        Me.OS1Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS1Label.Location = New System.Drawing.Point(3, 80)
        Me.OS1Label.Name = "OS1Label"
        Me.OS1Label.Size = New System.Drawing.Size(106, 24)
        Me.OS1Label.TabIndex = 71
        Me.OS1Label.Text = "郵便番号"
        '
        'OS3TextBox
        '
        Me.OS3TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS3TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OS3TextBox.Location = New System.Drawing.Point(163, 225)
        Me.OS3TextBox.Name = "OS3TextBox"
        Me.OS3TextBox.Size = New System.Drawing.Size(490, 31)
        Me.OS3TextBox.TabIndex = 70
        '
        'OS6TextBox
        '
        Me.OS6TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS6TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OS6TextBox.Location = New System.Drawing.Point(163, 188)
        Me.OS6TextBox.Name = "OS6TextBox"
        Me.OS6TextBox.Size = New System.Drawing.Size(382, 31)
        Me.OS6TextBox.TabIndex = 69
        '
        'OS5TextBox
        '
        Me.OS5TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS5TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OS5TextBox.Location = New System.Drawing.Point(163, 151)
        Me.OS5TextBox.Name = "OS5TextBox"
        Me.OS5TextBox.Size = New System.Drawing.Size(382, 31)
        Me.OS5TextBox.TabIndex = 68
        '
        'OS2TextBox
        '
        Me.OS2TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS2TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OS2TextBox.Location = New System.Drawing.Point(163, 114)
        Me.OS2TextBox.Name = "OS2TextBox"
        Me.OS2TextBox.Size = New System.Drawing.Size(490, 31)
        Me.OS2TextBox.TabIndex = 67
        Me.OS2TextBox.Text = "１２３４５６７８９０１２３４５６７８９０"
        '
        'OS1TextBox
        '
        Me.OS1TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS1TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OS1TextBox.Location = New System.Drawing.Point(163, 77)
        Me.OS1TextBox.Name = "OS1TextBox"
        Me.OS1TextBox.Size = New System.Drawing.Size(382, 31)
        Me.OS1TextBox.TabIndex = 66
        '
        'PrinterTypeDigitBox
        '
        Me.PrinterTypeDigitBox.AllowString = "0123456789"
        Me.PrinterTypeDigitBox.Figure = "8"
        Me.PrinterTypeDigitBox.Format = "0"
        Me.PrinterTypeDigitBox.Location = New System.Drawing.Point(773, 3)
        Me.PrinterTypeDigitBox.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.PrinterTypeDigitBox.Name = "PrinterTypeDigitBox"
        Me.PrinterTypeDigitBox.Size = New System.Drawing.Size(118, 31)
        Me.PrinterTypeDigitBox.TabIndex = 65
        Me.PrinterTypeDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PrinterTypeDigitBox.TextFontSize = 18.0!
        Me.PrinterTypeDigitBox.ToolTipCaption = ""
        Me.PrinterTypeDigitBox.Value = "1"
        '
        'PrinterNameTextBox
        '
        Me.PrinterNameTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PrinterNameTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.PrinterNameTextBox.Location = New System.Drawing.Point(163, 3)
        Me.PrinterNameTextBox.Name = "PrinterNameTextBox"
        Me.PrinterNameTextBox.Size = New System.Drawing.Size(382, 31)
        Me.PrinterNameTextBox.TabIndex = 64
        '
        'PrinterNameLabel
        '
        Me.PrinterNameLabel.AutoSize = True
        Me.PrinterNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PrinterNameLabel.Location = New System.Drawing.Point(3, 6)
        Me.PrinterNameLabel.Name = "PrinterNameLabel"
        Me.PrinterNameLabel.Size = New System.Drawing.Size(130, 24)
        Me.PrinterNameLabel.TabIndex = 63
        Me.PrinterNameLabel.Text = "プリンタ名"
        '
        'PrinterTypeLabel
        '
        Me.PrinterTypeLabel.AutoSize = True
        Me.PrinterTypeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PrinterTypeLabel.Location = New System.Drawing.Point(592, 6)
        Me.PrinterTypeLabel.Name = "PrinterTypeLabel"
        Me.PrinterTypeLabel.Size = New System.Drawing.Size(178, 24)
        Me.PrinterTypeLabel.TabIndex = 62
        Me.PrinterTypeLabel.Text = "プリンタタイプ"
        '
        'OS4TextBox
        '
        Me.OS4TextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OS4TextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.OS4TextBox.Location = New System.Drawing.Point(163, 40)
        Me.OS4TextBox.Name = "OS4TextBox"
        Me.OS4TextBox.Size = New System.Drawing.Size(382, 31)
        Me.OS4TextBox.TabIndex = 61
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Transparent
        Me.TabPage4.Controls.Add(Me.PosPrinter3CheckBox)
        Me.TabPage4.Controls.Add(Me.CashDrawer2CheckBox)
        Me.TabPage4.Controls.Add(Me.PosPrinter2CheckBox)
        Me.TabPage4.Controls.Add(Me.PrinterButtonLabel2)
        Me.TabPage4.Controls.Add(Me.Printer23NameTextBox)
        Me.TabPage4.Controls.Add(Me.CheckBox2)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.SubDisplayPictureVideoButtonLabel)
        Me.TabPage4.Controls.Add(Me.SubDisplayDefaultButtonLabel)
        Me.TabPage4.Controls.Add(Me.SubDisplayOpenVideoButtonLabel)
        Me.TabPage4.Controls.Add(Me.SubDisplaySelectButtonLabel)
        Me.TabPage4.Controls.Add(Me.SubDisplayOpenPictureButtonLabel)
        Me.TabPage4.Controls.Add(Me.SubDisplaySizeBox)
        Me.TabPage4.Controls.Add(Me.SubDisplaySecBox)
        Me.TabPage4.Controls.Add(Me.SubDisplaySpanLabel)
        Me.TabPage4.Controls.Add(Me.SubDisplaySizeLabel)
        Me.TabPage4.Controls.Add(Me.SubDisplayPosBox)
        Me.TabPage4.Controls.Add(Me.SubDisplayPosLabel)
        Me.TabPage4.Controls.Add(Me.TouchPanelLocBox)
        Me.TabPage4.Controls.Add(Me.SubDisplayLocBox)
        Me.TabPage4.Controls.Add(Me.PosPrinter1CheckBox)
        Me.TabPage4.Controls.Add(Me.CashDrawer1CheckBox)
        Me.TabPage4.Controls.Add(Me.LineDisplayCheckBox)
        Me.TabPage4.Controls.Add(Me.SubDisplayCheckBox)
        Me.TabPage4.Controls.Add(Me.SubTouchPanelCheckBox)
        Me.TabPage4.Controls.Add(Me.DefaultLeftDigitBox)
        Me.TabPage4.Controls.Add(Me.DefaultTopDigitBox)
        Me.TabPage4.Controls.Add(Me.DefaultHeightDigitBox)
        Me.TabPage4.Controls.Add(Me.DefaultWidthDigitBox)
        Me.TabPage4.Controls.Add(Me.LeftDigitBox)
        Me.TabPage4.Controls.Add(Me.TopDigitBox)
        Me.TabPage4.Controls.Add(Me.HeightDigitBox)
        Me.TabPage4.Controls.Add(Me.WidthDigitBox)
        Me.TabPage4.Controls.Add(Me.WindowConfigCheckBox)
        Me.TabPage4.Controls.Add(Me.PauseDigitBox)
        Me.TabPage4.Controls.Add(Me.PauseTimeLabel)
        Me.TabPage4.Controls.Add(Me.PauseLabel)
        Me.TabPage4.Controls.Add(Me.PauseUnlockPasswordTextBox)
        Me.TabPage4.Controls.Add(Me.MainTouchPanelCheckBox)
        Me.TabPage4.Controls.Add(Me.SubDisplayEasyLabel)
        Me.TabPage4.Controls.Add(Me.SubDisplayProgLabel)
        Me.TabPage4.Controls.Add(Me.DisplayNumberLabel)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Location = New System.Drawing.Point(4, 34)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(976, 450)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "画面設定"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'PosPrinter3CheckBox
        '
        Me.PosPrinter3CheckBox.AutoSize = True
        Me.PosPrinter3CheckBox.Location = New System.Drawing.Point(458, 270)
        Me.PosPrinter3CheckBox.Name = "PosPrinter3CheckBox"
        Me.PosPrinter3CheckBox.Size = New System.Drawing.Size(127, 28)
        Me.PosPrinter3CheckBox.TabIndex = 144
        Me.PosPrinter3CheckBox.Text = "A４プリンタ"
        Me.PosPrinter3CheckBox.UseVisualStyleBackColor = True
        '
        'CashDrawer2CheckBox
        '
        Me.CashDrawer2CheckBox.AutoSize = True
        Me.CashDrawer2CheckBox.Location = New System.Drawing.Point(321, 338)
        Me.CashDrawer2CheckBox.Name = "CashDrawer2CheckBox"
        Me.CashDrawer2CheckBox.Size = New System.Drawing.Size(131, 28)
        Me.CashDrawer2CheckBox.TabIndex = 143
        Me.CashDrawer2CheckBox.Text = "ESC/POS"
        Me.CashDrawer2CheckBox.UseVisualStyleBackColor = True
        '
        'PosPrinter2CheckBox
        '
        Me.PosPrinter2CheckBox.AutoSize = True
        Me.PosPrinter2CheckBox.Location = New System.Drawing.Point(321, 270)
        Me.PosPrinter2CheckBox.Name = "PosPrinter2CheckBox"
        Me.PosPrinter2CheckBox.Size = New System.Drawing.Size(131, 28)
        Me.PosPrinter2CheckBox.TabIndex = 142
        Me.PosPrinter2CheckBox.Text = "ESC/POS"
        Me.PosPrinter2CheckBox.UseVisualStyleBackColor = True
        '
        'PrinterButtonLabel2
        '
        Me.PrinterButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PrinterButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrinterButtonLabel2.ButtonBackColor = -657931
        Me.PrinterButtonLabel2.Location = New System.Drawing.Point(945, 268)
        Me.PrinterButtonLabel2.LText = "▼"
        Me.PrinterButtonLabel2.LTextFontSize = 12.0!
        Me.PrinterButtonLabel2.Margin = New System.Windows.Forms.Padding(7445, 3072, 7445, 3072)
        Me.PrinterButtonLabel2.Name = "PrinterButtonLabel2"
        Me.PrinterButtonLabel2.RText = ""
        Me.PrinterButtonLabel2.Size = New System.Drawing.Size(26, 32)
        Me.PrinterButtonLabel2.TabIndex = 141
        Me.PrinterButtonLabel2.TabStop = False
        Me.PrinterButtonLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Printer23NameTextBox
        '
        Me.Printer23NameTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Printer23NameTextBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Printer23NameTextBox.Location = New System.Drawing.Point(591, 268)
        Me.Printer23NameTextBox.Name = "Printer23NameTextBox"
        Me.Printer23NameTextBox.Size = New System.Drawing.Size(351, 31)
        Me.Printer23NameTextBox.TabIndex = 140
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(3, 372)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(152, 28)
        Me.CheckBox2.TabIndex = 139
        Me.CheckBox2.Text = "オーダー使用"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(235, 133)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 12)
        Me.Label8.TabIndex = 137
        Me.Label8.Text = "（タッチレジとして使用）"
        '
        'SubDisplayPictureVideoButtonLabel
        '
        Me.SubDisplayPictureVideoButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SubDisplayPictureVideoButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SubDisplayPictureVideoButtonLabel.ButtonBackColor = -657931
        Me.SubDisplayPictureVideoButtonLabel.Location = New System.Drawing.Point(810, 174)
        Me.SubDisplayPictureVideoButtonLabel.LText = "優先実行"
        Me.SubDisplayPictureVideoButtonLabel.LTextFontSize = 10.0!
        Me.SubDisplayPictureVideoButtonLabel.Margin = New System.Windows.Forms.Padding(1586, 768, 1586, 768)
        Me.SubDisplayPictureVideoButtonLabel.Name = "SubDisplayPictureVideoButtonLabel"
        Me.SubDisplayPictureVideoButtonLabel.RText = ""
        Me.SubDisplayPictureVideoButtonLabel.Size = New System.Drawing.Size(71, 22)
        Me.SubDisplayPictureVideoButtonLabel.TabIndex = 136
        Me.SubDisplayPictureVideoButtonLabel.TabStop = False
        Me.SubDisplayPictureVideoButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SubDisplayPictureVideoButtonLabel.ToolTipText = "クリックするとプログラム版が有効となります"
        '
        'SubDisplayDefaultButtonLabel
        '
        Me.SubDisplayDefaultButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SubDisplayDefaultButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SubDisplayDefaultButtonLabel.ButtonBackColor = -657931
        Me.SubDisplayDefaultButtonLabel.Location = New System.Drawing.Point(893, 208)
        Me.SubDisplayDefaultButtonLabel.LText = "デフォルト"
        Me.SubDisplayDefaultButtonLabel.LTextFontSize = 10.0!
        Me.SubDisplayDefaultButtonLabel.Margin = New System.Windows.Forms.Padding(732, 384, 732, 384)
        Me.SubDisplayDefaultButtonLabel.Name = "SubDisplayDefaultButtonLabel"
        Me.SubDisplayDefaultButtonLabel.RText = ""
        Me.SubDisplayDefaultButtonLabel.Size = New System.Drawing.Size(73, 22)
        Me.SubDisplayDefaultButtonLabel.TabIndex = 132
        Me.SubDisplayDefaultButtonLabel.TabStop = False
        Me.SubDisplayDefaultButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SubDisplayDefaultButtonLabel.ToolTipText = "クリックすると簡易版が有効となります"
        '
        'SubDisplayOpenVideoButtonLabel
        '
        Me.SubDisplayOpenVideoButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SubDisplayOpenVideoButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SubDisplayOpenVideoButtonLabel.ButtonBackColor = -657931
        Me.SubDisplayOpenVideoButtonLabel.Location = New System.Drawing.Point(748, 220)
        Me.SubDisplayOpenVideoButtonLabel.LText = "動画フォルダを開く"
        Me.SubDisplayOpenVideoButtonLabel.LTextFontSize = 10.0!
        Me.SubDisplayOpenVideoButtonLabel.Margin = New System.Windows.Forms.Padding(338, 192, 338, 192)
        Me.SubDisplayOpenVideoButtonLabel.Name = "SubDisplayOpenVideoButtonLabel"
        Me.SubDisplayOpenVideoButtonLabel.RText = ""
        Me.SubDisplayOpenVideoButtonLabel.Size = New System.Drawing.Size(136, 22)
        Me.SubDisplayOpenVideoButtonLabel.TabIndex = 131
        Me.SubDisplayOpenVideoButtonLabel.TabStop = False
        Me.SubDisplayOpenVideoButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'SubDisplaySelectButtonLabel
        '
        Me.SubDisplaySelectButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SubDisplaySelectButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SubDisplaySelectButtonLabel.ButtonBackColor = -657931
        Me.SubDisplaySelectButtonLabel.Location = New System.Drawing.Point(893, 186)
        Me.SubDisplaySelectButtonLabel.LText = "画像選択"
        Me.SubDisplaySelectButtonLabel.LTextFontSize = 10.0!
        Me.SubDisplaySelectButtonLabel.Margin = New System.Windows.Forms.Padding(338, 192, 338, 192)
        Me.SubDisplaySelectButtonLabel.Name = "SubDisplaySelectButtonLabel"
        Me.SubDisplaySelectButtonLabel.RText = ""
        Me.SubDisplaySelectButtonLabel.Size = New System.Drawing.Size(73, 22)
        Me.SubDisplaySelectButtonLabel.TabIndex = 130
        Me.SubDisplaySelectButtonLabel.TabStop = False
        Me.SubDisplaySelectButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SubDisplaySelectButtonLabel.ToolTipText = "クリックすると画像選択画面が表示されます"
        '
        'SubDisplayOpenPictureButtonLabel
        '
        Me.SubDisplayOpenPictureButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SubDisplayOpenPictureButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SubDisplayOpenPictureButtonLabel.ButtonBackColor = -657931
        Me.SubDisplayOpenPictureButtonLabel.Location = New System.Drawing.Point(748, 196)
        Me.SubDisplayOpenPictureButtonLabel.LText = "画像フォルダを開く"
        Me.SubDisplayOpenPictureButtonLabel.LTextFontSize = 10.0!
        Me.SubDisplayOpenPictureButtonLabel.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.SubDisplayOpenPictureButtonLabel.Name = "SubDisplayOpenPictureButtonLabel"
        Me.SubDisplayOpenPictureButtonLabel.RText = ""
        Me.SubDisplayOpenPictureButtonLabel.Size = New System.Drawing.Size(136, 22)
        Me.SubDisplayOpenPictureButtonLabel.TabIndex = 129
        Me.SubDisplayOpenPictureButtonLabel.TabStop = False
        Me.SubDisplayOpenPictureButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'SubDisplaySizeBox
        '
        Me.SubDisplaySizeBox.AllowString = "0123456789"
        Me.SubDisplaySizeBox.Format = "0"
        Me.SubDisplaySizeBox.Location = New System.Drawing.Point(507, 200)
        Me.SubDisplaySizeBox.Margin = New System.Windows.Forms.Padding(7445, 3072, 7445, 3072)
        Me.SubDisplaySizeBox.Name = "SubDisplaySizeBox"
        Me.SubDisplaySizeBox.Size = New System.Drawing.Size(113, 32)
        Me.SubDisplaySizeBox.TabIndex = 116
        Me.SubDisplaySizeBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SubDisplaySizeBox.TextFontSize = 18.0!
        Me.SubDisplaySizeBox.ToolTipCaption = ""
        Me.SubDisplaySizeBox.Value = "0"
        '
        'SubDisplaySecBox
        '
        Me.SubDisplaySecBox.AllowString = "0123456789"
        Me.SubDisplaySecBox.Format = "0"
        Me.SubDisplaySecBox.Location = New System.Drawing.Point(628, 200)
        Me.SubDisplaySecBox.Margin = New System.Windows.Forms.Padding(7445, 3072, 7445, 3072)
        Me.SubDisplaySecBox.Name = "SubDisplaySecBox"
        Me.SubDisplaySecBox.Size = New System.Drawing.Size(113, 32)
        Me.SubDisplaySecBox.TabIndex = 115
        Me.SubDisplaySecBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SubDisplaySecBox.TextFontSize = 18.0!
        Me.SubDisplaySecBox.ToolTipCaption = ""
        Me.SubDisplaySecBox.Value = "0"
        '
        'SubDisplaySpanLabel
        '
        Me.SubDisplaySpanLabel.AutoSize = True
        Me.SubDisplaySpanLabel.BackColor = System.Drawing.Color.LightGray
        Me.SubDisplaySpanLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SubDisplaySpanLabel.Location = New System.Drawing.Point(627, 185)
        Me.SubDisplaySpanLabel.Name = "SubDisplaySpanLabel"
        Me.SubDisplaySpanLabel.Size = New System.Drawing.Size(77, 60)
        Me.SubDisplaySpanLabel.TabIndex = 120
        Me.SubDisplaySpanLabel.Text = "画像切替間隔" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1～100秒"
        '
        'SubDisplaySizeLabel
        '
        Me.SubDisplaySizeLabel.BackColor = System.Drawing.Color.LightGray
        Me.SubDisplaySizeLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SubDisplaySizeLabel.Location = New System.Drawing.Point(506, 185)
        Me.SubDisplaySizeLabel.Name = "SubDisplaySizeLabel"
        Me.SubDisplaySizeLabel.Size = New System.Drawing.Size(116, 72)
        Me.SubDisplaySizeLabel.TabIndex = 119
        Me.SubDisplaySizeLabel.Text = "金額表示サイズ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0:極小, 1:小, 2:中," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3:大, 4:特大"
        '
        'SubDisplayPosBox
        '
        Me.SubDisplayPosBox.AllowString = "0123456789"
        Me.SubDisplayPosBox.Format = "0"
        Me.SubDisplayPosBox.Location = New System.Drawing.Point(377, 200)
        Me.SubDisplayPosBox.Margin = New System.Windows.Forms.Padding(3436, 1536, 3436, 1536)
        Me.SubDisplayPosBox.Name = "SubDisplayPosBox"
        Me.SubDisplayPosBox.Size = New System.Drawing.Size(113, 32)
        Me.SubDisplayPosBox.TabIndex = 112
        Me.SubDisplayPosBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SubDisplayPosBox.TextFontSize = 18.0!
        Me.SubDisplayPosBox.ToolTipCaption = ""
        Me.SubDisplayPosBox.Value = "0"
        '
        'SubDisplayPosLabel
        '
        Me.SubDisplayPosLabel.AutoSize = True
        Me.SubDisplayPosLabel.BackColor = System.Drawing.Color.LightGray
        Me.SubDisplayPosLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SubDisplayPosLabel.Location = New System.Drawing.Point(375, 185)
        Me.SubDisplayPosLabel.Name = "SubDisplayPosLabel"
        Me.SubDisplayPosLabel.Size = New System.Drawing.Size(125, 72)
        Me.SubDisplayPosLabel.TabIndex = 117
        Me.SubDisplayPosLabel.Text = "金額表示位置" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0:真ん中, 1:右下, 2:右上," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3:左下, 4:左上"
        '
        'TouchPanelLocBox
        '
        Me.TouchPanelLocBox.AllowString = "0123456789"
        Me.TouchPanelLocBox.Format = "0"
        Me.TouchPanelLocBox.Location = New System.Drawing.Point(245, 164)
        Me.TouchPanelLocBox.Margin = New System.Windows.Forms.Padding(3436, 1536, 3436, 1536)
        Me.TouchPanelLocBox.Name = "TouchPanelLocBox"
        Me.TouchPanelLocBox.Size = New System.Drawing.Size(117, 32)
        Me.TouchPanelLocBox.TabIndex = 114
        Me.TouchPanelLocBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TouchPanelLocBox.TextFontSize = 18.0!
        Me.TouchPanelLocBox.ToolTipCaption = ""
        Me.TouchPanelLocBox.Value = "0"
        '
        'SubDisplayLocBox
        '
        Me.SubDisplayLocBox.AllowString = "0123456789"
        Me.SubDisplayLocBox.Format = "0"
        Me.SubDisplayLocBox.Location = New System.Drawing.Point(245, 200)
        Me.SubDisplayLocBox.Margin = New System.Windows.Forms.Padding(3436, 1536, 3436, 1536)
        Me.SubDisplayLocBox.Name = "SubDisplayLocBox"
        Me.SubDisplayLocBox.Size = New System.Drawing.Size(117, 32)
        Me.SubDisplayLocBox.TabIndex = 113
        Me.SubDisplayLocBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SubDisplayLocBox.TextFontSize = 18.0!
        Me.SubDisplayLocBox.ToolTipCaption = ""
        Me.SubDisplayLocBox.Value = "0"
        '
        'PosPrinter1CheckBox
        '
        Me.PosPrinter1CheckBox.AutoSize = True
        Me.PosPrinter1CheckBox.Location = New System.Drawing.Point(3, 270)
        Me.PosPrinter1CheckBox.Name = "PosPrinter1CheckBox"
        Me.PosPrinter1CheckBox.Size = New System.Drawing.Size(296, 28)
        Me.PosPrinter1CheckBox.TabIndex = 111
        Me.PosPrinter1CheckBox.Text = "レシートプリンタ(OPOS)使用"
        Me.PosPrinter1CheckBox.UseVisualStyleBackColor = True
        '
        'CashDrawer1CheckBox
        '
        Me.CashDrawer1CheckBox.AutoSize = True
        Me.CashDrawer1CheckBox.Location = New System.Drawing.Point(3, 338)
        Me.CashDrawer1CheckBox.Name = "CashDrawer1CheckBox"
        Me.CashDrawer1CheckBox.Size = New System.Drawing.Size(312, 28)
        Me.CashDrawer1CheckBox.TabIndex = 110
        Me.CashDrawer1CheckBox.Text = "キャッシュドロワー(OPOS)使用"
        Me.CashDrawer1CheckBox.UseVisualStyleBackColor = True
        '
        'LineDisplayCheckBox
        '
        Me.LineDisplayCheckBox.AutoSize = True
        Me.LineDisplayCheckBox.Location = New System.Drawing.Point(3, 304)
        Me.LineDisplayCheckBox.Name = "LineDisplayCheckBox"
        Me.LineDisplayCheckBox.Size = New System.Drawing.Size(405, 28)
        Me.LineDisplayCheckBox.TabIndex = 109
        Me.LineDisplayCheckBox.Text = "ラインディスプレー（値段表示画面）使用"
        Me.LineDisplayCheckBox.UseVisualStyleBackColor = True
        '
        'SubDisplayCheckBox
        '
        Me.SubDisplayCheckBox.AutoSize = True
        Me.SubDisplayCheckBox.Location = New System.Drawing.Point(3, 202)
        Me.SubDisplayCheckBox.Name = "SubDisplayCheckBox"
        Me.SubDisplayCheckBox.Size = New System.Drawing.Size(168, 28)
        Me.SubDisplayCheckBox.TabIndex = 108
        Me.SubDisplayCheckBox.Text = "サブモニタ使用"
        Me.SubDisplayCheckBox.UseVisualStyleBackColor = True
        '
        'SubTouchPanelCheckBox
        '
        Me.SubTouchPanelCheckBox.AutoSize = True
        Me.SubTouchPanelCheckBox.Location = New System.Drawing.Point(3, 168)
        Me.SubTouchPanelCheckBox.Name = "SubTouchPanelCheckBox"
        Me.SubTouchPanelCheckBox.Size = New System.Drawing.Size(225, 28)
        Me.SubTouchPanelCheckBox.TabIndex = 107
        Me.SubTouchPanelCheckBox.Text = "サブタッチパネル使用"
        Me.SubTouchPanelCheckBox.UseVisualStyleBackColor = True
        '
        'DefaultLeftDigitBox
        '
        Me.DefaultLeftDigitBox.AllowString = "0123456789"
        Me.DefaultLeftDigitBox.Format = "0"
        Me.DefaultLeftDigitBox.Location = New System.Drawing.Point(141, 88)
        Me.DefaultLeftDigitBox.Margin = New System.Windows.Forms.Padding(1586, 768, 1586, 768)
        Me.DefaultLeftDigitBox.Name = "DefaultLeftDigitBox"
        Me.DefaultLeftDigitBox.Size = New System.Drawing.Size(117, 32)
        Me.DefaultLeftDigitBox.TabIndex = 106
        Me.DefaultLeftDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DefaultLeftDigitBox.TextFontSize = 18.0!
        Me.DefaultLeftDigitBox.ToolTipCaption = ""
        Me.DefaultLeftDigitBox.Value = "0"
        '
        'DefaultTopDigitBox
        '
        Me.DefaultTopDigitBox.AllowString = "0123456789"
        Me.DefaultTopDigitBox.Format = "0"
        Me.DefaultTopDigitBox.Location = New System.Drawing.Point(262, 88)
        Me.DefaultTopDigitBox.Margin = New System.Windows.Forms.Padding(1586, 768, 1586, 768)
        Me.DefaultTopDigitBox.Name = "DefaultTopDigitBox"
        Me.DefaultTopDigitBox.Size = New System.Drawing.Size(117, 32)
        Me.DefaultTopDigitBox.TabIndex = 105
        Me.DefaultTopDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DefaultTopDigitBox.TextFontSize = 18.0!
        Me.DefaultTopDigitBox.ToolTipCaption = ""
        Me.DefaultTopDigitBox.Value = "0"
        '
        'DefaultHeightDigitBox
        '
        Me.DefaultHeightDigitBox.AllowString = "0123456789"
        Me.DefaultHeightDigitBox.Format = "0"
        Me.DefaultHeightDigitBox.Location = New System.Drawing.Point(507, 88)
        Me.DefaultHeightDigitBox.Margin = New System.Windows.Forms.Padding(1586, 768, 1586, 768)
        Me.DefaultHeightDigitBox.Name = "DefaultHeightDigitBox"
        Me.DefaultHeightDigitBox.SelectionLength = 4
        Me.DefaultHeightDigitBox.Size = New System.Drawing.Size(117, 32)
        Me.DefaultHeightDigitBox.TabIndex = 104
        Me.DefaultHeightDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DefaultHeightDigitBox.TextFontSize = 18.0!
        Me.DefaultHeightDigitBox.ToolTipCaption = ""
        Me.DefaultHeightDigitBox.Value = "1024"
        '
        'DefaultWidthDigitBox
        '
        Me.DefaultWidthDigitBox.AllowString = "0123456789"
        Me.DefaultWidthDigitBox.Format = "0"
        Me.DefaultWidthDigitBox.Location = New System.Drawing.Point(386, 88)
        Me.DefaultWidthDigitBox.Margin = New System.Windows.Forms.Padding(732, 384, 732, 384)
        Me.DefaultWidthDigitBox.Name = "DefaultWidthDigitBox"
        Me.DefaultWidthDigitBox.SelectionLength = 3
        Me.DefaultWidthDigitBox.Size = New System.Drawing.Size(117, 32)
        Me.DefaultWidthDigitBox.TabIndex = 103
        Me.DefaultWidthDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DefaultWidthDigitBox.TextFontSize = 18.0!
        Me.DefaultWidthDigitBox.ToolTipCaption = ""
        Me.DefaultWidthDigitBox.Value = "768"
        '
        'LeftDigitBox
        '
        Me.LeftDigitBox.AllowString = "0123456789"
        Me.LeftDigitBox.Format = "0"
        Me.LeftDigitBox.Location = New System.Drawing.Point(141, 42)
        Me.LeftDigitBox.Margin = New System.Windows.Forms.Padding(732, 384, 732, 384)
        Me.LeftDigitBox.Name = "LeftDigitBox"
        Me.LeftDigitBox.Size = New System.Drawing.Size(117, 32)
        Me.LeftDigitBox.TabIndex = 102
        Me.LeftDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LeftDigitBox.TextFontSize = 18.0!
        Me.LeftDigitBox.ToolTipCaption = ""
        Me.LeftDigitBox.Value = "0"
        '
        'TopDigitBox
        '
        Me.TopDigitBox.AllowString = "0123456789"
        Me.TopDigitBox.Format = "0"
        Me.TopDigitBox.Location = New System.Drawing.Point(262, 42)
        Me.TopDigitBox.Margin = New System.Windows.Forms.Padding(732, 384, 732, 384)
        Me.TopDigitBox.Name = "TopDigitBox"
        Me.TopDigitBox.Size = New System.Drawing.Size(117, 32)
        Me.TopDigitBox.TabIndex = 101
        Me.TopDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TopDigitBox.TextFontSize = 18.0!
        Me.TopDigitBox.ToolTipCaption = ""
        Me.TopDigitBox.Value = "0"
        '
        'HeightDigitBox
        '
        Me.HeightDigitBox.AllowString = "0123456789"
        Me.HeightDigitBox.Format = "0"
        Me.HeightDigitBox.Location = New System.Drawing.Point(507, 42)
        Me.HeightDigitBox.Margin = New System.Windows.Forms.Padding(732, 384, 732, 384)
        Me.HeightDigitBox.Name = "HeightDigitBox"
        Me.HeightDigitBox.SelectionLength = 4
        Me.HeightDigitBox.Size = New System.Drawing.Size(117, 32)
        Me.HeightDigitBox.TabIndex = 100
        Me.HeightDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HeightDigitBox.TextFontSize = 18.0!
        Me.HeightDigitBox.ToolTipCaption = ""
        Me.HeightDigitBox.Value = "1024"
        '
        'WidthDigitBox
        '
        Me.WidthDigitBox.AllowString = "0123456789"
        Me.WidthDigitBox.Format = "0"
        Me.WidthDigitBox.Location = New System.Drawing.Point(386, 42)
        Me.WidthDigitBox.Margin = New System.Windows.Forms.Padding(338, 192, 338, 192)
        Me.WidthDigitBox.Name = "WidthDigitBox"
        Me.WidthDigitBox.SelectionLength = 3
        Me.WidthDigitBox.Size = New System.Drawing.Size(117, 32)
        Me.WidthDigitBox.TabIndex = 99
        Me.WidthDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.WidthDigitBox.TextFontSize = 18.0!
        Me.WidthDigitBox.ToolTipCaption = ""
        Me.WidthDigitBox.Value = "768"
        '
        'WindowConfigCheckBox
        '
        Me.WindowConfigCheckBox.AutoSize = True
        Me.WindowConfigCheckBox.Location = New System.Drawing.Point(3, 91)
        Me.WindowConfigCheckBox.Name = "WindowConfigCheckBox"
        Me.WindowConfigCheckBox.Size = New System.Drawing.Size(139, 28)
        Me.WindowConfigCheckBox.TabIndex = 98
        Me.WindowConfigCheckBox.Text = "レジ用画面"
        Me.WindowConfigCheckBox.UseVisualStyleBackColor = True
        '
        'PauseDigitBox
        '
        Me.PauseDigitBox.AllowString = "0123456789"
        Me.PauseDigitBox.Format = "0"
        Me.PauseDigitBox.Location = New System.Drawing.Point(745, 4)
        Me.PauseDigitBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.PauseDigitBox.Name = "PauseDigitBox"
        Me.PauseDigitBox.SelectionLength = 4
        Me.PauseDigitBox.Size = New System.Drawing.Size(124, 32)
        Me.PauseDigitBox.TabIndex = 93
        Me.PauseDigitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PauseDigitBox.TextFontSize = 18.0!
        Me.PauseDigitBox.ToolTipCaption = ""
        Me.PauseDigitBox.Value = "5678"
        '
        'PauseTimeLabel
        '
        Me.PauseTimeLabel.AutoSize = True
        Me.PauseTimeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PauseTimeLabel.Location = New System.Drawing.Point(543, 6)
        Me.PauseTimeLabel.Name = "PauseTimeLabel"
        Me.PauseTimeLabel.Size = New System.Drawing.Size(370, 24)
        Me.PauseTimeLabel.TabIndex = 96
        Me.PauseTimeLabel.Text = "休止画面起動まで　　　　　　秒"
        '
        'PauseLabel
        '
        Me.PauseLabel.AutoSize = True
        Me.PauseLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PauseLabel.Location = New System.Drawing.Point(3, 6)
        Me.PauseLabel.Name = "PauseLabel"
        Me.PauseLabel.Size = New System.Drawing.Size(274, 24)
        Me.PauseLabel.TabIndex = 95
        Me.PauseLabel.Text = "休止画面解除パスワード"
        '
        'PauseUnlockPasswordTextBox
        '
        Me.PauseUnlockPasswordTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PauseUnlockPasswordTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.PauseUnlockPasswordTextBox.Location = New System.Drawing.Point(282, 3)
        Me.PauseUnlockPasswordTextBox.Name = "PauseUnlockPasswordTextBox"
        Me.PauseUnlockPasswordTextBox.Size = New System.Drawing.Size(255, 31)
        Me.PauseUnlockPasswordTextBox.TabIndex = 94
        '
        'MainTouchPanelCheckBox
        '
        Me.MainTouchPanelCheckBox.AutoSize = True
        Me.MainTouchPanelCheckBox.Location = New System.Drawing.Point(3, 125)
        Me.MainTouchPanelCheckBox.Name = "MainTouchPanelCheckBox"
        Me.MainTouchPanelCheckBox.Size = New System.Drawing.Size(239, 28)
        Me.MainTouchPanelCheckBox.TabIndex = 133
        Me.MainTouchPanelCheckBox.Text = "メインタッチパネル使用"
        Me.MainTouchPanelCheckBox.UseVisualStyleBackColor = True
        '
        'SubDisplayEasyLabel
        '
        Me.SubDisplayEasyLabel.BackColor = System.Drawing.Color.Gainsboro
        Me.SubDisplayEasyLabel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SubDisplayEasyLabel.Location = New System.Drawing.Point(891, 168)
        Me.SubDisplayEasyLabel.Name = "SubDisplayEasyLabel"
        Me.SubDisplayEasyLabel.Size = New System.Drawing.Size(79, 65)
        Me.SubDisplayEasyLabel.TabIndex = 134
        Me.SubDisplayEasyLabel.Text = "簡易版"
        Me.SubDisplayEasyLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SubDisplayProgLabel
        '
        Me.SubDisplayProgLabel.BackColor = System.Drawing.Color.LightGray
        Me.SubDisplayProgLabel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SubDisplayProgLabel.Location = New System.Drawing.Point(626, 168)
        Me.SubDisplayProgLabel.Name = "SubDisplayProgLabel"
        Me.SubDisplayProgLabel.Size = New System.Drawing.Size(260, 77)
        Me.SubDisplayProgLabel.TabIndex = 135
        Me.SubDisplayProgLabel.Text = "ファイル設定"
        Me.SubDisplayProgLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DisplayNumberLabel
        '
        Me.DisplayNumberLabel.BackColor = System.Drawing.Color.LightGray
        Me.DisplayNumberLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DisplayNumberLabel.Location = New System.Drawing.Point(242, 150)
        Me.DisplayNumberLabel.Name = "DisplayNumberLabel"
        Me.DisplayNumberLabel.Size = New System.Drawing.Size(124, 83)
        Me.DisplayNumberLabel.TabIndex = 118
        Me.DisplayNumberLabel.Text = "ディスプレー番号"
        Me.DisplayNumberLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.MediumBlue
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 232)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(971, 3)
        Me.Label9.TabIndex = 138
        Me.Label9.Text = " "
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.Transparent
        Me.TabPage5.Controls.Add(Me.Label13)
        Me.TabPage5.Controls.Add(Me.CostTaxConfigDefaultComboBox)
        Me.TabPage5.Controls.Add(Me.Label12)
        Me.TabPage5.Controls.Add(Me.PriceTaxConfigDefaultComboBox)
        Me.TabPage5.Controls.Add(Me.PrePluBox)
        Me.TabPage5.Location = New System.Drawing.Point(4, 34)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(976, 450)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "マスタ"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(106, 24)
        Me.Label13.TabIndex = 168
        Me.Label13.Text = "仕入税種"
        '
        'CostTaxConfigDefaultComboBox
        '
        Me.CostTaxConfigDefaultComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.CostTaxConfigDefaultComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CostTaxConfigDefaultComboBox.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CostTaxConfigDefaultComboBox.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CostTaxConfigDefaultComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CostTaxConfigDefaultComboBox.Items.AddRange(New Object() {"非課税", "外税", "内税"})
        Me.CostTaxConfigDefaultComboBox.Location = New System.Drawing.Point(115, 9)
        Me.CostTaxConfigDefaultComboBox.Name = "CostTaxConfigDefaultComboBox"
        Me.CostTaxConfigDefaultComboBox.Size = New System.Drawing.Size(139, 29)
        Me.CostTaxConfigDefaultComboBox.TabIndex = 167
        Me.ToolTip1.SetToolTip(Me.CostTaxConfigDefaultComboBox, "税種は共通となります。一店舗変更が全店変更となります。")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 44)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(106, 24)
        Me.Label12.TabIndex = 166
        Me.Label12.Text = "販売税種"
        '
        'PriceTaxConfigDefaultComboBox
        '
        Me.PriceTaxConfigDefaultComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.PriceTaxConfigDefaultComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PriceTaxConfigDefaultComboBox.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.PriceTaxConfigDefaultComboBox.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PriceTaxConfigDefaultComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PriceTaxConfigDefaultComboBox.Items.AddRange(New Object() {"非課税", "外税", "内税"})
        Me.PriceTaxConfigDefaultComboBox.Location = New System.Drawing.Point(115, 44)
        Me.PriceTaxConfigDefaultComboBox.Name = "PriceTaxConfigDefaultComboBox"
        Me.PriceTaxConfigDefaultComboBox.Size = New System.Drawing.Size(139, 29)
        Me.PriceTaxConfigDefaultComboBox.TabIndex = 165
        Me.ToolTip1.SetToolTip(Me.PriceTaxConfigDefaultComboBox, "税種は共通となります。一店舗変更が全店変更となります。")
        '
        'PrePluBox
        '
        Me.PrePluBox.AllowString = "0123456789"
        Me.PrePluBox.Figure = "8"
        Me.PrePluBox.Format = "0"
        Me.PrePluBox.Location = New System.Drawing.Point(115, 76)
        Me.PrePluBox.Margin = New System.Windows.Forms.Padding(156, 96, 156, 96)
        Me.PrePluBox.Name = "PrePluBox"
        Me.PrePluBox.SelectionLength = 2
        Me.PrePluBox.Size = New System.Drawing.Size(138, 31)
        Me.PrePluBox.TabIndex = 62
        Me.PrePluBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PrePluBox.TextFontSize = 18.0!
        Me.PrePluBox.ToolTipCaption = ""
        Me.PrePluBox.Value = "21"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"値引", "割引", "税抜値引", "税抜割引"})
        Me.ComboBox6.Location = New System.Drawing.Point(492, 306)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(167, 32)
        Me.ComboBox6.TabIndex = 171
        '
        'ConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 733)
        Me.Controls.Add(Me.TabControl1)
        Me.F10Text = "登録"
        Me.F12Text = "閉じる"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ConfigForm"
        Me.Text = "設定画面"
        Me.Title = "設定画面"
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
