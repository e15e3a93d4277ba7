<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIncomeUpdate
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.金額 = New System.Windows.Forms.TextBox()
        Me.内容 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.収入変更 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "内容"
        '
        '金額
        '
        Me.金額.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.金額.Location = New System.Drawing.Point(55, 37)
        Me.金額.MaxLength = 8
        Me.金額.Name = "金額"
        Me.金額.Size = New System.Drawing.Size(120, 22)
        Me.金額.TabIndex = 3
        '
        '内容
        '
        Me.内容.Location = New System.Drawing.Point(55, 9)
        Me.内容.MaxLength = 18
        Me.内容.Name = "内容"
        Me.内容.Size = New System.Drawing.Size(210, 22)
        Me.内容.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "金額"
        '
        '収入変更
        '
        Me.収入変更.Enabled = False
        Me.収入変更.Location = New System.Drawing.Point(271, 9)
        Me.収入変更.Name = "収入変更"
        Me.収入変更.Size = New System.Drawing.Size(117, 50)
        Me.収入変更.TabIndex = 4
        Me.収入変更.Text = "収入変更"
        Me.収入変更.UseVisualStyleBackColor = True
        '
        'frmIncomeUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 70)
        Me.Controls.Add(Me.収入変更)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.内容)
        Me.Controls.Add(Me.金額)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmIncomeUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "収入変更"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents 金額 As System.Windows.Forms.TextBox
    Friend WithEvents 内容 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents 収入変更 As System.Windows.Forms.Button
End Class
