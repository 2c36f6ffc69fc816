<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Table1 = New System.Windows.Forms.Label()
        Me.Table2 = New System.Windows.Forms.Label()
        Me.Table3 = New System.Windows.Forms.Label()
        Me.Table4 = New System.Windows.Forms.Label()
        Me.Table5 = New System.Windows.Forms.Label()
        Me.Table6 = New System.Windows.Forms.Label()
        Me.Table7 = New System.Windows.Forms.Label()
        Me.Table8 = New System.Windows.Forms.Label()
        Me.Table9 = New System.Windows.Forms.Label()
        Me.Table10 = New System.Windows.Forms.Label()
        Me.Table11 = New System.Windows.Forms.Label()
        Me.Table12 = New System.Windows.Forms.Label()
        Me.Table13 = New System.Windows.Forms.Label()
        Me.Table14 = New System.Windows.Forms.Label()
        Me.Table15 = New System.Windows.Forms.Label()
        Me.Table16 = New System.Windows.Forms.Label()
        Me.Table17 = New System.Windows.Forms.Label()
        Me.Table18 = New System.Windows.Forms.Label()
        Me.Table19 = New System.Windows.Forms.Label()
        Me.Table20 = New System.Windows.Forms.Label()
        Me.Table21 = New System.Windows.Forms.Label()
        Me.Table22 = New System.Windows.Forms.Label()
        Me.Table23 = New System.Windows.Forms.Label()
        Me.Table24 = New System.Windows.Forms.Label()
        Me.Table25 = New System.Windows.Forms.Label()
        Me.Table26 = New System.Windows.Forms.Label()
        Me.Table27 = New System.Windows.Forms.Label()
        Me.Table28 = New System.Windows.Forms.Label()
        Me.ColorLabel0 = New System.Windows.Forms.Label()
        Me.ColorLabel1 = New System.Windows.Forms.Label()
        Me.ColorLabel2 = New System.Windows.Forms.Label()
        Me.ColorLabel3 = New System.Windows.Forms.Label()
        Me.ColorLabel4 = New System.Windows.Forms.Label()
        Me.ColorLabel5 = New System.Windows.Forms.Label()
        Me.OrderListBox = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'Table1
        '
        Me.Table1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table1.Location = New System.Drawing.Point(12, 12)
        Me.Table1.Name = "Table1"
        Me.Table1.Size = New System.Drawing.Size(134, 124)
        Me.Table1.TabIndex = 0
        Me.Table1.Text = "1"
        '
        'Table2
        '
        Me.Table2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table2.Location = New System.Drawing.Point(152, 12)
        Me.Table2.Name = "Table2"
        Me.Table2.Size = New System.Drawing.Size(134, 124)
        Me.Table2.TabIndex = 1
        Me.Table2.Text = "2"
        '
        'Table3
        '
        Me.Table3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table3.Location = New System.Drawing.Point(292, 12)
        Me.Table3.Name = "Table3"
        Me.Table3.Size = New System.Drawing.Size(134, 124)
        Me.Table3.TabIndex = 2
        Me.Table3.Text = "3"
        '
        'Table4
        '
        Me.Table4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table4.Location = New System.Drawing.Point(432, 12)
        Me.Table4.Name = "Table4"
        Me.Table4.Size = New System.Drawing.Size(134, 124)
        Me.Table4.TabIndex = 3
        Me.Table4.Text = "4"
        '
        'Table5
        '
        Me.Table5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table5.Location = New System.Drawing.Point(572, 12)
        Me.Table5.Name = "Table5"
        Me.Table5.Size = New System.Drawing.Size(134, 124)
        Me.Table5.TabIndex = 4
        Me.Table5.Text = "5"
        '
        'Table6
        '
        Me.Table6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table6.Location = New System.Drawing.Point(712, 12)
        Me.Table6.Name = "Table6"
        Me.Table6.Size = New System.Drawing.Size(134, 124)
        Me.Table6.TabIndex = 5
        Me.Table6.Text = "6"
        '
        'Table7
        '
        Me.Table7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table7.Location = New System.Drawing.Point(852, 12)
        Me.Table7.Name = "Table7"
        Me.Table7.Size = New System.Drawing.Size(134, 124)
        Me.Table7.TabIndex = 6
        Me.Table7.Text = "7"
        '
        'Table8
        '
        Me.Table8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table8.Location = New System.Drawing.Point(12, 142)
        Me.Table8.Name = "Table8"
        Me.Table8.Size = New System.Drawing.Size(134, 124)
        Me.Table8.TabIndex = 7
        Me.Table8.Text = "8"
        '
        'Table9
        '
        Me.Table9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table9.Location = New System.Drawing.Point(152, 142)
        Me.Table9.Name = "Table9"
        Me.Table9.Size = New System.Drawing.Size(134, 124)
        Me.Table9.TabIndex = 8
        Me.Table9.Text = "9"
        '
        'Table10
        '
        Me.Table10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table10.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table10.Location = New System.Drawing.Point(292, 142)
        Me.Table10.Name = "Table10"
        Me.Table10.Size = New System.Drawing.Size(134, 124)
        Me.Table10.TabIndex = 9
        Me.Table10.Text = "10"
        '
        'Table11
        '
        Me.Table11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table11.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table11.Location = New System.Drawing.Point(432, 142)
        Me.Table11.Name = "Table11"
        Me.Table11.Size = New System.Drawing.Size(134, 124)
        Me.Table11.TabIndex = 10
        Me.Table11.Text = "11"
        '
        'Table12
        '
        Me.Table12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table12.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table12.Location = New System.Drawing.Point(572, 142)
        Me.Table12.Name = "Table12"
        Me.Table12.Size = New System.Drawing.Size(134, 124)
        Me.Table12.TabIndex = 11
        Me.Table12.Text = "12"
        '
        'Table13
        '
        Me.Table13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table13.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table13.Location = New System.Drawing.Point(712, 142)
        Me.Table13.Name = "Table13"
        Me.Table13.Size = New System.Drawing.Size(134, 124)
        Me.Table13.TabIndex = 12
        Me.Table13.Text = "13"
        '
        'Table14
        '
        Me.Table14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table14.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table14.Location = New System.Drawing.Point(852, 142)
        Me.Table14.Name = "Table14"
        Me.Table14.Size = New System.Drawing.Size(134, 124)
        Me.Table14.TabIndex = 13
        Me.Table14.Text = "14"
        '
        'Table15
        '
        Me.Table15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table15.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table15.Location = New System.Drawing.Point(12, 272)
        Me.Table15.Name = "Table15"
        Me.Table15.Size = New System.Drawing.Size(134, 124)
        Me.Table15.TabIndex = 14
        Me.Table15.Text = "15"
        '
        'Table16
        '
        Me.Table16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table16.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table16.Location = New System.Drawing.Point(152, 272)
        Me.Table16.Name = "Table16"
        Me.Table16.Size = New System.Drawing.Size(134, 124)
        Me.Table16.TabIndex = 15
        Me.Table16.Text = "16"
        '
        'Table17
        '
        Me.Table17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table17.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table17.Location = New System.Drawing.Point(292, 272)
        Me.Table17.Name = "Table17"
        Me.Table17.Size = New System.Drawing.Size(134, 124)
        Me.Table17.TabIndex = 16
        Me.Table17.Text = "17"
        '
        'Table18
        '
        Me.Table18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table18.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table18.Location = New System.Drawing.Point(432, 272)
        Me.Table18.Name = "Table18"
        Me.Table18.Size = New System.Drawing.Size(134, 124)
        Me.Table18.TabIndex = 17
        Me.Table18.Text = "18"
        '
        'Table19
        '
        Me.Table19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table19.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table19.Location = New System.Drawing.Point(572, 272)
        Me.Table19.Name = "Table19"
        Me.Table19.Size = New System.Drawing.Size(134, 124)
        Me.Table19.TabIndex = 18
        Me.Table19.Text = "19"
        '
        'Table20
        '
        Me.Table20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table20.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table20.Location = New System.Drawing.Point(712, 272)
        Me.Table20.Name = "Table20"
        Me.Table20.Size = New System.Drawing.Size(134, 124)
        Me.Table20.TabIndex = 19
        Me.Table20.Text = "20"
        '
        'Table21
        '
        Me.Table21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table21.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table21.Location = New System.Drawing.Point(852, 272)
        Me.Table21.Name = "Table21"
        Me.Table21.Size = New System.Drawing.Size(134, 124)
        Me.Table21.TabIndex = 20
        Me.Table21.Text = "21"
        '
        'Table22
        '
        Me.Table22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table22.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table22.Location = New System.Drawing.Point(12, 402)
        Me.Table22.Name = "Table22"
        Me.Table22.Size = New System.Drawing.Size(134, 124)
        Me.Table22.TabIndex = 21
        Me.Table22.Text = "22"
        '
        'Table23
        '
        Me.Table23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table23.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table23.Location = New System.Drawing.Point(152, 402)
        Me.Table23.Name = "Table23"
        Me.Table23.Size = New System.Drawing.Size(134, 124)
        Me.Table23.TabIndex = 22
        Me.Table23.Text = "23"
        '
        'Table24
        '
        Me.Table24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table24.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table24.Location = New System.Drawing.Point(292, 402)
        Me.Table24.Name = "Table24"
        Me.Table24.Size = New System.Drawing.Size(134, 124)
        Me.Table24.TabIndex = 23
        Me.Table24.Text = "24"
        '
        'Table25
        '
        Me.Table25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table25.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table25.Location = New System.Drawing.Point(432, 402)
        Me.Table25.Name = "Table25"
        Me.Table25.Size = New System.Drawing.Size(134, 124)
        Me.Table25.TabIndex = 24
        Me.Table25.Text = "25"
        '
        'Table26
        '
        Me.Table26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table26.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table26.Location = New System.Drawing.Point(572, 402)
        Me.Table26.Name = "Table26"
        Me.Table26.Size = New System.Drawing.Size(134, 124)
        Me.Table26.TabIndex = 25
        Me.Table26.Text = "26"
        '
        'Table27
        '
        Me.Table27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table27.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table27.Location = New System.Drawing.Point(712, 402)
        Me.Table27.Name = "Table27"
        Me.Table27.Size = New System.Drawing.Size(134, 124)
        Me.Table27.TabIndex = 26
        Me.Table27.Text = "27"
        '
        'Table28
        '
        Me.Table28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Table28.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Table28.Location = New System.Drawing.Point(852, 402)
        Me.Table28.Name = "Table28"
        Me.Table28.Size = New System.Drawing.Size(134, 124)
        Me.Table28.TabIndex = 27
        Me.Table28.Text = "28"
        '
        'ColorLabel0
        '
        Me.ColorLabel0.BackColor = System.Drawing.Color.White
        Me.ColorLabel0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorLabel0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ColorLabel0.Location = New System.Drawing.Point(12, 538)
        Me.ColorLabel0.Name = "ColorLabel0"
        Me.ColorLabel0.Size = New System.Drawing.Size(104, 28)
        Me.ColorLabel0.TabIndex = 28
        Me.ColorLabel0.Text = "空席"
        Me.ColorLabel0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ColorLabel1
        '
        Me.ColorLabel1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ColorLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ColorLabel1.Location = New System.Drawing.Point(122, 538)
        Me.ColorLabel1.Name = "ColorLabel1"
        Me.ColorLabel1.Size = New System.Drawing.Size(104, 28)
        Me.ColorLabel1.TabIndex = 29
        Me.ColorLabel1.Text = "予約"
        Me.ColorLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ColorLabel2
        '
        Me.ColorLabel2.BackColor = System.Drawing.Color.Khaki
        Me.ColorLabel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ColorLabel2.Location = New System.Drawing.Point(232, 538)
        Me.ColorLabel2.Name = "ColorLabel2"
        Me.ColorLabel2.Size = New System.Drawing.Size(104, 28)
        Me.ColorLabel2.TabIndex = 30
        Me.ColorLabel2.Text = "案内済"
        Me.ColorLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ColorLabel3
        '
        Me.ColorLabel3.BackColor = System.Drawing.Color.LightPink
        Me.ColorLabel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorLabel3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ColorLabel3.Location = New System.Drawing.Point(342, 538)
        Me.ColorLabel3.Name = "ColorLabel3"
        Me.ColorLabel3.Size = New System.Drawing.Size(104, 28)
        Me.ColorLabel3.TabIndex = 31
        Me.ColorLabel3.Text = "利用中"
        Me.ColorLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ColorLabel4
        '
        Me.ColorLabel4.BackColor = System.Drawing.Color.LightGreen
        Me.ColorLabel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorLabel4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ColorLabel4.Location = New System.Drawing.Point(452, 538)
        Me.ColorLabel4.Name = "ColorLabel4"
        Me.ColorLabel4.Size = New System.Drawing.Size(104, 28)
        Me.ColorLabel4.TabIndex = 32
        Me.ColorLabel4.Text = "清掃待ち"
        Me.ColorLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ColorLabel5
        '
        Me.ColorLabel5.BackColor = System.Drawing.Color.Silver
        Me.ColorLabel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorLabel5.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ColorLabel5.Location = New System.Drawing.Point(562, 538)
        Me.ColorLabel5.Name = "ColorLabel5"
        Me.ColorLabel5.Size = New System.Drawing.Size(104, 28)
        Me.ColorLabel5.TabIndex = 33
        Me.ColorLabel5.Text = "不明"
        Me.ColorLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OrderListBox
        '
        Me.OrderListBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OrderListBox.FormattingEnabled = True
        Me.OrderListBox.ItemHeight = 16
        Me.OrderListBox.Location = New System.Drawing.Point(12, 572)
        Me.OrderListBox.Name = "OrderListBox"
        Me.OrderListBox.Size = New System.Drawing.Size(974, 148)
        Me.OrderListBox.TabIndex = 34
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(998, 732)
        Me.Controls.Add(Me.Table1)
        Me.Controls.Add(Me.Table2)
        Me.Controls.Add(Me.Table3)
        Me.Controls.Add(Me.Table4)
        Me.Controls.Add(Me.Table5)
        Me.Controls.Add(Me.Table6)
        Me.Controls.Add(Me.Table7)
        Me.Controls.Add(Me.Table8)
        Me.Controls.Add(Me.Table9)
        Me.Controls.Add(Me.Table10)
        Me.Controls.Add(Me.Table11)
        Me.Controls.Add(Me.Table12)
        Me.Controls.Add(Me.Table13)
        Me.Controls.Add(Me.Table14)
        Me.Controls.Add(Me.Table15)
        Me.Controls.Add(Me.Table16)
        Me.Controls.Add(Me.Table17)
        Me.Controls.Add(Me.Table18)
        Me.Controls.Add(Me.Table19)
        Me.Controls.Add(Me.Table20)
        Me.Controls.Add(Me.Table21)
        Me.Controls.Add(Me.Table22)
        Me.Controls.Add(Me.Table23)
        Me.Controls.Add(Me.Table24)
        Me.Controls.Add(Me.Table25)
        Me.Controls.Add(Me.Table26)
        Me.Controls.Add(Me.Table27)
        Me.Controls.Add(Me.Table28)
        Me.Controls.Add(Me.ColorLabel0)
        Me.Controls.Add(Me.ColorLabel1)
        Me.Controls.Add(Me.ColorLabel2)
        Me.Controls.Add(Me.ColorLabel3)
        Me.Controls.Add(Me.ColorLabel4)
        Me.Controls.Add(Me.ColorLabel5)
        Me.Controls.Add(Me.OrderListBox)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "オーダー"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Table1 As System.Windows.Forms.Label
    Friend WithEvents Table2 As System.Windows.Forms.Label
    Friend WithEvents Table3 As System.Windows.Forms.Label
    Friend WithEvents Table4 As System.Windows.Forms.Label
    Friend WithEvents Table5 As System.Windows.Forms.Label
    Friend WithEvents Table6 As System.Windows.Forms.Label
    Friend WithEvents Table7 As System.Windows.Forms.Label
    Friend WithEvents Table8 As System.Windows.Forms.Label
    Friend WithEvents Table9 As System.Windows.Forms.Label
    Friend WithEvents Table10 As System.Windows.Forms.Label
    Friend WithEvents Table11 As System.Windows.Forms.Label
    Friend WithEvents Table12 As System.Windows.Forms.Label
    Friend WithEvents Table13 As System.Windows.Forms.Label
    Friend WithEvents Table14 As System.Windows.Forms.Label
    Friend WithEvents Table15 As System.Windows.Forms.Label
    Friend WithEvents Table16 As System.Windows.Forms.Label
    Friend WithEvents Table17 As System.Windows.Forms.Label
    Friend WithEvents Table18 As System.Windows.Forms.Label
    Friend WithEvents Table19 As System.Windows.Forms.Label
    Friend WithEvents Table20 As System.Windows.Forms.Label
    Friend WithEvents Table21 As System.Windows.Forms.Label
    Friend WithEvents Table22 As System.Windows.Forms.Label
    Friend WithEvents Table23 As System.Windows.Forms.Label
    Friend WithEvents Table24 As System.Windows.Forms.Label
    Friend WithEvents Table25 As System.Windows.Forms.Label
    Friend WithEvents Table26 As System.Windows.Forms.Label
    Friend WithEvents Table27 As System.Windows.Forms.Label
    Friend WithEvents Table28 As System.Windows.Forms.Label
    Friend WithEvents ColorLabel0 As System.Windows.Forms.Label
    Friend WithEvents ColorLabel1 As System.Windows.Forms.Label
    Friend WithEvents ColorLabel2 As System.Windows.Forms.Label
    Friend WithEvents ColorLabel3 As System.Windows.Forms.Label
    Friend WithEvents ColorLabel4 As System.Windows.Forms.Label
    Friend WithEvents ColorLabel5 As System.Windows.Forms.Label
    Friend WithEvents OrderListBox As System.Windows.Forms.ListBox
End Class
