<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScreenForm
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
        Me.InputLabel0 = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.InputLabel1 = New System.Windows.Forms.Label()
        Me.InputLabel2 = New System.Windows.Forms.Label()
        Me.InputLabel3 = New System.Windows.Forms.Label()
        Me.TenKeyButtonLabel1 = New TenKeyButtonLabel()
        Me.SuspendLayout()
        '
        'InputLabel0
        '
        Me.InputLabel0.AutoSize = True
        Me.InputLabel0.BackColor = System.Drawing.Color.Transparent
        Me.InputLabel0.Location = New System.Drawing.Point(476, 378)
        Me.InputLabel0.Name = "InputLabel0"
        Me.InputLabel0.Size = New System.Drawing.Size(30, 12)
        Me.InputLabel0.TabIndex = 2
        Me.InputLabel0.Text = "input"
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Location = New System.Drawing.Point(476, 378)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(73, 12)
        Me.MessageLabel.TabIndex = 2
        Me.MessageLabel.Text = "休止中です…"
        '
        'InputLabel1
        '
        Me.InputLabel1.AutoSize = True
        Me.InputLabel1.BackColor = System.Drawing.Color.Transparent
        Me.InputLabel1.Location = New System.Drawing.Point(497, 378)
        Me.InputLabel1.Name = "InputLabel1"
        Me.InputLabel1.Size = New System.Drawing.Size(30, 12)
        Me.InputLabel1.TabIndex = 3
        Me.InputLabel1.Text = "input"
        '
        'InputLabel2
        '
        Me.InputLabel2.AutoSize = True
        Me.InputLabel2.BackColor = System.Drawing.Color.Transparent
        Me.InputLabel2.Location = New System.Drawing.Point(505, 386)
        Me.InputLabel2.Name = "InputLabel2"
        Me.InputLabel2.Size = New System.Drawing.Size(30, 12)
        Me.InputLabel2.TabIndex = 4
        Me.InputLabel2.Text = "input"
        '
        'InputLabel3
        '
        Me.InputLabel3.AutoSize = True
        Me.InputLabel3.BackColor = System.Drawing.Color.Transparent
        Me.InputLabel3.Location = New System.Drawing.Point(513, 394)
        Me.InputLabel3.Name = "InputLabel3"
        Me.InputLabel3.Size = New System.Drawing.Size(30, 12)
        Me.InputLabel3.TabIndex = 5
        Me.InputLabel3.Text = "input"
        '
        'TenKeyButtonLabel1
        '
        Me.TenKeyButtonLabel1.ButtonHeight = 88
        Me.TenKeyButtonLabel1.ButtonWidth = 88
        Me.TenKeyButtonLabel1.Location = New System.Drawing.Point(233, 104)
        Me.TenKeyButtonLabel1.Name = "TenKeyButtonLabel1"
        Me.TenKeyButtonLabel1.Size = New System.Drawing.Size(276, 370)
        Me.TenKeyButtonLabel1.TabIndex = 6
        Me.TenKeyButtonLabel1.Visible = False
        '
        'ScreenForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.ControlBox = False
        Me.Controls.Add(Me.TenKeyButtonLabel1)
        Me.Controls.Add(Me.InputLabel3)
        Me.Controls.Add(Me.InputLabel2)
        Me.Controls.Add(Me.InputLabel1)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.InputLabel0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ScreenForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InputLabel0 As System.Windows.Forms.Label
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents InputLabel1 As System.Windows.Forms.Label
    Friend WithEvents InputLabel2 As System.Windows.Forms.Label
    Friend WithEvents InputLabel3 As System.Windows.Forms.Label
    Friend WithEvents TenKeyButtonLabel1 As TenKeyButtonLabel
End Class
