<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpenditure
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
        Me.食費 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.外食費 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.住居 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.医療衛生 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.交通通信 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.教養娯楽 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ペット = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.その他 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "食費"
        '
        '食費
        '
        Me.食費.Enabled = False
        Me.食費.Location = New System.Drawing.Point(93, 9)
        Me.食費.MaxLength = 8
        Me.食費.Name = "食費"
        Me.食費.Size = New System.Drawing.Size(120, 22)
        Me.食費.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "外食費"
        '
        '外食費
        '
        Me.外食費.Enabled = False
        Me.外食費.Location = New System.Drawing.Point(93, 37)
        Me.外食費.MaxLength = 8
        Me.外食費.Name = "外食費"
        Me.外食費.Size = New System.Drawing.Size(120, 22)
        Me.外食費.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "住居"
        '
        '住居
        '
        Me.住居.Enabled = False
        Me.住居.Location = New System.Drawing.Point(93, 65)
        Me.住居.MaxLength = 8
        Me.住居.Name = "住居"
        Me.住居.Size = New System.Drawing.Size(120, 22)
        Me.住居.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "医療・衛生"
        '
        '医療衛生
        '
        Me.医療衛生.Enabled = False
        Me.医療衛生.Location = New System.Drawing.Point(93, 93)
        Me.医療衛生.MaxLength = 8
        Me.医療衛生.Name = "医療衛生"
        Me.医療衛生.Size = New System.Drawing.Size(120, 22)
        Me.医療衛生.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "交通・通信"
        '
        '交通通信
        '
        Me.交通通信.Enabled = False
        Me.交通通信.Location = New System.Drawing.Point(93, 121)
        Me.交通通信.MaxLength = 8
        Me.交通通信.Name = "交通通信"
        Me.交通通信.Size = New System.Drawing.Size(120, 22)
        Me.交通通信.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "教養・娯楽"
        '
        '教養娯楽
        '
        Me.教養娯楽.Enabled = False
        Me.教養娯楽.Location = New System.Drawing.Point(93, 149)
        Me.教養娯楽.MaxLength = 8
        Me.教養娯楽.Name = "教養娯楽"
        Me.教養娯楽.Size = New System.Drawing.Size(120, 22)
        Me.教養娯楽.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 177)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 15)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "ペット"
        '
        'ペット
        '
        Me.ペット.Enabled = False
        Me.ペット.Location = New System.Drawing.Point(93, 177)
        Me.ペット.MaxLength = 8
        Me.ペット.Name = "ペット"
        Me.ペット.Size = New System.Drawing.Size(120, 22)
        Me.ペット.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 204)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 15)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "その他"
        '
        'その他
        '
        Me.その他.Enabled = False
        Me.その他.Location = New System.Drawing.Point(93, 204)
        Me.その他.MaxLength = 8
        Me.その他.Name = "その他"
        Me.その他.Size = New System.Drawing.Size(120, 22)
        Me.その他.TabIndex = 15
        '
        'frmExpenditure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(228, 237)
        Me.Controls.Add(Me.その他)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ペット)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.教養娯楽)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.交通通信)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.医療衛生)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.住居)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.外食費)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.食費)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmExpenditure"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "支出"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents 食費 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents 外食費 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents 住居 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents 医療衛生 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents 交通通信 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents 教養娯楽 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ペット As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents その他 As System.Windows.Forms.TextBox
End Class
