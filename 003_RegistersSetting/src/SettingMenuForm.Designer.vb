<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingMenuForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingMenuForm))
        Me.ButtonNumLabel = New System.Windows.Forms.Label
        Me.PageNumLabel = New System.Windows.Forms.Label
        Me.PageTextBox = New System.Windows.Forms.TextBox
        Me.ButtonTextBox = New System.Windows.Forms.TextBox
        Me.ButtonInfoLabel = New System.Windows.Forms.Label
        Me.ButtonDeleteLabel = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ButtonLabelRad1 = New ButtonLabel
        Me.ButtonLabelRad7 = New ButtonLabel
        Me.ButtonLabelRad8 = New ButtonLabel
        Me.ButtonLabelRad5 = New ButtonLabel
        Me.ButtonLabelRad6 = New ButtonLabel
        Me.ButtonLabelRad3 = New ButtonLabel
        Me.ButtonLabelRad4 = New ButtonLabel
        Me.ButtonLabelRad2 = New ButtonLabel
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "メニュー設定画面"
        '
        'ButtonNumLabel
        '
        Me.ButtonNumLabel.AutoSize = True
        Me.ButtonNumLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonNumLabel.Location = New System.Drawing.Point(217, 508)
        Me.ButtonNumLabel.Name = "ButtonNumLabel"
        Me.ButtonNumLabel.Size = New System.Drawing.Size(88, 16)
        Me.ButtonNumLabel.TabIndex = 159
        Me.ButtonNumLabel.Text = "ボタン番号"
        '
        'PageNumLabel
        '
        Me.PageNumLabel.AutoSize = True
        Me.PageNumLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PageNumLabel.Location = New System.Drawing.Point(520, 434)
        Me.PageNumLabel.Name = "PageNumLabel"
        Me.PageNumLabel.Size = New System.Drawing.Size(136, 16)
        Me.PageNumLabel.TabIndex = 160
        Me.PageNumLabel.Text = "ページ番号：なし"
        '
        'PageTextBox
        '
        Me.PageTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PageTextBox.Location = New System.Drawing.Point(520, 453)
        Me.PageTextBox.Name = "PageTextBox"
        Me.PageTextBox.Size = New System.Drawing.Size(282, 23)
        Me.PageTextBox.TabIndex = 161
        '
        'ButtonTextBox
        '
        Me.ButtonTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonTextBox.Location = New System.Drawing.Point(217, 527)
        Me.ButtonTextBox.Name = "ButtonTextBox"
        Me.ButtonTextBox.Size = New System.Drawing.Size(282, 23)
        Me.ButtonTextBox.TabIndex = 163
        '
        'ButtonInfoLabel
        '
        Me.ButtonInfoLabel.AutoSize = True
        Me.ButtonInfoLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonInfoLabel.Location = New System.Drawing.Point(217, 553)
        Me.ButtonInfoLabel.Name = "ButtonInfoLabel"
        Me.ButtonInfoLabel.Size = New System.Drawing.Size(88, 16)
        Me.ButtonInfoLabel.TabIndex = 165
        Me.ButtonInfoLabel.Text = "ボタン情報"
        '
        'ButtonDeleteLabel
        '
        Me.ButtonDeleteLabel.AutoSize = True
        Me.ButtonDeleteLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonDeleteLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDeleteLabel.Location = New System.Drawing.Point(311, 508)
        Me.ButtonDeleteLabel.Name = "ButtonDeleteLabel"
        Me.ButtonDeleteLabel.Size = New System.Drawing.Size(42, 18)
        Me.ButtonDeleteLabel.TabIndex = 166
        Me.ButtonDeleteLabel.Text = "削除"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.ItemHeight = 24
        Me.ListBox1.Items.AddRange(New Object() {"8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99", "8-99|あいうえおかきくけ|99"})
        Me.ListBox1.Location = New System.Drawing.Point(220, 117)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(294, 388)
        Me.ListBox1.TabIndex = 175
        '
        'ButtonLabelRad1
        '
        Me.ButtonLabelRad1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad1.ButtonType = 3
        Me.ButtonLabelRad1.Location = New System.Drawing.Point(520, 117)
        Me.ButtonLabelRad1.LText = ""
        Me.ButtonLabelRad1.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabelRad1.LTextFontSize = 10.0!
        Me.ButtonLabelRad1.Name = "ButtonLabelRad1"
        Me.ButtonLabelRad1.RText = "1"
        Me.ButtonLabelRad1.Size = New System.Drawing.Size(140, 34)
        Me.ButtonLabelRad1.TabIndex = 176
        Me.ButtonLabelRad1.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabelRad7
        '
        Me.ButtonLabelRad7.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad7.ButtonType = 3
        Me.ButtonLabelRad7.Location = New System.Drawing.Point(520, 357)
        Me.ButtonLabelRad7.LText = ""
        Me.ButtonLabelRad7.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabelRad7.LTextFontSize = 10.0!
        Me.ButtonLabelRad7.Name = "ButtonLabelRad7"
        Me.ButtonLabelRad7.RText = "7"
        Me.ButtonLabelRad7.Size = New System.Drawing.Size(140, 34)
        Me.ButtonLabelRad7.TabIndex = 183
        Me.ButtonLabelRad7.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabelRad8
        '
        Me.ButtonLabelRad8.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad8.ButtonType = 3
        Me.ButtonLabelRad8.Location = New System.Drawing.Point(520, 397)
        Me.ButtonLabelRad8.LText = ""
        Me.ButtonLabelRad8.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabelRad8.LTextFontSize = 10.0!
        Me.ButtonLabelRad8.Name = "ButtonLabelRad8"
        Me.ButtonLabelRad8.RText = "8"
        Me.ButtonLabelRad8.Size = New System.Drawing.Size(140, 34)
        Me.ButtonLabelRad8.TabIndex = 182
        Me.ButtonLabelRad8.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabelRad5
        '
        Me.ButtonLabelRad5.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad5.ButtonType = 3
        Me.ButtonLabelRad5.Location = New System.Drawing.Point(520, 277)
        Me.ButtonLabelRad5.LText = ""
        Me.ButtonLabelRad5.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabelRad5.LTextFontSize = 10.0!
        Me.ButtonLabelRad5.Name = "ButtonLabelRad5"
        Me.ButtonLabelRad5.RText = "5"
        Me.ButtonLabelRad5.Size = New System.Drawing.Size(140, 34)
        Me.ButtonLabelRad5.TabIndex = 181
        Me.ButtonLabelRad5.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabelRad6
        '
        Me.ButtonLabelRad6.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad6.ButtonType = 3
        Me.ButtonLabelRad6.Location = New System.Drawing.Point(520, 317)
        Me.ButtonLabelRad6.LText = ""
        Me.ButtonLabelRad6.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabelRad6.LTextFontSize = 10.0!
        Me.ButtonLabelRad6.Name = "ButtonLabelRad6"
        Me.ButtonLabelRad6.RText = "6"
        Me.ButtonLabelRad6.Size = New System.Drawing.Size(140, 34)
        Me.ButtonLabelRad6.TabIndex = 180
        Me.ButtonLabelRad6.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabelRad3
        '
        Me.ButtonLabelRad3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad3.ButtonType = 3
        Me.ButtonLabelRad3.Location = New System.Drawing.Point(520, 197)
        Me.ButtonLabelRad3.LText = ""
        Me.ButtonLabelRad3.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabelRad3.LTextFontSize = 10.0!
        Me.ButtonLabelRad3.Name = "ButtonLabelRad3"
        Me.ButtonLabelRad3.RText = "3"
        Me.ButtonLabelRad3.Size = New System.Drawing.Size(140, 34)
        Me.ButtonLabelRad3.TabIndex = 179
        Me.ButtonLabelRad3.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabelRad4
        '
        Me.ButtonLabelRad4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad4.ButtonType = 3
        Me.ButtonLabelRad4.Location = New System.Drawing.Point(520, 237)
        Me.ButtonLabelRad4.LText = ""
        Me.ButtonLabelRad4.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabelRad4.LTextFontSize = 10.0!
        Me.ButtonLabelRad4.Name = "ButtonLabelRad4"
        Me.ButtonLabelRad4.RText = "4"
        Me.ButtonLabelRad4.Size = New System.Drawing.Size(140, 34)
        Me.ButtonLabelRad4.TabIndex = 178
        Me.ButtonLabelRad4.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabelRad2
        '
        Me.ButtonLabelRad2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad2.ButtonType = 3
        Me.ButtonLabelRad2.Location = New System.Drawing.Point(520, 157)
        Me.ButtonLabelRad2.LText = ""
        Me.ButtonLabelRad2.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabelRad2.LTextFontSize = 10.0!
        Me.ButtonLabelRad2.Name = "ButtonLabelRad2"
        Me.ButtonLabelRad2.RText = "2"
        Me.ButtonLabelRad2.Size = New System.Drawing.Size(140, 34)
        Me.ButtonLabelRad2.TabIndex = 177
        Me.ButtonLabelRad2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'SettingMenuForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.ButtonLabelRad7)
        Me.Controls.Add(Me.ButtonLabelRad8)
        Me.Controls.Add(Me.ButtonLabelRad5)
        Me.Controls.Add(Me.ButtonLabelRad6)
        Me.Controls.Add(Me.ButtonLabelRad3)
        Me.Controls.Add(Me.ButtonLabelRad4)
        Me.Controls.Add(Me.ButtonLabelRad2)
        Me.Controls.Add(Me.ButtonLabelRad1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.ButtonDeleteLabel)
        Me.Controls.Add(Me.ButtonInfoLabel)
        Me.Controls.Add(Me.ButtonTextBox)
        Me.Controls.Add(Me.PageTextBox)
        Me.Controls.Add(Me.PageNumLabel)
        Me.Controls.Add(Me.ButtonNumLabel)
        Me.F10Text = "登録"
        Me.F12Text = "閉じる"
        Me.F2Text = "部門選択"
        Me.F3Text = "商品選択"
        Me.F4Text = "編集モード"
        Me.F6Text = "ページ編集..."
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1024, 766)
        Me.Name = "SettingMenuForm"
        Me.Text = "メニュー設定画面"
        Me.Title = "メニュー設定画面"
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.ButtonNumLabel, 0)
        Me.Controls.SetChildIndex(Me.PageNumLabel, 0)
        Me.Controls.SetChildIndex(Me.PageTextBox, 0)
        Me.Controls.SetChildIndex(Me.ButtonTextBox, 0)
        Me.Controls.SetChildIndex(Me.ButtonInfoLabel, 0)
        Me.Controls.SetChildIndex(Me.ButtonDeleteLabel, 0)
        Me.Controls.SetChildIndex(Me.ListBox1, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelRad1, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelRad2, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelRad4, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelRad3, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelRad6, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelRad5, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelRad8, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelRad7, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonNumLabel As System.Windows.Forms.Label
    Friend WithEvents PageNumLabel As System.Windows.Forms.Label
    Friend WithEvents PageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ButtonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ButtonInfoLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonDeleteLabel As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ButtonLabelRad1 As ButtonLabel
    Friend WithEvents ButtonLabelRad7 As ButtonLabel
    Friend WithEvents ButtonLabelRad8 As ButtonLabel
    Friend WithEvents ButtonLabelRad5 As ButtonLabel
    Friend WithEvents ButtonLabelRad6 As ButtonLabel
    Friend WithEvents ButtonLabelRad3 As ButtonLabel
    Friend WithEvents ButtonLabelRad4 As ButtonLabel
    Friend WithEvents ButtonLabelRad2 As ButtonLabel

End Class
