<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFixExpenditure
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.家賃 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.水道 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.電気 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ガス = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.NHK = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.電話 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.新聞 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.携帯電話 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.インターネット = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.スカパーe2 = New System.Windows.Forms.TextBox
        Me.固定支出変更 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "家賃"
        '
        '家賃
        '
        Me.家賃.Location = New System.Drawing.Point(101, 9)
        Me.家賃.MaxLength = 8
        Me.家賃.Name = "家賃"
        Me.家賃.Size = New System.Drawing.Size(120, 22)
        Me.家賃.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "水道"
        '
        '水道
        '
        Me.水道.Location = New System.Drawing.Point(101, 37)
        Me.水道.MaxLength = 8
        Me.水道.Name = "水道"
        Me.水道.Size = New System.Drawing.Size(120, 22)
        Me.水道.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "電気"
        '
        '電気
        '
        Me.電気.Location = New System.Drawing.Point(101, 65)
        Me.電気.MaxLength = 8
        Me.電気.Name = "電気"
        Me.電気.Size = New System.Drawing.Size(120, 22)
        Me.電気.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "ガス"
        '
        'ガス
        '
        Me.ガス.Location = New System.Drawing.Point(101, 93)
        Me.ガス.MaxLength = 8
        Me.ガス.Name = "ガス"
        Me.ガス.Size = New System.Drawing.Size(120, 22)
        Me.ガス.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "NHK"
        '
        'NHK
        '
        Me.NHK.Location = New System.Drawing.Point(101, 121)
        Me.NHK.MaxLength = 8
        Me.NHK.Name = "NHK"
        Me.NHK.Size = New System.Drawing.Size(120, 22)
        Me.NHK.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "電話"
        '
        '電話
        '
        Me.電話.Location = New System.Drawing.Point(101, 149)
        Me.電話.MaxLength = 8
        Me.電話.Name = "電話"
        Me.電話.Size = New System.Drawing.Size(120, 22)
        Me.電話.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 15)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "新聞"
        '
        '新聞
        '
        Me.新聞.Location = New System.Drawing.Point(101, 176)
        Me.新聞.MaxLength = 8
        Me.新聞.Name = "新聞"
        Me.新聞.Size = New System.Drawing.Size(120, 22)
        Me.新聞.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 204)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 15)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "携帯電話"
        '
        '携帯電話
        '
        Me.携帯電話.Location = New System.Drawing.Point(101, 204)
        Me.携帯電話.MaxLength = 8
        Me.携帯電話.Name = "携帯電話"
        Me.携帯電話.Size = New System.Drawing.Size(120, 22)
        Me.携帯電話.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 232)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 15)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "インターネット"
        '
        'インターネット
        '
        Me.インターネット.Location = New System.Drawing.Point(101, 232)
        Me.インターネット.MaxLength = 8
        Me.インターネット.Name = "インターネット"
        Me.インターネット.Size = New System.Drawing.Size(120, 22)
        Me.インターネット.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 260)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 15)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "スカパーe2"
        '
        'スカパーe2
        '
        Me.スカパーe2.Location = New System.Drawing.Point(101, 260)
        Me.スカパーe2.MaxLength = 8
        Me.スカパーe2.Name = "スカパーe2"
        Me.スカパーe2.Size = New System.Drawing.Size(120, 22)
        Me.スカパーe2.TabIndex = 19
        '
        '固定支出変更
        '
        Me.固定支出変更.Enabled = False
        Me.固定支出変更.Location = New System.Drawing.Point(227, 9)
        Me.固定支出変更.Name = "固定支出変更"
        Me.固定支出変更.Size = New System.Drawing.Size(117, 272)
        Me.固定支出変更.TabIndex = 20
        Me.固定支出変更.Text = "固定支出変更"
        Me.固定支出変更.UseVisualStyleBackColor = True
        '
        'frmFixExpenditure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(353, 293)
        Me.Controls.Add(Me.固定支出変更)
        Me.Controls.Add(Me.スカパーe2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.インターネット)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.携帯電話)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.新聞)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.電話)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NHK)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ガス)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.電気)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.水道)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.家賃)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmFixExpenditure"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "固定支出"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents 家賃 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents 水道 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents 電気 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ガス As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NHK As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents 電話 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents 新聞 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents 携帯電話 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents インターネット As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents スカパーe2 As System.Windows.Forms.TextBox
    Friend WithEvents 固定支出変更 As System.Windows.Forms.Button
End Class
