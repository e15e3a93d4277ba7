<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHouseDelete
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
        Me.日付テーブル = New System.Windows.Forms.ListView()
        Me.年 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.月 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.家計簿削除 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '日付テーブル
        '
        Me.日付テーブル.AutoArrange = False
        Me.日付テーブル.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.年, Me.月, Me.ID})
        Me.日付テーブル.FullRowSelect = True
        Me.日付テーブル.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.日付テーブル.HideSelection = False
        Me.日付テーブル.Location = New System.Drawing.Point(12, 12)
        Me.日付テーブル.Name = "日付テーブル"
        Me.日付テーブル.ShowItemToolTips = True
        Me.日付テーブル.Size = New System.Drawing.Size(131, 257)
        Me.日付テーブル.TabIndex = 0
        Me.日付テーブル.UseCompatibleStateImageBehavior = False
        Me.日付テーブル.View = System.Windows.Forms.View.Details
        '
        '年
        '
        Me.年.Text = "年"
        '
        '月
        '
        Me.月.Text = "月"
        Me.月.Width = 40
        '
        'ID
        '
        Me.ID.Text = "ID"
        Me.ID.Width = 0
        '
        '家計簿削除
        '
        Me.家計簿削除.Enabled = False
        Me.家計簿削除.Location = New System.Drawing.Point(149, 12)
        Me.家計簿削除.Name = "家計簿削除"
        Me.家計簿削除.Size = New System.Drawing.Size(117, 257)
        Me.家計簿削除.TabIndex = 1
        Me.家計簿削除.Text = "家計簿削除"
        Me.家計簿削除.UseVisualStyleBackColor = True
        '
        'frmHouseDelete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(277, 283)
        Me.Controls.Add(Me.家計簿削除)
        Me.Controls.Add(Me.日付テーブル)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmHouseDelete"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "家計簿削除"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents 日付テーブル As System.Windows.Forms.ListView
    Friend WithEvents 年 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 月 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents 家計簿削除 As System.Windows.Forms.Button
End Class
