<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpenditureDetails2Update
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.支出明細変更 = New System.Windows.Forms.Button
        Me.金額 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.個数 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.内容 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.IntegralHeight = False
        Me.ComboBox1.Items.AddRange(New Object() {"食費", "外食費", "住居", "医療衛生", "交通通信", "教養娯楽", "ペット", "その他"})
        Me.ComboBox1.Location = New System.Drawing.Point(12, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(458, 23)
        Me.ComboBox1.TabIndex = 1
        '
        '支出明細変更
        '
        Me.支出明細変更.Enabled = False
        Me.支出明細変更.Location = New System.Drawing.Point(353, 41)
        Me.支出明細変更.Name = "支出明細変更"
        Me.支出明細変更.Size = New System.Drawing.Size(117, 50)
        Me.支出明細変更.TabIndex = 8
        Me.支出明細変更.Text = "支出明細変更"
        Me.支出明細変更.UseVisualStyleBackColor = True
        '
        '金額
        '
        Me.金額.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.金額.Location = New System.Drawing.Point(141, 69)
        Me.金額.MaxLength = 8
        Me.金額.Name = "金額"
        Me.金額.Size = New System.Drawing.Size(120, 22)
        Me.金額.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(98, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "金額"
        '
        '個数
        '
        Me.個数.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.個数.Location = New System.Drawing.Point(52, 69)
        Me.個数.MaxLength = 3
        Me.個数.Name = "個数"
        Me.個数.Size = New System.Drawing.Size(40, 22)
        Me.個数.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "個数"
        '
        '内容
        '
        Me.内容.Location = New System.Drawing.Point(52, 41)
        Me.内容.MaxLength = 25
        Me.内容.Name = "内容"
        Me.内容.Size = New System.Drawing.Size(295, 22)
        Me.内容.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "内容"
        '
        'frmExpenditureDetails2Update
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 104)
        Me.Controls.Add(Me.支出明細変更)
        Me.Controls.Add(Me.金額)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.個数)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.内容)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmExpenditureDetails2Update"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "支出明細変更"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents 支出明細変更 As System.Windows.Forms.Button
    Friend WithEvents 金額 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents 個数 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents 内容 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
