' Shows one month's income rows from a local SQL Server Compact database in a list view and lets
' the user add, change or delete them. Load builds a month key from the main form's year and month
' boxes, fills the list and keeps the key in strHouseDate. Deletion reuses that key to reload the
' list, recompute intIncomeTotal and intBalance, and write them to TotalTable. Closing the form
' copies the shared totals into the main form's labels, and each caught error is appended to a log
' file in the working directory.
Imports System.IO
Imports System.Data.SqlServerCe
Public Class frmIncome

    ''' <summary>
    ''' Shared writer for the error log; each Catch block opens, writes and closes it, so no file
    ''' stays open between calls.
    ''' </summary>
    Dim TextFile As StreamWriter


    ''' <summary>
    ''' Reads the shared totals as they stand at close, so a total changed by a delete here reaches
    ''' the main form's 収入, 支出 and 残高 labels.
    ''' </summary>
    Private Sub frmIncome_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Cursor.Current = Cursors.WaitCursor
        frmMainX.収入T.Text = "収入：" & intIncomeTotal
        frmMainX.支出T.Text = "支出：" & intExpenditureTotal
        frmMainX.残高.Text = "残高：" & intBalance
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub frmIncome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor

        '形式のタイトルをセットす
        Me.Text = "収入「" & frmMainX.年.Text.Trim & "年" & frmMainX.月.Text.Trim & "月」"

        ' Declared outside Try so the Catch block can dispose it.
        Dim cn As New SqlCeConnection
        Try
            'データーベースに接続-開く
            ' The path resolves against the current working directory.
            Dim mdb As String = System.IO.Path.GetFullPath("./Database1.sdf")
            cn.ConnectionString = "Data Source=" + mdb + ";"
            cn.Open()

            Dim Command As New SqlCeCommand("SELECT * FROM IncomeTable WHERE Line1=@Line1", cn)
            ' The key is the trimmed year followed by the month padded to two digits, so month "3"
            ' becomes "03" after the year.
            Command.Parameters.AddWithValue("@Line1", frmMainX.年.Text.Trim & frmMainX.月.Text.PadLeft(2, "0"))
            Dim Reader As SqlCeDataReader

            Reader = Command.ExecuteReader

            While Reader.Read

                Dim Item As System.Windows.Forms.ListViewItem
                Item = New ListViewItem

                ' Columns 1 and 2 are read as strings and column 3 as a 64-bit integer; a
                ' different type there raises an error that jumps to Catch and leaves the list
                ' partly filled.
                Item.Text = Reader.GetString(1)
                Item.SubItems.Add(Reader.GetString(2))
                Item.SubItems.Add(Reader.GetInt64(3).ToString)


                収入テーブル.Items.Add(Item)

            End While

            'データベース-閉じる
            cn.Close()
            cn.Dispose()

            ' Assigned only after a successful read, so a failed load leaves strHouseDate
            ' unchanged.
            strHouseDate = frmMainX.年.Text.Trim & frmMainX.月.Text.PadLeft(2, "0")

        Catch ex As Exception

            cn.Dispose()

            ' An existing log is appended to; otherwise it is created, closed and reopened for
            ' appending, so both branches write the same lines. The tag [収入1] marks load failures
            ' and [収入2] marks delete failures.
            If File.Exists(System.IO.Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[収入1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[収入1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")


        End Try

        Cursor.Current = Cursors.Default

    End Sub


    Private Sub 収入登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 収入登録.Click

        Dim f As New frmIncomeInsert
        ' Sets the shared frmIncomeX to this form before the dialog opens; Dispose is needed
        ' because a form shown with ShowDialog is only hidden when it closes.
        frmIncomeX = Me
        f.ShowDialog()
        f.Dispose()

    End Sub

    Private Sub 収入変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 収入変更.Click

        Dim f As New frmIncomeUpdate
        frmIncomeX = Me
        f.ShowDialog()
        f.Dispose()

    End Sub

    Private Sub 収入削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 収入削除.Click

        Cursor.Current = Cursors.WaitCursor

        Dim blnSuccess As Boolean = False
        Dim cn As New SqlCeConnection
        Try

            Dim ans As String = Nothing

            ' Yes falls through to the delete; No returns before any connection is opened.
            ans = MsgBox(収入テーブル.SelectedItems(0).Text & "を削除してもよろしいですか？", MsgBoxStyle.YesNo, "メッセージ")

            If ans = vbYes Then

            ElseIf ans = vbNo Then
                Exit Sub
            End If

            '削除

            'データーベースに接続-開く
            Dim mdb As String = System.IO.Path.GetFullPath("./Database1.sdf")
            cn.ConnectionString = "Data Source=" + mdb + ";"
            cn.Open()

            Dim Command As New SqlCeCommand("DELETE FROM IncomeTable  WHERE Line4=@Line4", cn)
            ' Deletes every row whose Line4 equals the selected item's third column, which the
            ' load filled from column 3.
            Command.Parameters.AddWithValue("@Line4", 収入テーブル.SelectedItems(0).SubItems(2).Text)

            Command.ExecuteNonQuery()
            cn.Close()

            収入テーブル.Items.Clear()

            cn.ConnectionString = "Data Source=" + mdb + ";"
            cn.Open()

            Command = New SqlCeCommand("SELECT * FROM IncomeTable WHERE Line1=@Line1", cn)
            ' Uses the key saved at load, so the reload matches the month that was shown.
            Command.Parameters.AddWithValue("@Line1", strHouseDate)
            Dim Reader As SqlCeDataReader
            Reader = Command.ExecuteReader


            intIncomeTotal = 0

            While Reader.Read

                Dim Item As System.Windows.Forms.ListViewItem
                Item = New ListViewItem

                Item.Text = Reader.GetString(1)
                Item.SubItems.Add(Reader.GetString(2))
                Item.SubItems.Add(Reader.GetInt64(3).ToString)


                収入テーブル.Items.Add(Item)

                ' Int converts each column 2 string and rounds down; rows "1200" and "800" give
                ' 2000. With no rows left the total stays 0.
                If intIncomeTotal = 0 Then
                    intIncomeTotal = Int(Reader.GetString(2))
                Else
                    intIncomeTotal += Int(Reader.GetString(2))
                End If


            End While

            ' With income 2000 and expenditure 1500 the balance is 500.
            intBalance = intIncomeTotal - intExpenditureTotal


            ' Both values are written as strings to the TotalTable row for the same month key.
            Command = New SqlCeCommand("UPDATE TotalTable SET Line2=@Line2,Line5=@Line5 WHERE Line1=@Line1", cn)
            Command.Parameters.AddWithValue("@Line2", CStr(intIncomeTotal))
            Command.Parameters.AddWithValue("@Line5", CStr(intBalance))
            Command.Parameters.AddWithValue("@Line1", strHouseDate)
            Command.ExecuteNonQuery()

            cn.Close()
            cn.Dispose()

            収入変更.Enabled = False
            収入削除.Enabled = False
            ' Set last, so the success message appears only when every step above finished.
            blnSuccess = True

        Catch ex As Exception

            cn.Dispose()

            If File.Exists(System.IO.Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[収入2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[収入2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")


        End Try

        Cursor.Current = Cursors.Default

        If blnSuccess Then
            MsgBox("収入削除が完了しました。", MsgBoxStyle.OkOnly, "メッセージ")
        End If

    End Sub

    Private Sub 収入テーブル_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 収入テーブル.SelectedIndexChanged

        ' Change and delete need a selected row, so they are enabled only while one exists.
        If 収入テーブル.SelectedItems.Count = 0 Then
            収入変更.Enabled = False
            収入削除.Enabled = False
        Else
            収入変更.Enabled = True
            収入削除.Enabled = True
        End If

    End Sub
End Class
