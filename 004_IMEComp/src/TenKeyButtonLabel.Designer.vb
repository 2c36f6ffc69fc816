<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class TenKeyButtonLabel
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.ButtonLabelBS = New ButtonLabel()
        Me.ButtonLabelEnter = New ButtonLabel()
        Me.ButtonLabelD0 = New ButtonLabel()
        Me.ButtonLabelD9 = New ButtonLabel()
        Me.ButtonLabelD8 = New ButtonLabel()
        Me.ButtonLabelD7 = New ButtonLabel()
        Me.ButtonLabelD6 = New ButtonLabel()
        Me.ButtonLabelD5 = New ButtonLabel()
        Me.ButtonLabelD4 = New ButtonLabel()
        Me.ButtonLabelD3 = New ButtonLabel()
        Me.ButtonLabelD2 = New ButtonLabel()
        Me.ButtonLabelD1 = New ButtonLabel()
        Me.SuspendLayout()
        '
        'ButtonLabelBS
        '
        Me.ButtonLabelBS.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelBS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelBS.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelBS.Location = New System.Drawing.Point(94, 282)
        Me.ButtonLabelBS.LText = "Back Space"
        Me.ButtonLabelBS.LTextFontSize = 12.0!
        Me.ButtonLabelBS.Name = "ButtonLabelBS"
        Me.ButtonLabelBS.RText = ""
        Me.ButtonLabelBS.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelBS.TabIndex = 224
        '
        'ButtonLabelEnter
        '
        Me.ButtonLabelEnter.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelEnter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelEnter.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelEnter.Location = New System.Drawing.Point(188, 282)
        Me.ButtonLabelEnter.LText = "Enter"
        Me.ButtonLabelEnter.LTextFontSize = 14.0!
        Me.ButtonLabelEnter.Name = "ButtonLabelEnter"
        Me.ButtonLabelEnter.RText = ""
        Me.ButtonLabelEnter.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelEnter.TabIndex = 223
        '
        'ButtonLabelD0
        '
        Me.ButtonLabelD0.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD0.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelD0.Location = New System.Drawing.Point(0, 282)
        Me.ButtonLabelD0.LText = "０"
        Me.ButtonLabelD0.LTextFontSize = 36.0!
        Me.ButtonLabelD0.Name = "ButtonLabelD0"
        Me.ButtonLabelD0.RText = ""
        Me.ButtonLabelD0.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelD0.TabIndex = 222
        '
        'ButtonLabelD9
        '
        Me.ButtonLabelD9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD9.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelD9.Location = New System.Drawing.Point(188, 0)
        Me.ButtonLabelD9.LText = "９"
        Me.ButtonLabelD9.LTextFontSize = 36.0!
        Me.ButtonLabelD9.Name = "ButtonLabelD9"
        Me.ButtonLabelD9.RText = ""
        Me.ButtonLabelD9.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelD9.TabIndex = 221
        '
        'ButtonLabelD8
        '
        Me.ButtonLabelD8.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD8.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelD8.Location = New System.Drawing.Point(94, 0)
        Me.ButtonLabelD8.LText = "８"
        Me.ButtonLabelD8.LTextFontSize = 36.0!
        Me.ButtonLabelD8.Name = "ButtonLabelD8"
        Me.ButtonLabelD8.RText = ""
        Me.ButtonLabelD8.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelD8.TabIndex = 220
        '
        'ButtonLabelD7
        '
        Me.ButtonLabelD7.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD7.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelD7.Location = New System.Drawing.Point(0, 0)
        Me.ButtonLabelD7.LText = "７"
        Me.ButtonLabelD7.LTextFontSize = 36.0!
        Me.ButtonLabelD7.Name = "ButtonLabelD7"
        Me.ButtonLabelD7.RText = ""
        Me.ButtonLabelD7.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelD7.TabIndex = 219
        '
        'ButtonLabelD6
        '
        Me.ButtonLabelD6.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD6.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelD6.Location = New System.Drawing.Point(188, 94)
        Me.ButtonLabelD6.LText = "６"
        Me.ButtonLabelD6.LTextFontSize = 36.0!
        Me.ButtonLabelD6.Name = "ButtonLabelD6"
        Me.ButtonLabelD6.RText = ""
        Me.ButtonLabelD6.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelD6.TabIndex = 218
        '
        'ButtonLabelD5
        '
        Me.ButtonLabelD5.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD5.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelD5.Location = New System.Drawing.Point(94, 94)
        Me.ButtonLabelD5.LText = "５"
        Me.ButtonLabelD5.LTextFontSize = 36.0!
        Me.ButtonLabelD5.Name = "ButtonLabelD5"
        Me.ButtonLabelD5.RText = ""
        Me.ButtonLabelD5.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelD5.TabIndex = 217
        '
        'ButtonLabelD4
        '
        Me.ButtonLabelD4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD4.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelD4.Location = New System.Drawing.Point(0, 94)
        Me.ButtonLabelD4.LText = "４"
        Me.ButtonLabelD4.LTextFontSize = 36.0!
        Me.ButtonLabelD4.Name = "ButtonLabelD4"
        Me.ButtonLabelD4.RText = ""
        Me.ButtonLabelD4.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelD4.TabIndex = 216
        '
        'ButtonLabelD3
        '
        Me.ButtonLabelD3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD3.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelD3.Location = New System.Drawing.Point(188, 188)
        Me.ButtonLabelD3.LText = "３"
        Me.ButtonLabelD3.LTextFontSize = 36.0!
        Me.ButtonLabelD3.Name = "ButtonLabelD3"
        Me.ButtonLabelD3.RText = ""
        Me.ButtonLabelD3.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelD3.TabIndex = 215
        '
        'ButtonLabelD2
        '
        Me.ButtonLabelD2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD2.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelD2.Location = New System.Drawing.Point(94, 188)
        Me.ButtonLabelD2.LText = "２"
        Me.ButtonLabelD2.LTextFontSize = 36.0!
        Me.ButtonLabelD2.Name = "ButtonLabelD2"
        Me.ButtonLabelD2.RText = ""
        Me.ButtonLabelD2.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelD2.TabIndex = 214
        '
        'ButtonLabelD1
        '
        Me.ButtonLabelD1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ButtonLabelD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ButtonLabelD1.ButtonType = ButtonLabel.EnmButtonType.FlatStyle
        Me.ButtonLabelD1.Location = New System.Drawing.Point(0, 188)
        Me.ButtonLabelD1.LText = "１"
        Me.ButtonLabelD1.LTextFontSize = 36.0!
        Me.ButtonLabelD1.Name = "ButtonLabelD1"
        Me.ButtonLabelD1.RText = ""
        Me.ButtonLabelD1.Size = New System.Drawing.Size(88, 88)
        Me.ButtonLabelD1.TabIndex = 213
        '
        'TenKeyButtonLabel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonLabelBS)
        Me.Controls.Add(Me.ButtonLabelEnter)
        Me.Controls.Add(Me.ButtonLabelD0)
        Me.Controls.Add(Me.ButtonLabelD9)
        Me.Controls.Add(Me.ButtonLabelD8)
        Me.Controls.Add(Me.ButtonLabelD7)
        Me.Controls.Add(Me.ButtonLabelD6)
        Me.Controls.Add(Me.ButtonLabelD5)
        Me.Controls.Add(Me.ButtonLabelD4)
        Me.Controls.Add(Me.ButtonLabelD3)
        Me.Controls.Add(Me.ButtonLabelD2)
        Me.Controls.Add(Me.ButtonLabelD1)
        Me.Name = "TenKeyButtonLabel"
        Me.Size = New System.Drawing.Size(276, 370)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonLabelBS As ButtonLabel
    Friend WithEvents ButtonLabelEnter As ButtonLabel
    Friend WithEvents ButtonLabelD0 As ButtonLabel
    Friend WithEvents ButtonLabelD9 As ButtonLabel
    Friend WithEvents ButtonLabelD8 As ButtonLabel
    Friend WithEvents ButtonLabelD7 As ButtonLabel
    Friend WithEvents ButtonLabelD6 As ButtonLabel
    Friend WithEvents ButtonLabelD5 As ButtonLabel
    Friend WithEvents ButtonLabelD4 As ButtonLabel
    Friend WithEvents ButtonLabelD3 As ButtonLabel
    Friend WithEvents ButtonLabelD2 As ButtonLabel
    Friend WithEvents ButtonLabelD1 As ButtonLabel

End Class
