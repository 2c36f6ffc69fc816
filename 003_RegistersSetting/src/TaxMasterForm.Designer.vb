<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaxMasterForm
    Inherits BaseFButtonForm1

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaxMasterForm))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.DigitTextBox1 = New DigitTextBox
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "税率登録画面"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Items.AddRange(New Object() {
            "0000000000 | ｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘｘ",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000円",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000",
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000"})
        Me.ListBox1.Location = New System.Drawing.Point(18, 157)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(493, 420)
        Me.ListBox1.TabIndex = 0
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789."
        Me.DigitTextBox1.Figure = "2"
        Me.DigitTextBox1.Format = "0.00"
        Me.DigitTextBox1.Location = New System.Drawing.Point(306, 126)
        Me.DigitTextBox1.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.SelectionLength = 4
        Me.DigitTextBox1.Size = New System.Drawing.Size(135, 31)
        Me.DigitTextBox1.TabIndex = 1
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = "5.00"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.DateTimePicker1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(18, 126)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(286, 31)
        Me.DateTimePicker1.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(443, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 24)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "％"
        '
        'TaxMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.DigitTextBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.F10Text = "登録"
        Me.F12Text = "閉じる"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TaxMasterForm"
        Me.Text = "税率登録画面"
        Me.Title = "税率登録画面"
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.TerminalLabel, 0)
        Me.Controls.SetChildIndex(Me.DateLabel, 0)
        Me.Controls.SetChildIndex(Me.StoreLabel, 0)
        Me.Controls.SetChildIndex(Me.ListBox1, 0)
        Me.Controls.SetChildIndex(Me.DigitTextBox1, 0)
        Me.Controls.SetChildIndex(Me.DateTimePicker1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
