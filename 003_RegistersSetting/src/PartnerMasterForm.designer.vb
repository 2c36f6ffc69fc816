<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PartnerMasterForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PartnerMasterForm))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.NameBox = New System.Windows.Forms.TextBox
        Me.CodeBox = New DigitTextBox
        Me.CodeLabel = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.NameLabel = New System.Windows.Forms.Label
        Me.PhoneBox = New DigitTextBox
        Me.PhoneLabel = New System.Windows.Forms.Label
        Me.EmailLabel = New System.Windows.Forms.Label
        Me.EmailBox = New System.Windows.Forms.TextBox
        Me.AddressBox2 = New System.Windows.Forms.TextBox
        Me.AddressLabel = New System.Windows.Forms.Label
        Me.AddressBox1 = New System.Windows.Forms.TextBox
        Me.PostLabel = New System.Windows.Forms.Label
        Me.PostBox = New DigitTextBox
        Me.PayDayBox = New DigitTextBox
        Me.PayDayLabel = New System.Windows.Forms.Label
        Me.KanaLabel = New System.Windows.Forms.Label
        Me.KanaBox = New System.Windows.Forms.TextBox
        Me.AddressBox3 = New System.Windows.Forms.TextBox
        Me.FaxBox = New DigitTextBox
        Me.FaxLabel = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.StoreCodeBox = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.RoundingBox = New System.Windows.Forms.ComboBox
        Me.TaxCalcBox = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TaxConfigBox = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "得意先登録画面"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'NameBox
        '
        Me.NameBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NameBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.NameBox.Location = New System.Drawing.Point(214, 182)
        Me.NameBox.Name = "NameBox"
        Me.NameBox.Size = New System.Drawing.Size(781, 31)
        Me.NameBox.TabIndex = 2
        '
        'CodeBox
        '
        Me.CodeBox.AllowString = "0123456789"
        Me.CodeBox.Figure = "8"
        Me.CodeBox.Format = " 0"
        Me.CodeBox.Location = New System.Drawing.Point(214, 150)
        Me.CodeBox.Margin = New System.Windows.Forms.Padding(15, 12, 15, 12)
        Me.CodeBox.Name = "CodeBox"
        Me.CodeBox.SelectionLength = 0
        Me.CodeBox.Size = New System.Drawing.Size(150, 31)
        Me.CodeBox.TabIndex = 1
        Me.CodeBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CodeBox.TextFontSize = 18.0!
        Me.CodeBox.ToolTipCaption = ""
        Me.CodeBox.Value = ""
        '
        'CodeLabel
        '
        Me.CodeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CodeLabel.Location = New System.Drawing.Point(12, 153)
        Me.CodeLabel.Name = "CodeLabel"
        Me.CodeLabel.Size = New System.Drawing.Size(202, 24)
        Me.CodeLabel.TabIndex = 1
        Me.CodeLabel.Text = "得意先コード"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(366, 154)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(83, 24)
        Me.Label16.TabIndex = 140
        Me.Label16.Text = ".で検索"
        '
        'NameLabel
        '
        Me.NameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NameLabel.Location = New System.Drawing.Point(12, 185)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(202, 24)
        Me.NameLabel.TabIndex = 2
        Me.NameLabel.Text = "得意先名称"
        '
        'PhoneBox
        '
        Me.PhoneBox.AllowString = "0123456789-()"
        Me.PhoneBox.Format = "0-"
        Me.PhoneBox.Location = New System.Drawing.Point(214, 374)
        Me.PhoneBox.Name = "PhoneBox"
        Me.PhoneBox.SelectionLength = 0
        Me.PhoneBox.Size = New System.Drawing.Size(183, 31)
        Me.PhoneBox.TabIndex = 8
        Me.PhoneBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PhoneBox.TextFontSize = 18.0!
        Me.PhoneBox.ToolTipCaption = ""
        Me.PhoneBox.Value = ""
        '
        'PhoneLabel
        '
        Me.PhoneLabel.AutoSize = True
        Me.PhoneLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PhoneLabel.Location = New System.Drawing.Point(12, 377)
        Me.PhoneLabel.Name = "PhoneLabel"
        Me.PhoneLabel.Size = New System.Drawing.Size(310, 24)
        Me.PhoneLabel.TabIndex = 8
        Me.PhoneLabel.Text = "電話番号                 "
        '
        'EmailLabel
        '
        Me.EmailLabel.AutoSize = True
        Me.EmailLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EmailLabel.Location = New System.Drawing.Point(12, 442)
        Me.EmailLabel.Name = "EmailLabel"
        Me.EmailLabel.Size = New System.Drawing.Size(106, 24)
        Me.EmailLabel.TabIndex = 10
        Me.EmailLabel.Text = "Ｅメール"
        '
        'EmailBox
        '
        Me.EmailBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EmailBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.EmailBox.Location = New System.Drawing.Point(214, 438)
        Me.EmailBox.Name = "EmailBox"
        Me.EmailBox.Size = New System.Drawing.Size(781, 31)
        Me.EmailBox.TabIndex = 10
        '
        'AddressBox2
        '
        Me.AddressBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddressBox2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.AddressBox2.Location = New System.Drawing.Point(214, 310)
        Me.AddressBox2.Name = "AddressBox2"
        Me.AddressBox2.Size = New System.Drawing.Size(464, 31)
        Me.AddressBox2.TabIndex = 6
        '
        'AddressLabel
        '
        Me.AddressLabel.AutoSize = True
        Me.AddressLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddressLabel.Location = New System.Drawing.Point(12, 281)
        Me.AddressLabel.Name = "AddressLabel"
        Me.AddressLabel.Size = New System.Drawing.Size(106, 24)
        Me.AddressLabel.TabIndex = 5
        Me.AddressLabel.Text = "住    所"
        '
        'AddressBox1
        '
        Me.AddressBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddressBox1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.AddressBox1.Location = New System.Drawing.Point(214, 278)
        Me.AddressBox1.Name = "AddressBox1"
        Me.AddressBox1.Size = New System.Drawing.Size(464, 31)
        Me.AddressBox1.TabIndex = 5
        '
        'PostLabel
        '
        Me.PostLabel.AutoSize = True
        Me.PostLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PostLabel.Location = New System.Drawing.Point(12, 249)
        Me.PostLabel.Name = "PostLabel"
        Me.PostLabel.Size = New System.Drawing.Size(106, 24)
        Me.PostLabel.TabIndex = 4
        Me.PostLabel.Text = "郵便番号"
        '
        'PostBox
        '
        Me.PostBox.AllowString = "0123456789-"
        Me.PostBox.Format = "#-#"
        Me.PostBox.Location = New System.Drawing.Point(214, 246)
        Me.PostBox.Name = "PostBox"
        Me.PostBox.SelectionLength = 0
        Me.PostBox.Size = New System.Drawing.Size(122, 31)
        Me.PostBox.TabIndex = 4
        Me.PostBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PostBox.TextFontSize = 18.0!
        Me.PostBox.ToolTipCaption = ""
        Me.PostBox.Value = ""
        '
        'PayDayBox
        '
        Me.PayDayBox.AllowString = "0123456789"
        Me.PayDayBox.Figure = "2"
        Me.PayDayBox.Format = "0"
        Me.PayDayBox.Location = New System.Drawing.Point(214, 470)
        Me.PayDayBox.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.PayDayBox.Name = "PayDayBox"
        Me.PayDayBox.SelectionLength = 0
        Me.PayDayBox.Size = New System.Drawing.Size(119, 31)
        Me.PayDayBox.TabIndex = 11
        Me.PayDayBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PayDayBox.TextFontSize = 18.0!
        Me.PayDayBox.ToolTipCaption = ""
        Me.PayDayBox.Value = ""
        '
        'PayDayLabel
        '
        Me.PayDayLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PayDayLabel.Location = New System.Drawing.Point(12, 473)
        Me.PayDayLabel.Name = "PayDayLabel"
        Me.PayDayLabel.Size = New System.Drawing.Size(131, 24)
        Me.PayDayLabel.TabIndex = 11
        Me.PayDayLabel.Text = "締日タイプ"
        '
        'KanaLabel
        '
        Me.KanaLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KanaLabel.Location = New System.Drawing.Point(12, 217)
        Me.KanaLabel.Name = "KanaLabel"
        Me.KanaLabel.Size = New System.Drawing.Size(140, 24)
        Me.KanaLabel.TabIndex = 3
        Me.KanaLabel.Text = "　　　ｶﾅ"
        '
        'KanaBox
        '
        Me.KanaBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KanaBox.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.KanaBox.Location = New System.Drawing.Point(214, 214)
        Me.KanaBox.Name = "KanaBox"
        Me.KanaBox.Size = New System.Drawing.Size(369, 31)
        Me.KanaBox.TabIndex = 3
        '
        'AddressBox3
        '
        Me.AddressBox3.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddressBox3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.AddressBox3.Location = New System.Drawing.Point(214, 342)
        Me.AddressBox3.Name = "AddressBox3"
        Me.AddressBox3.Size = New System.Drawing.Size(464, 31)
        Me.AddressBox3.TabIndex = 7
        Me.AddressBox3.Visible = False
        '
        'FaxBox
        '
        Me.FaxBox.AllowString = "0123456789-()"
        Me.FaxBox.Format = "0-"
        Me.FaxBox.Location = New System.Drawing.Point(214, 406)
        Me.FaxBox.Name = "FaxBox"
        Me.FaxBox.SelectionLength = 0
        Me.FaxBox.Size = New System.Drawing.Size(183, 31)
        Me.FaxBox.TabIndex = 9
        Me.FaxBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FaxBox.TextFontSize = 18.0!
        Me.FaxBox.ToolTipCaption = ""
        Me.FaxBox.Value = ""
        '
        'FaxLabel
        '
        Me.FaxLabel.AutoSize = True
        Me.FaxLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FaxLabel.Location = New System.Drawing.Point(12, 409)
        Me.FaxLabel.Name = "FaxLabel"
        Me.FaxLabel.Size = New System.Drawing.Size(382, 24)
        Me.FaxLabel.TabIndex = 9
        Me.FaxLabel.Text = "ファックス番号                 "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(335, 474)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 24)
        Me.Label1.TabIndex = 141
        Me.Label1.Text = "日付：1-31" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "月末：33"
        '
        'StoreCodeBox
        '
        Me.StoreCodeBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StoreCodeBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StoreCodeBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StoreCodeBox.FormattingEnabled = True
        Me.StoreCodeBox.Location = New System.Drawing.Point(214, 117)
        Me.StoreCodeBox.Name = "StoreCodeBox"
        Me.StoreCodeBox.Size = New System.Drawing.Size(251, 32)
        Me.StoreCodeBox.TabIndex = 142
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(202, 24)
        Me.Label2.TabIndex = 143
        Me.Label2.Text = "店舗コード"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 507)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(131, 24)
        Me.Label3.TabIndex = 144
        Me.Label3.Text = "端数処理"
        '
        'RoundingBox
        '
        Me.RoundingBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RoundingBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RoundingBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RoundingBox.FormattingEnabled = True
        Me.RoundingBox.Items.AddRange(New Object() {"四捨五入", "切捨", "切上"})
        Me.RoundingBox.Location = New System.Drawing.Point(214, 502)
        Me.RoundingBox.Name = "RoundingBox"
        Me.RoundingBox.Size = New System.Drawing.Size(121, 32)
        Me.RoundingBox.TabIndex = 145
        '
        'TaxCalcBox
        '
        Me.TaxCalcBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TaxCalcBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TaxCalcBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TaxCalcBox.FormattingEnabled = True
        Me.TaxCalcBox.Items.AddRange(New Object() {"伝票", "請求書"})
        Me.TaxCalcBox.Location = New System.Drawing.Point(214, 535)
        Me.TaxCalcBox.Name = "TaxCalcBox"
        Me.TaxCalcBox.Size = New System.Drawing.Size(121, 32)
        Me.TaxCalcBox.TabIndex = 146
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 538)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(131, 24)
        Me.Label4.TabIndex = 147
        Me.Label4.Text = "税計算方法"
        '
        'TaxConfigBox
        '
        Me.TaxConfigBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TaxConfigBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TaxConfigBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TaxConfigBox.FormattingEnabled = True
        Me.TaxConfigBox.Items.AddRange(New Object() {"非課税", "外税", "内税"})
        Me.TaxConfigBox.Location = New System.Drawing.Point(214, 568)
        Me.TaxConfigBox.Name = "TaxConfigBox"
        Me.TaxConfigBox.Size = New System.Drawing.Size(92, 32)
        Me.TaxConfigBox.TabIndex = 148
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 571)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(131, 24)
        Me.Label5.TabIndex = 149
        Me.Label5.Text = "初期税種"
        '
        'PartnerMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TaxConfigBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TaxCalcBox)
        Me.Controls.Add(Me.RoundingBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.StoreCodeBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FaxBox)
        Me.Controls.Add(Me.FaxLabel)
        Me.Controls.Add(Me.AddressBox3)
        Me.Controls.Add(Me.KanaLabel)
        Me.Controls.Add(Me.KanaBox)
        Me.Controls.Add(Me.PayDayBox)
        Me.Controls.Add(Me.PayDayLabel)
        Me.Controls.Add(Me.EmailLabel)
        Me.Controls.Add(Me.EmailBox)
        Me.Controls.Add(Me.AddressBox2)
        Me.Controls.Add(Me.AddressLabel)
        Me.Controls.Add(Me.AddressBox1)
        Me.Controls.Add(Me.PostLabel)
        Me.Controls.Add(Me.PostBox)
        Me.Controls.Add(Me.PhoneBox)
        Me.Controls.Add(Me.PhoneLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.NameBox)
        Me.Controls.Add(Me.CodeBox)
        Me.Controls.Add(Me.CodeLabel)
        Me.F10Text = "登録"
        Me.F11Text = ""
        Me.F12Text = "閉じる"
        Me.F1Text = ""
        Me.F2Text = "取引先選択"
        Me.F3Text = ""
        Me.F4Text = "編集モード移行"
        Me.F5Text = ""
        Me.F6Text = ""
        Me.F7Text = "残設定"
        Me.F8Text = ""
        Me.F9Text = ""
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PartnerMasterForm"
        Me.Text = "得意先登録画面"
        Me.Title = "得意先登録画面"
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.CodeLabel, 0)
        Me.Controls.SetChildIndex(Me.CodeBox, 0)
        Me.Controls.SetChildIndex(Me.NameBox, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Controls.SetChildIndex(Me.NameLabel, 0)
        Me.Controls.SetChildIndex(Me.PhoneLabel, 0)
        Me.Controls.SetChildIndex(Me.PhoneBox, 0)
        Me.Controls.SetChildIndex(Me.PostBox, 0)
        Me.Controls.SetChildIndex(Me.PostLabel, 0)
        Me.Controls.SetChildIndex(Me.AddressBox1, 0)
        Me.Controls.SetChildIndex(Me.AddressLabel, 0)
        Me.Controls.SetChildIndex(Me.AddressBox2, 0)
        Me.Controls.SetChildIndex(Me.EmailBox, 0)
        Me.Controls.SetChildIndex(Me.EmailLabel, 0)
        Me.Controls.SetChildIndex(Me.PayDayLabel, 0)
        Me.Controls.SetChildIndex(Me.PayDayBox, 0)
        Me.Controls.SetChildIndex(Me.KanaBox, 0)
        Me.Controls.SetChildIndex(Me.KanaLabel, 0)
        Me.Controls.SetChildIndex(Me.AddressBox3, 0)
        Me.Controls.SetChildIndex(Me.FaxLabel, 0)
        Me.Controls.SetChildIndex(Me.FaxBox, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.StoreCodeBox, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.RoundingBox, 0)
        Me.Controls.SetChildIndex(Me.TaxCalcBox, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.TaxConfigBox, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeBox As DigitTextBox
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneBox As DigitTextBox
    Friend WithEvents PhoneLabel As System.Windows.Forms.Label
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents EmailBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressBox2 As System.Windows.Forms.TextBox
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents AddressBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PostLabel As System.Windows.Forms.Label
    Friend WithEvents PostBox As DigitTextBox
    Friend WithEvents PayDayBox As DigitTextBox
    Friend WithEvents PayDayLabel As System.Windows.Forms.Label
    Friend WithEvents KanaLabel As System.Windows.Forms.Label
    Friend WithEvents KanaBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressBox3 As System.Windows.Forms.TextBox
    Friend WithEvents FaxBox As DigitTextBox
    Friend WithEvents FaxLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StoreCodeBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RoundingBox As System.Windows.Forms.ComboBox
    Friend WithEvents TaxCalcBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TaxConfigBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
