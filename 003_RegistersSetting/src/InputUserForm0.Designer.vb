<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputUserForm0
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InputUserForm0))
        Me.NewUserIdTextBox = New System.Windows.Forms.TextBox()
        Me.NewUserPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.NewUserNameLabel = New System.Windows.Forms.Label()
        Me.CurrentUserLabel = New System.Windows.Forms.Label()
        Me.NewUserIdLabel = New System.Windows.Forms.Label()
        Me.NewUserPasswordLabel = New System.Windows.Forms.Label()
        Me.CurrentUserNameLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonLabelBS = New ButtonLabel()
        Me.ButtonLabelEnter = New ButtonLabel()
        Me.ButtonLabelD0 = New ButtonLabel()
        Me.ButtonLabelD9 = New ButtonLabel()
        Me.ButtonLabelD8 = New ButtonLabel()
        Me.ButtonLabelD7 = New ButtonLabel()
        Me.ButtonLabelD6 = New ButtonLabel()
        Me.ButtonLabelD5 = New ButtonLabel()
        Me.ButtonLabelD4 = New ButtonLabel()
        Me.ButtonLabelD3 = New ButtonLabel()
        Me.ButtonLabelD2 = New ButtonLabel()
        Me.ButtonLabelD1 = New ButtonLabel()
        Me.ButtonLabel1 = New ButtonLabel()
        Me.ButtonLabel2 = New ButtonLabel()
        Me.ButtonLabel3 = New ButtonLabel()
        Me.TenKeyButtonLabel1 = New TenKeyButtonLabel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NewUserIdTextBox
        '
        Me.NewUserIdTextBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NewUserIdTextBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.NewUserIdTextBox.Location = New System.Drawing.Point(164, 148)
        Me.NewUserIdTextBox.Name = "NewUserIdTextBox"
        Me.NewUserIdTextBox.Size = New System.Drawing.Size(106, 31)
        Me.NewUserIdTextBox.TabIndex = 0
        Me.NewUserIdTextBox.Text = "12345678"
        '
        'NewUserPasswordTextBox
        '
        Me.NewUserPasswordTextBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NewUserPasswordTextBox.Location = New System.Drawing.Point(164, 209)
        Me.NewUserPasswordTextBox.Name = "NewUserPasswordTextBox"
        Me.NewUserPasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewUserPasswordTextBox.Size = New System.Drawing.Size(106, 31)
        Me.NewUserPasswordTextBox.TabIndex = 1
        Me.NewUserPasswordTextBox.Text = "1234"
        '
        'NewUserNameLabel
        '
        Me.NewUserNameLabel.AutoSize = True
        Me.NewUserNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NewUserNameLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NewUserNameLabel.Location = New System.Drawing.Point(100, 182)
        Me.NewUserNameLabel.Name = "NewUserNameLabel"
        Me.NewUserNameLabel.Size = New System.Drawing.Size(122, 24)
        Me.NewUserNameLabel.TabIndex = 2
        Me.NewUserNameLabel.Text = "名前　ＸＸＸ"
        '
        'CurrentUserLabel
        '
        Me.CurrentUserLabel.AutoSize = True
        Me.CurrentUserLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CurrentUserLabel.Location = New System.Drawing.Point(12, 66)
        Me.CurrentUserLabel.Name = "CurrentUserLabel"
        Me.CurrentUserLabel.Size = New System.Drawing.Size(258, 24)
        Me.CurrentUserLabel.TabIndex = 3
        Me.CurrentUserLabel.Text = "現係員　番号　00000000"
        '
        'NewUserIdLabel
        '
        Me.NewUserIdLabel.AutoSize = True
        Me.NewUserIdLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NewUserIdLabel.Location = New System.Drawing.Point(12, 151)
        Me.NewUserIdLabel.Name = "NewUserIdLabel"
        Me.NewUserIdLabel.Size = New System.Drawing.Size(146, 24)
        Me.NewUserIdLabel.TabIndex = 4
        Me.NewUserIdLabel.Text = "新係員　番号"
        '
        'NewUserPasswordLabel
        '
        Me.NewUserPasswordLabel.AutoSize = True
        Me.NewUserPasswordLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NewUserPasswordLabel.Location = New System.Drawing.Point(55, 212)
        Me.NewUserPasswordLabel.Name = "NewUserPasswordLabel"
        Me.NewUserPasswordLabel.Size = New System.Drawing.Size(103, 24)
        Me.NewUserPasswordLabel.TabIndex = 5
        Me.NewUserPasswordLabel.Text = "パスワード"
        '
        'CurrentUserNameLabel
        '
        Me.CurrentUserNameLabel.AutoSize = True
        Me.CurrentUserNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.CurrentUserNameLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CurrentUserNameLabel.Location = New System.Drawing.Point(100, 97)
        Me.CurrentUserNameLabel.Name = "CurrentUserNameLabel"
        Me.CurrentUserNameLabel.Size = New System.Drawing.Size(122, 24)
        Me.CurrentUserNameLabel.TabIndex = 2
        Me.CurrentUserNameLabel.Text = "名前　ＸＸＸ"
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("MS UI Gothic", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 9)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(260, 33)
        Me.TitleLabel.TabIndex = 28
        Me.TitleLabel.Text = "係員認証"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonLabelBS)
        Me.Panel1.Controls.Add(Me.ButtonLabelEnter)
        Me.Panel1.Controls.Add(Me.ButtonLabelD0)
        Me.Panel1.Controls.Add(Me.ButtonLabelD9)
        Me.Panel1.Controls.Add(Me.ButtonLabelD8)
        Me.Panel1.Controls.Add(Me.ButtonLabelD7)
        Me.Panel1.Controls.Add(Me.ButtonLabelD6)
        Me.Panel1.Controls.Add(Me.ButtonLabelD5)
        Me.Panel1.Controls.Add(Me.ButtonLabelD4)
        Me.Panel1.Controls.Add(Me.ButtonLabelD3)
        Me.Panel1.Controls.Add(Me.ButtonLabelD2)
        Me.Panel1.Controls.Add(Me.ButtonLabelD1)
        Me.Panel1.Location = New System.Drawing.Point(348, 324)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(228, 305)
        Me.Panel1.TabIndex = 30
        '
        'ButtonLabelBS
        '
        Me.ButtonLabelBS.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBS.ButtonType = 3
        Me.ButtonLabelBS.Location = New System.Drawing.Point(78, 234)
        Me.ButtonLabelBS.LText = "Back Space"
        Me.ButtonLabelBS.LTextFontSize = 12.0!
        Me.ButtonLabelBS.Name = "ButtonLabelBS"
        Me.ButtonLabelBS.RText = ""
        Me.ButtonLabelBS.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelBS.TabIndex = 212
        '
        'ButtonLabelEnter
        '
        Me.ButtonLabelEnter.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelEnter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelEnter.ButtonType = 3
        Me.ButtonLabelEnter.Location = New System.Drawing.Point(156, 234)
        Me.ButtonLabelEnter.LText = "Enter"
        Me.ButtonLabelEnter.LTextFontSize = 14.0!
        Me.ButtonLabelEnter.Name = "ButtonLabelEnter"
        Me.ButtonLabelEnter.RText = ""
        Me.ButtonLabelEnter.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelEnter.TabIndex = 211
        '
        'ButtonLabelD0
        '
        Me.ButtonLabelD0.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD0.ButtonType = 3
        Me.ButtonLabelD0.Location = New System.Drawing.Point(0, 234)
        Me.ButtonLabelD0.LText = "０"
        Me.ButtonLabelD0.LTextFontSize = 36.0!
        Me.ButtonLabelD0.Name = "ButtonLabelD0"
        Me.ButtonLabelD0.RText = ""
        Me.ButtonLabelD0.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelD0.TabIndex = 210
        '
        'ButtonLabelD9
        '
        Me.ButtonLabelD9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD9.ButtonType = 3
        Me.ButtonLabelD9.Location = New System.Drawing.Point(156, 0)
        Me.ButtonLabelD9.LText = "９"
        Me.ButtonLabelD9.LTextFontSize = 36.0!
        Me.ButtonLabelD9.Name = "ButtonLabelD9"
        Me.ButtonLabelD9.RText = ""
        Me.ButtonLabelD9.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelD9.TabIndex = 209
        '
        'ButtonLabelD8
        '
        Me.ButtonLabelD8.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD8.ButtonType = 3
        Me.ButtonLabelD8.Location = New System.Drawing.Point(78, 0)
        Me.ButtonLabelD8.LText = "８"
        Me.ButtonLabelD8.LTextFontSize = 36.0!
        Me.ButtonLabelD8.Name = "ButtonLabelD8"
        Me.ButtonLabelD8.RText = ""
        Me.ButtonLabelD8.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelD8.TabIndex = 208
        '
        'ButtonLabelD7
        '
        Me.ButtonLabelD7.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD7.ButtonType = 3
        Me.ButtonLabelD7.Location = New System.Drawing.Point(0, 0)
        Me.ButtonLabelD7.LText = "７"
        Me.ButtonLabelD7.LTextFontSize = 36.0!
        Me.ButtonLabelD7.Name = "ButtonLabelD7"
        Me.ButtonLabelD7.RText = ""
        Me.ButtonLabelD7.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelD7.TabIndex = 207
        '
        'ButtonLabelD6
        '
        Me.ButtonLabelD6.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD6.ButtonType = 3
        Me.ButtonLabelD6.Location = New System.Drawing.Point(156, 78)
        Me.ButtonLabelD6.LText = "６"
        Me.ButtonLabelD6.LTextFontSize = 36.0!
        Me.ButtonLabelD6.Name = "ButtonLabelD6"
        Me.ButtonLabelD6.RText = ""
        Me.ButtonLabelD6.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelD6.TabIndex = 206
        '
        'ButtonLabelD5
        '
        Me.ButtonLabelD5.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD5.ButtonType = 3
        Me.ButtonLabelD5.Location = New System.Drawing.Point(78, 78)
        Me.ButtonLabelD5.LText = "５"
        Me.ButtonLabelD5.LTextFontSize = 36.0!
        Me.ButtonLabelD5.Name = "ButtonLabelD5"
        Me.ButtonLabelD5.RText = ""
        Me.ButtonLabelD5.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelD5.TabIndex = 205
        '
        'ButtonLabelD4
        '
        Me.ButtonLabelD4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD4.ButtonType = 3
        Me.ButtonLabelD4.Location = New System.Drawing.Point(0, 78)
        Me.ButtonLabelD4.LText = "４"
        Me.ButtonLabelD4.LTextFontSize = 36.0!
        Me.ButtonLabelD4.Name = "ButtonLabelD4"
        Me.ButtonLabelD4.RText = ""
        Me.ButtonLabelD4.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelD4.TabIndex = 204
        '
        'ButtonLabelD3
        '
        Me.ButtonLabelD3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD3.ButtonType = 3
        Me.ButtonLabelD3.Location = New System.Drawing.Point(156, 156)
        Me.ButtonLabelD3.LText = "３"
        Me.ButtonLabelD3.LTextFontSize = 36.0!
        Me.ButtonLabelD3.Name = "ButtonLabelD3"
        Me.ButtonLabelD3.RText = ""
        Me.ButtonLabelD3.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelD3.TabIndex = 203
        '
        'ButtonLabelD2
        '
        Me.ButtonLabelD2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD2.ButtonType = 3
        Me.ButtonLabelD2.Location = New System.Drawing.Point(78, 156)
        Me.ButtonLabelD2.LText = "２"
        Me.ButtonLabelD2.LTextFontSize = 36.0!
        Me.ButtonLabelD2.Name = "ButtonLabelD2"
        Me.ButtonLabelD2.RText = ""
        Me.ButtonLabelD2.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelD2.TabIndex = 202
        '
        'ButtonLabelD1
        '
        Me.ButtonLabelD1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD1.ButtonType = 3
        Me.ButtonLabelD1.Location = New System.Drawing.Point(0, 156)
        Me.ButtonLabelD1.LText = "１"
        Me.ButtonLabelD1.LTextFontSize = 36.0!
        Me.ButtonLabelD1.Name = "ButtonLabelD1"
        Me.ButtonLabelD1.RText = ""
        Me.ButtonLabelD1.Size = New System.Drawing.Size(72, 72)
        Me.ButtonLabelD1.TabIndex = 201
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel1.ButtonBackColor = -657931
        Me.ButtonLabel1.Location = New System.Drawing.Point(12, 263)
        Me.ButtonLabel1.LText = "認証"
        Me.ButtonLabel1.LTextFontSize = 18.0!
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = "F1"
        Me.ButtonLabel1.Size = New System.Drawing.Size(103, 34)
        Me.ButtonLabel1.TabIndex = 212
        '
        'ButtonLabel2
        '
        Me.ButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel2.ButtonBackColor = -657931
        Me.ButtonLabel2.Location = New System.Drawing.Point(121, 263)
        Me.ButtonLabel2.LText = "中止"
        Me.ButtonLabel2.LTextFontSize = 18.0!
        Me.ButtonLabel2.Name = "ButtonLabel2"
        Me.ButtonLabel2.RText = "F2"
        Me.ButtonLabel2.Size = New System.Drawing.Size(103, 34)
        Me.ButtonLabel2.TabIndex = 213
        '
        'ButtonLabel3
        '
        Me.ButtonLabel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabel3.ButtonBackColor = -657931
        Me.ButtonLabel3.Location = New System.Drawing.Point(234, 263)
        Me.ButtonLabel3.LText = ">>"
        Me.ButtonLabel3.LTextFontSize = 18.0!
        Me.ButtonLabel3.Name = "ButtonLabel3"
        Me.ButtonLabel3.RText = ""
        Me.ButtonLabel3.Size = New System.Drawing.Size(38, 34)
        Me.ButtonLabel3.TabIndex = 214
        '
        'TenKeyButtonLabel1
        '
        Me.TenKeyButtonLabel1.ButtonHeight = 72
        Me.TenKeyButtonLabel1.ButtonWidth = 72
        Me.TenKeyButtonLabel1.Location = New System.Drawing.Point(344, 12)
        Me.TenKeyButtonLabel1.Name = "TenKeyButtonLabel1"
        Me.TenKeyButtonLabel1.Size = New System.Drawing.Size(228, 306)
        Me.TenKeyButtonLabel1.TabIndex = 215
        '
        'InputUserForm0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(588, 331)
        Me.ControlBox = False
        Me.Controls.Add(Me.TenKeyButtonLabel1)
        Me.Controls.Add(Me.ButtonLabel3)
        Me.Controls.Add(Me.ButtonLabel2)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.CurrentUserNameLabel)
        Me.Controls.Add(Me.NewUserNameLabel)
        Me.Controls.Add(Me.NewUserPasswordLabel)
        Me.Controls.Add(Me.NewUserIdLabel)
        Me.Controls.Add(Me.CurrentUserLabel)
        Me.Controls.Add(Me.NewUserPasswordTextBox)
        Me.Controls.Add(Me.NewUserIdTextBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputUserForm0"
        Me.ShowInTaskbar = False
        Me.Text = "係員認証"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NewUserIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NewUserPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NewUserNameLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentUserLabel As System.Windows.Forms.Label
    Friend WithEvents NewUserIdLabel As System.Windows.Forms.Label
    Friend WithEvents NewUserPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentUserNameLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonLabelBS As ButtonLabel
    Friend WithEvents ButtonLabelEnter As ButtonLabel
    Friend WithEvents ButtonLabelD0 As ButtonLabel
    Friend WithEvents ButtonLabelD9 As ButtonLabel
    Friend WithEvents ButtonLabelD8 As ButtonLabel
    Friend WithEvents ButtonLabelD7 As ButtonLabel
    Friend WithEvents ButtonLabelD6 As ButtonLabel
    Friend WithEvents ButtonLabelD5 As ButtonLabel
    Friend WithEvents ButtonLabelD4 As ButtonLabel
    Friend WithEvents ButtonLabelD3 As ButtonLabel
    Friend WithEvents ButtonLabelD2 As ButtonLabel
    Friend WithEvents ButtonLabelD1 As ButtonLabel
    Friend WithEvents ButtonLabel1 As ButtonLabel
    Friend WithEvents ButtonLabel2 As ButtonLabel
    Friend WithEvents ButtonLabel3 As ButtonLabel
    Friend WithEvents TenKeyButtonLabel1 As TenKeyButtonLabel
End Class
