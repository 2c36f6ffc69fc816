<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PriceDecimalPointFigureForm
    Inherits BaseSmallForm2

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PriceDecimalPointFigureForm))
        Me.CloseButtonLabel = New ButtonLabel()
        Me.FigureBox = New System.Windows.Forms.ComboBox()
        Me.ButtonLabel1 = New ButtonLabel()
        Me.SuspendLayout()
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(237, 50)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 13
        Me.CloseButtonLabel.TabStop = False
        '
        'FigureBox
        '
        Me.FigureBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FigureBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FigureBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FigureBox.FormattingEnabled = True
        Me.FigureBox.Items.AddRange(New Object() {"小数なし", "小数第一位", "小数第二位", "小数第三位"})
        Me.FigureBox.Location = New System.Drawing.Point(12, 12)
        Me.FigureBox.Name = "FigureBox"
        Me.FigureBox.Size = New System.Drawing.Size(155, 32)
        Me.FigureBox.TabIndex = 18
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel1.Location = New System.Drawing.Point(12, 50)
        Me.ButtonLabel1.LText = "登録"
        Me.ButtonLabel1.LTextFontSize = 16.0!
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = "F1"
        Me.ButtonLabel1.Size = New System.Drawing.Size(219, 29)
        Me.ButtonLabel1.TabIndex = 19
        Me.ButtonLabel1.TabStop = False
        '
        'PriceDecimalPointFigureForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(468, 91)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.FigureBox)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PriceDecimalPointFigureForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "桁設定"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents CloseButtonLabel As ButtonLabel
    Friend WithEvents FigureBox As System.Windows.Forms.ComboBox
    Private WithEvents ButtonLabel1 As ButtonLabel
End Class
