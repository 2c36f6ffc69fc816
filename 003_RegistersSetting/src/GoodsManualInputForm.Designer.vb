<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GoodsManualInputForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GoodsManualInputForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TenKeyButtonLabel1 = New TenKeyButtonLabel()
        Me.DigitTextBox2 = New DigitTextBox()
        Me.DigitTextBox1 = New DigitTextBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(478, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "　　　商　品　名　　　　 単 価　　個 数"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Items.AddRange(New Object() {"0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000円", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000"})
        Me.ListBox1.Location = New System.Drawing.Point(12, 72)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(493, 644)
        Me.ListBox1.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(12, 36)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(281, 31)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = "あいうえおかきくけこ"
        '
        'TenKeyButtonLabel1
        '
        Me.TenKeyButtonLabel1.Location = New System.Drawing.Point(523, 36)
        Me.TenKeyButtonLabel1.Name = "TenKeyButtonLabel1"
        Me.TenKeyButtonLabel1.Size = New System.Drawing.Size(276, 370)
        Me.TenKeyButtonLabel1.TabIndex = 141
        Me.TenKeyButtonLabel1.TabStop = False
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789"
        Me.DigitTextBox2.Figure = "3"
        Me.DigitTextBox2.Location = New System.Drawing.Point(406, 36)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.SelectionLength = 0
        Me.DigitTextBox2.Size = New System.Drawing.Size(99, 31)
        Me.DigitTextBox2.TabIndex = 5
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 18.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = ""
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789,."
        Me.DigitTextBox1.Figure = "6"
        Me.DigitTextBox1.Format = "#,#"
        Me.DigitTextBox1.Location = New System.Drawing.Point(301, 36)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.SelectionLength = 0
        Me.DigitTextBox1.Size = New System.Drawing.Size(99, 31)
        Me.DigitTextBox1.TabIndex = 4
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = ""
        '
        'ListBox2
        '
        Me.ListBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Items.AddRange(New Object() {"0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000円", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000"})
        Me.ListBox2.Location = New System.Drawing.Point(12, 473)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(388, 244)
        Me.ListBox2.TabIndex = 0
        '
        'GoodsManualInputForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(811, 727)
        Me.Controls.Add(Me.TenKeyButtonLabel1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.DigitTextBox2)
        Me.Controls.Add(Me.DigitTextBox1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GoodsManualInputForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "手入力画面"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents DigitTextBox2 As DigitTextBox
    Friend WithEvents TenKeyButtonLabel1 As TenKeyButtonLabel
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
End Class
