<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RowNumberForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RowNumberForm))
        Me.ButtonLabel2 = New ButtonLabel
        Me.ButtonLabel1 = New ButtonLabel
        Me.InputTextBox = New DigitTextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'ButtonLabel2
        '
        Me.ButtonLabel2.Location = New System.Drawing.Point(280, 28)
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
        Me.ButtonLabel1.Location = New System.Drawing.Point(280, 12)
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
        Me.InputTextBox.Location = New System.Drawing.Point(12, 12)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.Size = New System.Drawing.Size(268, 31)
        Me.InputTextBox.TabIndex = 0
        Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.InputTextBox.Value = ""
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(305, 15)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(101, 28)
        Me.CheckBox1.TabIndex = 118
        Me.CheckBox1.Text = "行削除"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'RowNumberForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 53)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ButtonLabel2)
        Me.Controls.Add(Me.ButtonLabel1)
        Me.Controls.Add(Me.InputTextBox)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "RowNumberForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "行番号"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InputTextBox As DigitTextBox
    Private WithEvents ButtonLabel1 As ButtonLabel
    Private WithEvents ButtonLabel2 As ButtonLabel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
