<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Report1InputForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Report1InputForm))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.DigitTextBox11 = New DigitTextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.DigitTextBox1 = New DigitTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.DigitTextBox2 = New DigitTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PeriodDayBox = New System.Windows.Forms.DateTimePicker
        Me.DateTimePickerC4 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePickerC3 = New System.Windows.Forms.DateTimePicker
        Me.SupplierNameLabel1 = New System.Windows.Forms.Label
        Me.SupplierNameLabel2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'DigitTextBox11
        '
        Me.DigitTextBox11.AllowString = "0123456789"
        Me.DigitTextBox11.Figure = "2"
        Me.DigitTextBox11.Format = "0"
        Me.DigitTextBox11.Location = New System.Drawing.Point(210, 254)
        Me.DigitTextBox11.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox11.Name = "DigitTextBox11"
        Me.DigitTextBox11.SelectionLength = 0
        Me.DigitTextBox11.Size = New System.Drawing.Size(119, 31)
        Me.DigitTextBox11.TabIndex = 2
        Me.DigitTextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox11.TextFontSize = 18.0!
        Me.DigitTextBox11.ToolTipCaption = ""
        Me.DigitTextBox11.Value = ""
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(43, 261)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(131, 24)
        Me.Label18.TabIndex = 106
        Me.Label18.Text = "締日タイプ"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(12, 120)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(202, 24)
        Me.Label17.TabIndex = 104
        Me.Label17.Text = "店コード"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(214, 117)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(251, 32)
        Me.ComboBox2.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(214, 155)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(574, 54)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton4.Location = New System.Drawing.Point(372, 18)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(196, 28)
        Me.RadioButton4.TabIndex = 5
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "請求書（明細）"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(290, 18)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(76, 28)
        Me.RadioButton3.TabIndex = 4
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "元帳"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(112, 18)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(172, 28)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "請求書（鑑）"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(6, 18)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(100, 28)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "一覧表"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'DigitTextBox1
        '
        Me.DigitTextBox1.AllowString = "0123456789"
        Me.DigitTextBox1.Figure = "8"
        Me.DigitTextBox1.Format = " 0"
        Me.DigitTextBox1.Location = New System.Drawing.Point(210, 330)
        Me.DigitTextBox1.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox1.Name = "DigitTextBox1"
        Me.DigitTextBox1.SelectionLength = 0
        Me.DigitTextBox1.Size = New System.Drawing.Size(194, 31)
        Me.DigitTextBox1.TabIndex = 5
        Me.DigitTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox1.TextFontSize = 18.0!
        Me.DigitTextBox1.ToolTipCaption = ""
        Me.DigitTextBox1.Value = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 333)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(202, 24)
        Me.Label1.TabIndex = 141
        Me.Label1.Text = "取引先コード"
        '
        'DigitTextBox2
        '
        Me.DigitTextBox2.AllowString = "0123456789"
        Me.DigitTextBox2.Figure = "8"
        Me.DigitTextBox2.Format = " 0"
        Me.DigitTextBox2.Location = New System.Drawing.Point(470, 330)
        Me.DigitTextBox2.Margin = New System.Windows.Forms.Padding(33, 24, 33, 24)
        Me.DigitTextBox2.Name = "DigitTextBox2"
        Me.DigitTextBox2.SelectionLength = 0
        Me.DigitTextBox2.Size = New System.Drawing.Size(183, 31)
        Me.DigitTextBox2.TabIndex = 6
        Me.DigitTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DigitTextBox2.TextFontSize = 18.0!
        Me.DigitTextBox2.ToolTipCaption = ""
        Me.DigitTextBox2.Value = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(392, 261)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 24)
        Me.Label2.TabIndex = 143
        Me.Label2.Text = "請求日"
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(393, 227)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(133, 24)
        Me.Label3.TabIndex = 144
        Me.Label3.Text = "前回請求日"
        Me.Label3.Visible = False
        '
        'PeriodDayBox
        '
        Me.PeriodDayBox.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.PeriodDayBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PeriodDayBox.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.PeriodDayBox.Location = New System.Drawing.Point(210, 288)
        Me.PeriodDayBox.Name = "PeriodDayBox"
        Me.PeriodDayBox.Size = New System.Drawing.Size(205, 31)
        Me.PeriodDayBox.TabIndex = 3
        '
        'DateTimePickerC4
        '
        Me.DateTimePickerC4.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.DateTimePickerC4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePickerC4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerC4.Location = New System.Drawing.Point(551, 261)
        Me.DateTimePickerC4.Name = "DateTimePickerC4"
        Me.DateTimePickerC4.Size = New System.Drawing.Size(205, 31)
        Me.DateTimePickerC4.TabIndex = 4
        Me.DateTimePickerC4.Visible = False
        '
        'DateTimePickerC3
        '
        Me.DateTimePickerC3.CustomFormat = "yyyy/MM/dd(ddd)"
        Me.DateTimePickerC3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePickerC3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerC3.Location = New System.Drawing.Point(551, 227)
        Me.DateTimePickerC3.Name = "DateTimePickerC3"
        Me.DateTimePickerC3.Size = New System.Drawing.Size(205, 31)
        Me.DateTimePickerC3.TabIndex = 2
        Me.DateTimePickerC3.Visible = False
        '
        'SupplierNameLabel1
        '
        Me.SupplierNameLabel1.AutoSize = True
        Me.SupplierNameLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SupplierNameLabel1.Location = New System.Drawing.Point(207, 363)
        Me.SupplierNameLabel1.Name = "SupplierNameLabel1"
        Me.SupplierNameLabel1.Size = New System.Drawing.Size(88, 16)
        Me.SupplierNameLabel1.TabIndex = 145
        Me.SupplierNameLabel1.Text = "取引先名称"
        '
        'SupplierNameLabel2
        '
        Me.SupplierNameLabel2.AutoSize = True
        Me.SupplierNameLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SupplierNameLabel2.Location = New System.Drawing.Point(467, 363)
        Me.SupplierNameLabel2.Name = "SupplierNameLabel2"
        Me.SupplierNameLabel2.Size = New System.Drawing.Size(88, 16)
        Me.SupplierNameLabel2.TabIndex = 146
        Me.SupplierNameLabel2.Text = "取引先名称"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(404, 333)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 24)
        Me.Label4.TabIndex = 153
        Me.Label4.Text = "～"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(202, 24)
        Me.Label5.TabIndex = 154
        Me.Label5.Text = "帳票"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(331, 258)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 24)
        Me.Label6.TabIndex = 155
        Me.Label6.Text = "日付：1-31" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "月末：33"
        '
        'Report1InputForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.SupplierNameLabel2)
        Me.Controls.Add(Me.SupplierNameLabel1)
        Me.Controls.Add(Me.PeriodDayBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DigitTextBox2)
        Me.Controls.Add(Me.DigitTextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DigitTextBox11)
        Me.Controls.Add(Me.DateTimePickerC4)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.DateTimePickerC3)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.ComboBox2)
        Me.F10Text = "プレビュー"
        Me.F11Text = "印刷"
        Me.F12Text = "閉じる"
        Me.F2Text = "取引先選択..."
        Me.F8Text = "印刷クリア"
        Me.F9Text = "締"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ReportInputForm"
        Me.Text = "請求一覧画面"
        Me.Title = "請求一覧画面"
        Me.Controls.SetChildIndex(Me.ComboBox2, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.DateTimePickerC3, 0)
        Me.Controls.SetChildIndex(Me.Label18, 0)
        Me.Controls.SetChildIndex(Me.DateTimePickerC4, 0)
        Me.Controls.SetChildIndex(Me.DigitTextBox11, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.DigitTextBox1, 0)
        Me.Controls.SetChildIndex(Me.DigitTextBox2, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.PeriodDayBox, 0)
        Me.Controls.SetChildIndex(Me.SupplierNameLabel1, 0)
        Me.Controls.SetChildIndex(Me.SupplierNameLabel2, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DigitTextBox11 As DigitTextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents DigitTextBox1 As DigitTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DigitTextBox2 As DigitTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PeriodDayBox As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerC4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerC3 As System.Windows.Forms.DateTimePicker
    Private WithEvents SupplierNameLabel1 As System.Windows.Forms.Label
    Private WithEvents SupplierNameLabel2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
