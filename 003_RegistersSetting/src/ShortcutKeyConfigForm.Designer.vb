<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShortcutKeyConfigForm
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShortcutKeyConfigForm))
        Me.KeyLabel11Post = New System.Windows.Forms.Label
        Me.ComboBox11 = New System.Windows.Forms.ComboBox
        Me.KeyLabel11 = New System.Windows.Forms.Label
        Me.KeyLabel12 = New System.Windows.Forms.Label
        Me.ComboBox12 = New System.Windows.Forms.ComboBox
        Me.KeyLabel12Post = New System.Windows.Forms.Label
        Me.KeyLabel13 = New System.Windows.Forms.Label
        Me.ComboBox13 = New System.Windows.Forms.ComboBox
        Me.KeyLabel13Post = New System.Windows.Forms.Label
        Me.KeyLabel0 = New System.Windows.Forms.Label
        Me.KeyLabel1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.KeyLabel2 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.KeyLabel3 = New System.Windows.Forms.Label
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.KeyLabel7 = New System.Windows.Forms.Label
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.KeyLabel6 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.KeyLabel5 = New System.Windows.Forms.Label
        Me.ComboBox9 = New System.Windows.Forms.ComboBox
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.KeyLabel9 = New System.Windows.Forms.Label
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.KeyLabel8 = New System.Windows.Forms.Label
        Me.KeyLabel4 = New System.Windows.Forms.Label
        Me.ComboBox10 = New System.Windows.Forms.ComboBox
        Me.KeyLabel10 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.KeyLabel15 = New System.Windows.Forms.Label
        Me.KeyLabel16 = New System.Windows.Forms.Label
        Me.KeyLabel14 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.KeyLabel10Post = New System.Windows.Forms.Label
        Me.F8ButtonLabel = New ButtonLabel
        Me.DefaultButtonLabel = New ButtonLabel
        Me.CloseButtonLabel = New ButtonLabel
        Me.OKButtonLabel = New ButtonLabel
        Me.ValBox13 = New DigitTextBox
        Me.ValBox12 = New DigitTextBox
        Me.ValBox11 = New DigitTextBox
        Me.KeyLabel17 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'KeyLabel11Post
        '
        Me.KeyLabel11Post.AutoSize = True
        Me.KeyLabel11Post.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel11Post.Location = New System.Drawing.Point(795, 40)
        Me.KeyLabel11Post.Name = "KeyLabel11Post"
        Me.KeyLabel11Post.Size = New System.Drawing.Size(58, 24)
        Me.KeyLabel11Post.TabIndex = 4
        Me.KeyLabel11Post.Text = "円引"
        '
        'ComboBox11
        '
        Me.ComboBox11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox11.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.Items.AddRange(New Object() {"", "小計値引(税込)", "小計割引(税込)", "小計値引(税抜)", "小計割引(税抜)", "単品値引", "単品割引", "ギフト券"})
        Me.ComboBox11.Location = New System.Drawing.Point(383, 35)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox11.TabIndex = 11
        '
        'KeyLabel11
        '
        Me.KeyLabel11.AutoSize = True
        Me.KeyLabel11.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel11.Location = New System.Drawing.Point(355, 39)
        Me.KeyLabel11.Name = "KeyLabel11"
        Me.KeyLabel11.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel11.TabIndex = 11
        Me.KeyLabel11.Text = "S"
        '
        'KeyLabel12
        '
        Me.KeyLabel12.AutoSize = True
        Me.KeyLabel12.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel12.Location = New System.Drawing.Point(355, 77)
        Me.KeyLabel12.Name = "KeyLabel12"
        Me.KeyLabel12.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel12.TabIndex = 13
        Me.KeyLabel12.Text = "F"
        '
        'ComboBox12
        '
        Me.ComboBox12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox12.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox12.FormattingEnabled = True
        Me.ComboBox12.Items.AddRange(New Object() {"", "小計値引(税込)", "小計割引(税込)", "小計値引(税抜)", "小計割引(税抜)", "単品値引", "単品割引", "ギフト券"})
        Me.ComboBox12.Location = New System.Drawing.Point(383, 73)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox12.TabIndex = 13
        '
        'KeyLabel12Post
        '
        Me.KeyLabel12Post.AutoSize = True
        Me.KeyLabel12Post.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel12Post.Location = New System.Drawing.Point(795, 78)
        Me.KeyLabel12Post.Name = "KeyLabel12Post"
        Me.KeyLabel12Post.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel12Post.TabIndex = 16
        Me.KeyLabel12Post.Text = "円"
        '
        'KeyLabel13
        '
        Me.KeyLabel13.AutoSize = True
        Me.KeyLabel13.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel13.Location = New System.Drawing.Point(355, 115)
        Me.KeyLabel13.Name = "KeyLabel13"
        Me.KeyLabel13.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel13.TabIndex = 15
        Me.KeyLabel13.Text = "H"
        '
        'ComboBox13
        '
        Me.ComboBox13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox13.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox13.FormattingEnabled = True
        Me.ComboBox13.Items.AddRange(New Object() {"", "小計値引(税込)", "小計割引(税込)", "小計値引(税抜)", "小計割引(税抜)", "単品値引", "単品割引", "ギフト券"})
        Me.ComboBox13.Location = New System.Drawing.Point(383, 111)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox13.TabIndex = 15
        '
        'KeyLabel13Post
        '
        Me.KeyLabel13Post.AutoSize = True
        Me.KeyLabel13Post.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel13Post.Location = New System.Drawing.Point(795, 116)
        Me.KeyLabel13Post.Name = "KeyLabel13Post"
        Me.KeyLabel13Post.Size = New System.Drawing.Size(34, 24)
        Me.KeyLabel13Post.TabIndex = 20
        Me.KeyLabel13Post.Text = "円"
        '
        'KeyLabel0
        '
        Me.KeyLabel0.AutoSize = True
        Me.KeyLabel0.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel0.Location = New System.Drawing.Point(12, 9)
        Me.KeyLabel0.Name = "KeyLabel0"
        Me.KeyLabel0.Size = New System.Drawing.Size(310, 24)
        Me.KeyLabel0.TabIndex = 0
        Me.KeyLabel0.Text = "A：ショートカットキー設定"
        '
        'KeyLabel1
        '
        Me.KeyLabel1.AutoSize = True
        Me.KeyLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel1.Location = New System.Drawing.Point(12, 39)
        Me.KeyLabel1.Name = "KeyLabel1"
        Me.KeyLabel1.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel1.TabIndex = 1
        Me.KeyLabel1.Text = "Q"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券"})
        Me.ComboBox1.Location = New System.Drawing.Point(40, 35)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox1.TabIndex = 1
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券"})
        Me.ComboBox2.Location = New System.Drawing.Point(40, 73)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox2.TabIndex = 2
        '
        'KeyLabel2
        '
        Me.KeyLabel2.AutoSize = True
        Me.KeyLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel2.Location = New System.Drawing.Point(12, 77)
        Me.KeyLabel2.Name = "KeyLabel2"
        Me.KeyLabel2.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel2.TabIndex = 2
        Me.KeyLabel2.Text = "E"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox3.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券"})
        Me.ComboBox3.Location = New System.Drawing.Point(40, 111)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox3.TabIndex = 3
        '
        'KeyLabel3
        '
        Me.KeyLabel3.AutoSize = True
        Me.KeyLabel3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel3.Location = New System.Drawing.Point(12, 115)
        Me.KeyLabel3.Name = "KeyLabel3"
        Me.KeyLabel3.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel3.TabIndex = 3
        Me.KeyLabel3.Text = "T"
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox6.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券"})
        Me.ComboBox6.Location = New System.Drawing.Point(40, 225)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox6.TabIndex = 6
        '
        'KeyLabel7
        '
        Me.KeyLabel7.AutoSize = True
        Me.KeyLabel7.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel7.Location = New System.Drawing.Point(12, 267)
        Me.KeyLabel7.Name = "KeyLabel7"
        Me.KeyLabel7.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel7.TabIndex = 7
        Me.KeyLabel7.Text = "Z"
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox5.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券"})
        Me.ComboBox5.Location = New System.Drawing.Point(40, 187)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox5.TabIndex = 5
        '
        'KeyLabel6
        '
        Me.KeyLabel6.AutoSize = True
        Me.KeyLabel6.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel6.Location = New System.Drawing.Point(12, 229)
        Me.KeyLabel6.Name = "KeyLabel6"
        Me.KeyLabel6.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel6.TabIndex = 6
        Me.KeyLabel6.Text = "P"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox4.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券"})
        Me.ComboBox4.Location = New System.Drawing.Point(40, 149)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox4.TabIndex = 4
        '
        'KeyLabel5
        '
        Me.KeyLabel5.AutoSize = True
        Me.KeyLabel5.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel5.Location = New System.Drawing.Point(12, 191)
        Me.KeyLabel5.Name = "KeyLabel5"
        Me.KeyLabel5.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel5.TabIndex = 5
        Me.KeyLabel5.Text = "I"
        '
        'ComboBox9
        '
        Me.ComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox9.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Items.AddRange(New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券"})
        Me.ComboBox9.Location = New System.Drawing.Point(40, 339)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox9.TabIndex = 9
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox8.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Items.AddRange(New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券"})
        Me.ComboBox8.Location = New System.Drawing.Point(40, 301)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox8.TabIndex = 8
        '
        'KeyLabel9
        '
        Me.KeyLabel9.AutoSize = True
        Me.KeyLabel9.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel9.Location = New System.Drawing.Point(12, 343)
        Me.KeyLabel9.Name = "KeyLabel9"
        Me.KeyLabel9.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel9.TabIndex = 9
        Me.KeyLabel9.Text = "B"
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox7.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Items.AddRange(New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券"})
        Me.ComboBox7.Location = New System.Drawing.Point(40, 263)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox7.TabIndex = 7
        '
        'KeyLabel8
        '
        Me.KeyLabel8.AutoSize = True
        Me.KeyLabel8.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel8.Location = New System.Drawing.Point(12, 305)
        Me.KeyLabel8.Name = "KeyLabel8"
        Me.KeyLabel8.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel8.TabIndex = 8
        Me.KeyLabel8.Text = "C"
        '
        'KeyLabel4
        '
        Me.KeyLabel4.AutoSize = True
        Me.KeyLabel4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel4.Location = New System.Drawing.Point(12, 153)
        Me.KeyLabel4.Name = "KeyLabel4"
        Me.KeyLabel4.Size = New System.Drawing.Size(22, 24)
        Me.KeyLabel4.TabIndex = 4
        Me.KeyLabel4.Text = "U"
        '
        'ComboBox10
        '
        Me.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox10.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Items.AddRange(New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替", "万券"})
        Me.ComboBox10.Location = New System.Drawing.Point(40, 377)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(301, 32)
        Me.ComboBox10.TabIndex = 10
        '
        'KeyLabel10
        '
        Me.KeyLabel10.AutoSize = True
        Me.KeyLabel10.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyLabel10.Location = New System.Drawing.Point(12, 381)
        Me.KeyLabel10.Name = "KeyLabel10"
        Me.KeyLabel10.Size = New System.Drawing.Size(19, 27)
        Me.KeyLabel10.TabIndex = 10
        Me.KeyLabel10.Text = "\"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(347, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(2, 374)
        Me.Label1.TabIndex = 26
        '
        'KeyLabel15
        '
        Me.KeyLabel15.AutoSize = True
        Me.KeyLabel15.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel15.Location = New System.Drawing.Point(355, 191)
        Me.KeyLabel15.Name = "KeyLabel15"
        Me.KeyLabel15.Size = New System.Drawing.Size(310, 24)
        Me.KeyLabel15.TabIndex = 27
        Me.KeyLabel15.Text = "@：メール会員受付番号登録"
        '
        'KeyLabel16
        '
        Me.KeyLabel16.AutoSize = True
        Me.KeyLabel16.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel16.Location = New System.Drawing.Point(355, 229)
        Me.KeyLabel16.Name = "KeyLabel16"
        Me.KeyLabel16.Size = New System.Drawing.Size(166, 24)
        Me.KeyLabel16.TabIndex = 28
        Me.KeyLabel16.Text = "K：クーポン券"
        '
        'KeyLabel14
        '
        Me.KeyLabel14.AutoSize = True
        Me.KeyLabel14.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel14.Location = New System.Drawing.Point(355, 153)
        Me.KeyLabel14.Name = "KeyLabel14"
        Me.KeyLabel14.Size = New System.Drawing.Size(226, 24)
        Me.KeyLabel14.TabIndex = 29
        Me.KeyLabel14.Text = ".：PLU（価格照会）"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(359, 377)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(494, 32)
        Me.TextBox1.TabIndex = 31
        '
        'KeyLabel10Post
        '
        Me.KeyLabel10Post.AutoSize = True
        Me.KeyLabel10Post.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel10Post.Location = New System.Drawing.Point(12, 381)
        Me.KeyLabel10Post.Name = "KeyLabel10Post"
        Me.KeyLabel10Post.Size = New System.Drawing.Size(94, 24)
        Me.KeyLabel10Post.TabIndex = 33
        Me.KeyLabel10Post.Text = "\：万券"
        Me.KeyLabel10Post.Visible = False
        '
        'F8ButtonLabel
        '
        Me.F8ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F8ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F8ButtonLabel.ButtonBackColor = -657931
        Me.F8ButtonLabel.Location = New System.Drawing.Point(631, 415)
        Me.F8ButtonLabel.LText = "タッチパネル設定..."
        Me.F8ButtonLabel.LTextFontSize = 16.0!
        Me.F8ButtonLabel.Name = "F8ButtonLabel"
        Me.F8ButtonLabel.RText = "F8"
        Me.F8ButtonLabel.Size = New System.Drawing.Size(222, 29)
        Me.F8ButtonLabel.TabIndex = 32
        Me.F8ButtonLabel.TabStop = False
        Me.F8ButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'DefaultButtonLabel
        '
        Me.DefaultButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DefaultButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DefaultButtonLabel.ButtonBackColor = -657931
        Me.DefaultButtonLabel.Location = New System.Drawing.Point(237, 450)
        Me.DefaultButtonLabel.LText = "デフォルトに戻す"
        Me.DefaultButtonLabel.LTextFontSize = 16.0!
        Me.DefaultButtonLabel.Name = "DefaultButtonLabel"
        Me.DefaultButtonLabel.RText = "F5"
        Me.DefaultButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.DefaultButtonLabel.TabIndex = 30
        Me.DefaultButtonLabel.TabStop = False
        Me.DefaultButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.ButtonBackColor = -657931
        Me.CloseButtonLabel.Location = New System.Drawing.Point(462, 450)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 24
        Me.CloseButtonLabel.TabStop = False
        Me.CloseButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'OKButtonLabel
        '
        Me.OKButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OKButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OKButtonLabel.ButtonBackColor = -657931
        Me.OKButtonLabel.Location = New System.Drawing.Point(12, 450)
        Me.OKButtonLabel.LText = "登録"
        Me.OKButtonLabel.LTextFontSize = 16.0!
        Me.OKButtonLabel.Name = "OKButtonLabel"
        Me.OKButtonLabel.RText = "F1"
        Me.OKButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.OKButtonLabel.TabIndex = 23
        Me.OKButtonLabel.TabStop = False
        Me.OKButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ValBox13
        '
        Me.ValBox13.AllowString = "0123456789"
        Me.ValBox13.Figure = "6"
        Me.ValBox13.Format = "#,#"
        Me.ValBox13.Location = New System.Drawing.Point(690, 112)
        Me.ValBox13.Name = "ValBox13"
        Me.ValBox13.SelectionLength = 0
        Me.ValBox13.Size = New System.Drawing.Size(99, 31)
        Me.ValBox13.TabIndex = 16
        Me.ValBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ValBox13.TextFontSize = 18.0!
        Me.ValBox13.ToolTipCaption = ""
        Me.ValBox13.Value = ""
        '
        'ValBox12
        '
        Me.ValBox12.AllowString = "0123456789"
        Me.ValBox12.Figure = "6"
        Me.ValBox12.Format = "#,#"
        Me.ValBox12.Location = New System.Drawing.Point(690, 74)
        Me.ValBox12.Name = "ValBox12"
        Me.ValBox12.SelectionLength = 0
        Me.ValBox12.Size = New System.Drawing.Size(99, 31)
        Me.ValBox12.TabIndex = 14
        Me.ValBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ValBox12.TextFontSize = 18.0!
        Me.ValBox12.ToolTipCaption = ""
        Me.ValBox12.Value = ""
        '
        'ValBox11
        '
        Me.ValBox11.AllowString = "0123456789"
        Me.ValBox11.Figure = "6"
        Me.ValBox11.Format = "#,#"
        Me.ValBox11.Location = New System.Drawing.Point(690, 36)
        Me.ValBox11.Name = "ValBox11"
        Me.ValBox11.SelectionLength = 0
        Me.ValBox11.Size = New System.Drawing.Size(99, 31)
        Me.ValBox11.TabIndex = 12
        Me.ValBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ValBox11.TextFontSize = 18.0!
        Me.ValBox11.ToolTipCaption = ""
        Me.ValBox11.Value = ""
        '
        'KeyLabel17
        '
        Me.KeyLabel17.AutoSize = True
        Me.KeyLabel17.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyLabel17.Location = New System.Drawing.Point(355, 266)
        Me.KeyLabel17.Name = "KeyLabel17"
        Me.KeyLabel17.Size = New System.Drawing.Size(94, 24)
        Me.KeyLabel17.TabIndex = 34
        Me.KeyLabel17.Text = "L：景品"
        '
        'ShortcutKeyConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(865, 491)
        Me.Controls.Add(Me.KeyLabel17)
        Me.Controls.Add(Me.F8ButtonLabel)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.DefaultButtonLabel)
        Me.Controls.Add(Me.KeyLabel14)
        Me.Controls.Add(Me.KeyLabel16)
        Me.Controls.Add(Me.KeyLabel15)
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
        Me.Controls.Add(Me.KeyLabel0)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.OKButtonLabel)
        Me.Controls.Add(Me.KeyLabel13)
        Me.Controls.Add(Me.ComboBox13)
        Me.Controls.Add(Me.KeyLabel13Post)
        Me.Controls.Add(Me.ValBox13)
        Me.Controls.Add(Me.KeyLabel12)
        Me.Controls.Add(Me.ComboBox12)
        Me.Controls.Add(Me.KeyLabel12Post)
        Me.Controls.Add(Me.ValBox12)
        Me.Controls.Add(Me.KeyLabel11)
        Me.Controls.Add(Me.ComboBox11)
        Me.Controls.Add(Me.KeyLabel11Post)
        Me.Controls.Add(Me.ValBox11)
        Me.Controls.Add(Me.ComboBox10)
        Me.Controls.Add(Me.ComboBox9)
        Me.Controls.Add(Me.ComboBox8)
        Me.Controls.Add(Me.ComboBox7)
        Me.Controls.Add(Me.ComboBox6)
        Me.Controls.Add(Me.ComboBox5)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.KeyLabel10Post)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShortcutKeyConfigForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ショートカットキー設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ValBox11 As DigitTextBox
    Friend WithEvents KeyLabel11Post As System.Windows.Forms.Label
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel11 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel12 As System.Windows.Forms.Label
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel12Post As System.Windows.Forms.Label
    Friend WithEvents ValBox12 As DigitTextBox
    Friend WithEvents KeyLabel13 As System.Windows.Forms.Label
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel13Post As System.Windows.Forms.Label
    Friend WithEvents ValBox13 As DigitTextBox
    Private WithEvents CloseButtonLabel As ButtonLabel
    Private WithEvents OKButtonLabel As ButtonLabel
    Friend WithEvents KeyLabel0 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel9 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel8 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents KeyLabel10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel15 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel16 As System.Windows.Forms.Label
    Friend WithEvents KeyLabel14 As System.Windows.Forms.Label
    Private WithEvents DefaultButtonLabel As ButtonLabel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Private WithEvents F8ButtonLabel As ButtonLabel
    Friend WithEvents KeyLabel10Post As System.Windows.Forms.Label
    Friend WithEvents KeyLabel17 As System.Windows.Forms.Label
End Class
