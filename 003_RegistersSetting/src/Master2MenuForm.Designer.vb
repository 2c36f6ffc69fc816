<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master2MenuForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master2MenuForm))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Text = "マスタ登録２メニュー画面"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Master2MenuForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F10Text = "データインポート..."
        Me.F11Text = "データエクスポート..."
        Me.F12Text = "閉じる"
        Me.F1Text = "タッチパネル登録1..."
        Me.F2Text = "タッチパネル登録2..."
        Me.F3Text = "レジサービス録..."
        Me.F4Text = "価格変更..."
        Me.F5Text = "メニュー登録..."
        Me.F6Text = ""
        Me.F7Text = ""
        Me.F8Text = "税率変更..."
        Me.F9Text = ""
        Me.FormType = 1
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master2MenuForm"
        Me.Text = "マスタ登録２メニュー画面"
        Me.Title = "マスタ登録２メニュー画面"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
