Partial Class BackupForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BackupForm))
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.OKButtonLabel = New ButtonLabel()
        Me.CancelButtonLabel = New ButtonLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(12, 36)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(574, 280)
        Me.ListBox1.TabIndex = 7
        '
        'OKButtonLabel
        '
        Me.OKButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OKButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OKButtonLabel.Location = New System.Drawing.Point(12, 331)
        Me.OKButtonLabel.LText = "次へ"
        Me.OKButtonLabel.LTextFontSize = 16.0!
        Me.OKButtonLabel.Name = "OKButtonLabel"
        Me.OKButtonLabel.RText = "F1"
        Me.OKButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.OKButtonLabel.TabIndex = 13
        Me.OKButtonLabel.TabStop = False
        '
        'CancelButtonLabel
        '
        Me.CancelButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CancelButtonLabel.Location = New System.Drawing.Point(367, 331)
        Me.CancelButtonLabel.LText = "取消"
        Me.CancelButtonLabel.LTextFontSize = 16.0!
        Me.CancelButtonLabel.Name = "CancelButtonLabel"
        Me.CancelButtonLabel.RText = "F12"
        Me.CancelButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CancelButtonLabel.TabIndex = 14
        Me.CancelButtonLabel.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(387, 24)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "バックアップ元のフォルダを選択して下さい"
        '
        'BackupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(598, 372)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CancelButtonLabel)
        Me.Controls.Add(Me.OKButtonLabel)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BackupForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "バックアップ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Private WithEvents OKButtonLabel As ButtonLabel
    Private WithEvents CancelButtonLabel As ButtonLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
