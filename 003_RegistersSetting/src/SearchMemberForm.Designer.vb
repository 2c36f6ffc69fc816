<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchMemberForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchMemberForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.InputTextBox = New DigitTextBox
        Me.OKButtonLabel = New ButtonLabel
        Me.CloseButtonLabel = New ButtonLabel
        Me.EditButtonLabel = New ButtonLabel
        Me.MemberLabel = New System.Windows.Forms.Label
        Me.MemberInfoEditButtonLabel = New ButtonLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.WritePointButtonLabel = New ButtonLabel
        Me.PointLogButtonLabel = New ButtonLabel
        Me.BuyLogButtonLabel = New ButtonLabel
        Me.F4ButtonLabel = New ButtonLabel
        Me.F2ButtonLabel = New ButtonLabel
        Me.F3ButtonLabel = New ButtonLabel
        Me.NameSearchButtonLabel = New ButtonLabel
        Me.F6ButtonLabel = New ButtonLabel
        Me.TenKeyButtonLabel1 = New TenKeyButtonLabel
        Me.ButtonLabel1 = New ButtonLabel
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(193, 86)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(6, 18)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(128, 28)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.Text = "会員番号"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(6, 52)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(186, 28)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.Text = "電話番号(↑↓)"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'InputTextBox
        '
        Me.InputTextBox.AllowString = "0123456789-"
        Me.InputTextBox.Location = New System.Drawing.Point(208, 27)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.SelectionLength = 12
        Me.InputTextBox.Size = New System.Drawing.Size(248, 31)
        Me.InputTextBox.TabIndex = 0
        Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.InputTextBox.TextFontSize = 18.0!
        Me.InputTextBox.ToolTipCaption = ""
        Me.InputTextBox.Value = "290000000001"
        '
        'OKButtonLabel
        '
        Me.OKButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OKButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OKButtonLabel.ButtonBackColor = -657931
        Me.OKButtonLabel.Location = New System.Drawing.Point(12, 224)
        Me.OKButtonLabel.LText = "確定"
        Me.OKButtonLabel.LTextFontSize = 16.0!
        Me.OKButtonLabel.Name = "OKButtonLabel"
        Me.OKButtonLabel.RText = "F1"
        Me.OKButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.OKButtonLabel.TabIndex = 30
        Me.OKButtonLabel.TabStop = False
        Me.OKButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.ButtonBackColor = -657931
        Me.CloseButtonLabel.Location = New System.Drawing.Point(237, 399)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 31
        Me.CloseButtonLabel.TabStop = False
        Me.CloseButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'EditButtonLabel
        '
        Me.EditButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.EditButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EditButtonLabel.ButtonBackColor = -657931
        Me.EditButtonLabel.Location = New System.Drawing.Point(237, 259)
        Me.EditButtonLabel.LText = "ポイント編集..."
        Me.EditButtonLabel.LTextFontSize = 16.0!
        Me.EditButtonLabel.Name = "EditButtonLabel"
        Me.EditButtonLabel.RText = "F8"
        Me.EditButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.EditButtonLabel.TabIndex = 32
        Me.EditButtonLabel.TabStop = False
        Me.EditButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'MemberLabel
        '
        Me.MemberLabel.AutoSize = True
        Me.MemberLabel.BackColor = System.Drawing.Color.Transparent
        Me.MemberLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MemberLabel.Location = New System.Drawing.Point(14, 101)
        Me.MemberLabel.Name = "MemberLabel"
        Me.MemberLabel.Size = New System.Drawing.Size(238, 120)
        Me.MemberLabel.TabIndex = 33
        Me.MemberLabel.Text = "会員番号：0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "会 員 名：該当なし" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ポイント：0ポイント" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " "
        '
        'MemberInfoEditButtonLabel
        '
        Me.MemberInfoEditButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MemberInfoEditButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MemberInfoEditButtonLabel.ButtonBackColor = -657931
        Me.MemberInfoEditButtonLabel.Location = New System.Drawing.Point(237, 329)
        Me.MemberInfoEditButtonLabel.LText = "会員情報編集..."
        Me.MemberInfoEditButtonLabel.LTextFontSize = 16.0!
        Me.MemberInfoEditButtonLabel.Name = "MemberInfoEditButtonLabel"
        Me.MemberInfoEditButtonLabel.RText = "F10"
        Me.MemberInfoEditButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.MemberInfoEditButtonLabel.TabIndex = 34
        Me.MemberInfoEditButtonLabel.TabStop = False
        Me.MemberInfoEditButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(193, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(263, 28)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "検索"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'WritePointButtonLabel
        '
        Me.WritePointButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.WritePointButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WritePointButtonLabel.ButtonBackColor = -657931
        Me.WritePointButtonLabel.Location = New System.Drawing.Point(12, 364)
        Me.WritePointButtonLabel.LText = "ポイント印字"
        Me.WritePointButtonLabel.LTextFontSize = 16.0!
        Me.WritePointButtonLabel.Name = "WritePointButtonLabel"
        Me.WritePointButtonLabel.RText = "F5"
        Me.WritePointButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.WritePointButtonLabel.TabIndex = 36
        Me.WritePointButtonLabel.TabStop = False
        Me.WritePointButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'PointLogButtonLabel
        '
        Me.PointLogButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PointLogButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PointLogButtonLabel.ButtonBackColor = -657931
        Me.PointLogButtonLabel.Location = New System.Drawing.Point(237, 364)
        Me.PointLogButtonLabel.LText = "ポイント履歴..."
        Me.PointLogButtonLabel.LTextFontSize = 16.0!
        Me.PointLogButtonLabel.Name = "PointLogButtonLabel"
        Me.PointLogButtonLabel.RText = "F11"
        Me.PointLogButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.PointLogButtonLabel.TabIndex = 37
        Me.PointLogButtonLabel.TabStop = False
        Me.PointLogButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'BuyLogButtonLabel
        '
        Me.BuyLogButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BuyLogButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BuyLogButtonLabel.ButtonBackColor = -657931
        Me.BuyLogButtonLabel.Location = New System.Drawing.Point(237, 294)
        Me.BuyLogButtonLabel.LText = "買物履歴..."
        Me.BuyLogButtonLabel.LTextFontSize = 16.0!
        Me.BuyLogButtonLabel.Name = "BuyLogButtonLabel"
        Me.BuyLogButtonLabel.RText = "F9"
        Me.BuyLogButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.BuyLogButtonLabel.TabIndex = 38
        Me.BuyLogButtonLabel.TabStop = False
        Me.BuyLogButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'F4ButtonLabel
        '
        Me.F4ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F4ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F4ButtonLabel.ButtonBackColor = -657931
        Me.F4ButtonLabel.Location = New System.Drawing.Point(12, 329)
        Me.F4ButtonLabel.LText = "仮業務店会員扱い"
        Me.F4ButtonLabel.LTextFontSize = 16.0!
        Me.F4ButtonLabel.Name = "F4ButtonLabel"
        Me.F4ButtonLabel.RText = "F4"
        Me.F4ButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.F4ButtonLabel.TabIndex = 39
        Me.F4ButtonLabel.TabStop = False
        Me.F4ButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'F2ButtonLabel
        '
        Me.F2ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F2ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F2ButtonLabel.ButtonBackColor = -657931
        Me.F2ButtonLabel.Location = New System.Drawing.Point(12, 259)
        Me.F2ButtonLabel.LText = "仮会員扱い"
        Me.F2ButtonLabel.LTextFontSize = 16.0!
        Me.F2ButtonLabel.Name = "F2ButtonLabel"
        Me.F2ButtonLabel.RText = "F2"
        Me.F2ButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.F2ButtonLabel.TabIndex = 40
        Me.F2ButtonLabel.TabStop = False
        Me.F2ButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'F3ButtonLabel
        '
        Me.F3ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F3ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F3ButtonLabel.ButtonBackColor = -657931
        Me.F3ButtonLabel.Location = New System.Drawing.Point(12, 294)
        Me.F3ButtonLabel.LText = "仮メール会員扱い"
        Me.F3ButtonLabel.LTextFontSize = 16.0!
        Me.F3ButtonLabel.Name = "F3ButtonLabel"
        Me.F3ButtonLabel.RText = "F3"
        Me.F3ButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.F3ButtonLabel.TabIndex = 41
        Me.F3ButtonLabel.TabStop = False
        Me.F3ButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'NameSearchButtonLabel
        '
        Me.NameSearchButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.NameSearchButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NameSearchButtonLabel.ButtonBackColor = -657931
        Me.NameSearchButtonLabel.Location = New System.Drawing.Point(237, 224)
        Me.NameSearchButtonLabel.LText = "名前検索..."
        Me.NameSearchButtonLabel.LTextFontSize = 16.0!
        Me.NameSearchButtonLabel.Name = "NameSearchButtonLabel"
        Me.NameSearchButtonLabel.RText = "F7"
        Me.NameSearchButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.NameSearchButtonLabel.TabIndex = 42
        Me.NameSearchButtonLabel.TabStop = False
        Me.NameSearchButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'F6ButtonLabel
        '
        Me.F6ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.F6ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.F6ButtonLabel.ButtonBackColor = -657931
        Me.F6ButtonLabel.Location = New System.Drawing.Point(12, 399)
        Me.F6ButtonLabel.LText = ""
        Me.F6ButtonLabel.LTextFontSize = 16.0!
        Me.F6ButtonLabel.Name = "F6ButtonLabel"
        Me.F6ButtonLabel.RText = "F6"
        Me.F6ButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.F6ButtonLabel.TabIndex = 43
        Me.F6ButtonLabel.TabStop = False
        Me.F6ButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'TenKeyButtonLabel1
        '
        Me.TenKeyButtonLabel1.Location = New System.Drawing.Point(471, 12)
        Me.TenKeyButtonLabel1.Name = "TenKeyButtonLabel1"
        Me.TenKeyButtonLabel1.Size = New System.Drawing.Size(276, 370)
        Me.TenKeyButtonLabel1.TabIndex = 141
        Me.TenKeyButtonLabel1.TabStop = False
        '
        'ButtonLabel1
        '
        Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ButtonLabel1.ButtonBackColor = -657931
        Me.ButtonLabel1.Location = New System.Drawing.Point(12, 434)
        Me.ButtonLabel1.LText = "会員カード印刷"
        Me.ButtonLabel1.LTextFontSize = 16.0!
        Me.ButtonLabel1.Name = "ButtonLabel1"
        Me.ButtonLabel1.RText = ""
        Me.ButtonLabel1.Size = New System.Drawing.Size(219, 29)
        Me.ButtonLabel1.TabIndex = 142
        Me.ButtonLabel1.TabStop = False
        Me.ButtonLabel1.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'SearchMemberForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(759, 474)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.TenKeyButtonLabel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.F6ButtonLabel)
        Me.Controls.Add(Me.NameSearchButtonLabel)
        Me.Controls.Add(Me.F3ButtonLabel)
        Me.Controls.Add(Me.F2ButtonLabel)
        Me.Controls.Add(Me.F4ButtonLabel)
        Me.Controls.Add(Me.BuyLogButtonLabel)
        Me.Controls.Add(Me.PointLogButtonLabel)
        Me.Controls.Add(Me.WritePointButtonLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MemberInfoEditButtonLabel)
        Me.Controls.Add(Me.EditButtonLabel)
        Me.Controls.Add(Me.MemberLabel)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.OKButtonLabel)
        Me.Controls.Add(Me.InputTextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SearchMemberForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "会員検索"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents InputTextBox As DigitTextBox
    Private WithEvents OKButtonLabel As ButtonLabel
    Private WithEvents CloseButtonLabel As ButtonLabel
    Private WithEvents EditButtonLabel As ButtonLabel
    Friend WithEvents MemberLabel As System.Windows.Forms.Label
    Private WithEvents MemberInfoEditButtonLabel As ButtonLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents WritePointButtonLabel As ButtonLabel
    Private WithEvents PointLogButtonLabel As ButtonLabel
    Private WithEvents BuyLogButtonLabel As ButtonLabel
    Private WithEvents F4ButtonLabel As ButtonLabel
    Private WithEvents F2ButtonLabel As ButtonLabel
    Private WithEvents F3ButtonLabel As ButtonLabel
    Private WithEvents NameSearchButtonLabel As ButtonLabel
    Private WithEvents F6ButtonLabel As ButtonLabel
    Friend WithEvents TenKeyButtonLabel1 As TenKeyButtonLabel
    Private WithEvents ButtonLabel1 As ButtonLabel
End Class
