<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.家計簿作成IToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.家計簿削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.バージョン情報VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.年 = New System.Windows.Forms.ComboBox
        Me.月 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.収入B = New System.Windows.Forms.Button
        Me.支出B = New System.Windows.Forms.Button
        Me.固定支出 = New System.Windows.Forms.Button
        Me.支出明細 = New System.Windows.Forms.Button
        Me.収入T = New System.Windows.Forms.TextBox
        Me.支出T = New System.Windows.Forms.TextBox
        Me.残高 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(489, 26)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.家計簿作成IToolStripMenuItem, Me.家計簿削除DToolStripMenuItem, Me.ToolStripSeparator1, Me.終了XToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(85, 22)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        '家計簿作成IToolStripMenuItem
        '
        Me.家計簿作成IToolStripMenuItem.Name = "家計簿作成IToolStripMenuItem"
        Me.家計簿作成IToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.家計簿作成IToolStripMenuItem.Text = "家計簿作成(&I)"
        '
        '家計簿削除DToolStripMenuItem
        '
        Me.家計簿削除DToolStripMenuItem.Enabled = False
        Me.家計簿削除DToolStripMenuItem.Name = "家計簿削除DToolStripMenuItem"
        Me.家計簿削除DToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.家計簿削除DToolStripMenuItem.Text = "家計簿削除(&D)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(152, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.バージョン情報VToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(75, 22)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'バージョン情報VToolStripMenuItem
        '
        Me.バージョン情報VToolStripMenuItem.Name = "バージョン情報VToolStripMenuItem"
        Me.バージョン情報VToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.バージョン情報VToolStripMenuItem.Text = "バージョン情報(&V)"
        '
        '年
        '
        Me.年.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.年.Enabled = False
        Me.年.FormattingEnabled = True
        Me.年.Location = New System.Drawing.Point(16, 46)
        Me.年.Margin = New System.Windows.Forms.Padding(4)
        Me.年.Name = "年"
        Me.年.Size = New System.Drawing.Size(104, 23)
        Me.年.TabIndex = 1
        '
        '月
        '
        Me.月.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.月.Enabled = False
        Me.月.FormattingEnabled = True
        Me.月.Location = New System.Drawing.Point(160, 46)
        Me.月.Margin = New System.Windows.Forms.Padding(4)
        Me.月.Name = "月"
        Me.月.Size = New System.Drawing.Size(104, 23)
        Me.月.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(129, 46)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "年"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(273, 46)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "月"
        '
        '収入B
        '
        Me.収入B.Enabled = False
        Me.収入B.Location = New System.Drawing.Point(13, 13)
        Me.収入B.Margin = New System.Windows.Forms.Padding(4)
        Me.収入B.Name = "収入B"
        Me.収入B.Size = New System.Drawing.Size(136, 50)
        Me.収入B.TabIndex = 5
        Me.収入B.Text = "収入"
        Me.収入B.UseVisualStyleBackColor = True
        '
        '支出B
        '
        Me.支出B.Enabled = False
        Me.支出B.Location = New System.Drawing.Point(157, 13)
        Me.支出B.Margin = New System.Windows.Forms.Padding(4)
        Me.支出B.Name = "支出B"
        Me.支出B.Size = New System.Drawing.Size(136, 50)
        Me.支出B.TabIndex = 6
        Me.支出B.Text = "支出"
        Me.支出B.UseVisualStyleBackColor = True
        '
        '固定支出
        '
        Me.固定支出.Enabled = False
        Me.固定支出.Location = New System.Drawing.Point(301, 13)
        Me.固定支出.Margin = New System.Windows.Forms.Padding(4)
        Me.固定支出.Name = "固定支出"
        Me.固定支出.Size = New System.Drawing.Size(136, 50)
        Me.固定支出.TabIndex = 7
        Me.固定支出.Text = "固定支出"
        Me.固定支出.UseVisualStyleBackColor = True
        '
        '支出明細
        '
        Me.支出明細.Enabled = False
        Me.支出明細.Location = New System.Drawing.Point(13, 71)
        Me.支出明細.Margin = New System.Windows.Forms.Padding(4)
        Me.支出明細.Name = "支出明細"
        Me.支出明細.Size = New System.Drawing.Size(424, 50)
        Me.支出明細.TabIndex = 8
        Me.支出明細.Text = "支出明細"
        Me.支出明細.UseVisualStyleBackColor = True
        '
        '収入T
        '
        Me.収入T.Enabled = False
        Me.収入T.Location = New System.Drawing.Point(8, 22)
        Me.収入T.Margin = New System.Windows.Forms.Padding(4)
        Me.収入T.Name = "収入T"
        Me.収入T.Size = New System.Drawing.Size(127, 22)
        Me.収入T.TabIndex = 10
        Me.収入T.Text = "収入："
        '
        '支出T
        '
        Me.支出T.Enabled = False
        Me.支出T.Location = New System.Drawing.Point(144, 22)
        Me.支出T.Margin = New System.Windows.Forms.Padding(4)
        Me.支出T.Name = "支出T"
        Me.支出T.Size = New System.Drawing.Size(127, 22)
        Me.支出T.TabIndex = 11
        Me.支出T.Text = "支出："
        '
        '残高
        '
        Me.残高.Enabled = False
        Me.残高.Location = New System.Drawing.Point(280, 22)
        Me.残高.Margin = New System.Windows.Forms.Padding(4)
        Me.残高.Name = "残高"
        Me.残高.Size = New System.Drawing.Size(125, 22)
        Me.残高.TabIndex = 12
        Me.残高.Text = "残高："
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.収入T)
        Me.GroupBox1.Controls.Add(Me.残高)
        Me.GroupBox1.Controls.Add(Me.支出T)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 141)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(424, 62)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "合計"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.収入B)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.支出B)
        Me.Panel1.Controls.Add(Me.支出明細)
        Me.Panel1.Controls.Add(Me.固定支出)
        Me.Panel1.Location = New System.Drawing.Point(16, 88)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(454, 222)
        Me.Panel1.TabIndex = 10
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(489, 328)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.月)
        Me.Controls.Add(Me.年)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "山田の家計簿"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 家計簿作成IToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 家計簿削除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 終了XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 年 As System.Windows.Forms.ComboBox
    Friend WithEvents 月 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents 収入B As System.Windows.Forms.Button
    Friend WithEvents 支出B As System.Windows.Forms.Button
    Friend WithEvents 固定支出 As System.Windows.Forms.Button
    Friend WithEvents 支出明細 As System.Windows.Forms.Button
    Friend WithEvents 収入T As System.Windows.Forms.TextBox
    Friend WithEvents 支出T As System.Windows.Forms.TextBox
    Friend WithEvents 残高 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
