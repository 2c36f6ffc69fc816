<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectSectionForm
    Inherits BaseSmallForm2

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectSectionForm))
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Items.AddRange(New Object() {"0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000円", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000"})
        Me.ListBox1.Location = New System.Drawing.Point(12, 9)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(493, 708)
        Me.ListBox1.TabIndex = 1
        '
        'SelectSectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 727)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectSectionForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "部門選択画面"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
End Class
