<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomerPriceMasterForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomerPriceMasterForm))
        Me.RegisterGoodsTable1 = New RegisterGoodsTable3()
        Me.GoodsNameBox = New System.Windows.Forms.TextBox()
        Me.TaxConfigBox = New System.Windows.Forms.ComboBox()
        Me.TaxConfigLabel = New System.Windows.Forms.Label()
        Me.PriceLabel = New System.Windows.Forms.Label()
        Me.GoodsNameLabel = New System.Windows.Forms.Label()
        Me.GoodsCodeLabel = New System.Windows.Forms.Label()
        Me.PartnerNameLabel = New System.Windows.Forms.Label()
        Me.PartnerCodeLabel = New System.Windows.Forms.Label()
        Me.PriceBox = New DigitTextBox()
        Me.CasePriceBox = New DigitTextBox()
        Me.PartnerCodeBox = New DigitTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelPreNow = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GoodsCodeBox = New System.Windows.Forms.TextBox()
        Me.CasePriceLabel = New System.Windows.Forms.Label()
        Me.PrintCancelButtonLabel = New ButtonLabel()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "得意先単価マスタ画面"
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
        'GoodsNameBox
        '
        Me.GoodsNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsNameBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.GoodsNameBox.Location = New System.Drawing.Point(193, 524)
        Me.GoodsNameBox.Name = "GoodsNameBox"
        Me.GoodsNameBox.Size = New System.Drawing.Size(483, 31)
        Me.GoodsNameBox.TabIndex = 104
        Me.GoodsNameBox.Text = "０１２３４５６７８９１２３４５６７８９０"
        '
        'TaxConfigBox
        '
        Me.TaxConfigBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TaxConfigBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TaxConfigBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TaxConfigBox.FormattingEnabled = True
        Me.TaxConfigBox.Items.AddRange(New Object() {"非課税", "外税", "内税"})
        Me.TaxConfigBox.Location = New System.Drawing.Point(809, 523)
        Me.TaxConfigBox.Name = "TaxConfigBox"
        Me.TaxConfigBox.Size = New System.Drawing.Size(92, 32)
        Me.TaxConfigBox.TabIndex = 103
        '
        'TaxConfigLabel
        '
        Me.TaxConfigLabel.AutoSize = True
        Me.TaxConfigLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TaxConfigLabel.Location = New System.Drawing.Point(806, 505)
        Me.TaxConfigLabel.Name = "TaxConfigLabel"
        Me.TaxConfigLabel.Size = New System.Drawing.Size(24, 16)
        Me.TaxConfigLabel.TabIndex = 100
        Me.TaxConfigLabel.Text = "税"
        '
        'PriceLabel
        '
        Me.PriceLabel.AutoSize = True
        Me.PriceLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PriceLabel.Location = New System.Drawing.Point(904, 505)
        Me.PriceLabel.Name = "PriceLabel"
        Me.PriceLabel.Size = New System.Drawing.Size(72, 16)
        Me.PriceLabel.TabIndex = 98
        Me.PriceLabel.Text = "バラ特単"
        '
        'GoodsNameLabel
        '
        Me.GoodsNameLabel.AutoSize = True
        Me.GoodsNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsNameLabel.Location = New System.Drawing.Point(190, 505)
        Me.GoodsNameLabel.Name = "GoodsNameLabel"
        Me.GoodsNameLabel.Size = New System.Drawing.Size(40, 16)
        Me.GoodsNameLabel.TabIndex = 97
        Me.GoodsNameLabel.Text = "名称"
        '
        'GoodsCodeLabel
        '
        Me.GoodsCodeLabel.AutoSize = True
        Me.GoodsCodeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsCodeLabel.Location = New System.Drawing.Point(12, 505)
        Me.GoodsCodeLabel.Name = "GoodsCodeLabel"
        Me.GoodsCodeLabel.Size = New System.Drawing.Size(88, 16)
        Me.GoodsCodeLabel.TabIndex = 96
        Me.GoodsCodeLabel.Text = "商品コード"
        '
        'PartnerNameLabel
        '
        Me.PartnerNameLabel.AutoSize = True
        Me.PartnerNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PartnerNameLabel.Location = New System.Drawing.Point(177, 475)
        Me.PartnerNameLabel.Name = "PartnerNameLabel"
        Me.PartnerNameLabel.Size = New System.Drawing.Size(130, 24)
        Me.PartnerNameLabel.TabIndex = 94
        Me.PartnerNameLabel.Text = "得意先名称"
        '
        'PartnerCodeLabel
        '
        Me.PartnerCodeLabel.AutoSize = True
        Me.PartnerCodeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PartnerCodeLabel.Location = New System.Drawing.Point(12, 452)
        Me.PartnerCodeLabel.Name = "PartnerCodeLabel"
        Me.PartnerCodeLabel.Size = New System.Drawing.Size(104, 16)
        Me.PartnerCodeLabel.TabIndex = 93
        Me.PartnerCodeLabel.Text = "得意先コード"
        '
        'PriceBox
        '
        Me.PriceBox.AllowString = "0123456789.-"
        Me.PriceBox.Figure = "02"
        Me.PriceBox.Format = " #.00"
        Me.PriceBox.Location = New System.Drawing.Point(907, 524)
        Me.PriceBox.Name = "PriceBox"
        Me.PriceBox.SelectionLength = 0
        Me.PriceBox.Size = New System.Drawing.Size(159, 32)
        Me.PriceBox.TabIndex = 92
        Me.PriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PriceBox.TextFontSize = 18.0!
        Me.PriceBox.ToolTipCaption = ""
        Me.PriceBox.Value = ""
        '
        'CasePriceBox
        '
        Me.CasePriceBox.AllowString = "0123456789.-"
        Me.CasePriceBox.Figure = ".2"
        Me.CasePriceBox.Format = " #.00"
        Me.CasePriceBox.Location = New System.Drawing.Point(1072, 524)
        Me.CasePriceBox.Name = "CasePriceBox"
        Me.CasePriceBox.SelectionLength = 0
        Me.CasePriceBox.Size = New System.Drawing.Size(159, 32)
        Me.CasePriceBox.TabIndex = 91
        Me.CasePriceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CasePriceBox.TextFontSize = 18.0!
        Me.CasePriceBox.ToolTipCaption = ""
        Me.CasePriceBox.Value = ""
        '
        'PartnerCodeBox
        '
        Me.PartnerCodeBox.AllowString = "0123456789"
        Me.PartnerCodeBox.Format = " #"
        Me.PartnerCodeBox.Location = New System.Drawing.Point(12, 471)
        Me.PartnerCodeBox.Name = "PartnerCodeBox"
        Me.PartnerCodeBox.SelectionLength = 0
        Me.PartnerCodeBox.Size = New System.Drawing.Size(159, 31)
        Me.PartnerCodeBox.TabIndex = 90
        Me.PartnerCodeBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PartnerCodeBox.TextFontSize = 18.0!
        Me.PartnerCodeBox.ToolTipCaption = ""
        Me.PartnerCodeBox.Value = ""
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(682, 524)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 31)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "容量：00,000,000" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入数"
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
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(907, 559)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(159, 38)
        Me.Label4.TabIndex = 114
        Me.Label4.Text = "仕入値：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "利益額：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "利益率："
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Location = New System.Drawing.Point(1072, 559)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(159, 38)
        Me.Label5.TabIndex = 117
        Me.Label5.Text = "仕入値：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "利益額：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "利益率："
        '
        'GoodsCodeBox
        '
        Me.GoodsCodeBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsCodeBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.GoodsCodeBox.Location = New System.Drawing.Point(12, 524)
        Me.GoodsCodeBox.Name = "GoodsCodeBox"
        Me.GoodsCodeBox.Size = New System.Drawing.Size(175, 31)
        Me.GoodsCodeBox.TabIndex = 118
        Me.GoodsCodeBox.Text = "12345678901234"
        '
        'CasePriceLabel
        '
        Me.CasePriceLabel.AutoSize = True
        Me.CasePriceLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CasePriceLabel.Location = New System.Drawing.Point(1069, 505)
        Me.CasePriceLabel.Name = "CasePriceLabel"
        Me.CasePriceLabel.Size = New System.Drawing.Size(88, 16)
        Me.CasePriceLabel.TabIndex = 119
        Me.CasePriceLabel.Text = "ケース特単"
        '
        'PrintCancelButtonLabel
        '
        Me.PrintCancelButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PrintCancelButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrintCancelButtonLabel.Location = New System.Drawing.Point(1172, 453)
        Me.PrintCancelButtonLabel.LText = "印刷クリア"
        Me.PrintCancelButtonLabel.LTextFontSize = 10.0!
        Me.PrintCancelButtonLabel.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.PrintCancelButtonLabel.Name = "PrintCancelButtonLabel"
        Me.PrintCancelButtonLabel.RText = ""
        Me.PrintCancelButtonLabel.Size = New System.Drawing.Size(88, 20)
        Me.PrintCancelButtonLabel.TabIndex = 129
        Me.PrintCancelButtonLabel.TabStop = False
        Me.PrintCancelButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'CustomerPriceMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1272, 734)
        Me.Controls.Add(Me.PrintCancelButtonLabel)
        Me.Controls.Add(Me.CasePriceLabel)
        Me.Controls.Add(Me.GoodsCodeBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LabelPreNow)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GoodsNameBox)
        Me.Controls.Add(Me.TaxConfigBox)
        Me.Controls.Add(Me.TaxConfigLabel)
        Me.Controls.Add(Me.PriceLabel)
        Me.Controls.Add(Me.GoodsNameLabel)
        Me.Controls.Add(Me.GoodsCodeLabel)
        Me.Controls.Add(Me.PartnerNameLabel)
        Me.Controls.Add(Me.PartnerCodeLabel)
        Me.Controls.Add(Me.PriceBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CasePriceBox)
        Me.Controls.Add(Me.PartnerCodeBox)
        Me.Controls.Add(Me.RegisterGoodsTable1)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F10Text = "登録"
        Me.F11Text = "印刷"
        Me.F12Text = "閉じる"
        Me.F13Text = "商品登録..."
        Me.F14Text = ""
        Me.F15Text = ""
        Me.F1Text = ""
        Me.F2Text = "得意先選択"
        Me.F3Text = "商品検索"
        Me.F4Text = "行編集"
        Me.F5Text = "画面クリア"
        Me.F6Text = "相違リスト"
        Me.F7Text = "得意先商品履歴"
        Me.F8Text = "空容器"
        Me.F9Text = ""
        Me.FormType = 2
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CustomerPriceMasterForm"
        Me.Text = "得意先単価マスタ画面"
        Me.Title = "得意先単価マスタ画面"
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.RegisterGoodsTable1, 0)
        Me.Controls.SetChildIndex(Me.PartnerCodeBox, 0)
        Me.Controls.SetChildIndex(Me.CasePriceBox, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.PriceBox, 0)
        Me.Controls.SetChildIndex(Me.PartnerCodeLabel, 0)
        Me.Controls.SetChildIndex(Me.PartnerNameLabel, 0)
        Me.Controls.SetChildIndex(Me.GoodsCodeLabel, 0)
        Me.Controls.SetChildIndex(Me.GoodsNameLabel, 0)
        Me.Controls.SetChildIndex(Me.PriceLabel, 0)
        Me.Controls.SetChildIndex(Me.TaxConfigLabel, 0)
        Me.Controls.SetChildIndex(Me.TaxConfigBox, 0)
        Me.Controls.SetChildIndex(Me.GoodsNameBox, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.LabelPreNow, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.GoodsCodeBox, 0)
        Me.Controls.SetChildIndex(Me.CasePriceLabel, 0)
        Me.Controls.SetChildIndex(Me.PrintCancelButtonLabel, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RegisterGoodsTable1 As RegisterGoodsTable3
    Friend WithEvents GoodsNameBox As System.Windows.Forms.TextBox
    Friend WithEvents TaxConfigBox As System.Windows.Forms.ComboBox
    Private WithEvents TaxConfigLabel As System.Windows.Forms.Label
    Private WithEvents PriceLabel As System.Windows.Forms.Label
    Private WithEvents GoodsNameLabel As System.Windows.Forms.Label
    Private WithEvents GoodsCodeLabel As System.Windows.Forms.Label
    Private WithEvents PartnerNameLabel As System.Windows.Forms.Label
    Private WithEvents PartnerCodeLabel As System.Windows.Forms.Label
    Friend WithEvents PriceBox As DigitTextBox
    Friend WithEvents CasePriceBox As DigitTextBox
    Friend WithEvents PartnerCodeBox As DigitTextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents LabelPreNow As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents GoodsCodeBox As TextBox
    Private WithEvents CasePriceLabel As Label
    Friend WithEvents PrintCancelButtonLabel As ButtonLabel
End Class
