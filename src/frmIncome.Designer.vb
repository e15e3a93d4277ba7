<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIncome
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
        Me.収入テーブル = New System.Windows.Forms.ListView
        Me.内容 = New System.Windows.Forms.ColumnHeader
        Me.金額 = New System.Windows.Forms.ColumnHeader
        Me.ID = New System.Windows.Forms.ColumnHeader
        Me.収入登録 = New System.Windows.Forms.Button
        Me.収入変更 = New System.Windows.Forms.Button
        Me.収入削除 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        '収入テーブル
        '
        Me.収入テーブル.AutoArrange = False
        Me.収入テーブル.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.内容, Me.金額, Me.ID})
        Me.収入テーブル.FullRowSelect = True
        Me.収入テーブル.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.収入テーブル.HideSelection = False
        Me.収入テーブル.Location = New System.Drawing.Point(12, 12)
        Me.収入テーブル.MultiSelect = False
        Me.収入テーブル.Name = "収入テーブル"
        Me.収入テーブル.ShowItemToolTips = True
        Me.収入テーブル.Size = New System.Drawing.Size(363, 257)
        Me.収入テーブル.TabIndex = 1
        Me.収入テーブル.UseCompatibleStateImageBehavior = False
        Me.収入テーブル.View = System.Windows.Forms.View.Details
        '
        '内容
        '
        Me.内容.Text = "内容"
        Me.内容.Width = 210
        '
        '金額
        '
        Me.金額.Text = "金額"
        Me.金額.Width = 120
        '
        'ID
        '
        Me.ID.Text = "ID"
        Me.ID.Width = 0
        '
        '収入登録
        '
        Me.収入登録.Location = New System.Drawing.Point(12, 275)
        Me.収入登録.Name = "収入登録"
        Me.収入登録.Size = New System.Drawing.Size(117, 36)
        Me.収入登録.TabIndex = 2
        Me.収入登録.Text = "収入登録"
        Me.収入登録.UseVisualStyleBackColor = True
        '
        '収入変更
        '
        Me.収入変更.Enabled = False
        Me.収入変更.Location = New System.Drawing.Point(135, 275)
        Me.収入変更.Name = "収入変更"
        Me.収入変更.Size = New System.Drawing.Size(117, 36)
        Me.収入変更.TabIndex = 3
        Me.収入変更.Text = "収入変更"
        Me.収入変更.UseVisualStyleBackColor = True
        '
        '収入削除
        '
        Me.収入削除.Enabled = False
        Me.収入削除.Location = New System.Drawing.Point(258, 275)
        Me.収入削除.Name = "収入削除"
        Me.収入削除.Size = New System.Drawing.Size(117, 36)
        Me.収入削除.TabIndex = 4
        Me.収入削除.Text = "収入削除"
        Me.収入削除.UseVisualStyleBackColor = True
        '
        'frmIncome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(389, 325)
        Me.Controls.Add(Me.収入削除)
        Me.Controls.Add(Me.収入変更)
        Me.Controls.Add(Me.収入登録)
        Me.Controls.Add(Me.収入テーブル)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmIncome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "収入"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents 収入テーブル As System.Windows.Forms.ListView
    Friend WithEvents 内容 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 金額 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents 収入登録 As System.Windows.Forms.Button
    Friend WithEvents 収入変更 As System.Windows.Forms.Button
    Friend WithEvents 収入削除 As System.Windows.Forms.Button
End Class
