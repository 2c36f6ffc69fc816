<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintMenuForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintMenuForm))
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "帳票メニュー画面"
        '
        'PrintMenuForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F10Text = ""
        Me.F11Text = ""
        Me.F12Text = "閉じる"
        Me.F1Text = ""
        Me.F2Text = "得意先請求一覧..."
        Me.F3Text = "仕入先支払一覧..."
        Me.F4Text = "レジ指定日売上..."
        Me.F5Text = "商品一覧..."
        Me.F6Text = "販売報告..."
        Me.F7Text = ""
        Me.F8Text = "日報・月報..."
        Me.F9Text = "ABC分析..."
        Me.FormType = 1
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PrintMenuForm"
        Me.Text = "帳票メニュー画面"
        Me.Title = "帳票メニュー画面"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
