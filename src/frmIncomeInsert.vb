' Records income entries for the date in strHouseDate into IncomeTable of a local SQL Server
' Compact database, and refreshes the income screen when this form closes. The register click
' inserts one row and sets intInsertCheck. FormClosed reads that flag, reloads every IncomeTable
' row for the date into frmIncomeX's list, sums the amounts, and writes the income total and
' balance to TotalTable. The text handlers keep the register button disabled until both fields
' hold text. Database failures are appended to logu.txt and shown in a message box.
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text.RegularExpressions

Public Class frmIncomeInsert
    Dim TextFile As StreamWriter                        'ログ書き込み

    ''' <summary>
    ''' Once any insert succeeds this stays 1 for the form's life, so closing still refreshes even
    ''' if later inserts fail.
    ''' </summary>
    Dim intInsertCheck As Integer = 0                   'データが入力されたか判定 0:データ無し 1:データあり

    Private Sub frmIncomeInsert_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' With no successful insert the list and totals are left untouched.
        If intInsertCheck = 1 Then
            Cursor.Current = Cursors.WaitCursor

            Dim sqlCon As New SqlCeConnection
            Try
                'ListView更新
                frmIncomeX.収入テーブル.Items.Clear()
                ' Clearing the list leaves nothing selected, so change and delete are disabled
                ' until the user selects a row again.
                frmIncomeX.収入変更.Enabled = False
                frmIncomeX.収入削除.Enabled = False

                ' The relative path resolves against the current working directory, not the
                ' executable's folder.
                Dim strDatabasePath As String = Path.GetFullPath("./Database1.sdf")
                sqlCon.ConnectionString = "Data Source=" & strDatabasePath & ";"
                sqlCon.Open()

                Dim sqlCmd As New SqlCeCommand("SELECT * FROM IncomeTable WHERE Line1=@Line1", sqlCon)
                sqlCmd.Parameters.AddWithValue("@Line1", strHouseDate)
                Dim drSqlDr As SqlCeDataReader = sqlCmd.ExecuteReader

                ' The total is reset so it counts only the rows read for this date.
                intIncomeTotal = 0

                While drSqlDr.Read
                    Dim lvwItemX As New ListViewItem
                    lvwItemX.Text = drSqlDr.GetString(1)
                    lvwItemX.SubItems.Add(drSqlDr.GetString(2))
                    lvwItemX.SubItems.Add(drSqlDr.GetInt64(3).ToString)
                    frmIncomeX.収入テーブル.Items.Add(lvwItemX)

                    ' Both branches yield the running sum. For example, rows of 1000 and 2500 give
                    ' 3500.
                    If intIncomeTotal = 0 Then
                        intIncomeTotal = Int(drSqlDr.GetString(2))
                    Else
                        intIncomeTotal = intIncomeTotal + Int(drSqlDr.GetString(2))
                    End If

                End While

                ' For example, income 3500 and expenditure 1200 give a balance of 2300.
                intBalance = intIncomeTotal - intExpenditureTotal

                'TotalTable更新
                sqlCmd = New SqlCeCommand("UPDATE TotalTable SET Line2=@Line2,Line5=@Line5 WHERE Line1=@Line1", sqlCon)
                ' Totals are stored as text, so they are converted with CStr before binding.
                sqlCmd.Parameters.AddWithValue("@Line2", CStr(intIncomeTotal))
                sqlCmd.Parameters.AddWithValue("@Line5", CStr(intBalance))
                sqlCmd.Parameters.AddWithValue("@Line1", strHouseDate)
                sqlCmd.ExecuteNonQuery()

                sqlCon.Close()
                sqlCon.Dispose()

            Catch ex As Exception
                ' Dispose releases the connection whichever step threw, including a failure before
                ' Open.
                sqlCon.Dispose()
                If File.Exists(Path.GetFullPath("./logu.txt")) Then
                    TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                    TextFile.WriteLine(Date.Now.ToString & "[収入登録1]")
                    TextFile.WriteLine(ex.Message)
                    TextFile.Close()
                Else
                    ' The empty file is created and closed first so that both branches write the
                    ' entry the same way, by appending.
                    TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                    TextFile.Close()
                    TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                    TextFile.WriteLine(Date.Now.ToString & "[収入登録1]")
                    TextFile.WriteLine(ex.Message)
                    TextFile.Close()
                End If
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
            End Try

            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub frmIncomeInsert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub 収入登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 収入登録.Click
        Cursor.Current = Cursors.WaitCursor

        Dim blnSuccess As Boolean = False

        Dim sqlCon As New SqlCeConnection
        Try
            Dim strDatabasePath As String = Path.GetFullPath("./Database1.sdf")
            sqlCon.ConnectionString = "Data Source=" & strDatabasePath & ";"
            sqlCon.Open()

            Dim sqlCmd As New SqlCeCommand("INSERT INTO IncomeTable(Line1,Line2,Line3) VALUES(@Line1,@Line2,@Line3)", sqlCon)
            ' Each entry is keyed by the current date string, which is the same key FormClosed
            ' uses to reload and total the rows.
            sqlCmd.Parameters.AddWithValue("@Line1", strHouseDate)
            sqlCmd.Parameters.AddWithValue("@Line2", 内容.Text.Trim)
            sqlCmd.Parameters.AddWithValue("@Line3", 金額.Text.Trim)
            sqlCmd.ExecuteNonQuery()

            sqlCon.Close()
            sqlCon.Dispose()

            内容.Text = Nothing
            金額.Text = Nothing

            ' The flag and success state are set only after the row is written and the fields are
            ' cleared.
            intInsertCheck = 1
            blnSuccess = True

        Catch ex As Exception
            sqlCon.Dispose()
            If File.Exists(Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[収入登録2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[収入登録2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        End Try

        Cursor.Current = Cursors.Default
        ' The completion message is shown only after the cursor is restored and the insert
        ' succeeded.
        If blnSuccess Then
            MsgBox("収入登録が完了しました。", MsgBoxStyle.OkOnly, "メッセージ")
        End If
    End Sub

    Private Sub 内容_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 内容.KeyPress
        If e.KeyChar = ControlChars.Cr Then '指定されたキーがリターンの場合
            ' Enter moves focus to the next tab stop, wrapping at the end. Marking it handled
            ' keeps the Enter character out of the textbox.
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub 金額_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 金額.KeyPress
        If e.KeyChar = ControlChars.Cr Then '指定されたキーがリターンの場合
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub 内容_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 内容.TextChanged
        ' Registering requires text in both fields.
        If 内容.Text.Length = 0 Or 金額.Text.Length = 0 Then
            収入登録.Enabled = False
        Else
            収入登録.Enabled = True
        End If
    End Sub

    Private Sub 金額_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 金額.TextChanged

        ' Any non-digit anywhere clears the whole field, so "12a" becomes empty. Assigning the
        ' text raises this handler again with empty text, which disables the button.
        If Regex.IsMatch(金額.Text, "[^0-9]+") Then
            金額.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.Information, "メッセージ")
        End If

        If 内容.Text.Length = 0 Or 金額.Text.Length = 0 Then
            収入登録.Enabled = False
        Else
            収入登録.Enabled = True
        End If
    End Sub
End Class
