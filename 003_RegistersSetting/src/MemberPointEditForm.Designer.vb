<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MemberPointEditForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MemberPointEditForm))
        Me.CloseButtonLabel = New ButtonLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MoveButtonLabel = New ButtonLabel()
        Me.MemberLabel = New System.Windows.Forms.Label()
        Me.UseButtonLabel = New ButtonLabel()
        Me.AddButtonLabel = New ButtonLabel()
        Me.InputTextBox = New DigitTextBox()
        Me.TenKeyButtonLabel1 = New TenKeyButtonLabel()
        Me.SuspendLayout()
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(237, 251)
        Me.CloseButtonLabel.LText = "中止"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 31
        Me.CloseButtonLabel.TabStop = False
        Me.CloseButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(286, 138)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 24)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "ポイント" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'MoveButtonLabel
        '
        Me.MoveButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MoveButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MoveButtonLabel.Location = New System.Drawing.Point(12, 253)
        Me.MoveButtonLabel.LText = "ポイント移行"
        Me.MoveButtonLabel.LTextFontSize = 16.0!
        Me.MoveButtonLabel.Name = "MoveButtonLabel"
        Me.MoveButtonLabel.RText = "F8"
        Me.MoveButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.MoveButtonLabel.TabIndex = 40
        Me.MoveButtonLabel.TabStop = False
        Me.MoveButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'MemberLabel
        '
        Me.MemberLabel.AutoSize = True
        Me.MemberLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MemberLabel.Location = New System.Drawing.Point(12, 11)
        Me.MemberLabel.Name = "MemberLabel"
        Me.MemberLabel.Size = New System.Drawing.Size(298, 120)
        Me.MemberLabel.TabIndex = 39
        Me.MemberLabel.Text = vbCrLf & "会 員 番 号 1" & vbCrLf & "会   員   名 該当なし" & vbCrLf & "ポ  イ  ン  ト 0ポイント" & vbCrLf & "　"
        '
        'UseButtonLabel
        '
        Me.UseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UseButtonLabel.Location = New System.Drawing.Point(237, 206)
        Me.UseButtonLabel.LText = "ポイント減算"
        Me.UseButtonLabel.LTextFontSize = 16.0!
        Me.UseButtonLabel.Name = "UseButtonLabel"
        Me.UseButtonLabel.RText = "F5"
        Me.UseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.UseButtonLabel.TabIndex = 38
        Me.UseButtonLabel.TabStop = False
        Me.UseButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'AddButtonLabel
        '
        Me.AddButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.AddButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AddButtonLabel.Location = New System.Drawing.Point(12, 206)
        Me.AddButtonLabel.LText = "ポイント加算"
        Me.AddButtonLabel.LTextFontSize = 16.0!
        Me.AddButtonLabel.Name = "AddButtonLabel"
        Me.AddButtonLabel.RText = "F1"
        Me.AddButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.AddButtonLabel.TabIndex = 37
        Me.AddButtonLabel.TabStop = False
        Me.AddButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'InputTextBox
        '
        Me.InputTextBox.AllowString = "0123456789-"
        Me.InputTextBox.Location = New System.Drawing.Point(12, 134)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.SelectionLength = 0
        Me.InputTextBox.Size = New System.Drawing.Size(268, 31)
        Me.InputTextBox.TabIndex = 36
        Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.InputTextBox.TextFontSize = 18.0!
        Me.InputTextBox.ToolTipCaption = ""
        Me.InputTextBox.Value = ""
        '
        'TenKeyButtonLabel1
        '
        Me.TenKeyButtonLabel1.Location = New System.Drawing.Point(471, 12)
        Me.TenKeyButtonLabel1.Name = "TenKeyButtonLabel1"
        Me.TenKeyButtonLabel1.Size = New System.Drawing.Size(276, 370)
        Me.TenKeyButtonLabel1.TabIndex = 102
        Me.TenKeyButtonLabel1.TabStop = False
        '
        'MemberPointEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(759, 292)
        Me.Controls.Add(Me.TenKeyButtonLabel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MoveButtonLabel)
        Me.Controls.Add(Me.MemberLabel)
        Me.Controls.Add(Me.UseButtonLabel)
        Me.Controls.Add(Me.AddButtonLabel)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MemberPointEditForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ポイント編集"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents CloseButtonLabel As ButtonLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents MoveButtonLabel As ButtonLabel
    Friend WithEvents MemberLabel As System.Windows.Forms.Label
    Private WithEvents UseButtonLabel As ButtonLabel
    Private WithEvents AddButtonLabel As ButtonLabel
    Friend WithEvents InputTextBox As DigitTextBox
    Friend WithEvents TenKeyButtonLabel1 As TenKeyButtonLabel
End Class
