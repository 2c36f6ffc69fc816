<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetOperationForm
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OperatorBox = New System.Windows.Forms.ComboBox()
        Me.OperandBox = New DigitTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RoundBox = New System.Windows.Forms.ComboBox()
        Me.FigureBox = New System.Windows.Forms.ComboBox()
        Me.TaxLabel = New System.Windows.Forms.Label()
        Me.TaxBox = New System.Windows.Forms.ComboBox()
        Me.ButtonLabel1 = New ButtonLabel()
        Me.CloseButtonLabel = New ButtonLabel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 24)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "演算"
        '
        'OperatorBox
        '
        Me.OperatorBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OperatorBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OperatorBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OperatorBox.Items.AddRange(New Object() {"＋ 加算", "－ 減算", "× 乗算", "÷ 除算"})
        Me.OperatorBox.Location = New System.Drawing.Point(100, 12)
        Me.OperatorBox.Name = "OperatorBox"
        Me.OperatorBox.Size = New System.Drawing.Size(131, 32)
        Me.OperatorBox.TabIndex = 0
        '
        'OperandBox
        '
        Me.OperandBox.AllowString = "0123456789."
        Me.OperandBox.Figure = "6"
        Me.OperandBox.Format = "0.####"
        Me.OperandBox.Location = New System.Drawing.Point(237, 12)
        Me.OperandBox.Name = "OperandBox"
        Me.OperandBox.Size = New System.Drawing.Size(219, 31)
        Me.OperandBox.TabIndex = 1
        Me.OperandBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OperandBox.TextFontSize = 18.0!
        Me.OperandBox.ToolTipCaption = ""
        Me.OperandBox.Value = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 24)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "端数"
        '
        'RoundBox
        '
        Me.RoundBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RoundBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RoundBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RoundBox.Items.AddRange(New Object() {"処理なし", "切捨", "四捨五入", "切上"})
        Me.RoundBox.Location = New System.Drawing.Point(100, 50)
        Me.RoundBox.Name = "RoundBox"
        Me.RoundBox.Size = New System.Drawing.Size(131, 32)
        Me.RoundBox.TabIndex = 2
        '
        'FigureBox
        '
        Me.FigureBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FigureBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FigureBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FigureBox.Items.AddRange(New Object() {"1の位へ", "10の位へ", "100の位へ"})
        Me.FigureBox.Location = New System.Drawing.Point(237, 50)
        Me.FigureBox.Name = "FigureBox"
        Me.FigureBox.Size = New System.Drawing.Size(219, 32)
        Me.FigureBox.TabIndex = 3
        '
        'TaxLabel
        '
        Me.TaxLabel.AutoSize = True
        Me.TaxLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TaxLabel.Location = New System.Drawing.Point(12, 91)
        Me.TaxLabel.Name = "TaxLabel"
        Me.TaxLabel.Size = New System.Drawing.Size(82, 24)
        Me.TaxLabel.TabIndex = 12
        Me.TaxLabel.Text = "税区分"
        '
        'TaxBox
        '
        Me.TaxBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TaxBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TaxBox.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TaxBox.Items.AddRange(New Object() {"変更しない", "非課税", "外税", "内税"})
        Me.TaxBox.Location = New System.Drawing.Point(100, 88)
        Me.TaxBox.Name = "TaxBox"
        Me.TaxBox.Size = New System.Drawing.Size(131, 32)
        Me.TaxBox.TabIndex = 4
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel1.Location = New System.Drawing.Point(12, 128)
        Me.ButtonLabel1.LText = "登録"
        Me.ButtonLabel1.LTextFontSize = 16.0!
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = "F1"
        Me.ButtonLabel1.Size = New System.Drawing.Size(219, 29)
        Me.ButtonLabel1.TabIndex = 5
        Me.ButtonLabel1.TabStop = False
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(237, 128)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 6
        Me.CloseButtonLabel.TabStop = False
        '
        'SetOperationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(468, 169)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.TaxBox)
        Me.Controls.Add(Me.TaxLabel)
        Me.Controls.Add(Me.FigureBox)
        Me.Controls.Add(Me.RoundBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.OperandBox)
        Me.Controls.Add(Me.OperatorBox)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetOperationForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "全体変更"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OperatorBox As System.Windows.Forms.ComboBox
    Friend WithEvents OperandBox As DigitTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RoundBox As System.Windows.Forms.ComboBox
    Friend WithEvents FigureBox As System.Windows.Forms.ComboBox
    Friend WithEvents TaxLabel As System.Windows.Forms.Label
    Friend WithEvents TaxBox As System.Windows.Forms.ComboBox
    Private WithEvents ButtonLabel1 As ButtonLabel
    Private WithEvents CloseButtonLabel As ButtonLabel
End Class
