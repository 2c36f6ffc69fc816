<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BaseFButtonForm1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BaseFButtonForm1))
        Me.StoreLabel = New System.Windows.Forms.Label()
        Me.TerminalLabel = New System.Windows.Forms.Label()
        Me.UserLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.UpdateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.MenuToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UserChangeButtonLabel = New ButtonLabel()
        Me.ScreenButtonLabel = New ButtonLabel()
        Me.FunctionButtonLabel = New FunctionButtonLabel()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'StoreLabel
        '
        Me.StoreLabel.AutoSize = True
        Me.StoreLabel.BackColor = System.Drawing.Color.Transparent
        Me.StoreLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StoreLabel.Location = New System.Drawing.Point(12, 6)
        Me.StoreLabel.Name = "StoreLabel"
        Me.StoreLabel.Size = New System.Drawing.Size(154, 24)
        Me.StoreLabel.TabIndex = 1
        Me.StoreLabel.Text = "店名(000001)"
        '
        'TerminalLabel
        '
        Me.TerminalLabel.AutoSize = True
        Me.TerminalLabel.BackColor = System.Drawing.Color.Transparent
        Me.TerminalLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TerminalLabel.Location = New System.Drawing.Point(12, 32)
        Me.TerminalLabel.Name = "TerminalLabel"
        Me.TerminalLabel.Size = New System.Drawing.Size(130, 24)
        Me.TerminalLabel.TabIndex = 2
        Me.TerminalLabel.Text = "レジ(0001)"
        '
        'UserLabel
        '
        Me.UserLabel.AutoSize = True
        Me.UserLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UserLabel.Location = New System.Drawing.Point(12, 58)
        Me.UserLabel.Name = "UserLabel"
        Me.UserLabel.Size = New System.Drawing.Size(202, 24)
        Me.UserLabel.TabIndex = 3
        Me.UserLabel.Text = "係員（00000000）"
        '
        'DateLabel
        '
        Me.DateLabel.BackColor = System.Drawing.Color.Transparent
        Me.DateLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateLabel.Location = New System.Drawing.Point(12, 6)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Size = New System.Drawing.Size(984, 24)
        Me.DateLabel.TabIndex = 5
        Me.DateLabel.Text = "2000年01月01日（土）"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TimeLabel
        '
        Me.TimeLabel.BackColor = System.Drawing.Color.Transparent
        Me.TimeLabel.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TimeLabel.Location = New System.Drawing.Point(12, 32)
        Me.TimeLabel.Name = "TimeLabel"
        Me.TimeLabel.Size = New System.Drawing.Size(984, 24)
        Me.TimeLabel.TabIndex = 6
        Me.TimeLabel.Text = "0時00分00秒"
        Me.TimeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("MS UI Gothic", 22.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 84)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(984, 30)
        Me.TitleLabel.TabIndex = 8
        Me.TitleLabel.Text = "画　　面　　タ　　イ　　ト　　ル"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UpdateTimer
        '
        Me.UpdateTimer.Interval = 1000
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuToolStripStatusLabel, Me.MenuToolStripStatusLabel2})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 699)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1016, 34)
        Me.StatusStrip.TabIndex = 10
        Me.StatusStrip.Text = "MenuStatusStrip"
        '
        'MenuToolStripStatusLabel
        '
        Me.MenuToolStripStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.MenuToolStripStatusLabel.Name = "MenuToolStripStatusLabel"
        Me.MenuToolStripStatusLabel.Size = New System.Drawing.Size(846, 29)
        Me.MenuToolStripStatusLabel.Spring = True
        Me.MenuToolStripStatusLabel.Text = "ToolStripStatusLabel1"
        Me.MenuToolStripStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuToolStripStatusLabel2
        '
        Me.MenuToolStripStatusLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.MenuToolStripStatusLabel2.Name = "MenuToolStripStatusLabel2"
        Me.MenuToolStripStatusLabel2.Size = New System.Drawing.Size(155, 29)
        Me.MenuToolStripStatusLabel2.Text = "MenuToolStripStatusLabel2"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'UserChangeButtonLabel
        '
        Me.UserChangeButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UserChangeButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UserChangeButtonLabel.ButtonBackColor = CType(-657931, Integer)
        Me.UserChangeButtonLabel.Location = New System.Drawing.Point(220, 56)
        Me.UserChangeButtonLabel.LText = "交代..."
        Me.UserChangeButtonLabel.LTextFontSize = 16.0!
        Me.UserChangeButtonLabel.Name = "UserChangeButtonLabel"
        Me.UserChangeButtonLabel.RText = "Ctrl+U"
        Me.UserChangeButtonLabel.Size = New System.Drawing.Size(144, 29)
        Me.UserChangeButtonLabel.TabIndex = 4
        Me.UserChangeButtonLabel.TabStop = False
        Me.UserChangeButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UserChangeButtonLabel.ToolTipText = "係員を交代します"
        '
        'ScreenButtonLabel
        '
        Me.ScreenButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ScreenButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ScreenButtonLabel.ButtonBackColor = CType(-657931, Integer)
        Me.ScreenButtonLabel.Location = New System.Drawing.Point(822, 56)
        Me.ScreenButtonLabel.LText = "休止画面"
        Me.ScreenButtonLabel.LTextFontSize = 16.0!
        Me.ScreenButtonLabel.Name = "ScreenButtonLabel"
        Me.ScreenButtonLabel.RText = "Pause"
        Me.ScreenButtonLabel.Size = New System.Drawing.Size(174, 29)
        Me.ScreenButtonLabel.TabIndex = 7
        Me.ScreenButtonLabel.TabStop = False
        Me.ScreenButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScreenButtonLabel.ToolTipText = "画面を休止状態にします"
        '
        'FunctionButtonLabel
        '
        Me.FunctionButtonLabel.F10ShortcutKey = "F10"
        Me.FunctionButtonLabel.F10Text = "Text"
        Me.FunctionButtonLabel.F11ShortcutKey = "F11"
        Me.FunctionButtonLabel.F11Text = "Text"
        Me.FunctionButtonLabel.F12ShortcutKey = "F12"
        Me.FunctionButtonLabel.F12Text = "Text"
        Me.FunctionButtonLabel.F13Enabled = False
        Me.FunctionButtonLabel.F13ShortcutKey = "^"
        Me.FunctionButtonLabel.F13Text = "Text"
        Me.FunctionButtonLabel.F14Enabled = False
        Me.FunctionButtonLabel.F14ShortcutKey = "["
        Me.FunctionButtonLabel.F14Text = "Text"
        Me.FunctionButtonLabel.F15Enabled = False
        Me.FunctionButtonLabel.F15ShortcutKey = "]"
        Me.FunctionButtonLabel.F15Text = "Text"
        Me.FunctionButtonLabel.F1ShortcutKey = "F1"
        Me.FunctionButtonLabel.F1Text = "Text"
        Me.FunctionButtonLabel.F2ShortcutKey = "F2"
        Me.FunctionButtonLabel.F2Text = "Text"
        Me.FunctionButtonLabel.F3ShortcutKey = "F3"
        Me.FunctionButtonLabel.F3Text = "Text"
        Me.FunctionButtonLabel.F4ShortcutKey = "F4"
        Me.FunctionButtonLabel.F4Text = "Text"
        Me.FunctionButtonLabel.F5ShortcutKey = "F5"
        Me.FunctionButtonLabel.F5Text = "Text"
        Me.FunctionButtonLabel.F6ShortcutKey = "F6"
        Me.FunctionButtonLabel.F6Text = "Text"
        Me.FunctionButtonLabel.F7ShortcutKey = "F7"
        Me.FunctionButtonLabel.F7Text = "Text"
        Me.FunctionButtonLabel.F8ShortcutKey = "F8"
        Me.FunctionButtonLabel.F8Text = "Text"
        Me.FunctionButtonLabel.F9ShortcutKey = "F9"
        Me.FunctionButtonLabel.F9Text = "Text"
        Me.FunctionButtonLabel.Location = New System.Drawing.Point(12, 608)
        Me.FunctionButtonLabel.Name = "FunctionButtonLabel"
        Me.FunctionButtonLabel.Size = New System.Drawing.Size(983, 89)
        Me.FunctionButtonLabel.TabIndex = 9
        Me.FunctionButtonLabel.TabStop = False
        '
        'BaseFButtonForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1016, 733)
        Me.Controls.Add(Me.StoreLabel)
        Me.Controls.Add(Me.DateLabel)
        Me.Controls.Add(Me.UserChangeButtonLabel)
        Me.Controls.Add(Me.TerminalLabel)
        Me.Controls.Add(Me.UserLabel)
        Me.Controls.Add(Me.TimeLabel)
        Me.Controls.Add(Me.ScreenButtonLabel)
        Me.Controls.Add(Me.FunctionButtonLabel)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.TitleLabel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1024, 766)
        Me.Name = "BaseFButtonForm1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BaseForm"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents UpdateTimer As System.Windows.Forms.Timer
    Private WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Private WithEvents MenuToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents MenuToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Protected Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Protected WithEvents StoreLabel As System.Windows.Forms.Label
    Protected WithEvents TerminalLabel As System.Windows.Forms.Label
    Protected WithEvents TitleLabel As System.Windows.Forms.Label
    Private WithEvents UserLabel As System.Windows.Forms.Label
    Private WithEvents UserChangeButtonLabel As ButtonLabel
    Protected WithEvents DateLabel As System.Windows.Forms.Label
    Private WithEvents TimeLabel As System.Windows.Forms.Label
    Private WithEvents ScreenButtonLabel As ButtonLabel
    Private WithEvents FunctionButtonLabel As FunctionButtonLabel
End Class
