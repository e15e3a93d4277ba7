<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHouseInsert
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
        Me.年 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.月 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.家計簿作成 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '年
        '
        Me.年.Location = New System.Drawing.Point(12, 12)
        Me.年.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.年.MaxLength = 4
        Me.年.Name = "年"
        Me.年.Size = New System.Drawing.Size(80, 22)
        Me.年.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(98, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "年"
        '
        '月
        '
        Me.月.Location = New System.Drawing.Point(126, 12)
        Me.月.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.月.MaxLength = 2
        Me.月.Name = "月"
        Me.月.Size = New System.Drawing.Size(50, 22)
        Me.月.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(182, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "月"
        '
        '家計簿作成
        '
        Me.家計簿作成.Location = New System.Drawing.Point(212, 9)
        Me.家計簿作成.Name = "家計簿作成"
        Me.家計簿作成.Size = New System.Drawing.Size(117, 30)
        Me.家計簿作成.TabIndex = 4
        Me.家計簿作成.Text = "家計簿作成"
        Me.家計簿作成.UseVisualStyleBackColor = True
        '
        'frmHouseInsert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 50)
        Me.Controls.Add(Me.家計簿作成)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.月)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.年)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmHouseInsert"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "家計簿作成"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents 年 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents 月 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents 家計簿作成 As System.Windows.Forms.Button
End Class
