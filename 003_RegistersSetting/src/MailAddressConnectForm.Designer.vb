<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MailAddressConnectForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MailAddressConnectForm))
        Me.CloseButtonLabel = New ButtonLabel
        Me.OKButtonLabel = New ButtonLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.NumBox = New DigitTextBox
        Me.TenKeyButtonLabel1 = New TenKeyButtonLabel
        Me.SuspendLayout()
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(12, 77)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 2
        Me.CloseButtonLabel.TabStop = False
        '
        'OKButtonLabel
        '
        Me.OKButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OKButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OKButtonLabel.Location = New System.Drawing.Point(257, 77)
        Me.OKButtonLabel.LText = "続ける"
        Me.OKButtonLabel.LTextFontSize = 16
        Me.OKButtonLabel.Name = "OKButtonLabel"
        Me.OKButtonLabel.RText = "F1"
        Me.OKButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.OKButtonLabel.TabIndex = 1
        Me.OKButtonLabel.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(219, 28)
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "検索"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NumBox
        '
        Me.NumBox.AllowString = "0123456789.-"
        Me.NumBox.Location = New System.Drawing.Point(12, 12)
        Me.NumBox.Name = "NumBox"
        Me.NumBox.SelectionLength = 0
        Me.NumBox.Size = New System.Drawing.Size(219, 31)
        Me.NumBox.TabIndex = 100
        Me.NumBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumBox.TextFontSize = 18.0!
        Me.NumBox.ToolTipCaption = ""
        Me.NumBox.Value = ""
        '
        'TenKeyButtonLabel1
        '
        Me.TenKeyButtonLabel1.Location = New System.Drawing.Point(257, 12)
        Me.TenKeyButtonLabel1.Name = "TenKeyButtonLabel1"
        Me.TenKeyButtonLabel1.Size = New System.Drawing.Size(276, 370)
        Me.TenKeyButtonLabel1.TabIndex = 101
        Me.TenKeyButtonLabel1.TabStop = False
        '
        'MailAddressConnectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 394)
        Me.Controls.Add(Me.TenKeyButtonLabel1)
        Me.Controls.Add(Me.NumBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.OKButtonLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MailAddressConnectForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "メール会員受付番号検索"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents CloseButtonLabel As ButtonLabel
    Private WithEvents OKButtonLabel As ButtonLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NumBox As DigitTextBox
    Friend WithEvents TenKeyButtonLabel1 As TenKeyButtonLabel
End Class
