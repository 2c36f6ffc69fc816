<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ButtonLabel
    Inherits System.Windows.Forms.UserControl

    ' コントロールが Dispose をオーバーライドし、コンポーネント一覧をクリーンアップします。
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

    ' Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TextLabel = New System.Windows.Forms.Label
        Me.ShortcutKeyLabel = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextLabel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextLabel
        '
        Me.TextLabel.BackColor = System.Drawing.Color.Transparent
        Me.TextLabel.Controls.Add(Me.ShortcutKeyLabel)
        Me.TextLabel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextLabel.Location = New System.Drawing.Point(0, 0)
        Me.TextLabel.Name = "TextLabel"
        Me.TextLabel.Size = New System.Drawing.Size(245, 29)
        Me.TextLabel.TabIndex = 1
        Me.TextLabel.Text = "Text"
        Me.TextLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ShortcutKeyLabel
        '
        Me.ShortcutKeyLabel.BackColor = System.Drawing.Color.Transparent
        Me.ShortcutKeyLabel.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShortcutKeyLabel.Location = New System.Drawing.Point(0, 1)
        Me.ShortcutKeyLabel.Name = "ShortcutKeyLabel"
        Me.ShortcutKeyLabel.Size = New System.Drawing.Size(245, 29)
        Me.ShortcutKeyLabel.TabIndex = 2
        Me.ShortcutKeyLabel.Text = "shortcut key"
        Me.ShortcutKeyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(-1, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(2, 29)
        Me.Label1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(0, -1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(245, 2)
        Me.Label2.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(0, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(245, 1)
        Me.Label3.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(244, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1, 29)
        Me.Label4.TabIndex = 6
        '
        'ButtonLabel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextLabel)
        Me.Name = "ButtonLabel"
        Me.Size = New System.Drawing.Size(245, 29)
        Me.TextLabel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ShortcutKeyLabel As System.Windows.Forms.Label
    Friend WithEvents TextLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
