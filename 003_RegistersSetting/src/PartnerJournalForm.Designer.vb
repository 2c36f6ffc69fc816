<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PartnerJournalForm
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

  'Windows フォーム デザイナーで必要です。
  Private components As System.ComponentModel.IContainer

  'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
  'Windows フォーム デザイナーを使用して変更できます。  
  'コード エディターを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PartnerJournalForm))
    Me.Label2 = New System.Windows.Forms.Label
    Me.CheckBox1 = New System.Windows.Forms.CheckBox
    Me.ButtonLabel2 = New ButtonLabel
    Me.ButtonLabel1 = New ButtonLabel
    Me.InputTextBox = New DigitTextBox
    Me.SuspendLayout()
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label2.Location = New System.Drawing.Point(12, 46)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(538, 24)
    Me.Label2.TabIndex = 5
    Me.Label2.Text = "１２３４５６７８９０１２３４５６７８９０１２"
    '
    'CheckBox1
    '
    Me.CheckBox1.AutoSize = True
    Me.CheckBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.CheckBox1.Location = New System.Drawing.Point(309, 15)
    Me.CheckBox1.Name = "CheckBox1"
    Me.CheckBox1.Size = New System.Drawing.Size(125, 28)
    Me.CheckBox1.TabIndex = 116
    Me.CheckBox1.Text = "伝票削除"
    Me.CheckBox1.UseVisualStyleBackColor = True
    '
    'ButtonLabel2
    '
    Me.ButtonLabel2.BackColor = System.Drawing.Color.WhiteSmoke
    Me.ButtonLabel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.ButtonLabel2.Location = New System.Drawing.Point(284, 28)
    Me.ButtonLabel2.LText = "▼"
    Me.ButtonLabel2.LTextFontSize = 9.0!
    Me.ButtonLabel2.Name = "ButtonLabel2"
    Me.ButtonLabel2.RText = ""
    Me.ButtonLabel2.Size = New System.Drawing.Size(19, 15)
    Me.ButtonLabel2.TabIndex = 34
    Me.ButtonLabel2.TabStop = False
    '
    'ButtonLabel1
    '
    Me.ButtonLabel1.BackColor = System.Drawing.Color.WhiteSmoke
    Me.ButtonLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.ButtonLabel1.Location = New System.Drawing.Point(284, 12)
    Me.ButtonLabel1.LText = "▲"
    Me.ButtonLabel1.LTextFontSize = 9.0!
    Me.ButtonLabel1.Name = "ButtonLabel1"
    Me.ButtonLabel1.RText = ""
    Me.ButtonLabel1.Size = New System.Drawing.Size(19, 15)
    Me.ButtonLabel1.TabIndex = 33
    Me.ButtonLabel1.TabStop = False
    '
    'InputTextBox
    '
    Me.InputTextBox.AllowString = "0123456789"
    Me.InputTextBox.Location = New System.Drawing.Point(16, 12)
    Me.InputTextBox.Name = "InputTextBox"
    Me.InputTextBox.Size = New System.Drawing.Size(268, 31)
    Me.InputTextBox.TabIndex = 0
    Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.InputTextBox.Value = ""
    '
    'PartnerJournalForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoScroll = True
    Me.ClientSize = New System.Drawing.Size(878, 335)
    Me.Controls.Add(Me.CheckBox1)
    Me.Controls.Add(Me.ButtonLabel2)
    Me.Controls.Add(Me.ButtonLabel1)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.InputTextBox)
    Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Name = "CustomRegisterJournalForm"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "仕入履歴"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents InputTextBox As DigitTextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Private WithEvents ButtonLabel1 As ButtonLabel
  Private WithEvents ButtonLabel2 As ButtonLabel
  Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
