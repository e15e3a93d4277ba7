' Loads one month's expenditure figures into eight category text boxes when the form opens,
' reading the ExpenditureTable row keyed by frmMainX's year and month from Database1.sdf. Any
' failure is appended to logu.txt and shown in a message box.
Imports System.Data.SqlServerCe
Imports System.IO
Public Class frmExpenditure
    ''' <summary>
    ''' Log writer, closed after each error entry.
    ''' </summary>
    Private TextFile As StreamWriter

    Private Sub frmExpenditure_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim cmd As SqlCeCommand
        Dim dtcon As SqlCeConnection
        Dim dr As SqlCeDataReader
        Dim STRDB As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.Text = "支出「" & frmMainX.年.Text.Trim & "年" & frmMainX.月.Text.Trim & "月」"

        Try
            '接続文字列の設定
            dtcon = New SqlCeConnection
            ' Resolved against the current working directory.
            STRDB = System.IO.Path.GetFullPath("./Database1.sdf")
            dtcon.ConnectionString = "Data Source=" & STRDB & ";"
            dtcon.Open()
            'レコードの取得
            cmd = New SqlCeCommand("SELECT * FROM ExpenditureTable WHERE Line1=@Line1", dtcon)
            ' Key is the trimmed year plus a two-digit month, e.g. "2023" and "4" give "202304".
            cmd.Parameters.AddWithValue("@Line1", frmMainX.年.Text.Trim & frmMainX.月.Text.PadLeft(2, "0"c))

            dr = cmd.ExecuteReader

            ' No match leaves the boxes unchanged; with several matches the last row read wins.
            While dr.Read() = True

                食費.Text = dr.GetString(1)
                外食費.Text = dr.GetString(2)
                住居.Text = dr.GetString(3)
                医療衛生.Text = dr.GetString(4)
                交通通信.Text = dr.GetString(5)
                教養娯楽.Text = dr.GetString(6)
                ペット.Text = dr.GetString(7)
                その他.Text = dr.GetString(8)
            End While

            dtcon.Close()
            dtcon.Dispose()

        Catch Ex As Exception
            If dtcon IsNot Nothing Then dtcon.Dispose()
            ' Either branch appends a timestamp tagged [支出1] and the message; a missing file is
            ' created first.
            If File.Exists(Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString + "[支出1]")
                TextFile.WriteLine(Ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString + "[支出1]")
                TextFile.WriteLine(Ex.Message)
                TextFile.Close()
            End If
            MsgBox(Ex.Message, MsgBoxStyle.Exclamation + vbOKOnly, "メッセージ")

        End Try

        ' Reached after success or a handled error.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
End Class
