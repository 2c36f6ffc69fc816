<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TouchPanelShortcutKeyConfigForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために disposeをオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TouchPanelShortcutKeyConfigForm))
        Me.KeyLabel11 = New System.Windows.Forms.Label
        Me.KeyLabel12 = New System.Windows.Forms.Label
        Me.KeyLabel13 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.KeyLabel1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.KeyLabel2 = New System.Windows.Forms.Label
        Me.KeyLabel3 = New System.Windows.Forms.Label
        Me.KeyLabel7 = New System.Windows.Forms.Label
        Me.KeyLabel6 = New System.Windows.Forms.Label
        Me.KeyLabel5 = New System.Windows.Forms.Label
        Me.KeyLabel9 = New System.Windows.Forms.Label
        Me.KeyLabel8 = New System.Windows.Forms.Label
        Me.KeyLabel4 = New System.Windows.Forms.Label
        Me.KeyLabel10 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.DefaultButtonLabel = New ButtonLabel
        Me.CloseButtonLabel = New ButtonLabel
        Me.OKButtonLabel = New ButtonLabel
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.ComboBox9 = New System.Windows.Forms.ComboBox
        Me.ComboBox10 = New System.Windows.Forms.ComboBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.ComboBox11 = New System.Windows.Forms.ComboBox
        Me.KeyLabel20 = New System.Windows.Forms.Label
        Me.KeyLabel14 = New System.Windows.Forms.Label
        Me.KeyLabel19 = New System.Windows.Forms.Label
        Me.KeyLabel18 = New System.Windows.Forms.Label
        Me.KeyLabel17 = New System.Windows.Forms.Label
        Me.KeyLabel16 = New System.Windows.Forms.Label
        Me.KeyLabel15 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.ComboBox12 = New System.Windows.Forms.ComboBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.ComboBox13 = New System.Windows.Forms.ComboBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.ComboBox14 = New System.Windows.Forms.ComboBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.ComboBox15 = New System.Windows.Forms.ComboBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.ComboBox16 = New System.Windows.Forms.ComboBox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.ComboBox17 = New System.Windows.Forms.ComboBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.ComboBox18 = New System.Windows.Forms.ComboBox
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.ComboBox19 = New System.Windows.Forms.ComboBox
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.ComboBox20 = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'KeyLabel11
        '
        Me.KeyLabel11.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel11.Location = New System.Drawing.Point(439, 39)
        Me.KeyLabel11.Name = "KeyLabel11"
        Me.KeyLabel11.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel11.TabIndex = 11
        Me.KeyLabel11.Text = "11"
        Me.KeyLabel11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel12
        '
        Me.KeyLabel12.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel12.Location = New System.Drawing.Point(439, 77)
        Me.KeyLabel12.Name = "KeyLabel12"
        Me.KeyLabel12.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel12.TabIndex = 13
        Me.KeyLabel12.Text = "12"
        Me.KeyLabel12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel13
        '
        Me.KeyLabel13.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel13.Location = New System.Drawing.Point(439, 115)
        Me.KeyLabel13.Name = "KeyLabel13"
        Me.KeyLabel13.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel13.TabIndex = 15
        Me.KeyLabel13.Text = "13"
        Me.KeyLabel13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(310, 24)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "　 ショートカットキー設定"
        '
        'KeyLabel1
        '
        Me.KeyLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel1.Location = New System.Drawing.Point(12, 39)
        Me.KeyLabel1.Name = "KeyLabel1"
        Me.KeyLabel1.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel1.TabIndex = 1
        Me.KeyLabel1.Text = "1"
        Me.KeyLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox1.Location = New System.Drawing.Point(52, 35)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox1.TabIndex = 1
        '
        'KeyLabel2
        '
        Me.KeyLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel2.Location = New System.Drawing.Point(12, 77)
        Me.KeyLabel2.Name = "KeyLabel2"
        Me.KeyLabel2.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel2.TabIndex = 2
        Me.KeyLabel2.Text = "2"
        Me.KeyLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel3
        '
        Me.KeyLabel3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel3.Location = New System.Drawing.Point(12, 115)
        Me.KeyLabel3.Name = "KeyLabel3"
        Me.KeyLabel3.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel3.TabIndex = 3
        Me.KeyLabel3.Text = "3"
        Me.KeyLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel7
        '
        Me.KeyLabel7.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel7.Location = New System.Drawing.Point(12, 267)
        Me.KeyLabel7.Name = "KeyLabel7"
        Me.KeyLabel7.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel7.TabIndex = 7
        Me.KeyLabel7.Text = "7"
        Me.KeyLabel7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel6
        '
        Me.KeyLabel6.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel6.Location = New System.Drawing.Point(12, 229)
        Me.KeyLabel6.Name = "KeyLabel6"
        Me.KeyLabel6.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel6.TabIndex = 6
        Me.KeyLabel6.Text = "6"
        Me.KeyLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel5
        '
        Me.KeyLabel5.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel5.Location = New System.Drawing.Point(12, 191)
        Me.KeyLabel5.Name = "KeyLabel5"
        Me.KeyLabel5.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel5.TabIndex = 5
        Me.KeyLabel5.Text = "5"
        Me.KeyLabel5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel9
        '
        Me.KeyLabel9.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel9.Location = New System.Drawing.Point(12, 343)
        Me.KeyLabel9.Name = "KeyLabel9"
        Me.KeyLabel9.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel9.TabIndex = 9
        Me.KeyLabel9.Text = "9"
        Me.KeyLabel9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel8
        '
        Me.KeyLabel8.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel8.Location = New System.Drawing.Point(12, 305)
        Me.KeyLabel8.Name = "KeyLabel8"
        Me.KeyLabel8.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel8.TabIndex = 8
        Me.KeyLabel8.Text = "8"
        Me.KeyLabel8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel4
        '
        Me.KeyLabel4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel4.Location = New System.Drawing.Point(12, 153)
        Me.KeyLabel4.Name = "KeyLabel4"
        Me.KeyLabel4.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel4.TabIndex = 4
        Me.KeyLabel4.Text = "4"
        Me.KeyLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel10
        '
        Me.KeyLabel10.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel10.Location = New System.Drawing.Point(12, 381)
        Me.KeyLabel10.Name = "KeyLabel10"
        Me.KeyLabel10.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel10.TabIndex = 10
        Me.KeyLabel10.Text = "10"
        Me.KeyLabel10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(431, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(2, 374)
        Me.Label1.TabIndex = 26
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(359, 35)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(66, 32)
        Me.TextBox1.TabIndex = 31
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DefaultButtonLabel
        '
        Me.DefaultButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DefaultButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DefaultButtonLabel.Location = New System.Drawing.Point(237, 451)
        Me.DefaultButtonLabel.LText = "デフォルトに戻す"
        Me.DefaultButtonLabel.LTextFontSize = 16.0!
        Me.DefaultButtonLabel.Name = "DefaultButtonLabel"
        Me.DefaultButtonLabel.RText = "F5"
        Me.DefaultButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.DefaultButtonLabel.TabIndex = 30
        Me.DefaultButtonLabel.TabStop = False
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(462, 451)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 24
        Me.CloseButtonLabel.TabStop = False
        '
        'OKButtonLabel
        '
        Me.OKButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OKButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OKButtonLabel.Location = New System.Drawing.Point(12, 451)
        Me.OKButtonLabel.LText = "登録"
        Me.OKButtonLabel.LTextFontSize = 16.0!
        Me.OKButtonLabel.Name = "OKButtonLabel"
        Me.OKButtonLabel.RText = "F1"
        Me.OKButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.OKButtonLabel.TabIndex = 23
        Me.OKButtonLabel.TabStop = False
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox2.Location = New System.Drawing.Point(52, 73)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox2.TabIndex = 32
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox3.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox3.Location = New System.Drawing.Point(52, 111)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox3.TabIndex = 33
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox4.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox4.Location = New System.Drawing.Point(52, 149)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox4.TabIndex = 34
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox5.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox5.Location = New System.Drawing.Point(52, 187)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox5.TabIndex = 35
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox6.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox6.Location = New System.Drawing.Point(52, 225)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox6.TabIndex = 36
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox7.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox7.Location = New System.Drawing.Point(52, 263)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox7.TabIndex = 37
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox8.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox8.Location = New System.Drawing.Point(52, 301)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox8.TabIndex = 38
        '
        'ComboBox9
        '
        Me.ComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox9.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox9.Location = New System.Drawing.Point(52, 339)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox9.TabIndex = 39
        '
        'ComboBox10
        '
        Me.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox10.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox10.Location = New System.Drawing.Point(52, 377)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox10.TabIndex = 40
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(359, 73)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(66, 32)
        Me.TextBox2.TabIndex = 41
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(359, 111)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(66, 32)
        Me.TextBox3.TabIndex = 42
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(359, 149)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(66, 32)
        Me.TextBox4.TabIndex = 43
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox5
        '
        Me.TextBox5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(359, 187)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(66, 32)
        Me.TextBox5.TabIndex = 44
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox6
        '
        Me.TextBox6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(359, 225)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(66, 32)
        Me.TextBox6.TabIndex = 45
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox7
        '
        Me.TextBox7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox7.Location = New System.Drawing.Point(359, 263)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(66, 32)
        Me.TextBox7.TabIndex = 46
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox8
        '
        Me.TextBox8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox8.Location = New System.Drawing.Point(359, 301)
        Me.TextBox8.Multiline = True
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(66, 32)
        Me.TextBox8.TabIndex = 47
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox9
        '
        Me.TextBox9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox9.Location = New System.Drawing.Point(359, 339)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(66, 32)
        Me.TextBox9.TabIndex = 48
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox10
        '
        Me.TextBox10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox10.Location = New System.Drawing.Point(359, 377)
        Me.TextBox10.Multiline = True
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(66, 32)
        Me.TextBox10.TabIndex = 49
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox11
        '
        Me.ComboBox11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox11.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox11.Location = New System.Drawing.Point(478, 36)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox11.TabIndex = 50
        '
        'KeyLabel20
        '
        Me.KeyLabel20.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel20.Location = New System.Drawing.Point(439, 381)
        Me.KeyLabel20.Name = "KeyLabel20"
        Me.KeyLabel20.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel20.TabIndex = 57
        Me.KeyLabel20.Text = "20"
        Me.KeyLabel20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel14
        '
        Me.KeyLabel14.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel14.Location = New System.Drawing.Point(439, 153)
        Me.KeyLabel14.Name = "KeyLabel14"
        Me.KeyLabel14.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel14.TabIndex = 51
        Me.KeyLabel14.Text = "14"
        Me.KeyLabel14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel19
        '
        Me.KeyLabel19.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel19.Location = New System.Drawing.Point(439, 343)
        Me.KeyLabel19.Name = "KeyLabel19"
        Me.KeyLabel19.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel19.TabIndex = 56
        Me.KeyLabel19.Text = "19"
        Me.KeyLabel19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel18
        '
        Me.KeyLabel18.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel18.Location = New System.Drawing.Point(439, 305)
        Me.KeyLabel18.Name = "KeyLabel18"
        Me.KeyLabel18.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel18.TabIndex = 55
        Me.KeyLabel18.Text = "18"
        Me.KeyLabel18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel17
        '
        Me.KeyLabel17.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel17.Location = New System.Drawing.Point(439, 267)
        Me.KeyLabel17.Name = "KeyLabel17"
        Me.KeyLabel17.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel17.TabIndex = 54
        Me.KeyLabel17.Text = "17"
        Me.KeyLabel17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel16
        '
        Me.KeyLabel16.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel16.Location = New System.Drawing.Point(439, 229)
        Me.KeyLabel16.Name = "KeyLabel16"
        Me.KeyLabel16.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel16.TabIndex = 53
        Me.KeyLabel16.Text = "16"
        Me.KeyLabel16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'KeyLabel15
        '
        Me.KeyLabel15.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel15.Location = New System.Drawing.Point(439, 191)
        Me.KeyLabel15.Name = "KeyLabel15"
        Me.KeyLabel15.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel15.TabIndex = 52
        Me.KeyLabel15.Text = "15"
        Me.KeyLabel15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox11
        '
        Me.TextBox11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox11.Location = New System.Drawing.Point(785, 36)
        Me.TextBox11.Multiline = True
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(66, 32)
        Me.TextBox11.TabIndex = 58
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox12
        '
        Me.TextBox12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox12.Location = New System.Drawing.Point(785, 73)
        Me.TextBox12.Multiline = True
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(66, 32)
        Me.TextBox12.TabIndex = 60
        Me.TextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox12
        '
        Me.ComboBox12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox12.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox12.FormattingEnabled = True
        Me.ComboBox12.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox12.Location = New System.Drawing.Point(478, 73)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox12.TabIndex = 59
        '
        'TextBox13
        '
        Me.TextBox13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox13.Location = New System.Drawing.Point(786, 111)
        Me.TextBox13.Multiline = True
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(66, 32)
        Me.TextBox13.TabIndex = 62
        Me.TextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox13
        '
        Me.ComboBox13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox13.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox13.FormattingEnabled = True
        Me.ComboBox13.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox13.Location = New System.Drawing.Point(479, 111)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox13.TabIndex = 61
        '
        'TextBox14
        '
        Me.TextBox14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox14.Location = New System.Drawing.Point(785, 149)
        Me.TextBox14.Multiline = True
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(66, 32)
        Me.TextBox14.TabIndex = 64
        Me.TextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox14
        '
        Me.ComboBox14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox14.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox14.FormattingEnabled = True
        Me.ComboBox14.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox14.Location = New System.Drawing.Point(478, 149)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox14.TabIndex = 63
        '
        'TextBox15
        '
        Me.TextBox15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox15.Location = New System.Drawing.Point(786, 187)
        Me.TextBox15.Multiline = True
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(66, 32)
        Me.TextBox15.TabIndex = 66
        Me.TextBox15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox15
        '
        Me.ComboBox15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox15.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox15.FormattingEnabled = True
        Me.ComboBox15.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox15.Location = New System.Drawing.Point(479, 187)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox15.TabIndex = 65
        '
        'TextBox16
        '
        Me.TextBox16.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox16.Location = New System.Drawing.Point(786, 225)
        Me.TextBox16.Multiline = True
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(66, 32)
        Me.TextBox16.TabIndex = 68
        Me.TextBox16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox16
        '
        Me.ComboBox16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox16.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox16.FormattingEnabled = True
        Me.ComboBox16.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox16.Location = New System.Drawing.Point(479, 225)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox16.TabIndex = 67
        '
        'TextBox17
        '
        Me.TextBox17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox17.Location = New System.Drawing.Point(786, 263)
        Me.TextBox17.Multiline = True
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(66, 32)
        Me.TextBox17.TabIndex = 70
        Me.TextBox17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox17
        '
        Me.ComboBox17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox17.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox17.FormattingEnabled = True
        Me.ComboBox17.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox17.Location = New System.Drawing.Point(479, 263)
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox17.TabIndex = 69
        '
        'TextBox18
        '
        Me.TextBox18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox18.Location = New System.Drawing.Point(786, 301)
        Me.TextBox18.Multiline = True
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(66, 32)
        Me.TextBox18.TabIndex = 72
        Me.TextBox18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox18
        '
        Me.ComboBox18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox18.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox18.FormattingEnabled = True
        Me.ComboBox18.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox18.Location = New System.Drawing.Point(479, 301)
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox18.TabIndex = 71
        '
        'TextBox19
        '
        Me.TextBox19.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox19.Location = New System.Drawing.Point(785, 339)
        Me.TextBox19.Multiline = True
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(66, 32)
        Me.TextBox19.TabIndex = 74
        Me.TextBox19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox19
        '
        Me.ComboBox19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox19.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox19.FormattingEnabled = True
        Me.ComboBox19.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox19.Location = New System.Drawing.Point(478, 339)
        Me.ComboBox19.Name = "ComboBox19"
        Me.ComboBox19.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox19.TabIndex = 73
        '
        'TextBox20
        '
        Me.TextBox20.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox20.Location = New System.Drawing.Point(785, 377)
        Me.TextBox20.Multiline = True
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(66, 32)
        Me.TextBox20.TabIndex = 76
        Me.TextBox20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBox20
        '
        Me.ComboBox20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox20.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox20.FormattingEnabled = True
        Me.ComboBox20.Items.AddRange(New Object() {"", "ショートカットキー設定", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券", "Sキー", "Fキー", "Hキー", "PLU（価格照会）", "メール会員受付番号登録", "クーポン券", "会員", "係員交代", "休止画面"})
        Me.ComboBox20.Location = New System.Drawing.Point(478, 377)
        Me.ComboBox20.Name = "ComboBox20"
        Me.ComboBox20.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox20.TabIndex = 75
        '
        'TouchPanelShortcutKeyConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(863, 491)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.ComboBox20)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.ComboBox19)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.ComboBox18)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.ComboBox17)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.ComboBox16)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.ComboBox15)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.ComboBox14)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.ComboBox13)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.ComboBox12)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.KeyLabel20)
        Me.Controls.Add(Me.KeyLabel14)
        Me.Controls.Add(Me.KeyLabel19)
        Me.Controls.Add(Me.KeyLabel18)
        Me.Controls.Add(Me.KeyLabel17)
        Me.Controls.Add(Me.KeyLabel16)
        Me.Controls.Add(Me.KeyLabel15)
        Me.Controls.Add(Me.ComboBox11)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.ComboBox10)
        Me.Controls.Add(Me.ComboBox9)
        Me.Controls.Add(Me.ComboBox8)
        Me.Controls.Add(Me.ComboBox7)
        Me.Controls.Add(Me.ComboBox6)
        Me.Controls.Add(Me.ComboBox5)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.DefaultButtonLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.KeyLabel10)
        Me.Controls.Add(Me.KeyLabel4)
        Me.Controls.Add(Me.KeyLabel9)
        Me.Controls.Add(Me.KeyLabel8)
        Me.Controls.Add(Me.KeyLabel7)
        Me.Controls.Add(Me.KeyLabel6)
        Me.Controls.Add(Me.KeyLabel5)
        Me.Controls.Add(Me.KeyLabel3)
        Me.Controls.Add(Me.KeyLabel2)
        Me.Controls.Add(Me.KeyLabel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.OKButtonLabel)
        Me.Controls.Add(Me.KeyLabel13)
        Me.Controls.Add(Me.KeyLabel12)
        Me.Controls.Add(Me.KeyLabel11)
        Me.Controls.Add(Me.ComboBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TouchPanelShortcutKeyConfigForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ショートカットキー設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KeyLabel11 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel12 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel13 As System.Windows.Forms.Label
    Private WithEvents CloseButtonLabel As ButtonLabel
    Private WithEvents OKButtonLabel As ButtonLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel2 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel3 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel7 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel6 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel5 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel9 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel8 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel4 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents DefaultButtonLabel As ButtonLabel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel20 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel14 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel19 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel18 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel17 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel16 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel15 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox15 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox17 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox18 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox19 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox20 As System.Windows.Forms.ComboBox
End Class
