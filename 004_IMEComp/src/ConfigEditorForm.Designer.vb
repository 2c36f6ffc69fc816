#Region "使い方"
'使い方
'フォームを追加→ConfigEditorFormという名前になる。
'上部に設定ファイルパスを含んだファイル名を指定するか、ファイルアイコンをドラッグドロップする。
'パスがすべて入力されたら、Enterで読込み。
'または「読込」ボタンを押す。
'データ部の文字列は編集できる。
'「書込」ボタンを押すとそこに事前に設定したファイルに書き込まれる。
'このファイルはセキュリティ対策されている。
'ひな形として良く使う設定項目をセットしておけると使い勝手が良い。
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigEditorForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigEditorForm))
        Me.PathText = New System.Windows.Forms.TextBox()
        Me.RaadButton = New System.Windows.Forms.Button()
        Me.WriteButton = New System.Windows.Forms.Button()
        Me.DataText = New System.Windows.Forms.TextBox()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'PathText
        '
        Me.PathText.Location = New System.Drawing.Point(12, 12)
        Me.PathText.Name = "PathText"
        Me.PathText.Size = New System.Drawing.Size(268, 19)
        Me.PathText.TabIndex = 0
        '
        'RaadButton
        '
        Me.RaadButton.Location = New System.Drawing.Point(12, 62)
        Me.RaadButton.Name = "RaadButton"
        Me.RaadButton.Size = New System.Drawing.Size(75, 23)
        Me.RaadButton.TabIndex = 2
        Me.RaadButton.Text = "読込"
        Me.RaadButton.UseVisualStyleBackColor = True
        '
        'WriteButton
        '
        Me.WriteButton.Location = New System.Drawing.Point(93, 62)
        Me.WriteButton.Name = "WriteButton"
        Me.WriteButton.Size = New System.Drawing.Size(75, 23)
        Me.WriteButton.TabIndex = 3
        Me.WriteButton.Text = "書込"
        Me.WriteButton.UseVisualStyleBackColor = True
        '
        'DataText
        '
        Me.DataText.AllowDrop = True
        Me.DataText.Location = New System.Drawing.Point(12, 91)
        Me.DataText.Multiline = True
        Me.DataText.Name = "DataText"
        Me.DataText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.DataText.Size = New System.Drawing.Size(268, 170)
        Me.DataText.TabIndex = 5
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.Location = New System.Drawing.Point(174, 67)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(247, 12)
        Me.MessageLabel.TabIndex = 4
        Me.MessageLabel.Text = "設定ファイルパスを指定してボタンをクリックして下さい"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(12, 37)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.Size = New System.Drawing.Size(268, 19)
        Me.PasswordTextBox.TabIndex = 1
        Me.PasswordTextBox.UseSystemPasswordChar = True
        '
        'ConfigEditorForm
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.DataText)
        Me.Controls.Add(Me.WriteButton)
        Me.Controls.Add(Me.RaadButton)
        Me.Controls.Add(Me.PathText)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ConfigEditorForm"
        Me.Text = "設定情報編集"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PathText As System.Windows.Forms.TextBox
    Friend WithEvents RaadButton As System.Windows.Forms.Button
    Friend WithEvents WriteButton As System.Windows.Forms.Button
    Friend WithEvents DataText As System.Windows.Forms.TextBox
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
End Class
