Partial Class ReportABC1Form
    Inherits BaseFButtonForm1

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportABC1Form))
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label0131 = New System.Windows.Forms.Label()
        Me.Label0113 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label0111 = New System.Windows.Forms.Label()
        Me.Label0123 = New System.Windows.Forms.Label()
        Me.Label0112 = New System.Windows.Forms.Label()
        Me.DigitTextBox1 = New Utility.DigitTextBox()
        Me.Label0132 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label0122 = New System.Windows.Forms.Label()
        Me.Label0121 = New System.Windows.Forms.Label()
        Me.Label0124 = New System.Windows.Forms.Label()
        Me.Label0125 = New System.Windows.Forms.Label()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ButtonLabel5 = New Utility.ButtonLabel()
        Me.Label024 = New System.Windows.Forms.Label()
        Me.ButtonLabel3 = New Utility.ButtonLabel()
        Me.Label028 = New System.Windows.Forms.Label()
        Me.ButtonLabel2 = New Utility.ButtonLabel()
        Me.ButtonLabel1 = New Utility.ButtonLabel()
        Me.ButtonLabel4 = New Utility.ButtonLabel()
        Me.DigitTextBox2 = New Utility.DigitTextBox()
        Me.Label026 = New System.Windows.Forms.Label()
        Me.Label023 = New System.Windows.Forms.Label()
        Me.Label021 = New System.Windows.Forms.Label()
        Me.Label022 = New System.Windows.Forms.Label()
        Me.Label025 = New System.Windows.Forms.Label()
        Me.Label027 = New System.Windows.Forms.Label()
        Me.CloseButtonLabel = New Utility.ButtonLabel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label031 = New System.Windows.Forms.Label()
        Me.Label032 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label049 = New System.Windows.Forms.Label()
        Me.Label048 = New System.Windows.Forms.Label()
        Me.ButtonLabel6 = New Utility.ButtonLabel()
        Me.Label041 = New System.Windows.Forms.Label()
        Me.ButtonLabel12 = New Utility.ButtonLabel()
        Me.Label046 = New System.Windows.Forms.Label()
        Me.ButtonLabel13 = New Utility.ButtonLabel()
        Me.ButtonLabel14 = New Utility.ButtonLabel()
        Me.DigitTextBox4 = New Utility.DigitTextBox()
        Me.Label047 = New System.Windows.Forms.Label()
        Me.DigitTextBox3 = New Utility.DigitTextBox()
        Me.Label043 = New System.Windows.Forms.Label()
        Me.Label042 = New System.Windows.Forms.Label()
        Me.Label044 = New System.Windows.Forms.Label()
        Me.Label045 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label058 = New System.Windows.Forms.Label()
        Me.ButtonLabel7 = New Utility.ButtonLabel()
        Me.Label051 = New System.Windows.Forms.Label()
        Me.Label056 = New System.Windows.Forms.Label()
        Me.ButtonLabel9 = New Utility.ButtonLabel()
        Me.ButtonLabel10 = New Utility.ButtonLabel()
        Me.DigitTextBox5 = New Utility.DigitTextBox()
        Me.Label057 = New System.Windows.Forms.Label()
        Me.DigitTextBox6 = New Utility.DigitTextBox()
        Me.Label053 = New System.Windows.Forms.Label()
        Me.Label052 = New System.Windows.Forms.Label()
        Me.Label054 = New System.Windows.Forms.Label()
        Me.Label055 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label064 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label063 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label066 = New System.Windows.Forms.Label()
        Me.ButtonLabel11 = New Utility.ButtonLabel()
        Me.Label062 = New System.Windows.Forms.Label()
        Me.Label061 = New System.Windows.Forms.Label()
        Me.Label065 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label076 = New System.Windows.Forms.Label()
        Me.Label075 = New System.Windows.Forms.Label()
        Me.Label073 = New System.Windows.Forms.Label()
        Me.Label074 = New System.Windows.Forms.Label()
        Me.DigitTextBox11 = New Utility.DigitTextBox()
        Me.DigitTextBox10 = New Utility.DigitTextBox()
        Me.DigitTextBox9 = New Utility.DigitTextBox()
        Me.DigitTextBox8 = New Utility.DigitTextBox()
        Me.DigitTextBox7 = New Utility.DigitTextBox()
        Me.Label078 = New System.Windows.Forms.Label()
        Me.ButtonLabel8 = New Utility.ButtonLabel()
        Me.Label072 = New System.Windows.Forms.Label()
        Me.Label071 = New System.Windows.Forms.Label()
        Me.Label077 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label086 = New System.Windows.Forms.Label()
        Me.Label085 = New System.Windows.Forms.Label()
        Me.Label084 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label083 = New System.Windows.Forms.Label()
        Me.Label088 = New System.Windows.Forms.Label()
        Me.ButtonLabel15 = New Utility.ButtonLabel()
        Me.Label082 = New System.Windows.Forms.Label()
        Me.Label081 = New System.Windows.Forms.Label()
        Me.Label087 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label096 = New System.Windows.Forms.Label()
        Me.Label095 = New System.Windows.Forms.Label()
        Me.Label094 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.Label093 = New System.Windows.Forms.Label()
        Me.Label098 = New System.Windows.Forms.Label()
        Me.ButtonLabel16 = New Utility.ButtonLabel()
        Me.Label092 = New System.Windows.Forms.Label()
        Me.Label091 = New System.Windows.Forms.Label()
        Me.Label097 = New System.Windows.Forms.Label()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.ButtonLabel26 = New Utility.ButtonLabel()
        Me.ButtonLabel27 = New Utility.ButtonLabel()
        Me.ButtonLabel28 = New Utility.ButtonLabel()
        Me.ButtonLabel23 = New Utility.ButtonLabel()
        Me.ButtonLabel24 = New Utility.ButtonLabel()
        Me.ButtonLabel25 = New Utility.ButtonLabel()
        Me.ButtonLabel22 = New Utility.ButtonLabel()
        Me.ButtonLabel21 = New Utility.ButtonLabel()
        Me.ButtonLabel17 = New Utility.ButtonLabel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.ButtonLabel29 = New Utility.ButtonLabel()
        Me.ButtonLabel18 = New Utility.ButtonLabel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonLabel19 = New Utility.ButtonLabel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.ButtonLabel20 = New Utility.ButtonLabel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.SuspendLayout()
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Location = New System.Drawing.Point(632, 12)
        Me.DateLabel.Size = New System.Drawing.Size(226, 24)
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(12, 6)
        Me.TitleLabel.Size = New System.Drawing.Size(992, 30)
        Me.TitleLabel.Text = "売上分析"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(65, 19)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox2.TabIndex = 0
        '
        'Label0131
        '
        Me.Label0131.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label0131.Location = New System.Drawing.Point(491, 0)
        Me.Label0131.Name = "Label0131"
        Me.Label0131.Size = New System.Drawing.Size(2, 96)
        Me.Label0131.TabIndex = 155
        '
        'Label0113
        '
        Me.Label0113.AutoSize = True
        Me.Label0113.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0113.Location = New System.Drawing.Point(264, 66)
        Me.Label0113.Name = "Label0113"
        Me.Label0113.Size = New System.Drawing.Size(25, 16)
        Me.Label0113.TabIndex = 154
        Me.Label0113.Text = "～"
        Me.Label0113.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.DateTimePicker2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(295, 63)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(150, 23)
        Me.DateTimePicker2.TabIndex = 3
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker1.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.DateTimePicker1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(100, 63)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(158, 23)
        Me.DateTimePicker1.TabIndex = 2
        '
        'Label0111
        '
        Me.Label0111.AutoSize = True
        Me.Label0111.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0111.Location = New System.Drawing.Point(6, 11)
        Me.Label0111.Name = "Label0111"
        Me.Label0111.Size = New System.Drawing.Size(297, 16)
        Me.Label0111.TabIndex = 141
        Me.Label0111.Text = "◆分析したい期間を入力してください"
        '
        'Label0123
        '
        Me.Label0123.AutoSize = True
        Me.Label0123.BackColor = System.Drawing.Color.White
        Me.Label0123.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0123.Location = New System.Drawing.Point(524, 30)
        Me.Label0123.Name = "Label0123"
        Me.Label0123.Size = New System.Drawing.Size(375, 12)
        Me.Label0123.TabIndex = 143
        Me.Label0123.Text = "分析期間内の期間を入力すれば、その期間の和を把握する事も出来ます"
        '
        'Label0112
        '
        Me.Label0112.AutoSize = True
        Me.Label0112.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0112.Location = New System.Drawing.Point(6, 66)
        Me.Label0112.Name = "Label0112"
        Me.Label0112.Size = New System.Drawing.Size(88, 16)
        Me.Label0112.TabIndex = 144
        Me.Label0112.Text = "分析年月日"
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789"
        Me.DigitTextBox1.Figure = "8"
        Me.DigitTextBox1.Format = " 0"
        Me.DigitTextBox1.Location = New System.Drawing.Point(467, 5)
        Me.DigitTextBox1.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.SelectionLength = 0
        Me.DigitTextBox1.Size = New System.Drawing.Size(78, 23)
        Me.DigitTextBox1.TabIndex = 5
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 12.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = ""
        '
        'Label0132
        '
        Me.Label0132.AutoSize = True
        Me.Label0132.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label0132.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0132.Location = New System.Drawing.Point(97, 47)
        Me.Label0132.Name = "Label0132"
        Me.Label0132.Size = New System.Drawing.Size(797, 12)
        Me.Label0132.TabIndex = 156
        Me.Label0132.Text = "◆分析したい期間左に日付を入力すると右には左の同日、比較期間には前年同日が入力されますが、それぞれ任意の年月日に変更する事も出来ます"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label0122)
        Me.Panel1.Controls.Add(Me.Label0121)
        Me.Panel1.Controls.Add(Me.Label0124)
        Me.Panel1.Controls.Add(Me.Label0125)
        Me.Panel1.Controls.Add(Me.DateTimePicker4)
        Me.Panel1.Controls.Add(Me.DateTimePicker3)
        Me.Panel1.Controls.Add(Me.Label0132)
        Me.Panel1.Controls.Add(Me.Label0111)
        Me.Panel1.Controls.Add(Me.Label0131)
        Me.Panel1.Controls.Add(Me.Label0112)
        Me.Panel1.Controls.Add(Me.Label0113)
        Me.Panel1.Controls.Add(Me.Label0123)
        Me.Panel1.Controls.Add(Me.DateTimePicker2)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Location = New System.Drawing.Point(12, 39)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 96)
        Me.Panel1.TabIndex = 12
        '
        'Label0122
        '
        Me.Label0122.AutoSize = True
        Me.Label0122.BackColor = System.Drawing.Color.Transparent
        Me.Label0122.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0122.Location = New System.Drawing.Point(751, 15)
        Me.Label0122.Name = "Label0122"
        Me.Label0122.Size = New System.Drawing.Size(212, 12)
        Me.Label0122.TabIndex = 162
        Me.Label0122.Text = "左記を比較分析したい過去の期間を入力"
        '
        'Label0121
        '
        Me.Label0121.AutoSize = True
        Me.Label0121.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0121.Location = New System.Drawing.Point(499, 11)
        Me.Label0121.Name = "Label0121"
        Me.Label0121.Size = New System.Drawing.Size(246, 16)
        Me.Label0121.TabIndex = 161
        Me.Label0121.Text = "◆比較期間を入力してください"
        '
        'Label0124
        '
        Me.Label0124.AutoSize = True
        Me.Label0124.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0124.Location = New System.Drawing.Point(499, 66)
        Me.Label0124.Name = "Label0124"
        Me.Label0124.Size = New System.Drawing.Size(88, 16)
        Me.Label0124.TabIndex = 159
        Me.Label0124.Text = "比較年月日"
        '
        'Label0125
        '
        Me.Label0125.AutoSize = True
        Me.Label0125.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0125.Location = New System.Drawing.Point(757, 66)
        Me.Label0125.Name = "Label0125"
        Me.Label0125.Size = New System.Drawing.Size(25, 16)
        Me.Label0125.TabIndex = 160
        Me.Label0125.Text = "～"
        Me.Label0125.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.DateTimePicker4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker4.Location = New System.Drawing.Point(788, 63)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(150, 23)
        Me.DateTimePicker4.TabIndex = 158
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker3.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.DateTimePicker3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker3.Location = New System.Drawing.Point(593, 63)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(158, 23)
        Me.DateTimePicker3.TabIndex = 157
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.ButtonLabel5)
        Me.Panel2.Controls.Add(Me.Label024)
        Me.Panel2.Controls.Add(Me.ButtonLabel3)
        Me.Panel2.Controls.Add(Me.Label028)
        Me.Panel2.Controls.Add(Me.ButtonLabel2)
        Me.Panel2.Controls.Add(Me.ButtonLabel1)
        Me.Panel2.Controls.Add(Me.ButtonLabel4)
        Me.Panel2.Controls.Add(Me.DigitTextBox2)
        Me.Panel2.Controls.Add(Me.Label026)
        Me.Panel2.Controls.Add(Me.DigitTextBox1)
        Me.Panel2.Controls.Add(Me.Label023)
        Me.Panel2.Controls.Add(Me.Label021)
        Me.Panel2.Controls.Add(Me.Label022)
        Me.Panel2.Controls.Add(Me.Label025)
        Me.Panel2.Controls.Add(Me.Label027)
        Me.Panel2.Location = New System.Drawing.Point(12, 135)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(992, 62)
        Me.Panel2.TabIndex = 13
        '
        'ButtonLabel5
        '
        Me.ButtonLabel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel5.ButtonBackColor = -657931
        Me.ButtonLabel5.ForeColor = System.Drawing.Color.Blue
        Me.ButtonLabel5.Location = New System.Drawing.Point(922, 26)
        Me.ButtonLabel5.LText = "月別売上"
        Me.ButtonLabel5.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel5.LTextFontSize = 9.0!
        Me.ButtonLabel5.Name = "ButtonLabel5"
        Me.ButtonLabel5.RText = ""
        Me.ButtonLabel5.Size = New System.Drawing.Size(62, 28)
        Me.ButtonLabel5.TabIndex = 169
        Me.ButtonLabel5.TabStop = False
        Me.ButtonLabel5.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'Label024
        '
        Me.Label024.AutoSize = True
        Me.Label024.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label024.Location = New System.Drawing.Point(417, 9)
        Me.Label024.Name = "Label024"
        Me.Label024.Size = New System.Drawing.Size(49, 13)
        Me.Label024.TabIndex = 165
        Me.Label024.Text = "店番号"
        Me.Label024.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ButtonLabel3
        '
        Me.ButtonLabel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel3.ButtonBackColor = -657931
        Me.ButtonLabel3.Location = New System.Drawing.Point(756, 33)
        Me.ButtonLabel3.LText = "店頭費別売上"
        Me.ButtonLabel3.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel3.LTextFontSize = 9.0!
        Me.ButtonLabel3.Name = "ButtonLabel3"
        Me.ButtonLabel3.RText = ""
        Me.ButtonLabel3.Size = New System.Drawing.Size(91, 22)
        Me.ButtonLabel3.TabIndex = 164
        Me.ButtonLabel3.TabStop = False
        Me.ButtonLabel3.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label028
        '
        Me.Label028.BackColor = System.Drawing.Color.Yellow
        Me.Label028.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label028.ForeColor = System.Drawing.Color.Blue
        Me.Label028.Location = New System.Drawing.Point(859, 4)
        Me.Label028.Name = "Label028"
        Me.Label028.Size = New System.Drawing.Size(124, 19)
        Me.Label028.TabIndex = 168
        Me.Label028.Text = "店頭・外商合計売上"
        Me.Label028.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonLabel2
        '
        Me.ButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel2.ButtonBackColor = -657931
        Me.ButtonLabel2.Location = New System.Drawing.Point(659, 33)
        Me.ButtonLabel2.LText = "店頭費別売上"
        Me.ButtonLabel2.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel2.LTextFontSize = 9.0!
        Me.ButtonLabel2.Name = "ButtonLabel2"
        Me.ButtonLabel2.RText = ""
        Me.ButtonLabel2.Size = New System.Drawing.Size(91, 22)
        Me.ButtonLabel2.TabIndex = 163
        Me.ButtonLabel2.TabStop = False
        Me.ButtonLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel1.ButtonBackColor = -657931
        Me.ButtonLabel1.Location = New System.Drawing.Point(659, 5)
        Me.ButtonLabel1.LText = "店頭時間帯別売上を見る"
        Me.ButtonLabel1.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel1.LTextFontSize = 11.0!
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = ""
        Me.ButtonLabel1.Size = New System.Drawing.Size(188, 22)
        Me.ButtonLabel1.TabIndex = 162
        Me.ButtonLabel1.TabStop = False
        Me.ButtonLabel1.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel4
        '
        Me.ButtonLabel4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel4.ButtonBackColor = -657931
        Me.ButtonLabel4.ForeColor = System.Drawing.Color.Blue
        Me.ButtonLabel4.Location = New System.Drawing.Point(857, 26)
        Me.ButtonLabel4.LText = "日別売上"
        Me.ButtonLabel4.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel4.LTextFontSize = 9.0!
        Me.ButtonLabel4.Name = "ButtonLabel4"
        Me.ButtonLabel4.RText = ""
        Me.ButtonLabel4.Size = New System.Drawing.Size(62, 28)
        Me.ButtonLabel4.TabIndex = 166
        Me.ButtonLabel4.TabStop = False
        Me.ButtonLabel4.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789"
        Me.DigitTextBox2.Figure = "8"
        Me.DigitTextBox2.Format = " 0"
        Me.DigitTextBox2.Location = New System.Drawing.Point(572, 5)
        Me.DigitTextBox2.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.SelectionLength = 0
        Me.DigitTextBox2.Size = New System.Drawing.Size(78, 23)
        Me.DigitTextBox2.TabIndex = 161
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 12.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = ""
        '
        'Label026
        '
        Me.Label026.AutoSize = True
        Me.Label026.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label026.Location = New System.Drawing.Point(590, 37)
        Me.Label026.Name = "Label026"
        Me.Label026.Size = New System.Drawing.Size(56, 16)
        Me.Label026.TabIndex = 159
        Me.Label026.Text = "売上表"
        Me.Label026.Visible = False
        '
        'Label023
        '
        Me.Label023.AutoSize = True
        Me.Label023.BackColor = System.Drawing.Color.Transparent
        Me.Label023.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label023.ForeColor = System.Drawing.Color.Blue
        Me.Label023.Location = New System.Drawing.Point(174, 27)
        Me.Label023.Name = "Label023"
        Me.Label023.Size = New System.Drawing.Size(257, 12)
        Me.Label023.TabIndex = 156
        Me.Label023.Text = "（売上表を見るには、比較期間の入力は不要）"
        '
        'Label021
        '
        Me.Label021.AutoSize = True
        Me.Label021.BackColor = System.Drawing.Color.Transparent
        Me.Label021.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label021.Location = New System.Drawing.Point(6, 11)
        Me.Label021.Name = "Label021"
        Me.Label021.Size = New System.Drawing.Size(161, 16)
        Me.Label021.TabIndex = 141
        Me.Label021.Text = "●時間帯別売上分析"
        '
        'Label022
        '
        Me.Label022.AutoSize = True
        Me.Label022.BackColor = System.Drawing.Color.Transparent
        Me.Label022.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label022.Location = New System.Drawing.Point(173, 11)
        Me.Label022.Name = "Label022"
        Me.Label022.Size = New System.Drawing.Size(235, 15)
        Me.Label022.TabIndex = 144
        Me.Label022.Text = "分析する店番号（数字）を入力します"
        '
        'Label025
        '
        Me.Label025.AutoSize = True
        Me.Label025.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label025.Location = New System.Drawing.Point(547, 9)
        Me.Label025.Name = "Label025"
        Me.Label025.Size = New System.Drawing.Size(25, 16)
        Me.Label025.TabIndex = 154
        Me.Label025.Text = "～"
        Me.Label025.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label027
        '
        Me.Label027.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Label027.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label027.Location = New System.Drawing.Point(854, 0)
        Me.Label027.Name = "Label027"
        Me.Label027.Size = New System.Drawing.Size(136, 60)
        Me.Label027.TabIndex = 167
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.ButtonBackColor = -657931
        Me.CloseButtonLabel.ForeColor = System.Drawing.Color.Red
        Me.CloseButtonLabel.Location = New System.Drawing.Point(870, 7)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(134, 29)
        Me.CloseButtonLabel.TabIndex = 111
        Me.CloseButtonLabel.TabStop = False
        Me.CloseButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Label031)
        Me.Panel3.Controls.Add(Me.Label032)
        Me.Panel3.Location = New System.Drawing.Point(12, 197)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(992, 24)
        Me.Panel3.TabIndex = 112
        '
        'Label031
        '
        Me.Label031.AutoSize = True
        Me.Label031.BackColor = System.Drawing.Color.White
        Me.Label031.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label031.ForeColor = System.Drawing.Color.Blue
        Me.Label031.Location = New System.Drawing.Point(6, 3)
        Me.Label031.Name = "Label031"
        Me.Label031.Size = New System.Drawing.Size(297, 16)
        Me.Label031.TabIndex = 141
        Me.Label031.Text = "分析したい各種条件範囲を設定します"
        '
        'Label032
        '
        Me.Label032.AutoSize = True
        Me.Label032.BackColor = System.Drawing.Color.Transparent
        Me.Label032.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label032.ForeColor = System.Drawing.Color.Blue
        Me.Label032.Location = New System.Drawing.Point(309, 7)
        Me.Label032.Name = "Label032"
        Me.Label032.Size = New System.Drawing.Size(257, 12)
        Me.Label032.TabIndex = 156
        Me.Label032.Text = "条件設定をしない場合は、全商品での分析です"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.Label049)
        Me.Panel4.Controls.Add(Me.Label048)
        Me.Panel4.Controls.Add(Me.ButtonLabel6)
        Me.Panel4.Controls.Add(Me.Label041)
        Me.Panel4.Controls.Add(Me.ButtonLabel12)
        Me.Panel4.Controls.Add(Me.Label046)
        Me.Panel4.Controls.Add(Me.ButtonLabel13)
        Me.Panel4.Controls.Add(Me.ButtonLabel14)
        Me.Panel4.Controls.Add(Me.DigitTextBox4)
        Me.Panel4.Controls.Add(Me.Label047)
        Me.Panel4.Controls.Add(Me.DigitTextBox3)
        Me.Panel4.Controls.Add(Me.Label043)
        Me.Panel4.Controls.Add(Me.Label042)
        Me.Panel4.Controls.Add(Me.Label044)
        Me.Panel4.Controls.Add(Me.Label045)
        Me.Panel4.Location = New System.Drawing.Point(12, 221)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(992, 88)
        Me.Panel4.TabIndex = 113
        '
        'Label049
        '
        Me.Label049.AutoSize = True
        Me.Label049.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label049.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label049.Location = New System.Drawing.Point(707, 64)
        Me.Label049.Name = "Label049"
        Me.Label049.Size = New System.Drawing.Size(143, 12)
        Me.Label049.TabIndex = 173
        Me.Label049.Text = "●レジ売上すべて除外する"
        '
        'Label048
        '
        Me.Label048.AutoSize = True
        Me.Label048.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label048.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label048.Location = New System.Drawing.Point(707, 36)
        Me.Label048.Name = "Label048"
        Me.Label048.Size = New System.Drawing.Size(99, 12)
        Me.Label048.TabIndex = 172
        Me.Label048.Text = "●会員のみを選択"
        '
        'ButtonLabel6
        '
        Me.ButtonLabel6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel6.ButtonBackColor = -657931
        Me.ButtonLabel6.Location = New System.Drawing.Point(857, 3)
        Me.ButtonLabel6.LText = "レジ売上全てを選択"
        Me.ButtonLabel6.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel6.LTextFontSize = 9.0!
        Me.ButtonLabel6.Name = "ButtonLabel6"
        Me.ButtonLabel6.RText = ""
        Me.ButtonLabel6.Size = New System.Drawing.Size(128, 22)
        Me.ButtonLabel6.TabIndex = 171
        Me.ButtonLabel6.TabStop = False
        Me.ButtonLabel6.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label041
        '
        Me.Label041.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label041.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label041.ForeColor = System.Drawing.Color.Blue
        Me.Label041.Location = New System.Drawing.Point(6, 13)
        Me.Label041.Name = "Label041"
        Me.Label041.Size = New System.Drawing.Size(21, 33)
        Me.Label041.TabIndex = 170
        Me.Label041.Text = "レジ"
        '
        'ButtonLabel12
        '
        Me.ButtonLabel12.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel12.ButtonBackColor = -657931
        Me.ButtonLabel12.Location = New System.Drawing.Point(857, 59)
        Me.ButtonLabel12.LText = "レジ売上全て除外"
        Me.ButtonLabel12.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel12.LTextFontSize = 9.0!
        Me.ButtonLabel12.Name = "ButtonLabel12"
        Me.ButtonLabel12.RText = ""
        Me.ButtonLabel12.Size = New System.Drawing.Size(128, 22)
        Me.ButtonLabel12.TabIndex = 164
        Me.ButtonLabel12.TabStop = False
        Me.ButtonLabel12.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label046
        '
        Me.Label046.BackColor = System.Drawing.Color.White
        Me.Label046.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label046.ForeColor = System.Drawing.Color.Black
        Me.Label046.Location = New System.Drawing.Point(545, 8)
        Me.Label046.Name = "Label046"
        Me.Label046.Size = New System.Drawing.Size(156, 68)
        Me.Label046.TabIndex = 168
        Me.Label046.Text = "「全ての選択」及び「会員のみの選択」・「レジ売上除外」は右ボタンで選択可"
        Me.Label046.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonLabel13
        '
        Me.ButtonLabel13.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel13.ButtonBackColor = -657931
        Me.ButtonLabel13.Location = New System.Drawing.Point(857, 31)
        Me.ButtonLabel13.LText = "会員のみを選択"
        Me.ButtonLabel13.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel13.LTextFontSize = 9.0!
        Me.ButtonLabel13.Name = "ButtonLabel13"
        Me.ButtonLabel13.RText = ""
        Me.ButtonLabel13.Size = New System.Drawing.Size(128, 22)
        Me.ButtonLabel13.TabIndex = 163
        Me.ButtonLabel13.TabStop = False
        Me.ButtonLabel13.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel14
        '
        Me.ButtonLabel14.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel14.ButtonBackColor = -657931
        Me.ButtonLabel14.Location = New System.Drawing.Point(365, 3)
        Me.ButtonLabel14.LText = "顧客番号を指定"
        Me.ButtonLabel14.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel14.LTextFontSize = 9.0!
        Me.ButtonLabel14.Name = "ButtonLabel14"
        Me.ButtonLabel14.RText = ""
        Me.ButtonLabel14.Size = New System.Drawing.Size(128, 22)
        Me.ButtonLabel14.TabIndex = 162
        Me.ButtonLabel14.TabStop = False
        Me.ButtonLabel14.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'DigitTextBox4
        '
        Me.DigitTextBox4.AllowString = "0123456789"
        Me.DigitTextBox4.Figure = "8"
        Me.DigitTextBox4.Format = "0"
        Me.DigitTextBox4.Location = New System.Drawing.Point(265, 27)
        Me.DigitTextBox4.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox4.Name = "DigitTextBox4"
        Me.DigitTextBox4.SelectionLength = 13
        Me.DigitTextBox4.Size = New System.Drawing.Size(136, 23)
        Me.DigitTextBox4.TabIndex = 161
        Me.DigitTextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox4.TextFontSize = 12.0!
        Me.DigitTextBox4.ToolTipCaption = ""
        Me.DigitTextBox4.Value = "9999999999999"
        '
        'Label047
        '
        Me.Label047.AutoSize = True
        Me.Label047.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label047.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label047.Location = New System.Drawing.Point(707, 8)
        Me.Label047.Name = "Label047"
        Me.Label047.Size = New System.Drawing.Size(138, 12)
        Me.Label047.TabIndex = 159
        Me.Label047.Text = "●会員・非会員　全て選択"
        '
        'DigitTextBox3
        '
        Me.DigitTextBox3.AllowString = "0123456789"
        Me.DigitTextBox3.Figure = "8"
        Me.DigitTextBox3.Format = "0"
        Me.DigitTextBox3.Location = New System.Drawing.Point(100, 27)
        Me.DigitTextBox3.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox3.Name = "DigitTextBox3"
        Me.DigitTextBox3.Size = New System.Drawing.Size(136, 23)
        Me.DigitTextBox3.TabIndex = 5
        Me.DigitTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox3.TextFontSize = 12.0!
        Me.DigitTextBox3.ToolTipCaption = ""
        Me.DigitTextBox3.Value = "0"
        '
        'Label043
        '
        Me.Label043.AutoSize = True
        Me.Label043.BackColor = System.Drawing.Color.Transparent
        Me.Label043.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label043.Location = New System.Drawing.Point(32, 31)
        Me.Label043.Name = "Label043"
        Me.Label043.Size = New System.Drawing.Size(72, 16)
        Me.Label043.TabIndex = 141
        Me.Label043.Text = "会員番号"
        '
        'Label042
        '
        Me.Label042.AutoSize = True
        Me.Label042.BackColor = System.Drawing.Color.Transparent
        Me.Label042.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label042.ForeColor = System.Drawing.Color.Blue
        Me.Label042.Location = New System.Drawing.Point(33, 13)
        Me.Label042.Name = "Label042"
        Me.Label042.Size = New System.Drawing.Size(278, 12)
        Me.Label042.TabIndex = 144
        Me.Label042.Text = "規定表示のままであれば、会員も非会員も全てを対象"
        '
        'Label044
        '
        Me.Label044.AutoSize = True
        Me.Label044.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label044.Location = New System.Drawing.Point(238, 31)
        Me.Label044.Name = "Label044"
        Me.Label044.Size = New System.Drawing.Size(25, 16)
        Me.Label044.TabIndex = 154
        Me.Label044.Text = "～"
        Me.Label044.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label045
        '
        Me.Label045.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label045.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label045.Location = New System.Drawing.Point(526, 0)
        Me.Label045.Name = "Label045"
        Me.Label045.Size = New System.Drawing.Size(464, 86)
        Me.Label045.TabIndex = 167
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.Label058)
        Me.Panel5.Controls.Add(Me.ButtonLabel7)
        Me.Panel5.Controls.Add(Me.Label051)
        Me.Panel5.Controls.Add(Me.Label056)
        Me.Panel5.Controls.Add(Me.ButtonLabel9)
        Me.Panel5.Controls.Add(Me.ButtonLabel10)
        Me.Panel5.Controls.Add(Me.DigitTextBox5)
        Me.Panel5.Controls.Add(Me.Label057)
        Me.Panel5.Controls.Add(Me.DigitTextBox6)
        Me.Panel5.Controls.Add(Me.Label053)
        Me.Panel5.Controls.Add(Me.Label052)
        Me.Panel5.Controls.Add(Me.Label054)
        Me.Panel5.Controls.Add(Me.Label055)
        Me.Panel5.Location = New System.Drawing.Point(12, 309)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(992, 60)
        Me.Panel5.TabIndex = 114
        '
        'Label058
        '
        Me.Label058.AutoSize = True
        Me.Label058.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label058.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label058.Location = New System.Drawing.Point(707, 36)
        Me.Label058.Name = "Label058"
        Me.Label058.Size = New System.Drawing.Size(122, 12)
        Me.Label058.TabIndex = 172
        Me.Label058.Text = "●外商すべて除外する"
        '
        'ButtonLabel7
        '
        Me.ButtonLabel7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel7.ButtonBackColor = -657931
        Me.ButtonLabel7.Location = New System.Drawing.Point(857, 3)
        Me.ButtonLabel7.LText = "外商全てを選択"
        Me.ButtonLabel7.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel7.LTextFontSize = 9.0!
        Me.ButtonLabel7.Name = "ButtonLabel7"
        Me.ButtonLabel7.RText = ""
        Me.ButtonLabel7.Size = New System.Drawing.Size(128, 22)
        Me.ButtonLabel7.TabIndex = 171
        Me.ButtonLabel7.TabStop = False
        Me.ButtonLabel7.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label051
        '
        Me.Label051.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label051.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label051.ForeColor = System.Drawing.Color.Blue
        Me.Label051.Location = New System.Drawing.Point(6, 13)
        Me.Label051.Name = "Label051"
        Me.Label051.Size = New System.Drawing.Size(21, 33)
        Me.Label051.TabIndex = 170
        Me.Label051.Text = "外商"
        '
        'Label056
        '
        Me.Label056.BackColor = System.Drawing.Color.White
        Me.Label056.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label056.ForeColor = System.Drawing.Color.Black
        Me.Label056.Location = New System.Drawing.Point(545, 8)
        Me.Label056.Name = "Label056"
        Me.Label056.Size = New System.Drawing.Size(156, 40)
        Me.Label056.TabIndex = 168
        Me.Label056.Text = "「全ての選択」及び「外商全て除外」は右ボタンで選択可"
        Me.Label056.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonLabel9
        '
        Me.ButtonLabel9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel9.ButtonBackColor = -657931
        Me.ButtonLabel9.Location = New System.Drawing.Point(857, 31)
        Me.ButtonLabel9.LText = "外商全て除外"
        Me.ButtonLabel9.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel9.LTextFontSize = 9.0!
        Me.ButtonLabel9.Name = "ButtonLabel9"
        Me.ButtonLabel9.RText = ""
        Me.ButtonLabel9.Size = New System.Drawing.Size(128, 22)
        Me.ButtonLabel9.TabIndex = 163
        Me.ButtonLabel9.TabStop = False
        Me.ButtonLabel9.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel10
        '
        Me.ButtonLabel10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel10.ButtonBackColor = -657931
        Me.ButtonLabel10.Location = New System.Drawing.Point(267, 3)
        Me.ButtonLabel10.LText = "店番号を指定した後に顧客番号を指定"
        Me.ButtonLabel10.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel10.LTextFontSize = 9.0!
        Me.ButtonLabel10.Name = "ButtonLabel10"
        Me.ButtonLabel10.RText = ""
        Me.ButtonLabel10.Size = New System.Drawing.Size(226, 22)
        Me.ButtonLabel10.TabIndex = 162
        Me.ButtonLabel10.TabStop = False
        Me.ButtonLabel10.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'DigitTextBox5
        '
        Me.DigitTextBox5.AllowString = "0123456789"
        Me.DigitTextBox5.Figure = "8"
        Me.DigitTextBox5.Format = "0"
        Me.DigitTextBox5.Location = New System.Drawing.Point(265, 27)
        Me.DigitTextBox5.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox5.Name = "DigitTextBox5"
        Me.DigitTextBox5.SelectionLength = 13
        Me.DigitTextBox5.Size = New System.Drawing.Size(136, 23)
        Me.DigitTextBox5.TabIndex = 161
        Me.DigitTextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox5.TextFontSize = 12.0!
        Me.DigitTextBox5.ToolTipCaption = ""
        Me.DigitTextBox5.Value = "9999999999999"
        '
        'Label057
        '
        Me.Label057.AutoSize = True
        Me.Label057.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label057.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label057.Location = New System.Drawing.Point(707, 8)
        Me.Label057.Name = "Label057"
        Me.Label057.Size = New System.Drawing.Size(108, 12)
        Me.Label057.TabIndex = 159
        Me.Label057.Text = "●顧客　全ての選択"
        '
        'DigitTextBox6
        '
        Me.DigitTextBox6.AllowString = "0123456789"
        Me.DigitTextBox6.Figure = "8"
        Me.DigitTextBox6.Format = "0"
        Me.DigitTextBox6.Location = New System.Drawing.Point(100, 27)
        Me.DigitTextBox6.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox6.Name = "DigitTextBox6"
        Me.DigitTextBox6.Size = New System.Drawing.Size(136, 23)
        Me.DigitTextBox6.TabIndex = 5
        Me.DigitTextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox6.TextFontSize = 12.0!
        Me.DigitTextBox6.ToolTipCaption = ""
        Me.DigitTextBox6.Value = "0"
        '
        'Label053
        '
        Me.Label053.AutoSize = True
        Me.Label053.BackColor = System.Drawing.Color.Transparent
        Me.Label053.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label053.Location = New System.Drawing.Point(32, 31)
        Me.Label053.Name = "Label053"
        Me.Label053.Size = New System.Drawing.Size(72, 16)
        Me.Label053.TabIndex = 141
        Me.Label053.Text = "顧客番号"
        '
        'Label052
        '
        Me.Label052.AutoSize = True
        Me.Label052.BackColor = System.Drawing.Color.Transparent
        Me.Label052.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label052.ForeColor = System.Drawing.Color.Blue
        Me.Label052.Location = New System.Drawing.Point(33, 13)
        Me.Label052.Name = "Label052"
        Me.Label052.Size = New System.Drawing.Size(222, 12)
        Me.Label052.TabIndex = 144
        Me.Label052.Text = "規定表示のままであれば、外商全てを対象"
        '
        'Label054
        '
        Me.Label054.AutoSize = True
        Me.Label054.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label054.Location = New System.Drawing.Point(238, 31)
        Me.Label054.Name = "Label054"
        Me.Label054.Size = New System.Drawing.Size(25, 16)
        Me.Label054.TabIndex = 154
        Me.Label054.Text = "～"
        Me.Label054.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label055
        '
        Me.Label055.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label055.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label055.Location = New System.Drawing.Point(526, 0)
        Me.Label055.Name = "Label055"
        Me.Label055.Size = New System.Drawing.Size(464, 58)
        Me.Label055.TabIndex = 167
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.TextBox3)
        Me.Panel6.Controls.Add(Me.Label064)
        Me.Panel6.Controls.Add(Me.TextBox2)
        Me.Panel6.Controls.Add(Me.Label063)
        Me.Panel6.Controls.Add(Me.TextBox1)
        Me.Panel6.Controls.Add(Me.Label066)
        Me.Panel6.Controls.Add(Me.ButtonLabel11)
        Me.Panel6.Controls.Add(Me.Label062)
        Me.Panel6.Controls.Add(Me.Label061)
        Me.Panel6.Controls.Add(Me.Label065)
        Me.Panel6.Location = New System.Drawing.Point(12, 369)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(992, 50)
        Me.Panel6.TabIndex = 115
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(640, 20)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(203, 23)
        Me.TextBox3.TabIndex = 177
        '
        'Label064
        '
        Me.Label064.AutoSize = True
        Me.Label064.BackColor = System.Drawing.Color.Transparent
        Me.Label064.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label064.Location = New System.Drawing.Point(568, 24)
        Me.Label064.Name = "Label064"
        Me.Label064.Size = New System.Drawing.Size(72, 13)
        Me.Label064.TabIndex = 176
        Me.Label064.Text = "類似商品名"
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(359, 20)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(203, 23)
        Me.TextBox2.TabIndex = 175
        '
        'Label063
        '
        Me.Label063.AutoSize = True
        Me.Label063.BackColor = System.Drawing.Color.Transparent
        Me.Label063.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label063.Location = New System.Drawing.Point(287, 24)
        Me.Label063.Name = "Label063"
        Me.Label063.Size = New System.Drawing.Size(72, 13)
        Me.Label063.TabIndex = 174
        Me.Label063.Text = "類似商品名"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(78, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(203, 23)
        Me.TextBox1.TabIndex = 173
        '
        'Label066
        '
        Me.Label066.AutoSize = True
        Me.Label066.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label066.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label066.Location = New System.Drawing.Point(861, 6)
        Me.Label066.Name = "Label066"
        Me.Label066.Size = New System.Drawing.Size(101, 12)
        Me.Label066.TabIndex = 172
        Me.Label066.Text = "クリア(全選択)する"
        '
        'ButtonLabel11
        '
        Me.ButtonLabel11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel11.ButtonBackColor = -657931
        Me.ButtonLabel11.Location = New System.Drawing.Point(857, 21)
        Me.ButtonLabel11.LText = "オールクリア"
        Me.ButtonLabel11.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel11.LTextFontSize = 9.0!
        Me.ButtonLabel11.Name = "ButtonLabel11"
        Me.ButtonLabel11.RText = ""
        Me.ButtonLabel11.Size = New System.Drawing.Size(128, 22)
        Me.ButtonLabel11.TabIndex = 163
        Me.ButtonLabel11.TabStop = False
        Me.ButtonLabel11.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label062
        '
        Me.Label062.AutoSize = True
        Me.Label062.BackColor = System.Drawing.Color.Transparent
        Me.Label062.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label062.Location = New System.Drawing.Point(6, 24)
        Me.Label062.Name = "Label062"
        Me.Label062.Size = New System.Drawing.Size(72, 13)
        Me.Label062.TabIndex = 141
        Me.Label062.Text = "類似商品名"
        '
        'Label061
        '
        Me.Label061.AutoSize = True
        Me.Label061.BackColor = System.Drawing.Color.Transparent
        Me.Label061.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label061.ForeColor = System.Drawing.Color.Blue
        Me.Label061.Location = New System.Drawing.Point(7, 6)
        Me.Label061.Name = "Label061"
        Me.Label061.Size = New System.Drawing.Size(769, 12)
        Me.Label061.TabIndex = 144
        Me.Label061.Text = "一個でも空欄があれば全商品選択、類似商品名入力で最高３種までの絞込みが可能です。（一番左に入力した物は残りの二つにも自動入力されます。）"
        '
        'Label065
        '
        Me.Label065.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label065.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label065.Location = New System.Drawing.Point(854, 0)
        Me.Label065.Name = "Label065"
        Me.Label065.Size = New System.Drawing.Size(136, 49)
        Me.Label065.TabIndex = 167
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel7.Controls.Add(Me.Label076)
        Me.Panel7.Controls.Add(Me.Label075)
        Me.Panel7.Controls.Add(Me.Label073)
        Me.Panel7.Controls.Add(Me.Label074)
        Me.Panel7.Controls.Add(Me.DigitTextBox11)
        Me.Panel7.Controls.Add(Me.DigitTextBox10)
        Me.Panel7.Controls.Add(Me.DigitTextBox9)
        Me.Panel7.Controls.Add(Me.DigitTextBox8)
        Me.Panel7.Controls.Add(Me.DigitTextBox7)
        Me.Panel7.Controls.Add(Me.Label078)
        Me.Panel7.Controls.Add(Me.ButtonLabel8)
        Me.Panel7.Controls.Add(Me.Label072)
        Me.Panel7.Controls.Add(Me.Label071)
        Me.Panel7.Controls.Add(Me.Label077)
        Me.Panel7.Location = New System.Drawing.Point(12, 419)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(992, 50)
        Me.Panel7.TabIndex = 116
        '
        'Label076
        '
        Me.Label076.AutoSize = True
        Me.Label076.BackColor = System.Drawing.Color.Transparent
        Me.Label076.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label076.Location = New System.Drawing.Point(676, 26)
        Me.Label076.Name = "Label076"
        Me.Label076.Size = New System.Drawing.Size(59, 13)
        Me.Label076.TabIndex = 185
        Me.Label076.Text = "容量範囲"
        '
        'Label075
        '
        Me.Label075.AutoSize = True
        Me.Label075.BackColor = System.Drawing.Color.Transparent
        Me.Label075.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label075.Location = New System.Drawing.Point(499, 26)
        Me.Label075.Name = "Label075"
        Me.Label075.Size = New System.Drawing.Size(59, 13)
        Me.Label075.TabIndex = 184
        Me.Label075.Text = "容量範囲"
        '
        'Label073
        '
        Me.Label073.AutoSize = True
        Me.Label073.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label073.Location = New System.Drawing.Point(178, 23)
        Me.Label073.Name = "Label073"
        Me.Label073.Size = New System.Drawing.Size(25, 16)
        Me.Label073.TabIndex = 183
        Me.Label073.Text = "～"
        Me.Label073.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label074
        '
        Me.Label074.AutoSize = True
        Me.Label074.BackColor = System.Drawing.Color.Transparent
        Me.Label074.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label074.Location = New System.Drawing.Point(322, 25)
        Me.Label074.Name = "Label074"
        Me.Label074.Size = New System.Drawing.Size(59, 13)
        Me.Label074.TabIndex = 182
        Me.Label074.Text = "容量範囲"
        '
        'DigitTextBox11
        '
        Me.DigitTextBox11.AllowString = "0123456789"
        Me.DigitTextBox11.Figure = "8"
        Me.DigitTextBox11.Format = "0"
        Me.DigitTextBox11.Location = New System.Drawing.Point(735, 20)
        Me.DigitTextBox11.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox11.Name = "DigitTextBox11"
        Me.DigitTextBox11.Size = New System.Drawing.Size(110, 23)
        Me.DigitTextBox11.TabIndex = 181
        Me.DigitTextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox11.TextFontSize = 12.0!
        Me.DigitTextBox11.ToolTipCaption = ""
        Me.DigitTextBox11.Value = "0"
        '
        'DigitTextBox10
        '
        Me.DigitTextBox10.AllowString = "0123456789"
        Me.DigitTextBox10.Figure = "8"
        Me.DigitTextBox10.Format = "0"
        Me.DigitTextBox10.Location = New System.Drawing.Point(558, 20)
        Me.DigitTextBox10.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox10.Name = "DigitTextBox10"
        Me.DigitTextBox10.Size = New System.Drawing.Size(110, 23)
        Me.DigitTextBox10.TabIndex = 180
        Me.DigitTextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox10.TextFontSize = 12.0!
        Me.DigitTextBox10.ToolTipCaption = ""
        Me.DigitTextBox10.Value = "0"
        '
        'DigitTextBox9
        '
        Me.DigitTextBox9.AllowString = "0123456789"
        Me.DigitTextBox9.Figure = "8"
        Me.DigitTextBox9.Format = "0"
        Me.DigitTextBox9.Location = New System.Drawing.Point(381, 20)
        Me.DigitTextBox9.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox9.Name = "DigitTextBox9"
        Me.DigitTextBox9.Size = New System.Drawing.Size(110, 23)
        Me.DigitTextBox9.TabIndex = 179
        Me.DigitTextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox9.TextFontSize = 12.0!
        Me.DigitTextBox9.ToolTipCaption = ""
        Me.DigitTextBox9.Value = "0"
        '
        'DigitTextBox8
        '
        Me.DigitTextBox8.AllowString = "0123456789"
        Me.DigitTextBox8.Figure = "8"
        Me.DigitTextBox8.Format = "0"
        Me.DigitTextBox8.Location = New System.Drawing.Point(204, 20)
        Me.DigitTextBox8.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox8.Name = "DigitTextBox8"
        Me.DigitTextBox8.Size = New System.Drawing.Size(110, 23)
        Me.DigitTextBox8.TabIndex = 178
        Me.DigitTextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox8.TextFontSize = 12.0!
        Me.DigitTextBox8.ToolTipCaption = ""
        Me.DigitTextBox8.Value = "0"
        '
        'DigitTextBox7
        '
        Me.DigitTextBox7.AllowString = "0123456789"
        Me.DigitTextBox7.Figure = "8"
        Me.DigitTextBox7.Format = "0"
        Me.DigitTextBox7.Location = New System.Drawing.Point(65, 20)
        Me.DigitTextBox7.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox7.Name = "DigitTextBox7"
        Me.DigitTextBox7.Size = New System.Drawing.Size(110, 23)
        Me.DigitTextBox7.TabIndex = 177
        Me.DigitTextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox7.TextFontSize = 12.0!
        Me.DigitTextBox7.ToolTipCaption = ""
        Me.DigitTextBox7.Value = "0"
        '
        'Label078
        '
        Me.Label078.AutoSize = True
        Me.Label078.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label078.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label078.Location = New System.Drawing.Point(861, 6)
        Me.Label078.Name = "Label078"
        Me.Label078.Size = New System.Drawing.Size(120, 12)
        Me.Label078.TabIndex = 172
        Me.Label078.Text = "規定値(全選択)に戻す"
        '
        'ButtonLabel8
        '
        Me.ButtonLabel8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel8.ButtonBackColor = -657931
        Me.ButtonLabel8.Location = New System.Drawing.Point(857, 21)
        Me.ButtonLabel8.LText = "規定値に戻す"
        Me.ButtonLabel8.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel8.LTextFontSize = 9.0!
        Me.ButtonLabel8.Name = "ButtonLabel8"
        Me.ButtonLabel8.RText = ""
        Me.ButtonLabel8.Size = New System.Drawing.Size(128, 22)
        Me.ButtonLabel8.TabIndex = 163
        Me.ButtonLabel8.TabStop = False
        Me.ButtonLabel8.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label072
        '
        Me.Label072.AutoSize = True
        Me.Label072.BackColor = System.Drawing.Color.Transparent
        Me.Label072.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label072.Location = New System.Drawing.Point(6, 25)
        Me.Label072.Name = "Label072"
        Me.Label072.Size = New System.Drawing.Size(59, 13)
        Me.Label072.TabIndex = 141
        Me.Label072.Text = "容量範囲"
        '
        'Label071
        '
        Me.Label071.AutoSize = True
        Me.Label071.BackColor = System.Drawing.Color.Transparent
        Me.Label071.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label071.ForeColor = System.Drawing.Color.Blue
        Me.Label071.Location = New System.Drawing.Point(7, 6)
        Me.Label071.Name = "Label071"
        Me.Label071.Size = New System.Drawing.Size(778, 12)
        Me.Label071.TabIndex = 144
        Me.Label071.Text = "規定表示のままであれば、全容量を対象とします。（一番左に入力した場合、その右にも同じ数字が入力され、他にも入力して最高４個の容量指定が可能）"
        '
        'Label077
        '
        Me.Label077.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label077.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label077.Location = New System.Drawing.Point(854, 0)
        Me.Label077.Name = "Label077"
        Me.Label077.Size = New System.Drawing.Size(136, 49)
        Me.Label077.TabIndex = 167
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel8.Controls.Add(Me.Label086)
        Me.Panel8.Controls.Add(Me.Label085)
        Me.Panel8.Controls.Add(Me.Label084)
        Me.Panel8.Controls.Add(Me.ComboBox5)
        Me.Panel8.Controls.Add(Me.ComboBox4)
        Me.Panel8.Controls.Add(Me.ComboBox3)
        Me.Panel8.Controls.Add(Me.ComboBox1)
        Me.Panel8.Controls.Add(Me.Label083)
        Me.Panel8.Controls.Add(Me.Label088)
        Me.Panel8.Controls.Add(Me.ButtonLabel15)
        Me.Panel8.Controls.Add(Me.Label082)
        Me.Panel8.Controls.Add(Me.Label081)
        Me.Panel8.Controls.Add(Me.Label087)
        Me.Panel8.Controls.Add(Me.ComboBox2)
        Me.Panel8.Location = New System.Drawing.Point(12, 469)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(992, 50)
        Me.Panel8.TabIndex = 117
        '
        'Label086
        '
        Me.Label086.AutoSize = True
        Me.Label086.BackColor = System.Drawing.Color.Transparent
        Me.Label086.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label086.Location = New System.Drawing.Point(676, 25)
        Me.Label086.Name = "Label086"
        Me.Label086.Size = New System.Drawing.Size(59, 13)
        Me.Label086.TabIndex = 180
        Me.Label086.Text = "部門範囲"
        '
        'Label085
        '
        Me.Label085.AutoSize = True
        Me.Label085.BackColor = System.Drawing.Color.Transparent
        Me.Label085.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label085.Location = New System.Drawing.Point(499, 25)
        Me.Label085.Name = "Label085"
        Me.Label085.Size = New System.Drawing.Size(59, 13)
        Me.Label085.TabIndex = 179
        Me.Label085.Text = "部門範囲"
        '
        'Label084
        '
        Me.Label084.AutoSize = True
        Me.Label084.BackColor = System.Drawing.Color.Transparent
        Me.Label084.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label084.Location = New System.Drawing.Point(322, 25)
        Me.Label084.Name = "Label084"
        Me.Label084.Size = New System.Drawing.Size(59, 13)
        Me.Label084.TabIndex = 178
        Me.Label084.Text = "部門範囲"
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(381, 19)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox5.TabIndex = 177
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(558, 19)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox4.TabIndex = 176
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(735, 19)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox3.TabIndex = 175
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(204, 19)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox1.TabIndex = 174
        '
        'Label083
        '
        Me.Label083.AutoSize = True
        Me.Label083.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label083.Location = New System.Drawing.Point(178, 22)
        Me.Label083.Name = "Label083"
        Me.Label083.Size = New System.Drawing.Size(25, 16)
        Me.Label083.TabIndex = 173
        Me.Label083.Text = "～"
        Me.Label083.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label088
        '
        Me.Label088.AutoSize = True
        Me.Label088.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label088.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label088.Location = New System.Drawing.Point(861, 6)
        Me.Label088.Name = "Label088"
        Me.Label088.Size = New System.Drawing.Size(120, 12)
        Me.Label088.TabIndex = 172
        Me.Label088.Text = "規定値(全選択)に戻す"
        '
        'ButtonLabel15
        '
        Me.ButtonLabel15.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel15.ButtonBackColor = -657931
        Me.ButtonLabel15.Location = New System.Drawing.Point(857, 21)
        Me.ButtonLabel15.LText = "規定値に戻す"
        Me.ButtonLabel15.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel15.LTextFontSize = 9.0!
        Me.ButtonLabel15.Name = "ButtonLabel15"
        Me.ButtonLabel15.RText = ""
        Me.ButtonLabel15.Size = New System.Drawing.Size(128, 22)
        Me.ButtonLabel15.TabIndex = 163
        Me.ButtonLabel15.TabStop = False
        Me.ButtonLabel15.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label082
        '
        Me.Label082.AutoSize = True
        Me.Label082.BackColor = System.Drawing.Color.Transparent
        Me.Label082.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label082.Location = New System.Drawing.Point(6, 25)
        Me.Label082.Name = "Label082"
        Me.Label082.Size = New System.Drawing.Size(59, 13)
        Me.Label082.TabIndex = 141
        Me.Label082.Text = "部門範囲"
        '
        'Label081
        '
        Me.Label081.AutoSize = True
        Me.Label081.BackColor = System.Drawing.Color.Transparent
        Me.Label081.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label081.ForeColor = System.Drawing.Color.Blue
        Me.Label081.Location = New System.Drawing.Point(7, 6)
        Me.Label081.Name = "Label081"
        Me.Label081.Size = New System.Drawing.Size(778, 12)
        Me.Label081.TabIndex = 144
        Me.Label081.Text = "規定表示のままであれば、全部門を対象とします。（一番左に入力した場合、その右にも同じ数字が入力され、他にも入力して最高４個の部門指定が可能）"
        '
        'Label087
        '
        Me.Label087.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label087.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label087.Location = New System.Drawing.Point(854, 0)
        Me.Label087.Name = "Label087"
        Me.Label087.Size = New System.Drawing.Size(136, 49)
        Me.Label087.TabIndex = 167
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel9.Controls.Add(Me.Label096)
        Me.Panel9.Controls.Add(Me.Label095)
        Me.Panel9.Controls.Add(Me.Label094)
        Me.Panel9.Controls.Add(Me.ComboBox6)
        Me.Panel9.Controls.Add(Me.ComboBox7)
        Me.Panel9.Controls.Add(Me.ComboBox8)
        Me.Panel9.Controls.Add(Me.ComboBox9)
        Me.Panel9.Controls.Add(Me.Label093)
        Me.Panel9.Controls.Add(Me.Label098)
        Me.Panel9.Controls.Add(Me.ButtonLabel16)
        Me.Panel9.Controls.Add(Me.Label092)
        Me.Panel9.Controls.Add(Me.Label091)
        Me.Panel9.Controls.Add(Me.Label097)
        Me.Panel9.Controls.Add(Me.ComboBox10)
        Me.Panel9.Location = New System.Drawing.Point(12, 519)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(992, 50)
        Me.Panel9.TabIndex = 181
        '
        'Label096
        '
        Me.Label096.AutoSize = True
        Me.Label096.BackColor = System.Drawing.Color.Transparent
        Me.Label096.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label096.Location = New System.Drawing.Point(676, 25)
        Me.Label096.Name = "Label096"
        Me.Label096.Size = New System.Drawing.Size(50, 13)
        Me.Label096.TabIndex = 180
        Me.Label096.Text = "メーカー"
        '
        'Label095
        '
        Me.Label095.AutoSize = True
        Me.Label095.BackColor = System.Drawing.Color.Transparent
        Me.Label095.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label095.Location = New System.Drawing.Point(499, 25)
        Me.Label095.Name = "Label095"
        Me.Label095.Size = New System.Drawing.Size(50, 13)
        Me.Label095.TabIndex = 179
        Me.Label095.Text = "メーカー"
        '
        'Label094
        '
        Me.Label094.AutoSize = True
        Me.Label094.BackColor = System.Drawing.Color.Transparent
        Me.Label094.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label094.Location = New System.Drawing.Point(322, 25)
        Me.Label094.Name = "Label094"
        Me.Label094.Size = New System.Drawing.Size(50, 13)
        Me.Label094.TabIndex = 178
        Me.Label094.Text = "メーカー"
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(381, 19)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox6.TabIndex = 177
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(558, 19)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox7.TabIndex = 176
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(735, 19)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox8.TabIndex = 175
        '
        'ComboBox9
        '
        Me.ComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Location = New System.Drawing.Point(204, 19)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox9.TabIndex = 174
        '
        'Label093
        '
        Me.Label093.AutoSize = True
        Me.Label093.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label093.Location = New System.Drawing.Point(178, 22)
        Me.Label093.Name = "Label093"
        Me.Label093.Size = New System.Drawing.Size(25, 16)
        Me.Label093.TabIndex = 173
        Me.Label093.Text = "～"
        Me.Label093.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label098
        '
        Me.Label098.AutoSize = True
        Me.Label098.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label098.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label098.Location = New System.Drawing.Point(861, 6)
        Me.Label098.Name = "Label098"
        Me.Label098.Size = New System.Drawing.Size(120, 12)
        Me.Label098.TabIndex = 172
        Me.Label098.Text = "規定値(全選択)に戻す"
        '
        'ButtonLabel16
        '
        Me.ButtonLabel16.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel16.ButtonBackColor = -657931
        Me.ButtonLabel16.Location = New System.Drawing.Point(857, 21)
        Me.ButtonLabel16.LText = "規定値に戻す"
        Me.ButtonLabel16.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel16.LTextFontSize = 9.0!
        Me.ButtonLabel16.Name = "ButtonLabel16"
        Me.ButtonLabel16.RText = ""
        Me.ButtonLabel16.Size = New System.Drawing.Size(128, 22)
        Me.ButtonLabel16.TabIndex = 163
        Me.ButtonLabel16.TabStop = False
        Me.ButtonLabel16.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label092
        '
        Me.Label092.AutoSize = True
        Me.Label092.BackColor = System.Drawing.Color.Transparent
        Me.Label092.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label092.Location = New System.Drawing.Point(6, 25)
        Me.Label092.Name = "Label092"
        Me.Label092.Size = New System.Drawing.Size(50, 13)
        Me.Label092.TabIndex = 141
        Me.Label092.Text = "メーカー"
        '
        'Label091
        '
        Me.Label091.AutoSize = True
        Me.Label091.BackColor = System.Drawing.Color.Transparent
        Me.Label091.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label091.ForeColor = System.Drawing.Color.Blue
        Me.Label091.Location = New System.Drawing.Point(7, 6)
        Me.Label091.Name = "Label091"
        Me.Label091.Size = New System.Drawing.Size(788, 12)
        Me.Label091.TabIndex = 144
        Me.Label091.Text = "規定表示のままであれば、全ﾒｰｶｰを対象とします。（一番左に入力した場合、その右にも同じ数字が入力され、他にも入力して最高４個のﾒｰｶｰ指定が可能）"
        '
        'Label097
        '
        Me.Label097.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Label097.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label097.Location = New System.Drawing.Point(854, 0)
        Me.Label097.Name = "Label097"
        Me.Label097.Size = New System.Drawing.Size(136, 49)
        Me.Label097.TabIndex = 167
        '
        'ComboBox10
        '
        Me.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Location = New System.Drawing.Point(65, 19)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(110, 24)
        Me.ComboBox10.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel10.Controls.Add(Me.ButtonLabel26)
        Me.Panel10.Controls.Add(Me.ButtonLabel27)
        Me.Panel10.Controls.Add(Me.ButtonLabel28)
        Me.Panel10.Controls.Add(Me.ButtonLabel23)
        Me.Panel10.Controls.Add(Me.ButtonLabel24)
        Me.Panel10.Controls.Add(Me.ButtonLabel25)
        Me.Panel10.Controls.Add(Me.ButtonLabel22)
        Me.Panel10.Controls.Add(Me.ButtonLabel21)
        Me.Panel10.Controls.Add(Me.ButtonLabel17)
        Me.Panel10.Location = New System.Drawing.Point(12, 569)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(655, 88)
        Me.Panel10.TabIndex = 182
        '
        'ButtonLabel26
        '
        Me.ButtonLabel26.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel26.ButtonBackColor = -657931
        Me.ButtonLabel26.Location = New System.Drawing.Point(407, 59)
        Me.ButtonLabel26.LText = "得意先納品明細"
        Me.ButtonLabel26.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel26.LTextFontSize = 9.0!
        Me.ButtonLabel26.Name = "ButtonLabel26"
        Me.ButtonLabel26.RText = ""
        Me.ButtonLabel26.Size = New System.Drawing.Size(233, 22)
        Me.ButtonLabel26.TabIndex = 171
        Me.ButtonLabel26.TabStop = False
        Me.ButtonLabel26.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'ButtonLabel27
        '
        Me.ButtonLabel27.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel27.ButtonBackColor = -657931
        Me.ButtonLabel27.Location = New System.Drawing.Point(205, 59)
        Me.ButtonLabel27.LText = "ABC：単品比較商品コード順"
        Me.ButtonLabel27.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel27.LTextFontSize = 9.0!
        Me.ButtonLabel27.Name = "ButtonLabel27"
        Me.ButtonLabel27.RText = ""
        Me.ButtonLabel27.Size = New System.Drawing.Size(196, 22)
        Me.ButtonLabel27.TabIndex = 170
        Me.ButtonLabel27.TabStop = False
        Me.ButtonLabel27.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel28
        '
        Me.ButtonLabel28.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel28.ButtonBackColor = -657931
        Me.ButtonLabel28.Location = New System.Drawing.Point(3, 59)
        Me.ButtonLabel28.LText = "部門比較レポート"
        Me.ButtonLabel28.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel28.LTextFontSize = 9.0!
        Me.ButtonLabel28.Name = "ButtonLabel28"
        Me.ButtonLabel28.RText = ""
        Me.ButtonLabel28.Size = New System.Drawing.Size(196, 22)
        Me.ButtonLabel28.TabIndex = 169
        Me.ButtonLabel28.TabStop = False
        Me.ButtonLabel28.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel23
        '
        Me.ButtonLabel23.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel23.ButtonBackColor = -657931
        Me.ButtonLabel23.Location = New System.Drawing.Point(407, 31)
        Me.ButtonLabel23.LText = "売れてない商品"
        Me.ButtonLabel23.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel23.LTextFontSize = 9.0!
        Me.ButtonLabel23.Name = "ButtonLabel23"
        Me.ButtonLabel23.RText = ""
        Me.ButtonLabel23.Size = New System.Drawing.Size(233, 22)
        Me.ButtonLabel23.TabIndex = 168
        Me.ButtonLabel23.TabStop = False
        Me.ButtonLabel23.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'ButtonLabel24
        '
        Me.ButtonLabel24.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel24.ButtonBackColor = -657931
        Me.ButtonLabel24.Location = New System.Drawing.Point(205, 31)
        Me.ButtonLabel24.LText = "ABC：単品比較金額多い順"
        Me.ButtonLabel24.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel24.LTextFontSize = 9.0!
        Me.ButtonLabel24.Name = "ButtonLabel24"
        Me.ButtonLabel24.RText = ""
        Me.ButtonLabel24.Size = New System.Drawing.Size(196, 22)
        Me.ButtonLabel24.TabIndex = 167
        Me.ButtonLabel24.TabStop = False
        Me.ButtonLabel24.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel25
        '
        Me.ButtonLabel25.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel25.ButtonBackColor = -657931
        Me.ButtonLabel25.Location = New System.Drawing.Point(3, 31)
        Me.ButtonLabel25.LText = "単品比較レポート：表示タイプB"
        Me.ButtonLabel25.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel25.LTextFontSize = 9.0!
        Me.ButtonLabel25.Name = "ButtonLabel25"
        Me.ButtonLabel25.RText = ""
        Me.ButtonLabel25.Size = New System.Drawing.Size(196, 22)
        Me.ButtonLabel25.TabIndex = 166
        Me.ButtonLabel25.TabStop = False
        Me.ButtonLabel25.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel22
        '
        Me.ButtonLabel22.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel22.ButtonBackColor = -657931
        Me.ButtonLabel22.Location = New System.Drawing.Point(407, 3)
        Me.ButtonLabel22.LText = "ABC：セット詳細表示の数量多い順"
        Me.ButtonLabel22.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel22.LTextFontSize = 9.0!
        Me.ButtonLabel22.Name = "ButtonLabel22"
        Me.ButtonLabel22.RText = ""
        Me.ButtonLabel22.Size = New System.Drawing.Size(233, 22)
        Me.ButtonLabel22.TabIndex = 165
        Me.ButtonLabel22.TabStop = False
        Me.ButtonLabel22.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'ButtonLabel21
        '
        Me.ButtonLabel21.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel21.ButtonBackColor = -657931
        Me.ButtonLabel21.Location = New System.Drawing.Point(205, 3)
        Me.ButtonLabel21.LText = "ABC：単品比較数量多い順"
        Me.ButtonLabel21.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel21.LTextFontSize = 9.0!
        Me.ButtonLabel21.Name = "ButtonLabel21"
        Me.ButtonLabel21.RText = ""
        Me.ButtonLabel21.Size = New System.Drawing.Size(196, 22)
        Me.ButtonLabel21.TabIndex = 164
        Me.ButtonLabel21.TabStop = False
        Me.ButtonLabel21.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ButtonLabel17
        '
        Me.ButtonLabel17.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel17.ButtonBackColor = -657931
        Me.ButtonLabel17.Location = New System.Drawing.Point(3, 3)
        Me.ButtonLabel17.LText = "単品比較レポート：表示タイプA"
        Me.ButtonLabel17.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel17.LTextFontSize = 9.0!
        Me.ButtonLabel17.Name = "ButtonLabel17"
        Me.ButtonLabel17.RText = ""
        Me.ButtonLabel17.Size = New System.Drawing.Size(196, 22)
        Me.ButtonLabel17.TabIndex = 163
        Me.ButtonLabel17.TabStop = False
        Me.ButtonLabel17.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel11.Controls.Add(Me.ButtonLabel29)
        Me.Panel11.Controls.Add(Me.ButtonLabel18)
        Me.Panel11.Location = New System.Drawing.Point(12, 657)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(655, 32)
        Me.Panel11.TabIndex = 183
        '
        'ButtonLabel29
        '
        Me.ButtonLabel29.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel29.ButtonBackColor = -657931
        Me.ButtonLabel29.Location = New System.Drawing.Point(407, 3)
        Me.ButtonLabel29.LText = "3,000円以上購入した人数"
        Me.ButtonLabel29.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel29.LTextFontSize = 9.0!
        Me.ButtonLabel29.Name = "ButtonLabel29"
        Me.ButtonLabel29.RText = ""
        Me.ButtonLabel29.Size = New System.Drawing.Size(233, 22)
        Me.ButtonLabel29.TabIndex = 172
        Me.ButtonLabel29.TabStop = False
        Me.ButtonLabel29.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'ButtonLabel18
        '
        Me.ButtonLabel18.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel18.ButtonBackColor = -657931
        Me.ButtonLabel18.Location = New System.Drawing.Point(205, 3)
        Me.ButtonLabel18.LText = "３,０００円企画景品数"
        Me.ButtonLabel18.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel18.LTextFontSize = 9.0!
        Me.ButtonLabel18.Name = "ButtonLabel18"
        Me.ButtonLabel18.RText = ""
        Me.ButtonLabel18.Size = New System.Drawing.Size(196, 22)
        Me.ButtonLabel18.TabIndex = 163
        Me.ButtonLabel18.TabStop = False
        Me.ButtonLabel18.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel12.Controls.Add(Me.Label1)
        Me.Panel12.Controls.Add(Me.ButtonLabel19)
        Me.Panel12.Location = New System.Drawing.Point(673, 569)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(331, 88)
        Me.Panel12.TabIndex = 184
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(277, 27)
        Me.Label1.TabIndex = 173
        Me.Label1.Text = "顧客販売分析をする場合は、この画面で必要事項を設定した上で下をクイックします。(比較年月日は不要)"
        '
        'ButtonLabel19
        '
        Me.ButtonLabel19.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel19.ButtonBackColor = -657931
        Me.ButtonLabel19.Location = New System.Drawing.Point(3, 59)
        Me.ButtonLabel19.LText = "顧客販売分析画面へ　"
        Me.ButtonLabel19.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel19.LTextFontSize = 11.0!
        Me.ButtonLabel19.Name = "ButtonLabel19"
        Me.ButtonLabel19.RText = ""
        Me.ButtonLabel19.Size = New System.Drawing.Size(320, 22)
        Me.ButtonLabel19.TabIndex = 163
        Me.ButtonLabel19.TabStop = False
        Me.ButtonLabel19.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel13.Controls.Add(Me.ButtonLabel20)
        Me.Panel13.Location = New System.Drawing.Point(673, 657)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(331, 32)
        Me.Panel13.TabIndex = 185
        '
        'ButtonLabel20
        '
        Me.ButtonLabel20.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel20.ButtonBackColor = -657931
        Me.ButtonLabel20.Location = New System.Drawing.Point(3, 3)
        Me.ButtonLabel20.LText = "その他の機能画面へ"
        Me.ButtonLabel20.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel20.LTextFontSize = 11.0!
        Me.ButtonLabel20.Name = "ButtonLabel20"
        Me.ButtonLabel20.RText = ""
        Me.ButtonLabel20.Size = New System.Drawing.Size(320, 22)
        Me.ButtonLabel20.TabIndex = 163
        Me.ButtonLabel20.TabStop = False
        Me.ButtonLabel20.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'ReportABC1Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 733)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.DateLabelLeft = 632
        Me.F12Text = "閉じる"
        Me.FormType = 4
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ReportABC1Form"
        Me.Text = "売上分析"
        Me.Title = "売上分析"
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.CloseButtonLabel, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.Controls.SetChildIndex(Me.Panel5, 0)
        Me.Controls.SetChildIndex(Me.Panel6, 0)
        Me.Controls.SetChildIndex(Me.Panel7, 0)
        Me.Controls.SetChildIndex(Me.Panel8, 0)
        Me.Controls.SetChildIndex(Me.Panel9, 0)
        Me.Controls.SetChildIndex(Me.Panel10, 0)
        Me.Controls.SetChildIndex(Me.Panel11, 0)
        Me.Controls.SetChildIndex(Me.Panel12, 0)
        Me.Controls.SetChildIndex(Me.Panel13, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
