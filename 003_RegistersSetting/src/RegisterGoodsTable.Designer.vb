<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegisterGoodsTable
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.TablePanel = New System.Windows.Forms.Panel()
        Me.TableBasePanel = New System.Windows.Forms.Panel()
        Me.UpButtonLabel = New System.Windows.Forms.Label()
        Me.DownButtonLabel = New System.Windows.Forms.Label()
        Me.VScrollBarBaseLabel = New System.Windows.Forms.Label()
        Me.VScrollBarValueLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RegisterGoodsRowTitle1 = New RegisterGoodsRowTitle()
        Me.TablePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TablePanel
        '
        Me.TablePanel.Controls.Add(Me.TableBasePanel)
        Me.TablePanel.Location = New System.Drawing.Point(3, 35)
        Me.TablePanel.Name = "TablePanel"
        Me.TablePanel.Size = New System.Drawing.Size(914, 387)
        Me.TablePanel.TabIndex = 2
        '
        'TableBasePanel
        '
        Me.TableBasePanel.Location = New System.Drawing.Point(0, 0)
        Me.TableBasePanel.Name = "TableBasePanel"
        Me.TableBasePanel.Size = New System.Drawing.Size(914, 29)
        Me.TableBasePanel.TabIndex = 3
        '
        'UpButtonLabel
        '
        Me.UpButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UpButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UpButtonLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpButtonLabel.Location = New System.Drawing.Point(920, 3)
        Me.UpButtonLabel.Name = "UpButtonLabel"
        Me.UpButtonLabel.Size = New System.Drawing.Size(57, 29)
        Me.UpButtonLabel.TabIndex = 4
        Me.UpButtonLabel.Text = "▲"
        Me.UpButtonLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DownButtonLabel
        '
        Me.DownButtonLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DownButtonLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DownButtonLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DownButtonLabel.Location = New System.Drawing.Point(920, 393)
        Me.DownButtonLabel.Name = "DownButtonLabel"
        Me.DownButtonLabel.Size = New System.Drawing.Size(57, 29)
        Me.DownButtonLabel.TabIndex = 5
        Me.DownButtonLabel.Text = "▼"
        Me.DownButtonLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VScrollBarBaseLabel
        '
        Me.VScrollBarBaseLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.VScrollBarBaseLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.VScrollBarBaseLabel.Location = New System.Drawing.Point(920, 35)
        Me.VScrollBarBaseLabel.Name = "VScrollBarBaseLabel"
        Me.VScrollBarBaseLabel.Size = New System.Drawing.Size(57, 355)
        Me.VScrollBarBaseLabel.TabIndex = 6
        '
        'VScrollBarValueLabel
        '
        Me.VScrollBarValueLabel.BackColor = System.Drawing.Color.Lavender
        Me.VScrollBarValueLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.VScrollBarValueLabel.Location = New System.Drawing.Point(921, 36)
        Me.VScrollBarValueLabel.Name = "VScrollBarValueLabel"
        Me.VScrollBarValueLabel.Size = New System.Drawing.Size(55, 195)
        Me.VScrollBarValueLabel.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(920, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(2, 195)
        Me.Label1.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(921, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 2)
        Me.Label2.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(922, 230)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 1)
        Me.Label3.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(975, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1, 194)
        Me.Label4.TabIndex = 11
        '
        'RegisterGoodsRowTitle1
        '
        Me.RegisterGoodsRowTitle1.AmountTextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RegisterGoodsRowTitle1.AttributeTextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.RegisterGoodsRowTitle1.BackColor = System.Drawing.SystemColors.Control
        Me.RegisterGoodsRowTitle1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RegisterGoodsRowTitle1.DiscountAmountText = "値/割引"
        Me.RegisterGoodsRowTitle1.DiscountAmountTextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RegisterGoodsRowTitle1.GoodsNameTextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RegisterGoodsRowTitle1.GoodsPriceTextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RegisterGoodsRowTitle1.GoodsQuantityTextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RegisterGoodsRowTitle1.Location = New System.Drawing.Point(3, 3)
        Me.RegisterGoodsRowTitle1.MaximumSize = New System.Drawing.Size(2000, 35)
        Me.RegisterGoodsRowTitle1.MinimumSize = New System.Drawing.Size(857, 29)
        Me.RegisterGoodsRowTitle1.Name = "RegisterGoodsRowTitle1"
        Me.RegisterGoodsRowTitle1.RowNumberTextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.RegisterGoodsRowTitle1.Size = New System.Drawing.Size(914, 29)
        Me.RegisterGoodsRowTitle1.TabIndex = 1
        Me.RegisterGoodsRowTitle1.TabStop = False
        Me.RegisterGoodsRowTitle1.TaxTextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'RegisterGoodsTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.VScrollBarValueLabel)
        Me.Controls.Add(Me.VScrollBarBaseLabel)
        Me.Controls.Add(Me.DownButtonLabel)
        Me.Controls.Add(Me.UpButtonLabel)
        Me.Controls.Add(Me.TablePanel)
        Me.Controls.Add(Me.RegisterGoodsRowTitle1)
        Me.MinimumSize = New System.Drawing.Size(927, 83)
        Me.Name = "RegisterGoodsTable"
        Me.Size = New System.Drawing.Size(984, 428)
        Me.TablePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RegisterGoodsRowTitle1 As RegisterGoodsRowTitle
    Friend WithEvents TablePanel As System.Windows.Forms.Panel
    Friend WithEvents TableBasePanel As System.Windows.Forms.Panel
    Friend WithEvents UpButtonLabel As System.Windows.Forms.Label
    Friend WithEvents DownButtonLabel As System.Windows.Forms.Label
    Friend WithEvents VScrollBarBaseLabel As System.Windows.Forms.Label
    Friend WithEvents VScrollBarValueLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
