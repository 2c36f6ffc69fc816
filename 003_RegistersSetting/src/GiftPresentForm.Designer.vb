<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GiftPresentForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GiftPresentForm))
        Me.Label1 = New System.Windows.Forms.Label
        Me.OKButtonLabel = New ButtonLabel
        Me.CloseButtonLabel = New ButtonLabel
        Me.TenKeyButtonLabel1 = New TenKeyButtonLabel
        Me.DecButtonLabel = New ButtonLabel
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.F3ButtonLabel = New ButtonLabel
        Me.F2ButtonLabel = New ButtonLabel
        Me.InputTextBox = New DigitTextBox
        Me.F4ButtonLabel = New ButtonLabel
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(430, 72)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "3,000円以上のお買い物で景品ゲット！" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "対象金額：12,000円（税込）" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "設定金額：3,000円（税込）毎"
        '
        'OKButtonLabel
        '
        Me.OKButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OKButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OKButtonLabel.Location = New System.Drawing.Point(12, 190)
        Me.OKButtonLabel.LText = "PLUなし"
        Me.OKButtonLabel.LTextFontSize = 16.0!
        Me.OKButtonLabel.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.OKButtonLabel.Name = "OKButtonLabel"
        Me.OKButtonLabel.RText = "F1"
        Me.OKButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.OKButtonLabel.TabIndex = 135
        Me.OKButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(267, 237)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 134
        Me.CloseButtonLabel.TabStop = False
        Me.CloseButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'TenKeyButtonLabel1
        '
        Me.TenKeyButtonLabel1.Location = New System.Drawing.Point(506, 12)
        Me.TenKeyButtonLabel1.Name = "TenKeyButtonLabel1"
        Me.TenKeyButtonLabel1.Size = New System.Drawing.Size(276, 370)
        Me.TenKeyButtonLabel1.TabIndex = 138
        Me.TenKeyButtonLabel1.TabStop = False
        '
        'DecButtonLabel
        '
        Me.DecButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DecButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DecButtonLabel.Location = New System.Drawing.Point(12, 237)
        Me.DecButtonLabel.LText = "１カウント減らす"
        Me.DecButtonLabel.LTextFontSize = 16.0!
        Me.DecButtonLabel.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DecButtonLabel.Name = "DecButtonLabel"
        Me.DecButtonLabel.RText = "F8"
        Me.DecButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.DecButtonLabel.TabIndex = 139
        Me.DecButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(267, 191)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(171, 28)
        Me.CheckBox1.TabIndex = 140
        Me.CheckBox1.Text = "取消修正 (F5)"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(310, 24)
        Me.Label2.TabIndex = 143
        Me.Label2.Text = "N個の景品を渡してください"
        '
        'F3ButtonLabel
        '
        Me.F3ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F3ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F3ButtonLabel.Location = New System.Drawing.Point(12, 353)
        Me.F3ButtonLabel.LText = "お知らせ"
        Me.F3ButtonLabel.LTextFontSize = 16.0!
        Me.F3ButtonLabel.Name = "F3ButtonLabel"
        Me.F3ButtonLabel.RText = "F3"
        Me.F3ButtonLabel.Size = New System.Drawing.Size(474, 29)
        Me.F3ButtonLabel.TabIndex = 144
        Me.F3ButtonLabel.TabStop = False
        Me.F3ButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'F2ButtonLabel
        '
        Me.F2ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F2ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F2ButtonLabel.Location = New System.Drawing.Point(12, 306)
        Me.F2ButtonLabel.LText = "景品"
        Me.F2ButtonLabel.LTextFontSize = 16.0!
        Me.F2ButtonLabel.Name = "F2ButtonLabel"
        Me.F2ButtonLabel.RText = "F2"
        Me.F2ButtonLabel.Size = New System.Drawing.Size(474, 29)
        Me.F2ButtonLabel.TabIndex = 145
        Me.F2ButtonLabel.TabStop = False
        Me.F2ButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'InputTextBox
        '
        Me.InputTextBox.AllowString = "0123456789"
        Me.InputTextBox.Figure = "13"
        Me.InputTextBox.Format = "0"
        Me.InputTextBox.Location = New System.Drawing.Point(12, 132)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.SelectionLength = 0
        Me.InputTextBox.Size = New System.Drawing.Size(474, 31)
        Me.InputTextBox.TabIndex = 146
        Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.InputTextBox.TextFontSize = 18.0!
        Me.InputTextBox.ToolTipCaption = ""
        Me.InputTextBox.Value = ""
        '
        'F4ButtonLabel
        '
        Me.F4ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F4ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F4ButtonLabel.Location = New System.Drawing.Point(12, 400)
        Me.F4ButtonLabel.LText = "景品履歴"
        Me.F4ButtonLabel.LTextFontSize = 16.0!
        Me.F4ButtonLabel.Name = "F4ButtonLabel"
        Me.F4ButtonLabel.RText = "F4"
        Me.F4ButtonLabel.Size = New System.Drawing.Size(474, 29)
        Me.F4ButtonLabel.TabIndex = 147
        Me.F4ButtonLabel.TabStop = False
        Me.F4ButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'GiftPresentForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 441)
        Me.Controls.Add(Me.F4ButtonLabel)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.F2ButtonLabel)
        Me.Controls.Add(Me.F3ButtonLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.DecButtonLabel)
        Me.Controls.Add(Me.TenKeyButtonLabel1)
        Me.Controls.Add(Me.OKButtonLabel)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GiftPresentForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "景品登録"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OKButtonLabel As ButtonLabel
    Private WithEvents CloseButtonLabel As ButtonLabel
    Friend WithEvents TenKeyButtonLabel1 As TenKeyButtonLabel
    Friend WithEvents DecButtonLabel As ButtonLabel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents F3ButtonLabel As ButtonLabel
    Private WithEvents F2ButtonLabel As ButtonLabel
    Friend WithEvents InputTextBox As DigitTextBox
    Private WithEvents F4ButtonLabel As ButtonLabel
End Class
