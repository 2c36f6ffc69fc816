<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tmp1Form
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.MyLabel11 = New MyLabel1
        Me.MyLabel12 = New MyLabel1
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(14, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(437, 356)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'MyLabel11
        '
        Me.MyLabel11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MyLabel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MyLabel11.Frame = True
        Me.MyLabel11.Location = New System.Drawing.Point(497, 40)
        Me.MyLabel11.LText = "123fffff456,\.jg"
        Me.MyLabel11.Name = "MyLabel11"
        Me.MyLabel11.Size = New System.Drawing.Size(235, 78)
        Me.MyLabel11.TabIndex = 2
        Me.MyLabel11.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MyLabel11.ToolTipText = "a"
        '
        'MyLabel12
        '
        Me.MyLabel12.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MyLabel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MyLabel12.Frame = True
        Me.MyLabel12.Location = New System.Drawing.Point(527, 186)
        Me.MyLabel12.Name = "MyLabel12"
        Me.MyLabel12.Size = New System.Drawing.Size(245, 29)
        Me.MyLabel12.TabIndex = 3
        Me.MyLabel12.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        '
        'Tmp1Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 392)
        Me.Controls.Add(Me.MyLabel12)
        Me.Controls.Add(Me.MyLabel11)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Tmp1Form"
        Me.Text = "Form1"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MyLabel11 As MyLabel1
    Friend WithEvents MyLabel12 As MyLabel1
End Class
