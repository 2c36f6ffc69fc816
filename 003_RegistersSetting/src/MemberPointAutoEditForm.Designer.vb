<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MemberPointAutoEditForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MemberPointAutoEditForm))
        Me.CloseButtonLabel = New ButtonLabel()
        Me.MemberLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(12, 84)
        Me.CloseButtonLabel.LText = "中止"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 31
        Me.CloseButtonLabel.TabStop = False
        '
        'MemberLabel
        '
        Me.MemberLabel.AutoSize = True
        Me.MemberLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MemberLabel.Location = New System.Drawing.Point(12, 9)
        Me.MemberLabel.Name = "MemberLabel"
        Me.MemberLabel.Size = New System.Drawing.Size(118, 72)
        Me.MemberLabel.TabIndex = 33
        Me.MemberLabel.Text = vbCrLf & "交信中..." & vbCrLf & "　"
        '
        'MemberPointAutoEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(243, 125)
        Me.Controls.Add(Me.MemberLabel)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MemberPointAutoEditForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ポイント編集"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents CloseButtonLabel As ButtonLabel
    Friend WithEvents MemberLabel As System.Windows.Forms.Label
End Class
