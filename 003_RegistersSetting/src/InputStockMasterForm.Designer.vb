<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputStockMasterForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InputStockMasterForm))
        Me.RegisterGoodsTable1 = New RegisterGoodsTable4
        Me.GoodsNameBox = New System.Windows.Forms.TextBox
        Me.PriceLabel = New System.Windows.Forms.Label
        Me.GoodsNameLabel = New System.Windows.Forms.Label
        Me.GoodsCodeLabel = New System.Windows.Forms.Label
        Me.StockBox = New DigitTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.LabelPreNow = New System.Windows.Forms.Label
        Me.GoodsCodeBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'RegisterGoodsTable1
        '
        Me.RegisterGoodsTable1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RegisterGoodsTable1.Location = New System.Drawing.Point(12, 114)
        Me.RegisterGoodsTable1.MinimumSize = New System.Drawing.Size(984, 83)
        Me.RegisterGoodsTable1.Name = "RegisterGoodsTable1"
        Me.RegisterGoodsTable1.RowLength = 11
        Me.RegisterGoodsTable1.SelectedRow = 0
        Me.RegisterGoodsTable1.Size = New System.Drawing.Size(1248, 374)
        Me.RegisterGoodsTable1.TabIndex = 10
        Me.RegisterGoodsTable1.TabStop = False
        Me.RegisterGoodsTable1.VisibleRow = 11
        '
        'GoodsNameBox
        '
        Me.GoodsNameBox.Enabled = False
        Me.GoodsNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsNameBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.GoodsNameBox.Location = New System.Drawing.Point(193, 524)
        Me.GoodsNameBox.Name = "GoodsNameBox"
        Me.GoodsNameBox.Size = New System.Drawing.Size(483, 31)
        Me.GoodsNameBox.TabIndex = 104
        Me.GoodsNameBox.Text = "０１２３４５６７８９１２３４５６７８９０"
        '
        'PriceLabel
        '
        Me.PriceLabel.AutoSize = True
        Me.PriceLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PriceLabel.Location = New System.Drawing.Point(904, 505)
        Me.PriceLabel.Name = "PriceLabel"
        Me.PriceLabel.Size = New System.Drawing.Size(56, 16)
        Me.PriceLabel.TabIndex = 98
        Me.PriceLabel.Text = "実棚残"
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
        'StockBox
        '
        Me.StockBox.AllowString = "0123456789.-"
        Me.StockBox.Format = " 0"
        Me.StockBox.Location = New System.Drawing.Point(907, 524)
        Me.StockBox.Name = "StockBox"
        Me.StockBox.SelectionLength = 0
        Me.StockBox.Size = New System.Drawing.Size(159, 32)
        Me.StockBox.TabIndex = 92
        Me.StockBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.StockBox.TextFontSize = 18.0!
        Me.StockBox.ToolTipCaption = ""
        Me.StockBox.Value = ""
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
        'GoodsCodeBox
        '
        Me.GoodsCodeBox.Enabled = False
        Me.GoodsCodeBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsCodeBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.GoodsCodeBox.Location = New System.Drawing.Point(12, 524)
        Me.GoodsCodeBox.Name = "GoodsCodeBox"
        Me.GoodsCodeBox.Size = New System.Drawing.Size(175, 31)
        Me.GoodsCodeBox.TabIndex = 118
        Me.GoodsCodeBox.Text = "12345678901234"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(1022, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(238, 16)
        Me.Label1.TabIndex = 119
        Me.Label1.Text = "実棚残"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(238, 16)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "棚卸日"
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(682, 493)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 31)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "容量：00,000,000" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入数"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InputStockMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1272, 734)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GoodsCodeBox)
        Me.Controls.Add(Me.LabelPreNow)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GoodsNameBox)
        Me.Controls.Add(Me.PriceLabel)
        Me.Controls.Add(Me.GoodsNameLabel)
        Me.Controls.Add(Me.GoodsCodeLabel)
        Me.Controls.Add(Me.StockBox)
        Me.Controls.Add(Me.RegisterGoodsTable1)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F10Text = "登録"
        Me.F11Text = ""
        Me.F12Text = "閉じる"
        Me.F13Text = "商品登録..."
        Me.F14Text = ""
        Me.F15Text = ""
        Me.F1Text = ""
        Me.F2Text = ""
        Me.F3Text = ""
        Me.F4Text = ""
        Me.F5Text = ""
        Me.F6Text = ""
        Me.F7Text = ""
        Me.F8Text = ""
        Me.F9Text = ""
        Me.FormType = 2
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "InputStockMasterForm"
        Me.Text = "商品受払一覧入力画面"
        Me.Title = "商品受払一覧入力画面"
        Me.Controls.SetChildIndex(Me.RegisterGoodsTable1, 0)
        Me.Controls.SetChildIndex(Me.StockBox, 0)
        Me.Controls.SetChildIndex(Me.GoodsCodeLabel, 0)
        Me.Controls.SetChildIndex(Me.GoodsNameLabel, 0)
        Me.Controls.SetChildIndex(Me.PriceLabel, 0)
        Me.Controls.SetChildIndex(Me.GoodsNameBox, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.LabelPreNow, 0)
        Me.Controls.SetChildIndex(Me.GoodsCodeBox, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RegisterGoodsTable1 As RegisterGoodsTable4
    Friend WithEvents GoodsNameBox As System.Windows.Forms.TextBox
    Private WithEvents PriceLabel As System.Windows.Forms.Label
    Private WithEvents GoodsNameLabel As System.Windows.Forms.Label
    Private WithEvents GoodsCodeLabel As System.Windows.Forms.Label
    Friend WithEvents StockBox As DigitTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelPreNow As System.Windows.Forms.Label
    Friend WithEvents GoodsCodeBox As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
