<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class POSMenuForm
    Inherits BaseFButtonForm1

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(POSMenuForm))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonLabel2 = New ButtonLabel()
        Me.ButtonLabel3 = New ButtonLabel()
        Me.ButtonLabel1 = New ButtonLabel()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "メインメニュー画面"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'ButtonLabel2
        '
        Me.ButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel2.ButtonBackColor = CType(-657931, Long)
        Me.ButtonLabel2.Enabled = False
        Me.ButtonLabel2.Location = New System.Drawing.Point(923, 85)
        Me.ButtonLabel2.LText = "タッチパネル"
        Me.ButtonLabel2.LTextFontSize = 8.0!
        Me.ButtonLabel2.Name = "ButtonLabel2"
        Me.ButtonLabel2.RText = ""
        Me.ButtonLabel2.Size = New System.Drawing.Size(73, 17)
        Me.ButtonLabel2.TabIndex = 35
        Me.ButtonLabel2.TabStop = False
        Me.ButtonLabel2.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonLabel2.Visible = False
        '
        'ButtonLabel3
        '
        Me.ButtonLabel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel3.ButtonBackColor = CType(-657931, Long)
        Me.ButtonLabel3.Enabled = False
        Me.ButtonLabel3.Location = New System.Drawing.Point(822, 85)
        Me.ButtonLabel3.LText = "サブモニタ"
        Me.ButtonLabel3.LTextFontSize = 8.0!
        Me.ButtonLabel3.Name = "ButtonLabel3"
        Me.ButtonLabel3.RText = ""
        Me.ButtonLabel3.Size = New System.Drawing.Size(63, 17)
        Me.ButtonLabel3.TabIndex = 36
        Me.ButtonLabel3.TabStop = False
        Me.ButtonLabel3.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonLabel3.Visible = False
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel1.ButtonBackColor = CType(-657931, Long)
        Me.ButtonLabel1.Enabled = False
        Me.ButtonLabel1.Location = New System.Drawing.Point(12, 295)
        Me.ButtonLabel1.LText = "オーダー"
        Me.ButtonLabel1.LTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ButtonLabel1.LTextFontSize = 16.0!
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = ""
        Me.ButtonLabel1.Size = New System.Drawing.Size(115, 42)
        Me.ButtonLabel1.TabIndex = 37
        Me.ButtonLabel1.TabStop = False
        Me.ButtonLabel1.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonLabel1.Visible = False
        '
        'POSMenuForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1016, 733)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.ButtonLabel3)
        Me.Controls.Add(Me.ButtonLabel2)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F10Text = "バックアップ..."
        Me.F11Text = "設定..."
        Me.F12Text = "終了"
        Me.F1Text = "売上(レジ)入力..."
        Me.F2Text = "売上(外商)入力..."
        Me.F3Text = "仕入入力..."
        Me.F4Text = "点検・精算..."
        Me.F5Text = "マスタ登録1..."
        Me.F6Text = "マスタ登録2..."
        Me.F7Text = ""
        Me.F8Text = "帳票..."
        Me.F9Text = "レジトレーニング..."
        Me.FormType = 1
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "POSMenuForm"
        Me.Text = "メインメニュー画面"
        Me.Title = "メインメニュー画面"
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel2, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel3, 0)
        Me.Controls.SetChildIndex(Me.ButtonLabel1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Private WithEvents ButtonLabel2 As ButtonLabel
    Private WithEvents ButtonLabel3 As ButtonLabel
    Private WithEvents ButtonLabel1 As ButtonLabel

End Class
