<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpenditureDetails2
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
        Me.支出明細テーブル = New System.Windows.Forms.ListView()
        Me.内容 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.個数 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.金額 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.支出明細削除 = New System.Windows.Forms.Button()
        Me.支出明細変更 = New System.Windows.Forms.Button()
        Me.支出明細登録 = New System.Windows.Forms.Button()
        Me.ジャンル = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        '支出明細テーブル
        '
        Me.支出明細テーブル.AutoArrange = False
        Me.支出明細テーブル.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ジャンル, Me.内容, Me.個数, Me.金額, Me.ID})
        Me.支出明細テーブル.FullRowSelect = True
        Me.支出明細テーブル.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.支出明細テーブル.HideSelection = False
        Me.支出明細テーブル.Location = New System.Drawing.Point(12, 12)
        Me.支出明細テーブル.MultiSelect = False
        Me.支出明細テーブル.Name = "支出明細テーブル"
        Me.支出明細テーブル.ShowItemToolTips = True
        Me.支出明細テーブル.Size = New System.Drawing.Size(618, 334)
        Me.支出明細テーブル.TabIndex = 0
        Me.支出明細テーブル.UseCompatibleStateImageBehavior = False
        Me.支出明細テーブル.View = System.Windows.Forms.View.Details
        '
        '内容
        '
        Me.内容.Text = "内容"
        Me.内容.Width = 295
        '
        '個数
        '
        Me.個数.Text = "個数"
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
        '支出明細削除
        '
        Me.支出明細削除.Enabled = False
        Me.支出明細削除.Location = New System.Drawing.Point(430, 352)
        Me.支出明細削除.Name = "支出明細削除"
        Me.支出明細削除.Size = New System.Drawing.Size(200, 36)
        Me.支出明細削除.TabIndex = 3
        Me.支出明細削除.Text = "支出明細削除"
        Me.支出明細削除.UseVisualStyleBackColor = True
        '
        '支出明細変更
        '
        Me.支出明細変更.Enabled = False
        Me.支出明細変更.Location = New System.Drawing.Point(221, 352)
        Me.支出明細変更.Name = "支出明細変更"
        Me.支出明細変更.Size = New System.Drawing.Size(203, 36)
        Me.支出明細変更.TabIndex = 2
        Me.支出明細変更.Text = "支出明細変更"
        Me.支出明細変更.UseVisualStyleBackColor = True
        '
        '支出明細登録
        '
        Me.支出明細登録.Location = New System.Drawing.Point(12, 352)
        Me.支出明細登録.Name = "支出明細登録"
        Me.支出明細登録.Size = New System.Drawing.Size(203, 36)
        Me.支出明細登録.TabIndex = 1
        Me.支出明細登録.Text = "支出明細登録"
        Me.支出明細登録.UseVisualStyleBackColor = True
        '
        'ジャンル
        '
        Me.ジャンル.Text = ""
        Me.ジャンル.Width = 110
        '
        'frmExpenditureDetails2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 400)
        Me.Controls.Add(Me.支出明細削除)
        Me.Controls.Add(Me.支出明細変更)
        Me.Controls.Add(Me.支出明細登録)
        Me.Controls.Add(Me.支出明細テーブル)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmExpenditureDetails2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "支出明細"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents 支出明細テーブル As System.Windows.Forms.ListView
    Friend WithEvents 内容 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 個数 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 金額 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents 支出明細削除 As System.Windows.Forms.Button
    Friend WithEvents 支出明細変更 As System.Windows.Forms.Button
    Friend WithEvents 支出明細登録 As System.Windows.Forms.Button
    Friend WithEvents ジャンル As System.Windows.Forms.ColumnHeader
End Class
