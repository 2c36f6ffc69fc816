<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PriceLookUpForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PriceLookUpForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CaseLabel = New System.Windows.Forms.Label()
        Me.InputTextBox = New DigitTextBox()
        Me.CloseButtonLabel = New ButtonLabel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 24)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "空瓶額"
        '
        'CaseLabel
        '
        Me.CaseLabel.AutoSize = True
        Me.CaseLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CaseLabel.ForeColor = System.Drawing.Color.Red
        Me.CaseLabel.Location = New System.Drawing.Point(701, 46)
        Me.CaseLabel.Name = "CaseLabel"
        Me.CaseLabel.Size = New System.Drawing.Size(67, 24)
        Me.CaseLabel.TabIndex = 30
        Me.CaseLabel.Text = "ケース"
        Me.CaseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CaseLabel.Visible = False
        '
        'InputTextBox
        '
        Me.InputTextBox.AllowString = "0123456789"
        Me.InputTextBox.Figure = "13"
        Me.InputTextBox.Format = "0"
        Me.InputTextBox.Location = New System.Drawing.Point(12, 12)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.SelectionLength = 0
        Me.InputTextBox.Size = New System.Drawing.Size(756, 31)
        Me.InputTextBox.TabIndex = 2
        Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.InputTextBox.TextFontSize = 18.0!
        Me.InputTextBox.ToolTipCaption = ""
        Me.InputTextBox.Value = ""
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.ButtonBackColor = CType(-657931, Integer)
        Me.CloseButtonLabel.Location = New System.Drawing.Point(549, 396)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 135
        Me.CloseButtonLabel.TabStop = False
        Me.CloseButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'PriceLookUpForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 437)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.CaseLabel)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PriceLookUpForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "単価確認"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InputTextBox As DigitTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CaseLabel As System.Windows.Forms.Label
    Private WithEvents CloseButtonLabel As ButtonLabel
End Class
