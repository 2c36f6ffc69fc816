<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MemberPointLogForm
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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MemberPointLogForm))
      Me.MemberLabel = New System.Windows.Forms.Label
      Me.ListBox1 = New System.Windows.Forms.ListBox
      Me.Label2 = New System.Windows.Forms.Label
      Me.Label22 = New System.Windows.Forms.Label
      Me.DateTimePickerC4 = New System.Windows.Forms.DateTimePicker
      Me.DateTimePickerC3 = New System.Windows.Forms.DateTimePicker
      Me.F1ButtonLabel = New ButtonLabel
      Me.SuspendLayout()
      '
      'MemberLabel
      '
      Me.MemberLabel.AutoSize = True
      Me.MemberLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.MemberLabel.Location = New System.Drawing.Point(12, 9)
      Me.MemberLabel.Name = "MemberLabel"
      Me.MemberLabel.Size = New System.Drawing.Size(10, 24)
      Me.MemberLabel.TabIndex = 33
      Me.MemberLabel.Text = vbCrLf
      '
      'ListBox1
      '
      Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.ListBox1.FormattingEnabled = True
      Me.ListBox1.ItemHeight = 16
      Me.ListBox1.Location = New System.Drawing.Point(12, 12)
      Me.ListBox1.Name = "ListBox1"
      Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
      Me.ListBox1.Size = New System.Drawing.Size(992, 516)
      Me.ListBox1.TabIndex = 4
      '
      'Label2
      '
      Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.Label2.Location = New System.Drawing.Point(554, 571)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(448, 24)
      Me.Label2.TabIndex = 7
      Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
      '
      'Label22
      '
      Me.Label22.AutoSize = True
      Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.Label22.Location = New System.Drawing.Point(302, 538)
      Me.Label22.Name = "Label22"
      Me.Label22.Size = New System.Drawing.Size(34, 24)
      Me.Label22.TabIndex = 114
      Me.Label22.Text = "～"
      '
      'DateTimePickerC4
      '
      Me.DateTimePickerC4.CustomFormat = "yyyy/MM/dd(ddd) HH:mm"
      Me.DateTimePickerC4.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.DateTimePickerC4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
      Me.DateTimePickerC4.Location = New System.Drawing.Point(339, 535)
      Me.DateTimePickerC4.Name = "DateTimePickerC4"
      Me.DateTimePickerC4.Size = New System.Drawing.Size(289, 31)
      Me.DateTimePickerC4.TabIndex = 113
      '
      'DateTimePickerC3
      '
      Me.DateTimePickerC3.CustomFormat = "yyyy/MM/dd(ddd) HH:mm"
      Me.DateTimePickerC3.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
      Me.DateTimePickerC3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
      Me.DateTimePickerC3.Location = New System.Drawing.Point(12, 535)
      Me.DateTimePickerC3.Name = "DateTimePickerC3"
      Me.DateTimePickerC3.Size = New System.Drawing.Size(289, 31)
      Me.DateTimePickerC3.TabIndex = 112
      '
      'F1ButtonLabel
      '
      Me.F1ButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
      Me.F1ButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.F1ButtonLabel.Location = New System.Drawing.Point(634, 537)
      Me.F1ButtonLabel.LText = "検索"
      Me.F1ButtonLabel.LTextFontSize = 16.0!
      Me.F1ButtonLabel.Name = "F1ButtonLabel"
      Me.F1ButtonLabel.RText = "F1"
      Me.F1ButtonLabel.Size = New System.Drawing.Size(219, 29)
      Me.F1ButtonLabel.TabIndex = 115
      Me.F1ButtonLabel.TabStop = False
      Me.F1ButtonLabel.TextForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
      '
      'MemberPointLogForm
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(1014, 604)
      Me.Controls.Add(Me.F1ButtonLabel)
      Me.Controls.Add(Me.Label22)
      Me.Controls.Add(Me.DateTimePickerC4)
      Me.Controls.Add(Me.DateTimePickerC3)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.ListBox1)
      Me.Controls.Add(Me.MemberLabel)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "MemberPointLogForm"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "会員ポイント履歴"
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents MemberLabel As System.Windows.Forms.Label
   Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Label22 As System.Windows.Forms.Label
   Friend WithEvents DateTimePickerC4 As System.Windows.Forms.DateTimePicker
   Friend WithEvents DateTimePickerC3 As System.Windows.Forms.DateTimePicker
   Private WithEvents F1ButtonLabel As ButtonLabel
End Class
