<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetPreForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetPreForm))
        Me.PeriodDayBox = New System.Windows.Forms.DateTimePicker
        Me.DigitTextBox1 = New DigitTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CloseButtonLabel = New ButtonLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.DigitTextBox3 = New DigitTextBox
        Me.DigitTextBox2 = New DigitTextBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.DeleteButtonLabel = New ButtonLabel
        Me.AddButtonLabel = New ButtonLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'PeriodDayBox
        '
        Me.PeriodDayBox.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.PeriodDayBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PeriodDayBox.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.PeriodDayBox.Location = New System.Drawing.Point(12, 108)
        Me.PeriodDayBox.Name = "PeriodDayBox"
        Me.PeriodDayBox.Size = New System.Drawing.Size(205, 31)
        Me.PeriodDayBox.TabIndex = 4
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789"
        Me.DigitTextBox1.Figure = "2"
        Me.DigitTextBox1.Format = "0"
        Me.DigitTextBox1.Location = New System.Drawing.Point(218, 108)
        Me.DigitTextBox1.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.SelectionLength = 0
        Me.DigitTextBox1.Size = New System.Drawing.Size(205, 31)
        Me.DigitTextBox1.TabIndex = 5
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 96)
        Me.Label1.TabIndex = 107
        Me.Label1.Text = "取引先名" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "コード" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "締日" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "残" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'CloseButtonLabel
        '
        Me.CloseButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CloseButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CloseButtonLabel.Location = New System.Drawing.Point(277, 407)
        Me.CloseButtonLabel.LText = "閉じる"
        Me.CloseButtonLabel.LTextFontSize = 16.0!
        Me.CloseButtonLabel.Name = "CloseButtonLabel"
        Me.CloseButtonLabel.RText = "F12"
        Me.CloseButtonLabel.Size = New System.Drawing.Size(219, 29)
        Me.CloseButtonLabel.TabIndex = 110
        Me.CloseButtonLabel.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(426, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 24)
        Me.Label2.TabIndex = 108
        Me.Label2.Text = "円"
        '
        'DigitTextBox3
        '
        Me.DigitTextBox3.AllowString = "0123456789"
        Me.DigitTextBox3.Figure = "2"
        Me.DigitTextBox3.Format = "0"
        Me.DigitTextBox3.Location = New System.Drawing.Point(218, 172)
        Me.DigitTextBox3.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox3.Name = "DigitTextBox3"
        Me.DigitTextBox3.SelectionLength = 0
        Me.DigitTextBox3.Size = New System.Drawing.Size(205, 31)
        Me.DigitTextBox3.TabIndex = 111
        Me.DigitTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox3.TextFontSize = 18.0!
        Me.DigitTextBox3.ToolTipCaption = ""
        Me.DigitTextBox3.Value = ""
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789"
        Me.DigitTextBox2.Figure = "2"
        Me.DigitTextBox2.Format = "0"
        Me.DigitTextBox2.Location = New System.Drawing.Point(218, 140)
        Me.DigitTextBox2.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.SelectionLength = 0
        Me.DigitTextBox2.Size = New System.Drawing.Size(205, 31)
        Me.DigitTextBox2.TabIndex = 112
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 18.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = ""
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Items.AddRange(New Object() { _
            "2012/01/31締[1234567890残][1234567890残][1234567890残]", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000円", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000", _
            "0000000000 | 0000000000 | あいうえおかきくけこ | 0,000,000"})
        Me.ListBox1.Location = New System.Drawing.Point(12, 205)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(484, 196)
        Me.ListBox1.TabIndex = 113
        '
        'DeleteButtonLabel
        '
        Me.DeleteButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DeleteButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DeleteButtonLabel.Location = New System.Drawing.Point(459, 109)
        Me.DeleteButtonLabel.LText = "消"
        Me.DeleteButtonLabel.LTextFontSize = 16.0!
        Me.DeleteButtonLabel.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DeleteButtonLabel.Name = "DeleteButtonLabel"
        Me.DeleteButtonLabel.RText = ""
        Me.DeleteButtonLabel.Size = New System.Drawing.Size(37, 30)
        Me.DeleteButtonLabel.TabIndex = 132
        Me.DeleteButtonLabel.ToolTipText = "左の日付の締を解除します"
        '
        'AddButtonLabel
        '
        Me.AddButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.AddButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AddButtonLabel.Location = New System.Drawing.Point(459, 152)
        Me.AddButtonLabel.LText = "登録"
        Me.AddButtonLabel.LTextFontSize = 16.0!
        Me.AddButtonLabel.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.AddButtonLabel.Name = "AddButtonLabel"
        Me.AddButtonLabel.RText = ""
        Me.AddButtonLabel.Size = New System.Drawing.Size(37, 51)
        Me.AddButtonLabel.TabIndex = 133
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(426, 143)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 24)
        Me.Label3.TabIndex = 134
        Me.Label3.Text = "円"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(426, 175)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 24)
        Me.Label4.TabIndex = 135
        Me.Label4.Text = "円"
        '
        'SetPreForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 448)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.AddButtonLabel)
        Me.Controls.Add(Me.DeleteButtonLabel)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.DigitTextBox2)
        Me.Controls.Add(Me.DigitTextBox3)
        Me.Controls.Add(Me.CloseButtonLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DigitTextBox1)
        Me.Controls.Add(Me.PeriodDayBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetPreForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "部門選択画面"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PeriodDayBox As System.Windows.Forms.DateTimePicker
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents CloseButtonLabel As ButtonLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox3 As DigitTextBox
    Friend WithEvents DigitTextBox2 As DigitTextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents DeleteButtonLabel As ButtonLabel
    Friend WithEvents AddButtonLabel As ButtonLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
