<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master1MenuForm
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master1MenuForm))
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
    Me.SuspendLayout()
    '
    'TitleLabel
    '
    Me.TitleLabel.Text = "マスタ登録１メニュー画面"
    '
    'OpenFileDialog1
    '
    Me.OpenFileDialog1.FileName = "OpenFileDialog1"
    '
    'Master1MenuForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.ClientSize = New System.Drawing.Size(1016, 734)
    Me.Cursor = System.Windows.Forms.Cursors.Hand
    Me.F10Text = "データインポート..."
    Me.F11Text = "データエクスポート..."
    Me.F12Text = "閉じる"
    Me.F1Text = "商品登録..."
    Me.F2Text = "キャンペーン登録..."
    Me.F3Text = "ミックスマッチ登録..."
    Me.F4Text = "部門登録..."
    Me.F5Text = "仕入先登録..."
    Me.F6Text = "得意先登録..."
    Me.F7Text = "係員登録..."
    Me.F8Text = "得意先単価登録"
    Me.F9Text = "会員編集登録..."
    Me.FormType = 1
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "Master1MenuForm"
    Me.Text = "マスタ登録１メニュー画面"
    Me.Title = "マスタ登録１メニュー画面"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

End Class
