<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FunctionButtonLabel
    Inherits System.Windows.Forms.UserControl

    'UserControl 會置代 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.F1ButtonLabel = New ButtonLabel
        Me.F2ButtonLabel = New ButtonLabel
        Me.F3ButtonLabel = New ButtonLabel
        Me.F4ButtonLabel = New ButtonLabel
        Me.F5ButtonLabel = New ButtonLabel
        Me.F6ButtonLabel = New ButtonLabel
        Me.F7ButtonLabel = New ButtonLabel
        Me.F8ButtonLabel = New ButtonLabel
        Me.F9ButtonLabel = New ButtonLabel
        Me.F10ButtonLabel = New ButtonLabel
        Me.F11ButtonLabel = New ButtonLabel
        Me.F12ButtonLabel = New ButtonLabel
        Me.F13ButtonLabel = New ButtonLabel
        Me.F14ButtonLabel = New ButtonLabel
        Me.F15ButtonLabel = New ButtonLabel
        Me.SuspendLayout()
        '
        'F1ButtonLabel
        '
        Me.F1ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F1ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F1ButtonLabel.Location = New System.Drawing.Point(0, 0)
        Me.F1ButtonLabel.LTextFontSize = 16.0!
        Me.F1ButtonLabel.Name = "F1ButtonLabel"
        Me.F1ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F1ButtonLabel.TabIndex = 1
        Me.F1ButtonLabel.TabStop = False
        '
        'F2ButtonLabel
        '
        Me.F2ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F2ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F2ButtonLabel.Location = New System.Drawing.Point(246, 0)
        Me.F2ButtonLabel.LTextFontSize = 16.0!
        Me.F2ButtonLabel.Name = "F2ButtonLabel"
        Me.F2ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F2ButtonLabel.TabIndex = 2
        Me.F2ButtonLabel.TabStop = False
        '
        'F3ButtonLabel
        '
        Me.F3ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F3ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F3ButtonLabel.Location = New System.Drawing.Point(492, 0)
        Me.F3ButtonLabel.LTextFontSize = 16.0!
        Me.F3ButtonLabel.Name = "F3ButtonLabel"
        Me.F3ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F3ButtonLabel.TabIndex = 3
        Me.F3ButtonLabel.TabStop = False
        '
        'F4ButtonLabel
        '
        Me.F4ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F4ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F4ButtonLabel.Location = New System.Drawing.Point(738, 0)
        Me.F4ButtonLabel.LTextFontSize = 16.0!
        Me.F4ButtonLabel.Name = "F4ButtonLabel"
        Me.F4ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F4ButtonLabel.TabIndex = 4
        Me.F4ButtonLabel.TabStop = False
        '
        'F5ButtonLabel
        '
        Me.F5ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F5ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F5ButtonLabel.Location = New System.Drawing.Point(0, 30)
        Me.F5ButtonLabel.LTextFontSize = 16.0!
        Me.F5ButtonLabel.Name = "F5ButtonLabel"
        Me.F5ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F5ButtonLabel.TabIndex = 5
        Me.F5ButtonLabel.TabStop = False
        '
        'F6ButtonLabel
        '
        Me.F6ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F6ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F6ButtonLabel.Location = New System.Drawing.Point(246, 30)
        Me.F6ButtonLabel.LTextFontSize = 16.0!
        Me.F6ButtonLabel.Name = "F6ButtonLabel"
        Me.F6ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F6ButtonLabel.TabIndex = 6
        Me.F6ButtonLabel.TabStop = False
        '
        'F7ButtonLabel
        '
        Me.F7ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F7ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F7ButtonLabel.Location = New System.Drawing.Point(492, 30)
        Me.F7ButtonLabel.LTextFontSize = 16.0!
        Me.F7ButtonLabel.Name = "F7ButtonLabel"
        Me.F7ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F7ButtonLabel.TabIndex = 7
        Me.F7ButtonLabel.TabStop = False
        '
        'F8ButtonLabel
        '
        Me.F8ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F8ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F8ButtonLabel.Location = New System.Drawing.Point(738, 30)
        Me.F8ButtonLabel.LTextFontSize = 16.0!
        Me.F8ButtonLabel.Name = "F8ButtonLabel"
        Me.F8ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F8ButtonLabel.TabIndex = 8
        Me.F8ButtonLabel.TabStop = False
        '
        'F9ButtonLabel
        '
        Me.F9ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F9ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F9ButtonLabel.Location = New System.Drawing.Point(0, 60)
        Me.F9ButtonLabel.LTextFontSize = 16.0!
        Me.F9ButtonLabel.Name = "F9ButtonLabel"
        Me.F9ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F9ButtonLabel.TabIndex = 9
        Me.F9ButtonLabel.TabStop = False
        '
        'F10ButtonLabel
        '
        Me.F10ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F10ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F10ButtonLabel.Location = New System.Drawing.Point(246, 60)
        Me.F10ButtonLabel.LTextFontSize = 16.0!
        Me.F10ButtonLabel.Name = "F10ButtonLabel"
        Me.F10ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F10ButtonLabel.TabIndex = 10
        Me.F10ButtonLabel.TabStop = False
        '
        'F11ButtonLabel
        '
        Me.F11ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F11ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F11ButtonLabel.Location = New System.Drawing.Point(492, 60)
        Me.F11ButtonLabel.LTextFontSize = 16.0!
        Me.F11ButtonLabel.Name = "F11ButtonLabel"
        Me.F11ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F11ButtonLabel.TabIndex = 11
        Me.F11ButtonLabel.TabStop = False
        '
        'F12ButtonLabel
        '
        Me.F12ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F12ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F12ButtonLabel.Location = New System.Drawing.Point(738, 60)
        Me.F12ButtonLabel.LTextFontSize = 16.0!
        Me.F12ButtonLabel.Name = "F12ButtonLabel"
        Me.F12ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F12ButtonLabel.TabIndex = 12
        Me.F12ButtonLabel.TabStop = False
        '
        'F13ButtonLabel
        '
        Me.F13ButtonLabel.BackColor = System.Drawing.Color.Lavender
        Me.F13ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.F13ButtonLabel.ButtonType = 2
        Me.F13ButtonLabel.Location = New System.Drawing.Point(984, 0)
        Me.F13ButtonLabel.LTextFontSize = 16.0!
        Me.F13ButtonLabel.Name = "F13ButtonLabel"
        Me.F13ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F13ButtonLabel.TabIndex = 13
        Me.F13ButtonLabel.TabStop = False
        '
        'F14ButtonLabel
        '
        Me.F14ButtonLabel.BackColor = System.Drawing.Color.Lavender
        Me.F14ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.F14ButtonLabel.ButtonType = 2
        Me.F14ButtonLabel.Location = New System.Drawing.Point(984, 30)
        Me.F14ButtonLabel.LTextFontSize = 16.0!
        Me.F14ButtonLabel.Name = "F14ButtonLabel"
        Me.F14ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F14ButtonLabel.TabIndex = 14
        Me.F14ButtonLabel.TabStop = False
        '
        'F15ButtonLabel
        '
        Me.F15ButtonLabel.BackColor = System.Drawing.Color.Lavender
        Me.F15ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.F15ButtonLabel.ButtonType = 2
        Me.F15ButtonLabel.Location = New System.Drawing.Point(984, 60)
        Me.F15ButtonLabel.LTextFontSize = 16.0!
        Me.F15ButtonLabel.Name = "F15ButtonLabel"
        Me.F15ButtonLabel.Size = New System.Drawing.Size(245, 29)
        Me.F15ButtonLabel.TabIndex = 15
        Me.F15ButtonLabel.TabStop = False
        '
        'FunctionButtonLabel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.F1ButtonLabel)
        Me.Controls.Add(Me.F2ButtonLabel)
        Me.Controls.Add(Me.F3ButtonLabel)
        Me.Controls.Add(Me.F4ButtonLabel)
        Me.Controls.Add(Me.F5ButtonLabel)
        Me.Controls.Add(Me.F6ButtonLabel)
        Me.Controls.Add(Me.F7ButtonLabel)
        Me.Controls.Add(Me.F8ButtonLabel)
        Me.Controls.Add(Me.F9ButtonLabel)
        Me.Controls.Add(Me.F10ButtonLabel)
        Me.Controls.Add(Me.F11ButtonLabel)
        Me.Controls.Add(Me.F12ButtonLabel)
        Me.Controls.Add(Me.F13ButtonLabel)
        Me.Controls.Add(Me.F14ButtonLabel)
        Me.Controls.Add(Me.F15ButtonLabel)
        Me.Name = "FunctionButtonLabel"
        Me.Size = New System.Drawing.Size(1229, 89)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents F1ButtonLabel As ButtonLabel
    Friend WithEvents F2ButtonLabel As ButtonLabel
    Friend WithEvents F3ButtonLabel As ButtonLabel
    Friend WithEvents F4ButtonLabel As ButtonLabel
    Friend WithEvents F5ButtonLabel As ButtonLabel
    Friend WithEvents F6ButtonLabel As ButtonLabel
    Friend WithEvents F7ButtonLabel As ButtonLabel
    Friend WithEvents F8ButtonLabel As ButtonLabel
    Friend WithEvents F9ButtonLabel As ButtonLabel
    Friend WithEvents F10ButtonLabel As ButtonLabel
    Friend WithEvents F11ButtonLabel As ButtonLabel
    Friend WithEvents F12ButtonLabel As ButtonLabel
    Friend WithEvents F13ButtonLabel As ButtonLabel
    Friend WithEvents F14ButtonLabel As ButtonLabel
    Friend WithEvents F15ButtonLabel As ButtonLabel
End Class
