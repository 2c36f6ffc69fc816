<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Config2Form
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config2Form))
        Me.CloseButtonLabel = New ButtonLabel
        Me.DigitTextBox1 = New DigitTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.DigitTextBox2 = New DigitTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DigitTextBox3 = New DigitTextBox
        Me.DigitTextBox4 = New DigitTextBox
        Me.DigitTextBox6 = New DigitTextBox
        Me.DigitTextBox5 = New DigitTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.OKButtonLabel = New ButtonLabel
        Me.SuspendLayout()
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(427, 128)
        Me.CloseButtonLabel.LText = "取消"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 12
        Me.CloseButtonLabel.TabStop = False
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789"
        Me.DigitTextBox1.Figure = "8"
        Me.DigitTextBox1.Format = " 0"
        Me.DigitTextBox1.Location = New System.Drawing.Point(173, 6)
        Me.DigitTextBox1.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.Size = New System.Drawing.Size(124, 31)
        Me.DigitTextBox1.TabIndex = 60
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = "200"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(634, 24)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "ポイント設定　　　　　　円で　　　　　　ポイント発行"
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789"
        Me.DigitTextBox2.Figure = "8"
        Me.DigitTextBox2.Format = " 0"
        Me.DigitTextBox2.Location = New System.Drawing.Point(365, 6)
        Me.DigitTextBox2.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.Size = New System.Drawing.Size(124, 31)
        Me.DigitTextBox2.TabIndex = 62
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 18.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(634, 24)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "ポイント値引　　　　　　ポイントで　　　　　　円値引"
        '
        'DigitTextBox3
        '
        Me.DigitTextBox3.AllowString = "0123456789"
        Me.DigitTextBox3.Figure = "8"
        Me.DigitTextBox3.Format = " 0"
        Me.DigitTextBox3.Location = New System.Drawing.Point(173, 38)
        Me.DigitTextBox3.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox3.Name = "DigitTextBox3"
        Me.DigitTextBox3.Size = New System.Drawing.Size(124, 31)
        Me.DigitTextBox3.TabIndex = 63
        Me.DigitTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox3.TextFontSize = 18.0!
        Me.DigitTextBox3.ToolTipCaption = ""
        Me.DigitTextBox3.Value = "500"
        '
        'DigitTextBox4
        '
        Me.DigitTextBox4.AllowString = "0123456789"
        Me.DigitTextBox4.Figure = "8"
        Me.DigitTextBox4.Format = " 0"
        Me.DigitTextBox4.Location = New System.Drawing.Point(437, 38)
        Me.DigitTextBox4.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox4.Name = "DigitTextBox4"
        Me.DigitTextBox4.Size = New System.Drawing.Size(124, 31)
        Me.DigitTextBox4.TabIndex = 64
        Me.DigitTextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox4.TextFontSize = 18.0!
        Me.DigitTextBox4.ToolTipCaption = ""
        Me.DigitTextBox4.Value = "500"
        '
        'DigitTextBox6
        '
        Me.DigitTextBox6.AllowString = "0123456789"
        Me.DigitTextBox6.Figure = "8"
        Me.DigitTextBox6.Format = " 0"
        Me.DigitTextBox6.Location = New System.Drawing.Point(437, 70)
        Me.DigitTextBox6.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox6.Name = "DigitTextBox6"
        Me.DigitTextBox6.Size = New System.Drawing.Size(124, 31)
        Me.DigitTextBox6.TabIndex = 67
        Me.DigitTextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox6.TextFontSize = 18.0!
        Me.DigitTextBox6.ToolTipCaption = ""
        Me.DigitTextBox6.Value = "500"
        '
        'DigitTextBox5
        '
        Me.DigitTextBox5.AllowString = "0123456789"
        Me.DigitTextBox5.Figure = "8"
        Me.DigitTextBox5.Format = " 0"
        Me.DigitTextBox5.Location = New System.Drawing.Point(173, 70)
        Me.DigitTextBox5.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox5.Name = "DigitTextBox5"
        Me.DigitTextBox5.Size = New System.Drawing.Size(124, 31)
        Me.DigitTextBox5.TabIndex = 66
        Me.DigitTextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox5.TextFontSize = 18.0!
        Me.DigitTextBox5.ToolTipCaption = ""
        Me.DigitTextBox5.Value = "500"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(634, 24)
        Me.Label3.TabIndex = 65
        Me.Label3.Text = "金券　　　　　　　　　　ポイントで　　　　　　円発行"
        '
        'OKButtonLabel
        '
        Me.OKButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OKButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OKButtonLabel.Location = New System.Drawing.Point(16, 128)
        Me.OKButtonLabel.LText = "確定"
        Me.OKButtonLabel.LTextFontSize = 16.0!
        Me.OKButtonLabel.Name = "OKButtonLabel"
        Me.OKButtonLabel.RText = "F1"
        Me.OKButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.OKButtonLabel.TabIndex = 68
        Me.OKButtonLabel.TabStop = False
        '
        'Config2Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(658, 169)
        Me.Controls.Add(Me.OKButtonLabel)
        Me.Controls.Add(Me.DigitTextBox6)
        Me.Controls.Add(Me.DigitTextBox5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DigitTextBox4)
        Me.Controls.Add(Me.DigitTextBox3)
        Me.Controls.Add(Me.DigitTextBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DigitTextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Config2Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ポイント設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents CloseButtonLabel As ButtonLabel
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox2 As DigitTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox3 As DigitTextBox
    Friend WithEvents DigitTextBox4 As DigitTextBox
    Friend WithEvents DigitTextBox6 As DigitTextBox
    Friend WithEvents DigitTextBox5 As DigitTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents OKButtonLabel As ButtonLabel
End Class
