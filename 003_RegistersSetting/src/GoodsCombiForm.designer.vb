<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GoodsCombiForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GoodsCombiForm))
        Me.OKButtonLabel = New ButtonLabel()
        Me.CloseButtonLabel = New ButtonLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.DigitTextBox3 = New DigitTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DigitTextBox1 = New DigitTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DigitTextBox2 = New DigitTextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.SearchButtonLabel = New ButtonLabel()
        Me.ButtonLabel3 = New ButtonLabel()
        Me.ButtonLabel5 = New ButtonLabel()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.ButtonLabel1 = New ButtonLabel()
        Me.SuspendLayout()
        '
        'OKButtonLabel
        '
        Me.OKButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OKButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OKButtonLabel.Location = New System.Drawing.Point(16, 563)
        Me.OKButtonLabel.LText = "登録"
        Me.OKButtonLabel.LTextFontSize = 16.0!
        Me.OKButtonLabel.Name = "OKButtonLabel"
        Me.OKButtonLabel.RText = "F1"
        Me.OKButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.OKButtonLabel.TabIndex = 10
        Me.OKButtonLabel.TabStop = False
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(466, 563)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 11
        Me.CloseButtonLabel.TabStop = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(163, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(208, 24)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "商品名"
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox1.Location = New System.Drawing.Point(167, 39)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(485, 31)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.TabStop = False
        '
        'DigitTextBox3
        '
        Me.DigitTextBox3.AllowString = "0123456789"
        Me.DigitTextBox3.Figure = "8"
        Me.DigitTextBox3.Format = " 0"
        Me.DigitTextBox3.Location = New System.Drawing.Point(791, 83)
        Me.DigitTextBox3.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox3.Name = "DigitTextBox3"
        Me.DigitTextBox3.Size = New System.Drawing.Size(169, 31)
        Me.DigitTextBox3.TabIndex = 4
        Me.DigitTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox3.TextFontSize = 18.0!
        Me.DigitTextBox3.ToolTipCaption = ""
        Me.DigitTextBox3.Value = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(787, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(208, 24)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "構成数"
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789+"
        Me.DigitTextBox1.Enabled = False
        Me.DigitTextBox1.Figure = "8"
        Me.DigitTextBox1.Format = " 0"
        Me.DigitTextBox1.Location = New System.Drawing.Point(16, 39)
        Me.DigitTextBox1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.Size = New System.Drawing.Size(150, 32)
        Me.DigitTextBox1.TabIndex = 0
        Me.DigitTextBox1.TabStop = False
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = ""
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(154, 24)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "商品コード"
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789+"
        Me.DigitTextBox2.Figure = "8"
        Me.DigitTextBox2.Format = " 0"
        Me.DigitTextBox2.Location = New System.Drawing.Point(16, 83)
        Me.DigitTextBox2.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.Size = New System.Drawing.Size(175, 32)
        Me.DigitTextBox2.TabIndex = 0
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 18.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = "1234567890123+"
        '
        'TextBox2
        '
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox2.Location = New System.Drawing.Point(192, 83)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(485, 31)
        Me.TextBox2.TabIndex = 1
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 21
        Me.ListBox1.Items.AddRange(New Object() {"123456789012345|123456789012345678901234567890|123456789012345|セット|123456789012345 |" & _
                "1", "1"})
        Me.ListBox1.Location = New System.Drawing.Point(16, 115)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(982, 424)
        Me.ListBox1.TabIndex = 6
        '
        'SearchButtonLabel
        '
        Me.SearchButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SearchButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SearchButtonLabel.Location = New System.Drawing.Point(241, 563)
        Me.SearchButtonLabel.LText = "商品検索"
        Me.SearchButtonLabel.LTextFontSize = 16.0!
        Me.SearchButtonLabel.Name = "SearchButtonLabel"
        Me.SearchButtonLabel.RText = "F3"
        Me.SearchButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.SearchButtonLabel.TabIndex = 3
        Me.SearchButtonLabel.TabStop = False
        '
        'ButtonLabel3
        '
        Me.ButtonLabel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel3.Location = New System.Drawing.Point(961, 539)
        Me.ButtonLabel3.LText = "消"
        Me.ButtonLabel3.LTextFontSize = 16.0!
        Me.ButtonLabel3.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.ButtonLabel3.Name = "ButtonLabel3"
        Me.ButtonLabel3.RText = ""
        Me.ButtonLabel3.Size = New System.Drawing.Size(37, 30)
        Me.ButtonLabel3.TabIndex = 9
        Me.ButtonLabel3.TabStop = False
        '
        'ButtonLabel5
        '
        Me.ButtonLabel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel5.Location = New System.Drawing.Point(961, 83)
        Me.ButtonLabel5.LText = "追"
        Me.ButtonLabel5.LTextFontSize = 16.0!
        Me.ButtonLabel5.Margin = New System.Windows.Forms.Padding(72, 48, 72, 48)
        Me.ButtonLabel5.Name = "ButtonLabel5"
        Me.ButtonLabel5.RText = ""
        Me.ButtonLabel5.Size = New System.Drawing.Size(37, 30)
        Me.ButtonLabel5.TabIndex = 5
        Me.ButtonLabel5.TabStop = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(683, 99)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(51, 16)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "ケース"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(683, 83)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(69, 16)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "パッケージ"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel1.Enabled = False
        Me.ButtonLabel1.Location = New System.Drawing.Point(691, 563)
        Me.ButtonLabel1.LText = "パッケージ・セット登録..."
        Me.ButtonLabel1.LTextFontSize = 16.0!
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = "F6"
        Me.ButtonLabel1.Size = New System.Drawing.Size(269, 29)
        Me.ButtonLabel1.TabIndex = 12
        Me.ButtonLabel1.TabStop = False
        Me.ButtonLabel1.Visible = False
        '
        'GoodsCombiForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 604)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.ButtonLabel5)
        Me.Controls.Add(Me.ButtonLabel3)
        Me.Controls.Add(Me.SearchButtonLabel)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.DigitTextBox2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.DigitTextBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.DigitTextBox3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.OKButtonLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GoodsCombiForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "商品"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents OKButtonLabel As ButtonLabel
    Private WithEvents CloseButtonLabel As ButtonLabel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DigitTextBox3 As DigitTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox2 As DigitTextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Private WithEvents SearchButtonLabel As ButtonLabel
    Friend WithEvents ButtonLabel3 As ButtonLabel
    Friend WithEvents ButtonLabel5 As ButtonLabel
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Private WithEvents ButtonLabel1 As ButtonLabel
End Class
