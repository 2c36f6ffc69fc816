<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputUserForm1
    Inherits BaseSmallForm1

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InputUserForm1))
        Me.NewUserIdTextBox = New System.Windows.Forms.TextBox()
        Me.NewUserPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.NewUserNameLabel = New System.Windows.Forms.Label()
        Me.CurrentUserLabel = New System.Windows.Forms.Label()
        Me.NewUserIdLabel = New System.Windows.Forms.Label()
        Me.NewUserPasswordLabel = New System.Windows.Forms.Label()
        Me.CurrentUserNameLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ButtonLabel1 = New ButtonLabel()
        Me.ButtonLabel2 = New ButtonLabel()
        Me.ButtonLabel3 = New ButtonLabel()
        Me.TenKeyButtonLabel1 = New TenKeyButtonLabel()
        Me.SuspendLayout()
        '
        'NewUserIdTextBox
        '
        Me.NewUserIdTextBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NewUserIdTextBox.ImeMode = System.Windows.Forms.ImeMode.Disable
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
        Me.TenKeyButtonLabel1.Location = New System.Drawing.Point(288, 12)
        Me.TenKeyButtonLabel1.Name = "TenKeyButtonLabel1"
        Me.TenKeyButtonLabel1.Size = New System.Drawing.Size(276, 370)
        Me.TenKeyButtonLabel1.TabIndex = 215
        '
        'InputUserForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 307)
        Me.ControlBox = False
        Me.Controls.Add(Me.TenKeyButtonLabel1)
        Me.Controls.Add(Me.ButtonLabel3)
        Me.Controls.Add(Me.ButtonLabel2)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.CurrentUserNameLabel)
        Me.Controls.Add(Me.NewUserNameLabel)
        Me.Controls.Add(Me.NewUserPasswordLabel)
        Me.Controls.Add(Me.NewUserIdLabel)
        Me.Controls.Add(Me.CurrentUserLabel)
        Me.Controls.Add(Me.NewUserPasswordTextBox)
        Me.Controls.Add(Me.NewUserIdTextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputUserForm1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "係員認証"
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

    Friend WithEvents ButtonLabel1 As ButtonLabel
    Friend WithEvents ButtonLabel2 As ButtonLabel
    Friend WithEvents ButtonLabel3 As ButtonLabel
    Friend WithEvents TenKeyButtonLabel1 As TenKeyButtonLabel
End Class
