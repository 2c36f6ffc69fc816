<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchGoodsForm
    Inherits BaseSmallForm2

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchGoodsForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GoodsCodeBox = New DigitTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ButtonLabel2 = New ButtonLabel()
        Me.ButtonLabel1 = New ButtonLabel()
        Me.CapacityBox = New DigitTextBox()
        Me.SectionBox = New DigitTextBox()
        Me.GoodsNameBox = New System.Windows.Forms.TextBox()
        Me.SectionButtonLabel = New ButtonLabel()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.JanCodeBox = New DigitTextBox()
        Me.CloseButtonLabel = New ButtonLabel()
        Me.AddButtonLabel = New ButtonLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Snow
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(125, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(425, 41)
        Me.Label4.TabIndex = 98
        Me.Label4.Text = "部門            商   品   名                 容  量"
        Me.ToolTip1.SetToolTip(Me.Label4, """部門"",　""商品名"",　""容量"" で検索します")
        '
        'GoodsCodeBox
        '
        Me.GoodsCodeBox.AllowString = "0123456789"
        Me.GoodsCodeBox.BackColor = System.Drawing.Color.Transparent
        Me.GoodsCodeBox.Figure = "8"
        Me.GoodsCodeBox.Format = "0"
        Me.GoodsCodeBox.Location = New System.Drawing.Point(12, 28)
        Me.GoodsCodeBox.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.GoodsCodeBox.Name = "GoodsCodeBox"
        Me.GoodsCodeBox.SelectionLength = 8
        Me.GoodsCodeBox.Size = New System.Drawing.Size(112, 23)
        Me.GoodsCodeBox.TabIndex = 1
        Me.GoodsCodeBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GoodsCodeBox.TextFontSize = 11.25!
        Me.ToolTip1.SetToolTip(Me.GoodsCodeBox, "0:商品すべて")
        Me.GoodsCodeBox.ToolTipCaption = ""
        Me.GoodsCodeBox.Value = "12345678"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 15)
        Me.Label5.TabIndex = 106
        Me.Label5.Text = "商品コード"
        Me.ToolTip1.SetToolTip(Me.Label5, "0:商品すべて")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(670, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(191, 15)
        Me.Label6.TabIndex = 107
        Me.Label6.Text = "PLUコード1   PLUコード2"
        Me.ToolTip1.SetToolTip(Me.Label6, "0:商品すべて")
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.BackColor = System.Drawing.Color.LightGray
        Me.CheckBox4.Location = New System.Drawing.Point(948, 571)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox4.TabIndex = 105
        Me.CheckBox4.UseVisualStyleBackColor = False
        Me.CheckBox4.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.BackColor = System.Drawing.Color.LightGray
        Me.CheckBox3.Location = New System.Drawing.Point(915, 586)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(36, 16)
        Me.CheckBox3.TabIndex = 103
        Me.CheckBox3.Text = "外"
        Me.CheckBox3.UseVisualStyleBackColor = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.LightGray
        Me.CheckBox2.Location = New System.Drawing.Point(915, 571)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(36, 16)
        Me.CheckBox2.TabIndex = 102
        Me.CheckBox2.Text = "内"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.LightGray
        Me.CheckBox1.Location = New System.Drawing.Point(915, 556)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(36, 16)
        Me.CheckBox1.TabIndex = 101
        Me.CheckBox1.Text = "非"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'ButtonLabel2
        '
        Me.ButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel2.ButtonBackColor = -657931
        Me.ButtonLabel2.Location = New System.Drawing.Point(801, 563)
        Me.ButtonLabel2.LText = "選択解除"
        Me.ButtonLabel2.LTextFontSize = 16.0!
        Me.ButtonLabel2.Name = "ButtonLabel2"
        Me.ButtonLabel2.RText = ""
        Me.ButtonLabel2.Size = New System.Drawing.Size(108, 29)
        Me.ButtonLabel2.TabIndex = 100
        Me.ButtonLabel2.TabStop = False
        Me.ButtonLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel1.ButtonBackColor = -657931
        Me.ButtonLabel1.Location = New System.Drawing.Point(687, 563)
        Me.ButtonLabel1.LText = "全選択"
        Me.ButtonLabel1.LTextFontSize = 16.0!
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = ""
        Me.ButtonLabel1.Size = New System.Drawing.Size(108, 29)
        Me.ButtonLabel1.TabIndex = 99
        Me.ButtonLabel1.TabStop = False
        Me.ButtonLabel1.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'CapacityBox
        '
        Me.CapacityBox.AllowString = "0123456789"
        Me.CapacityBox.BackColor = System.Drawing.Color.Transparent
        Me.CapacityBox.Figure = "8"
        Me.CapacityBox.Format = " 0"
        Me.CapacityBox.Location = New System.Drawing.Point(479, 28)
        Me.CapacityBox.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.CapacityBox.Name = "CapacityBox"
        Me.CapacityBox.SelectionLength = 8
        Me.CapacityBox.Size = New System.Drawing.Size(69, 23)
        Me.CapacityBox.TabIndex = 95
        Me.CapacityBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CapacityBox.TextFontSize = 11.25!
        Me.CapacityBox.ToolTipCaption = ""
        Me.CapacityBox.Value = "12345678"
        '
        'SectionBox
        '
        Me.SectionBox.AllowString = "0123456789"
        Me.SectionBox.BackColor = System.Drawing.Color.Transparent
        Me.SectionBox.Figure = "8"
        Me.SectionBox.Format = " 0"
        Me.SectionBox.Location = New System.Drawing.Point(125, 28)
        Me.SectionBox.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.SectionBox.Name = "SectionBox"
        Me.SectionBox.SelectionLength = 8
        Me.SectionBox.Size = New System.Drawing.Size(37, 23)
        Me.SectionBox.TabIndex = 94
        Me.SectionBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SectionBox.TextFontSize = 11.25!
        Me.SectionBox.ToolTipCaption = ""
        Me.SectionBox.Value = "12345678"
        '
        'GoodsNameBox
        '
        Me.GoodsNameBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GoodsNameBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.GoodsNameBox.Location = New System.Drawing.Point(162, 28)
        Me.GoodsNameBox.Name = "GoodsNameBox"
        Me.GoodsNameBox.Size = New System.Drawing.Size(317, 22)
        Me.GoodsNameBox.TabIndex = 2
        '
        'SectionButtonLabel
        '
        Me.SectionButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SectionButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SectionButtonLabel.ButtonBackColor = -657931
        Me.SectionButtonLabel.Location = New System.Drawing.Point(237, 563)
        Me.SectionButtonLabel.LText = "部門"
        Me.SectionButtonLabel.LTextFontSize = 16.0!
        Me.SectionButtonLabel.Name = "SectionButtonLabel"
        Me.SectionButtonLabel.RText = "F2"
        Me.SectionButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.SectionButtonLabel.TabIndex = 96
        Me.SectionButtonLabel.TabStop = False
        Me.SectionButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 15
        Me.ListBox1.Items.AddRange(New Object() {"1234567890123|1234|12345678901234567890123456789012|1234567890|1234567|1234567890123|1234" & _
                        "567890123|123456789012345678|123456789012345678", "1234567890|1234|12345678901234567890123456789012|1234567890|1234567|1234567890" & _
                        "123|1234567890123|123456789012345678|123456789012345678", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.ListBox1.Location = New System.Drawing.Point(12, 51)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ListBox1.Size = New System.Drawing.Size(1246, 499)
        Me.ListBox1.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(784, 31)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(127, 20)
        Me.Label16.TabIndex = 92
        Me.Label16.Text = "検索(.で検索)"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(970, 571)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(288, 24)
        Me.Label2.TabIndex = 7
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'JanCodeBox
        '
        Me.JanCodeBox.AllowString = "0123456789+"
        Me.JanCodeBox.Figure = "8"
        Me.JanCodeBox.Format = " 0"
        Me.JanCodeBox.Location = New System.Drawing.Point(656, 28)
        Me.JanCodeBox.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.JanCodeBox.Name = "JanCodeBox"
        Me.JanCodeBox.SelectionLength = 13
        Me.JanCodeBox.Size = New System.Drawing.Size(109, 23)
        Me.JanCodeBox.TabIndex = 3
        Me.JanCodeBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JanCodeBox.TextFontSize = 11.25!
        Me.JanCodeBox.ToolTipCaption = ""
        Me.JanCodeBox.Value = "1234567890123"
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.ButtonBackColor = -657931
        Me.CloseButtonLabel.Location = New System.Drawing.Point(462, 563)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 6
        Me.CloseButtonLabel.TabStop = False
        Me.CloseButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'AddButtonLabel
        '
        Me.AddButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.AddButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AddButtonLabel.ButtonBackColor = -657931
        Me.AddButtonLabel.Location = New System.Drawing.Point(12, 563)
        Me.AddButtonLabel.LText = "選択"
        Me.AddButtonLabel.LTextFontSize = 16.0!
        Me.AddButtonLabel.Name = "AddButtonLabel"
        Me.AddButtonLabel.RText = "F1"
        Me.AddButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.AddButtonLabel.TabIndex = 5
        Me.AddButtonLabel.TabStop = False
        Me.AddButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1151, 15)
        Me.Label1.TabIndex = 93
        Me.Label1.Text = "商品コード     部門           商   品   名                容  量    入 数 構成数  " & _
            "PLUコード1   PLUコード2         バラ価格           ケース価格"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LightGray
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(911, 553)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 53)
        Me.Label3.TabIndex = 104
        Me.Label3.Text = "  "
        '
        'SearchGoodsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1270, 604)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ButtonLabel2)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.CapacityBox)
        Me.Controls.Add(Me.SectionBox)
        Me.Controls.Add(Me.GoodsNameBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.SectionButtonLabel)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.JanCodeBox)
        Me.Controls.Add(Me.GoodsCodeBox)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.AddButtonLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SearchGoodsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "商品検索"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents AddButtonLabel As ButtonLabel
    Private WithEvents CloseButtonLabel As ButtonLabel
    Friend WithEvents JanCodeBox As DigitTextBox
    Friend WithEvents GoodsCodeBox As DigitTextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GoodsNameBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SectionBox As DigitTextBox
    Friend WithEvents CapacityBox As DigitTextBox
    Private WithEvents SectionButtonLabel As ButtonLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents ButtonLabel1 As ButtonLabel
    Private WithEvents ButtonLabel2 As ButtonLabel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
