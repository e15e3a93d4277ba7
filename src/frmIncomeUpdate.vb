Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Changes the income selected in frmIncomeX.収入テーブル. On close after a change it rebuilds that
''' list, recomputes the income total and balance, and saves them to TotalTable.
''' </summary>
Public Class frmIncomeUpdate

    ''' <summary>
    ''' Set by 収入変更_Click only after the UPDATE succeeds; the close handler does nothing while it is
    ''' 0.
    ''' </summary>
    Dim intUpdateCheck As Integer = 0                   'データが変更されたか判定 0:変更無し 1:変更あり

    Private Sub frmIncomeUpdate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' A dialog closed without a saved change leaves the income list and totals untouched.
        If intUpdateCheck = 1 Then
            Cursor.Current = Cursors.WaitCursor

            Dim sqlCon As New SqlCeConnection
            Try
                'ListView更新
                frmIncomeX.収入テーブル.Items.Clear()
                ' The list is about to be rebuilt with no row selected, so change and delete must
                ' not act on a stale selection.
                frmIncomeX.収入変更.Enabled = False
                frmIncomeX.収入削除.Enabled = False

                sqlCon.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
                sqlCon.Open()

                ' All income rows of the open month, keyed by the "yyyyMM" value in strHouseDate.
                Dim sqlCmd As New SqlCeCommand("SELECT * FROM IncomeTable WHERE Line1=@Line1", sqlCon)
                sqlCmd.Parameters.AddWithValue("@Line1", strHouseDate)
                Dim drSqlDr As SqlCeDataReader = sqlCmd.ExecuteReader

                ' The total is rebuilt from every row rather than adjusted by the difference, so
                ' it also matches after any earlier change.
                intIncomeTotal = 0

                While drSqlDr.Read
                    Dim lvwItemX As New ListViewItem
                    ' Column 1 is the content, column 2 the amount as text and column 3 the
                    ' numeric ID, which becomes sub-item 2 and is what 収入変更_Click uses to find the
                    ' row.
                    lvwItemX.Text = drSqlDr.GetString(1)
                    lvwItemX.SubItems.Add(drSqlDr.GetString(2))
                    lvwItemX.SubItems.Add(drSqlDr.GetInt64(3).ToString)
                    frmIncomeX.収入テーブル.Items.Add(lvwItemX)

                    intIncomeTotal = intIncomeTotal + Int(drSqlDr.GetString(2))
                End While

                ' Uses the expenditure total already held in Module1: income 200000 and
                ' expenditure 93000 give a balance of 107000.
                intBalance = intIncomeTotal - intExpenditureTotal

                'TotalTable更新
                sqlCmd = New SqlCeCommand("UPDATE TotalTable SET Line2=@Line2,Line5=@Line5 WHERE Line1=@Line1", sqlCon)
                ' Stored as text like every other TotalTable value.
                sqlCmd.Parameters.AddWithValue("@Line2", CStr(intIncomeTotal))
                sqlCmd.Parameters.AddWithValue("@Line5", CStr(intBalance))
                sqlCmd.Parameters.AddWithValue("@Line1", strHouseDate)
                sqlCmd.ExecuteNonQuery()

                sqlCon.Close()
                sqlCon.Dispose()

            Catch ex As Exception
                ' If the read or update fails, the list stays empty and TotalTable keeps its old
                ' income and balance.
                sqlCon.Dispose()
                WriteLog("[収入変更1]", ex)
            End Try

            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Needs a selected row in frmIncomeX.収入テーブル, because it reads SelectedItems(0).
    ''' </summary>
    Private Sub frmIncomeUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Filling the boxes runs their TextChanged rules, which enable the button.
        内容.Text = frmIncomeX.収入テーブル.SelectedItems(0).Text
        金額.Text = frmIncomeX.収入テーブル.SelectedItems(0).SubItems(1).Text

    End Sub

    Private Sub 収入変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 収入変更.Click
        Cursor.Current = Cursors.WaitCursor

        Dim blnSuccess As Boolean = False

        Dim sqlCon As New SqlCeConnection
        Try
            sqlCon.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            sqlCon.Open()

            ' The row is named by the hidden ID column of the selected income.
            Dim sqlCmd As New SqlCeCommand("UPDATE IncomeTable SET Line2=@Line2,Line3=@Line3 WHERE Line4=@Line4", sqlCon)
            sqlCmd.Parameters.AddWithValue("@Line2", 内容.Text.Trim)
            sqlCmd.Parameters.AddWithValue("@Line3", 金額.Text.Trim)
            ' Sub-item 2 is the ID column filled from IncomeTable's fourth column, so only that
            ' row changes even if two incomes share content and amount.
            sqlCmd.Parameters.AddWithValue("@Line4", frmIncomeX.収入テーブル.SelectedItems(0).SubItems(2).Text)
            sqlCmd.ExecuteNonQuery()

            sqlCon.Close()
            sqlCon.Dispose()

            ' Tells the close handler to rebuild the list and totals.
            intUpdateCheck = 1
            blnSuccess = True

        Catch ex As Exception
            sqlCon.Dispose()
            WriteLog("[収入変更2]", ex)
        End Try

        Cursor.Current = Cursors.Default
        If blnSuccess Then
            MsgBox("収入変更が完了しました。", MsgBoxStyle.OkOnly, "メッセージ")
        End If
    End Sub

    Private Sub 内容_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 内容.KeyPress, 金額.KeyPress
        ' Enter moves focus to the next box instead of being typed, and Handled keeps the key from
        ' reaching the box.
        If e.KeyChar = ControlChars.Cr Then '指定されたキーがリターンの場合
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs for either box, but the digit check always looks at 金額, so a change to 内容 also
    ''' re-checks the amount.
    ''' </summary>
    Private Sub 内容_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 内容.TextChanged, 金額.TextChanged

        ' Only digits are accepted in 金額; anything else clears it.
        If Regex.IsMatch(金額.Text, "[^0-9]+") Then
            金額.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.Information, "メッセージ")
        End If

        ' Either box empty disables the button; Or evaluates both sides, which is harmless here.
        If 内容.Text.Length = 0 Or 金額.Text.Length = 0 Then
            収入変更.Enabled = False
        Else
            収入変更.Enabled = True
        End If
    End Sub
End Class
