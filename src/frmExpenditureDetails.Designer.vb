<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpenditureDetails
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
        Me.日 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.食費 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.外食費 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.住居 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.医療衛生 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.交通通信 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.教養娯楽 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ペット = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.その他 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.日別明細 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '支出明細テーブル
        '
        Me.支出明細テーブル.AutoArrange = False
        Me.支出明細テーブル.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.日, Me.食費, Me.外食費, Me.住居, Me.医療衛生, Me.交通通信, Me.教養娯楽, Me.ペット, Me.その他})
        Me.支出明細テーブル.FullRowSelect = True
        Me.支出明細テーブル.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.支出明細テーブル.HideSelection = False
        Me.支出明細テーブル.Location = New System.Drawing.Point(12, 12)
        Me.支出明細テーブル.MultiSelect = False
        Me.支出明細テーブル.Name = "支出明細テーブル"
        Me.支出明細テーブル.Size = New System.Drawing.Size(710, 400)
        Me.支出明細テーブル.TabIndex = 0
        Me.支出明細テーブル.UseCompatibleStateImageBehavior = False
        Me.支出明細テーブル.View = System.Windows.Forms.View.Details
        '
        '日
        '
        Me.日.Text = "日"
        Me.日.Width = 40
        '
        '食費
        '
        Me.食費.Text = "食費"
        Me.食費.Width = 80
        '
        '外食費
        '
        Me.外食費.Text = "外食費"
        Me.外食費.Width = 80
        '
        '住居
        '
        Me.住居.Text = "住居"
        Me.住居.Width = 80
        '
        '医療衛生
        '
        Me.医療衛生.Text = "医療衛生"
        Me.医療衛生.Width = 80
        '
        '交通通信
        '
        Me.交通通信.Text = "交通通信"
        Me.交通通信.Width = 80
        '
        '教養娯楽
        '
        Me.教養娯楽.Text = "教養娯楽"
        Me.教養娯楽.Width = 80
        '
        'ペット
        '
        Me.ペット.Text = "ペット"
        Me.ペット.Width = 80
        '
        'その他
        '
        Me.その他.Text = "その他"
        Me.その他.Width = 80
        '
        '日別明細
        '
        Me.日別明細.Enabled = False
        Me.日別明細.Location = New System.Drawing.Point(12, 418)
        Me.日別明細.Name = "日別明細"
        Me.日別明細.Size = New System.Drawing.Size(710, 36)
        Me.日別明細.TabIndex = 1
        Me.日別明細.Text = "日別明細"
        Me.日別明細.UseVisualStyleBackColor = True
        '
        'frmExpenditureDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 466)
        Me.Controls.Add(Me.日別明細)
        Me.Controls.Add(Me.支出明細テーブル)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmExpenditureDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "支出明細"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents 支出明細テーブル As System.Windows.Forms.ListView
    Friend WithEvents 日 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 食費 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 外食費 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 住居 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 医療衛生 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 交通通信 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 教養娯楽 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ペット As System.Windows.Forms.ColumnHeader
    Friend WithEvents その他 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 日別明細 As System.Windows.Forms.Button
End Class
