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
        Me.ButtonLabel11 = New ButtonLabel
        Me.ButtonLabel12 = New ButtonLabel
        Me.ButtonLabel13 = New ButtonLabel
        Me.ButtonLabel14 = New ButtonLabel
        Me.ButtonLabel15 = New ButtonLabel
        Me.ButtonLabel16 = New ButtonLabel
        Me.ButtonLabel17 = New ButtonLabel
        Me.ButtonLabel18 = New ButtonLabel
        Me.ButtonLabel21 = New ButtonLabel
        Me.ButtonLabel22 = New ButtonLabel
        Me.ButtonLabel23 = New ButtonLabel
        Me.ButtonLabel24 = New ButtonLabel
        Me.ButtonLabel25 = New ButtonLabel
        Me.ButtonLabel26 = New ButtonLabel
        Me.ButtonLabel27 = New ButtonLabel
        Me.ButtonLabel28 = New ButtonLabel
        Me.ButtonLabel31 = New ButtonLabel
        Me.ButtonLabel32 = New ButtonLabel
        Me.ButtonLabel33 = New ButtonLabel
        Me.ButtonLabel34 = New ButtonLabel
        Me.ButtonLabel35 = New ButtonLabel
        Me.ButtonLabel36 = New ButtonLabel
        Me.ButtonLabel37 = New ButtonLabel
        Me.ButtonLabel38 = New ButtonLabel
        Me.ButtonLabel41 = New ButtonLabel
        Me.ButtonLabel42 = New ButtonLabel
        Me.ButtonLabel43 = New ButtonLabel
        Me.ButtonLabel44 = New ButtonLabel
        Me.ButtonLabel45 = New ButtonLabel
        Me.ButtonLabel46 = New ButtonLabel
        Me.ButtonLabel47 = New ButtonLabel
        Me.ButtonLabel48 = New ButtonLabel
        Me.ButtonLabel51 = New ButtonLabel
        Me.ButtonLabel52 = New ButtonLabel
        Me.ButtonLabel53 = New ButtonLabel
        Me.ButtonLabel54 = New ButtonLabel
        Me.ButtonLabel55 = New ButtonLabel
        Me.ButtonLabel56 = New ButtonLabel
        Me.ButtonLabel57 = New ButtonLabel
        Me.ButtonLabel58 = New ButtonLabel
        Me.ButtonLabel61 = New ButtonLabel
        Me.ButtonLabel62 = New ButtonLabel
        Me.ButtonLabel63 = New ButtonLabel
        Me.ButtonLabel64 = New ButtonLabel
        Me.ButtonLabel65 = New ButtonLabel
        Me.ButtonLabel66 = New ButtonLabel
        Me.ButtonLabel67 = New ButtonLabel
        Me.ButtonLabel68 = New ButtonLabel
        Me.ButtonLabelRad11 = New ButtonLabel
        Me.ButtonLabelRad12 = New ButtonLabel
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
        'ButtonLabel11
        '
        Me.ButtonLabel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel11.ButtonType = 3
        Me.ButtonLabel11.Location = New System.Drawing.Point(664, 119)
        Me.ButtonLabel11.LText = ""
        Me.ButtonLabel11.LTextFontSize = 9.0!
        Me.ButtonLabel11.Name = "ButtonLabel11"
        Me.ButtonLabel11.RText = "１"
        Me.ButtonLabel11.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel11.TabIndex = 124
        '
        'ButtonLabel12
        '
        Me.ButtonLabel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel12.ButtonType = 3
        Me.ButtonLabel12.Location = New System.Drawing.Point(706, 119)
        Me.ButtonLabel12.LText = ""
        Me.ButtonLabel12.LTextFontSize = 9.0!
        Me.ButtonLabel12.Name = "ButtonLabel12"
        Me.ButtonLabel12.RText = "2"
        Me.ButtonLabel12.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel12.TabIndex = 108
        '
        'ButtonLabel13
        '
        Me.ButtonLabel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel13.ButtonType = 3
        Me.ButtonLabel13.Location = New System.Drawing.Point(748, 119)
        Me.ButtonLabel13.LText = ""
        Me.ButtonLabel13.LTextFontSize = 9.0!
        Me.ButtonLabel13.Name = "ButtonLabel13"
        Me.ButtonLabel13.RText = "3"
        Me.ButtonLabel13.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel13.TabIndex = 109
        '
        'ButtonLabel14
        '
        Me.ButtonLabel14.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel14.ButtonType = 3
        Me.ButtonLabel14.Location = New System.Drawing.Point(790, 119)
        Me.ButtonLabel14.LText = ""
        Me.ButtonLabel14.LTextFontSize = 9.0!
        Me.ButtonLabel14.Name = "ButtonLabel14"
        Me.ButtonLabel14.RText = "4"
        Me.ButtonLabel14.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel14.TabIndex = 110
        '
        'ButtonLabel15
        '
        Me.ButtonLabel15.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel15.ButtonType = 3
        Me.ButtonLabel15.Location = New System.Drawing.Point(832, 119)
        Me.ButtonLabel15.LText = ""
        Me.ButtonLabel15.LTextFontSize = 9.0!
        Me.ButtonLabel15.Name = "ButtonLabel15"
        Me.ButtonLabel15.RText = "5"
        Me.ButtonLabel15.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel15.TabIndex = 111
        '
        'ButtonLabel16
        '
        Me.ButtonLabel16.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel16.ButtonType = 3
        Me.ButtonLabel16.Location = New System.Drawing.Point(874, 119)
        Me.ButtonLabel16.LText = ""
        Me.ButtonLabel16.LTextFontSize = 9.0!
        Me.ButtonLabel16.Name = "ButtonLabel16"
        Me.ButtonLabel16.RText = "6"
        Me.ButtonLabel16.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel16.TabIndex = 112
        '
        'ButtonLabel17
        '
        Me.ButtonLabel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel17.ButtonType = 3
        Me.ButtonLabel17.Location = New System.Drawing.Point(916, 119)
        Me.ButtonLabel17.LText = ""
        Me.ButtonLabel17.LTextFontSize = 9.0!
        Me.ButtonLabel17.Name = "ButtonLabel17"
        Me.ButtonLabel17.RText = "7"
        Me.ButtonLabel17.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel17.TabIndex = 113
        '
        'ButtonLabel18
        '
        Me.ButtonLabel18.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel18.ButtonType = 3
        Me.ButtonLabel18.Location = New System.Drawing.Point(958, 119)
        Me.ButtonLabel18.LText = ""
        Me.ButtonLabel18.LTextFontSize = 9.0!
        Me.ButtonLabel18.Name = "ButtonLabel18"
        Me.ButtonLabel18.RText = "8"
        Me.ButtonLabel18.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel18.TabIndex = 106
        '
        'ButtonLabel21
        '
        Me.ButtonLabel21.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel21.ButtonType = 3
        Me.ButtonLabel21.Location = New System.Drawing.Point(664, 174)
        Me.ButtonLabel21.LText = ""
        Me.ButtonLabel21.LTextFontSize = 9.0!
        Me.ButtonLabel21.Name = "ButtonLabel21"
        Me.ButtonLabel21.RText = "9"
        Me.ButtonLabel21.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel21.TabIndex = 132
        '
        'ButtonLabel22
        '
        Me.ButtonLabel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel22.ButtonType = 3
        Me.ButtonLabel22.Location = New System.Drawing.Point(706, 174)
        Me.ButtonLabel22.LText = ""
        Me.ButtonLabel22.LTextFontSize = 9.0!
        Me.ButtonLabel22.Name = "ButtonLabel22"
        Me.ButtonLabel22.RText = "10"
        Me.ButtonLabel22.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel22.TabIndex = 126
        '
        'ButtonLabel23
        '
        Me.ButtonLabel23.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel23.ButtonType = 3
        Me.ButtonLabel23.Location = New System.Drawing.Point(748, 174)
        Me.ButtonLabel23.LText = ""
        Me.ButtonLabel23.LTextFontSize = 9.0!
        Me.ButtonLabel23.Name = "ButtonLabel23"
        Me.ButtonLabel23.RText = "11"
        Me.ButtonLabel23.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel23.TabIndex = 127
        '
        'ButtonLabel24
        '
        Me.ButtonLabel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel24.ButtonType = 3
        Me.ButtonLabel24.Location = New System.Drawing.Point(790, 174)
        Me.ButtonLabel24.LText = ""
        Me.ButtonLabel24.LTextFontSize = 9.0!
        Me.ButtonLabel24.Name = "ButtonLabel24"
        Me.ButtonLabel24.RText = "12"
        Me.ButtonLabel24.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel24.TabIndex = 128
        '
        'ButtonLabel25
        '
        Me.ButtonLabel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel25.ButtonType = 3
        Me.ButtonLabel25.Location = New System.Drawing.Point(832, 174)
        Me.ButtonLabel25.LText = ""
        Me.ButtonLabel25.LTextFontSize = 9.0!
        Me.ButtonLabel25.Name = "ButtonLabel25"
        Me.ButtonLabel25.RText = "13"
        Me.ButtonLabel25.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel25.TabIndex = 129
        '
        'ButtonLabel26
        '
        Me.ButtonLabel26.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel26.ButtonType = 3
        Me.ButtonLabel26.Location = New System.Drawing.Point(874, 174)
        Me.ButtonLabel26.LText = ""
        Me.ButtonLabel26.LTextFontSize = 9.0!
        Me.ButtonLabel26.Name = "ButtonLabel26"
        Me.ButtonLabel26.RText = "14"
        Me.ButtonLabel26.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel26.TabIndex = 130
        '
        'ButtonLabel27
        '
        Me.ButtonLabel27.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel27.ButtonType = 3
        Me.ButtonLabel27.Location = New System.Drawing.Point(916, 174)
        Me.ButtonLabel27.LText = ""
        Me.ButtonLabel27.LTextFontSize = 9.0!
        Me.ButtonLabel27.Name = "ButtonLabel27"
        Me.ButtonLabel27.RText = "15"
        Me.ButtonLabel27.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel27.TabIndex = 131
        '
        'ButtonLabel28
        '
        Me.ButtonLabel28.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel28.ButtonType = 3
        Me.ButtonLabel28.Location = New System.Drawing.Point(958, 174)
        Me.ButtonLabel28.LText = ""
        Me.ButtonLabel28.LTextFontSize = 9.0!
        Me.ButtonLabel28.Name = "ButtonLabel28"
        Me.ButtonLabel28.RText = "16"
        Me.ButtonLabel28.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel28.TabIndex = 125
        '
        'ButtonLabel31
        '
        Me.ButtonLabel31.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel31.ButtonType = 3
        Me.ButtonLabel31.Location = New System.Drawing.Point(664, 229)
        Me.ButtonLabel31.LText = ""
        Me.ButtonLabel31.LTextFontSize = 9.0!
        Me.ButtonLabel31.Name = "ButtonLabel31"
        Me.ButtonLabel31.RText = "17"
        Me.ButtonLabel31.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel31.TabIndex = 140
        '
        'ButtonLabel32
        '
        Me.ButtonLabel32.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel32.ButtonType = 3
        Me.ButtonLabel32.Location = New System.Drawing.Point(706, 229)
        Me.ButtonLabel32.LText = ""
        Me.ButtonLabel32.LTextFontSize = 9.0!
        Me.ButtonLabel32.Name = "ButtonLabel32"
        Me.ButtonLabel32.RText = "18"
        Me.ButtonLabel32.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel32.TabIndex = 134
        '
        'ButtonLabel33
        '
        Me.ButtonLabel33.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel33.ButtonType = 3
        Me.ButtonLabel33.Location = New System.Drawing.Point(748, 229)
        Me.ButtonLabel33.LText = ""
        Me.ButtonLabel33.LTextFontSize = 9.0!
        Me.ButtonLabel33.Name = "ButtonLabel33"
        Me.ButtonLabel33.RText = "19"
        Me.ButtonLabel33.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel33.TabIndex = 135
        '
        'ButtonLabel34
        '
        Me.ButtonLabel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel34.ButtonType = 3
        Me.ButtonLabel34.Location = New System.Drawing.Point(790, 229)
        Me.ButtonLabel34.LText = ""
        Me.ButtonLabel34.LTextFontSize = 9.0!
        Me.ButtonLabel34.Name = "ButtonLabel34"
        Me.ButtonLabel34.RText = "20"
        Me.ButtonLabel34.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel34.TabIndex = 136
        '
        'ButtonLabel35
        '
        Me.ButtonLabel35.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel35.ButtonType = 3
        Me.ButtonLabel35.Location = New System.Drawing.Point(832, 229)
        Me.ButtonLabel35.LText = ""
        Me.ButtonLabel35.LTextFontSize = 9.0!
        Me.ButtonLabel35.Name = "ButtonLabel35"
        Me.ButtonLabel35.RText = "21"
        Me.ButtonLabel35.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel35.TabIndex = 137
        '
        'ButtonLabel36
        '
        Me.ButtonLabel36.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel36.ButtonType = 3
        Me.ButtonLabel36.Location = New System.Drawing.Point(874, 229)
        Me.ButtonLabel36.LText = ""
        Me.ButtonLabel36.LTextFontSize = 9.0!
        Me.ButtonLabel36.Name = "ButtonLabel36"
        Me.ButtonLabel36.RText = "22"
        Me.ButtonLabel36.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel36.TabIndex = 138
        '
        'ButtonLabel37
        '
        Me.ButtonLabel37.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel37.ButtonType = 3
        Me.ButtonLabel37.Location = New System.Drawing.Point(916, 229)
        Me.ButtonLabel37.LText = ""
        Me.ButtonLabel37.LTextFontSize = 9.0!
        Me.ButtonLabel37.Name = "ButtonLabel37"
        Me.ButtonLabel37.RText = "23"
        Me.ButtonLabel37.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel37.TabIndex = 139
        '
        'ButtonLabel38
        '
        Me.ButtonLabel38.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel38.ButtonType = 3
        Me.ButtonLabel38.Location = New System.Drawing.Point(958, 229)
        Me.ButtonLabel38.LText = ""
        Me.ButtonLabel38.LTextFontSize = 9.0!
        Me.ButtonLabel38.Name = "ButtonLabel38"
        Me.ButtonLabel38.RText = "24"
        Me.ButtonLabel38.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel38.TabIndex = 133
        '
        'ButtonLabel41
        '
        Me.ButtonLabel41.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel41.ButtonType = 3
        Me.ButtonLabel41.Location = New System.Drawing.Point(664, 284)
        Me.ButtonLabel41.LText = ""
        Me.ButtonLabel41.LTextFontSize = 9.0!
        Me.ButtonLabel41.Name = "ButtonLabel41"
        Me.ButtonLabel41.RText = "25"
        Me.ButtonLabel41.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel41.TabIndex = 148
        '
        'ButtonLabel42
        '
        Me.ButtonLabel42.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel42.ButtonType = 3
        Me.ButtonLabel42.Location = New System.Drawing.Point(706, 284)
        Me.ButtonLabel42.LText = ""
        Me.ButtonLabel42.LTextFontSize = 9.0!
        Me.ButtonLabel42.Name = "ButtonLabel42"
        Me.ButtonLabel42.RText = "26"
        Me.ButtonLabel42.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel42.TabIndex = 142
        '
        'ButtonLabel43
        '
        Me.ButtonLabel43.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel43.ButtonType = 3
        Me.ButtonLabel43.Location = New System.Drawing.Point(748, 284)
        Me.ButtonLabel43.LText = ""
        Me.ButtonLabel43.LTextFontSize = 9.0!
        Me.ButtonLabel43.Name = "ButtonLabel43"
        Me.ButtonLabel43.RText = "27"
        Me.ButtonLabel43.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel43.TabIndex = 143
        '
        'ButtonLabel44
        '
        Me.ButtonLabel44.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel44.ButtonType = 3
        Me.ButtonLabel44.Location = New System.Drawing.Point(790, 284)
        Me.ButtonLabel44.LText = ""
        Me.ButtonLabel44.LTextFontSize = 9.0!
        Me.ButtonLabel44.Name = "ButtonLabel44"
        Me.ButtonLabel44.RText = "28"
        Me.ButtonLabel44.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel44.TabIndex = 144
        '
        'ButtonLabel45
        '
        Me.ButtonLabel45.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel45.ButtonType = 3
        Me.ButtonLabel45.Location = New System.Drawing.Point(832, 284)
        Me.ButtonLabel45.LText = ""
        Me.ButtonLabel45.LTextFontSize = 9.0!
        Me.ButtonLabel45.Name = "ButtonLabel45"
        Me.ButtonLabel45.RText = "29"
        Me.ButtonLabel45.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel45.TabIndex = 145
        '
        'ButtonLabel46
        '
        Me.ButtonLabel46.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel46.ButtonType = 3
        Me.ButtonLabel46.Location = New System.Drawing.Point(874, 284)
        Me.ButtonLabel46.LText = ""
        Me.ButtonLabel46.LTextFontSize = 9.0!
        Me.ButtonLabel46.Name = "ButtonLabel46"
        Me.ButtonLabel46.RText = "30"
        Me.ButtonLabel46.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel46.TabIndex = 146
        '
        'ButtonLabel47
        '
        Me.ButtonLabel47.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel47.ButtonType = 3
        Me.ButtonLabel47.Location = New System.Drawing.Point(916, 284)
        Me.ButtonLabel47.LText = ""
        Me.ButtonLabel47.LTextFontSize = 9.0!
        Me.ButtonLabel47.Name = "ButtonLabel47"
        Me.ButtonLabel47.RText = "31"
        Me.ButtonLabel47.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel47.TabIndex = 147
        '
        'ButtonLabel48
        '
        Me.ButtonLabel48.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel48.ButtonType = 3
        Me.ButtonLabel48.Location = New System.Drawing.Point(958, 284)
        Me.ButtonLabel48.LText = ""
        Me.ButtonLabel48.LTextFontSize = 9.0!
        Me.ButtonLabel48.Name = "ButtonLabel48"
        Me.ButtonLabel48.RText = "32"
        Me.ButtonLabel48.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel48.TabIndex = 141
        '
        'ButtonLabel51
        '
        Me.ButtonLabel51.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel51.ButtonType = 3
        Me.ButtonLabel51.Location = New System.Drawing.Point(664, 339)
        Me.ButtonLabel51.LText = ""
        Me.ButtonLabel51.LTextFontSize = 9.0!
        Me.ButtonLabel51.Name = "ButtonLabel51"
        Me.ButtonLabel51.RText = "33"
        Me.ButtonLabel51.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel51.TabIndex = 156
        '
        'ButtonLabel52
        '
        Me.ButtonLabel52.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel52.ButtonType = 3
        Me.ButtonLabel52.Location = New System.Drawing.Point(706, 339)
        Me.ButtonLabel52.LText = ""
        Me.ButtonLabel52.LTextFontSize = 9.0!
        Me.ButtonLabel52.Name = "ButtonLabel52"
        Me.ButtonLabel52.RText = "34"
        Me.ButtonLabel52.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel52.TabIndex = 150
        '
        'ButtonLabel53
        '
        Me.ButtonLabel53.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel53.ButtonType = 3
        Me.ButtonLabel53.Location = New System.Drawing.Point(748, 339)
        Me.ButtonLabel53.LText = ""
        Me.ButtonLabel53.LTextFontSize = 9.0!
        Me.ButtonLabel53.Name = "ButtonLabel53"
        Me.ButtonLabel53.RText = "35"
        Me.ButtonLabel53.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel53.TabIndex = 151
        '
        'ButtonLabel54
        '
        Me.ButtonLabel54.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel54.ButtonType = 3
        Me.ButtonLabel54.Location = New System.Drawing.Point(790, 339)
        Me.ButtonLabel54.LText = ""
        Me.ButtonLabel54.LTextFontSize = 9.0!
        Me.ButtonLabel54.Name = "ButtonLabel54"
        Me.ButtonLabel54.RText = "36"
        Me.ButtonLabel54.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel54.TabIndex = 152
        '
        'ButtonLabel55
        '
        Me.ButtonLabel55.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel55.ButtonType = 3
        Me.ButtonLabel55.Location = New System.Drawing.Point(832, 339)
        Me.ButtonLabel55.LText = ""
        Me.ButtonLabel55.LTextFontSize = 9.0!
        Me.ButtonLabel55.Name = "ButtonLabel55"
        Me.ButtonLabel55.RText = "37"
        Me.ButtonLabel55.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel55.TabIndex = 153
        '
        'ButtonLabel56
        '
        Me.ButtonLabel56.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel56.ButtonType = 3
        Me.ButtonLabel56.Location = New System.Drawing.Point(874, 339)
        Me.ButtonLabel56.LText = ""
        Me.ButtonLabel56.LTextFontSize = 9.0!
        Me.ButtonLabel56.Name = "ButtonLabel56"
        Me.ButtonLabel56.RText = "38"
        Me.ButtonLabel56.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel56.TabIndex = 154
        '
        'ButtonLabel57
        '
        Me.ButtonLabel57.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel57.ButtonType = 3
        Me.ButtonLabel57.Location = New System.Drawing.Point(916, 339)
        Me.ButtonLabel57.LText = ""
        Me.ButtonLabel57.LTextFontSize = 9.0!
        Me.ButtonLabel57.Name = "ButtonLabel57"
        Me.ButtonLabel57.RText = "39"
        Me.ButtonLabel57.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel57.TabIndex = 155
        '
        'ButtonLabel58
        '
        Me.ButtonLabel58.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel58.ButtonType = 3
        Me.ButtonLabel58.Location = New System.Drawing.Point(958, 339)
        Me.ButtonLabel58.LText = ""
        Me.ButtonLabel58.LTextFontSize = 9.0!
        Me.ButtonLabel58.Name = "ButtonLabel58"
        Me.ButtonLabel58.RText = "40"
        Me.ButtonLabel58.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel58.TabIndex = 149
        '
        'ButtonLabel61
        '
        Me.ButtonLabel61.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel61.ButtonType = 3
        Me.ButtonLabel61.Location = New System.Drawing.Point(664, 394)
        Me.ButtonLabel61.LText = ""
        Me.ButtonLabel61.LTextFontSize = 9.0!
        Me.ButtonLabel61.Name = "ButtonLabel61"
        Me.ButtonLabel61.RText = "41"
        Me.ButtonLabel61.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel61.TabIndex = 167
        '
        'ButtonLabel62
        '
        Me.ButtonLabel62.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel62.ButtonType = 3
        Me.ButtonLabel62.Location = New System.Drawing.Point(706, 394)
        Me.ButtonLabel62.LText = ""
        Me.ButtonLabel62.LTextFontSize = 9.0!
        Me.ButtonLabel62.Name = "ButtonLabel62"
        Me.ButtonLabel62.RText = "42"
        Me.ButtonLabel62.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel62.TabIndex = 170
        '
        'ButtonLabel63
        '
        Me.ButtonLabel63.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel63.ButtonType = 3
        Me.ButtonLabel63.Location = New System.Drawing.Point(748, 394)
        Me.ButtonLabel63.LText = ""
        Me.ButtonLabel63.LTextFontSize = 9.0!
        Me.ButtonLabel63.Name = "ButtonLabel63"
        Me.ButtonLabel63.RText = "43"
        Me.ButtonLabel63.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel63.TabIndex = 171
        '
        'ButtonLabel64
        '
        Me.ButtonLabel64.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel64.ButtonType = 3
        Me.ButtonLabel64.Location = New System.Drawing.Point(790, 394)
        Me.ButtonLabel64.LText = ""
        Me.ButtonLabel64.LTextFontSize = 9.0!
        Me.ButtonLabel64.Name = "ButtonLabel64"
        Me.ButtonLabel64.RText = "44"
        Me.ButtonLabel64.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel64.TabIndex = 172
        '
        'ButtonLabel65
        '
        Me.ButtonLabel65.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel65.ButtonType = 3
        Me.ButtonLabel65.Location = New System.Drawing.Point(832, 394)
        Me.ButtonLabel65.LText = ""
        Me.ButtonLabel65.LTextFontSize = 9.0!
        Me.ButtonLabel65.Name = "ButtonLabel65"
        Me.ButtonLabel65.RText = "45"
        Me.ButtonLabel65.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel65.TabIndex = 173
        '
        'ButtonLabel66
        '
        Me.ButtonLabel66.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel66.ButtonType = 3
        Me.ButtonLabel66.Location = New System.Drawing.Point(874, 394)
        Me.ButtonLabel66.LText = ""
        Me.ButtonLabel66.LTextFontSize = 9.0!
        Me.ButtonLabel66.Name = "ButtonLabel66"
        Me.ButtonLabel66.RText = "46"
        Me.ButtonLabel66.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel66.TabIndex = 174
        '
        'ButtonLabel67
        '
        Me.ButtonLabel67.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel67.ButtonType = 3
        Me.ButtonLabel67.Location = New System.Drawing.Point(916, 394)
        Me.ButtonLabel67.LText = ""
        Me.ButtonLabel67.LTextFontSize = 9.0!
        Me.ButtonLabel67.Name = "ButtonLabel67"
        Me.ButtonLabel67.RText = "47"
        Me.ButtonLabel67.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel67.TabIndex = 175
        '
        'ButtonLabel68
        '
        Me.ButtonLabel68.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabel68.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel68.ButtonType = 3
        Me.ButtonLabel68.Location = New System.Drawing.Point(958, 394)
        Me.ButtonLabel68.LText = ""
        Me.ButtonLabel68.LTextFontSize = 9.0!
        Me.ButtonLabel68.Name = "ButtonLabel68"
        Me.ButtonLabel68.RText = "48"
        Me.ButtonLabel68.Size = New System.Drawing.Size(41, 52)
        Me.ButtonLabel68.TabIndex = 176
        '
        'ButtonLabelRad11
        '
        Me.ButtonLabelRad11.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad11.ButtonType = 3
        Me.ButtonLabelRad11.Location = New System.Drawing.Point(858, 453)
        Me.ButtonLabelRad11.LText = " 1 - 8"
        Me.ButtonLabelRad11.LTextFontSize = 12.0!
        Me.ButtonLabelRad11.Name = "ButtonLabelRad11"
        Me.ButtonLabelRad11.RText = ""
        Me.ButtonLabelRad11.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad11.TabIndex = 168
        '
        'ButtonLabelRad12
        '
        Me.ButtonLabelRad12.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelRad12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelRad12.ButtonType = 3
        Me.ButtonLabelRad12.Location = New System.Drawing.Point(929, 453)
        Me.ButtonLabelRad12.LText = " 9 - 16"
        Me.ButtonLabelRad12.LTextFontSize = 12.0!
        Me.ButtonLabelRad12.Name = "ButtonLabelRad12"
        Me.ButtonLabelRad12.RText = ""
        Me.ButtonLabelRad12.Size = New System.Drawing.Size(70, 52)
        Me.ButtonLabelRad12.TabIndex = 169
        '
        'SettingMenuForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.ButtonLabel11)
        Me.Controls.Add(Me.ButtonLabel12)
        Me.Controls.Add(Me.ButtonLabel13)
        Me.Controls.Add(Me.ButtonLabel14)
        Me.Controls.Add(Me.ButtonLabel15)
        Me.Controls.Add(Me.ButtonLabel16)
        Me.Controls.Add(Me.ButtonLabel17)
        Me.Controls.Add(Me.ButtonLabel18)
        Me.Controls.Add(Me.ButtonLabel21)
        Me.Controls.Add(Me.ButtonLabel22)
        Me.Controls.Add(Me.ButtonLabel23)
        Me.Controls.Add(Me.ButtonLabel24)
        Me.Controls.Add(Me.ButtonLabel25)
        Me.Controls.Add(Me.ButtonLabel26)
        Me.Controls.Add(Me.ButtonLabel27)
        Me.Controls.Add(Me.ButtonLabel28)
        Me.Controls.Add(Me.ButtonLabel31)
        Me.Controls.Add(Me.ButtonLabel32)
        Me.Controls.Add(Me.ButtonLabel33)
        Me.Controls.Add(Me.ButtonLabel34)
        Me.Controls.Add(Me.ButtonLabel35)
        Me.Controls.Add(Me.ButtonLabel36)
        Me.Controls.Add(Me.ButtonLabel37)
        Me.Controls.Add(Me.ButtonLabel38)
        Me.Controls.Add(Me.ButtonLabel41)
        Me.Controls.Add(Me.ButtonLabel42)
        Me.Controls.Add(Me.ButtonLabel43)
        Me.Controls.Add(Me.ButtonLabel44)
        Me.Controls.Add(Me.ButtonLabel45)
        Me.Controls.Add(Me.ButtonLabel46)
        Me.Controls.Add(Me.ButtonLabel47)
        Me.Controls.Add(Me.ButtonLabel48)
        Me.Controls.Add(Me.ButtonLabel51)
        Me.Controls.Add(Me.ButtonLabel52)
        Me.Controls.Add(Me.ButtonLabel53)
        Me.Controls.Add(Me.ButtonLabel54)
        Me.Controls.Add(Me.ButtonLabel55)
        Me.Controls.Add(Me.ButtonLabel56)
        Me.Controls.Add(Me.ButtonLabel57)
        Me.Controls.Add(Me.ButtonLabel58)
        Me.Controls.Add(Me.ButtonLabel61)
        Me.Controls.Add(Me.ButtonLabel62)
        Me.Controls.Add(Me.ButtonLabel63)
        Me.Controls.Add(Me.ButtonLabel64)
        Me.Controls.Add(Me.ButtonLabel65)
        Me.Controls.Add(Me.ButtonLabel66)
        Me.Controls.Add(Me.ButtonLabel67)
        Me.Controls.Add(Me.ButtonLabel68)
        Me.Controls.Add(Me.ButtonLabelRad11)
        Me.Controls.Add(Me.ButtonLabelRad12)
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
        Me.Controls.SetChildIndex(Me.ButtonLabel11, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel12, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel13, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel14, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel15, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel16, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel17, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel18, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel21, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel22, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel23, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel24, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel25, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel26, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel27, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel28, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel31, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel32, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel33, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel34, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel35, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel36, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel37, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel38, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel41, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel42, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel43, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel44, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel45, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel46, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel47, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel48, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel51, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel52, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel53, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel54, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel55, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel56, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel57, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel58, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel61, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel62, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel63, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel64, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel65, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel66, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel67, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel68, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelRad11, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabelRad12, 0)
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
    Friend WithEvents ButtonLabel11 As ButtonLabel
    Friend WithEvents ButtonLabel12 As ButtonLabel
    Friend WithEvents ButtonLabel13 As ButtonLabel
    Friend WithEvents ButtonLabel14 As ButtonLabel
    Friend WithEvents ButtonLabel15 As ButtonLabel
    Friend WithEvents ButtonLabel16 As ButtonLabel
    Friend WithEvents ButtonLabel17 As ButtonLabel
    Friend WithEvents ButtonLabel18 As ButtonLabel
    Friend WithEvents ButtonLabel21 As ButtonLabel
    Friend WithEvents ButtonLabel22 As ButtonLabel
    Friend WithEvents ButtonLabel23 As ButtonLabel
    Friend WithEvents ButtonLabel24 As ButtonLabel
    Friend WithEvents ButtonLabel25 As ButtonLabel
    Friend WithEvents ButtonLabel26 As ButtonLabel
    Friend WithEvents ButtonLabel27 As ButtonLabel
    Friend WithEvents ButtonLabel28 As ButtonLabel
    Friend WithEvents ButtonLabel31 As ButtonLabel
    Friend WithEvents ButtonLabel32 As ButtonLabel
    Friend WithEvents ButtonLabel33 As ButtonLabel
    Friend WithEvents ButtonLabel34 As ButtonLabel
    Friend WithEvents ButtonLabel35 As ButtonLabel
    Friend WithEvents ButtonLabel36 As ButtonLabel
    Friend WithEvents ButtonLabel37 As ButtonLabel
    Friend WithEvents ButtonLabel38 As ButtonLabel
    Friend WithEvents ButtonLabel41 As ButtonLabel
    Friend WithEvents ButtonLabel42 As ButtonLabel
    Friend WithEvents ButtonLabel43 As ButtonLabel
    Friend WithEvents ButtonLabel44 As ButtonLabel
    Friend WithEvents ButtonLabel45 As ButtonLabel
    Friend WithEvents ButtonLabel46 As ButtonLabel
    Friend WithEvents ButtonLabel47 As ButtonLabel
    Friend WithEvents ButtonLabel48 As ButtonLabel
    Friend WithEvents ButtonLabel51 As ButtonLabel
    Friend WithEvents ButtonLabel52 As ButtonLabel
    Friend WithEvents ButtonLabel53 As ButtonLabel
    Friend WithEvents ButtonLabel54 As ButtonLabel
    Friend WithEvents ButtonLabel55 As ButtonLabel
    Friend WithEvents ButtonLabel56 As ButtonLabel
    Friend WithEvents ButtonLabel57 As ButtonLabel
    Friend WithEvents ButtonLabel58 As ButtonLabel
    Friend WithEvents ButtonLabel61 As ButtonLabel
    Friend WithEvents ButtonLabel62 As ButtonLabel
    Friend WithEvents ButtonLabel63 As ButtonLabel
    Friend WithEvents ButtonLabel64 As ButtonLabel
    Friend WithEvents ButtonLabel65 As ButtonLabel
    Friend WithEvents ButtonLabel66 As ButtonLabel
    Friend WithEvents ButtonLabel67 As ButtonLabel
    Friend WithEvents ButtonLabel68 As ButtonLabel
    Friend WithEvents ButtonLabelRad11 As ButtonLabel
    Friend WithEvents ButtonLabelRad12 As ButtonLabel

End Class
