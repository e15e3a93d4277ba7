Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Creates one month's budget book: its DateTable row and a row of zeros in TotalTable,
''' ExpenditureTable and FixExpenditureTable. The main window's year list is rebuilt on close.
''' </summary>
Public Class frmHouseInsert

    ''' <summary>
    ''' Set to 1 only after all four inserts of 家計簿作成_Click succeed, and never reset, so one
    ''' successful creation is enough for the close handler to rebuild the main window even if later
    ''' attempts fail.
    ''' </summary>
    Dim intInsertCheck As Integer = 0 '家計簿を作成したか

    '閉じたときの処理
    Private Sub frmHouseInsert_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Closing without having created a book leaves the main window's lists and buttons exactly
        ' as they were.
        If intInsertCheck = 1 Then

            Cursor.Current = Cursors.WaitCursor

            Dim cn As New SqlCeConnection
            Try

                ' The main window goes back to no month chosen: both lists are emptied and the
                ' four month buttons are disabled, and this handler leaves them disabled and 月
                ' empty.
                frmMainX.年.Items.Clear()
                frmMainX.月.Items.Clear()
                frmMainX.収入B.Enabled = False
                frmMainX.支出B.Enabled = False
                frmMainX.固定支出.Enabled = False
                frmMainX.支出明細.Enabled = False

                cn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
                cn.Open()

                ' Line1 is the fixed-length "yyyyMM" key, so sorting it as text sorts months by
                ' date and keeps each year's rows next to each other.
                Dim Command As New SqlCeCommand("SELECT * FROM DateTable ORDER BY Line1", cn)
                Dim Reader As SqlCeDataReader = Command.ExecuteReader()
                Dim strYear As String = Nothing

                ' Each year is added once, as in frmHouseDelete.
                Do While Reader.Read()
                    ' Comparing with the previous row only works because of the ORDER BY: keys
                    ' 202512, 202603 and 202604 add 2025 and then 2026 once.
                    If strYear = Nothing OrElse strYear <> Reader.GetString(1) Then
                        strYear = Reader.GetString(1)
                        frmMainX.年.Items.Add(strYear)
                    End If
                Loop

                cn.Close()
                cn.Dispose()

                ' DateTable now holds at least the new month, so deleting and choosing a year
                ' become possible.
                frmMainX.家計簿削除DToolStripMenuItem.Enabled = True
                frmMainX.年.Enabled = True
                frmMainX.月.Enabled = True

            Catch ex As Exception

                ' On failure the main window stays cleared and disabled; the error is appended to
                ' logu.txt and shown.
                cn.Dispose()
                WriteLog("[家計簿作成1]", ex)

            End Try

            Cursor.Current = Cursors.Default

        End If

    End Sub

    '表示時
    Private Sub frmHouseInsert_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        年.Text = CStr(Date.Now.Year)
        月.Text = CStr(Date.Now.Month)

    End Sub

    '家計簿作成
    Private Sub 家計簿作成_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 家計簿作成.Click

        ' The completion message is shown after the Try, so it appears neither on the
        ' duplicate-month exit nor after an exception.
        Dim blnSuccess As Boolean = False

        Cursor.Current = Cursors.WaitCursor

        Dim cn As New SqlCeConnection
        Try

            ' The month key is the year followed by the month padded to two digits: 2026 and 3 give
            ' "202603". DateTable keeps the month without a leading zero, as 月 lists it.
            Dim strMonth As String = CStr(CInt(月.Text))
            Dim strKey As String = 年.Text & strMonth.PadLeft(2, "0"c)

            cn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            cn.Open()

            Dim Command As New SqlCeCommand("SELECT * FROM DateTable WHERE Line1=@Line1", cn)
            Command.Parameters.AddWithValue("@Line1", strKey)

            ' A month that already has a book is not made twice.
            If Command.ExecuteReader().Read() Then
                ' Leaves without setting intInsertCheck, so an attempt that only hit an existing
                ' month does not rebuild the main window.
                cn.Close()
                cn.Dispose()
                Cursor.Current = Cursors.Default
                MsgBox("家計簿「" & strKey & "」は既に作成されています。", MsgBoxStyle.Exclamation, "メッセージ")
                Exit Sub
            End If

            ' DateTable holds the key, the year as typed and the month without its zero, such as
            ' "202603", "2026" and "3".
            Command = New SqlCeCommand("INSERT INTO DateTable(Line1,Line2,Line3) VALUES(@Line1,@Line2,@Line3)", cn)
            Command.Parameters.AddWithValue("@Line1", strKey)
            Command.Parameters.AddWithValue("@Line2", 年.Text)
            Command.Parameters.AddWithValue("@Line3", strMonth)
            Command.ExecuteNonQuery()

            ' Positional insert: after the key come income, detail total, fixed total and balance,
            ' all the text "0", because the forms read these columns with GetString and convert
            ' them.
            Command = New SqlCeCommand("INSERT INTO TotalTable VALUES(@Line1,@Zero,@Zero,@Zero,@Zero)", cn)
            Command.Parameters.AddWithValue("@Line1", strKey)
            Command.Parameters.AddWithValue("@Zero", "0")
            Command.ExecuteNonQuery()

            ' Key followed by the eight category sums Line2 to Line9 that frmExpenditureDetails
            ' overwrites on close.
            Command = New SqlCeCommand("INSERT INTO ExpenditureTable VALUES(@Line1,@Zero,@Zero,@Zero,@Zero,@Zero,@Zero,@Zero,@Zero)", cn)
            Command.Parameters.AddWithValue("@Line1", strKey)
            Command.Parameters.AddWithValue("@Zero", "0")
            Command.ExecuteNonQuery()

            ' Key followed by the ten fixed-expense amounts Line2 to Line11; one @Zero parameter
            ' fills every position.
            Command = New SqlCeCommand("INSERT INTO FixExpenditureTable VALUES(@Line1,@Zero,@Zero,@Zero,@Zero,@Zero,@Zero,@Zero,@Zero,@Zero,@Zero)", cn)
            Command.Parameters.AddWithValue("@Line1", strKey)
            Command.Parameters.AddWithValue("@Zero", "0")
            Command.ExecuteNonQuery()

            cn.Close()
            cn.Dispose()

            ' Only reached once all four rows exist.
            intInsertCheck = 1
            blnSuccess = True

        Catch ex As Exception

            cn.Dispose()
            WriteLog("[家計簿作成2]", ex)

        End Try

        Cursor.Current = Cursors.Default

        If blnSuccess Then
            MsgBox("家計簿作成が完了しました。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "メッセージ")
        End If

    End Sub

    ''' <summary>
    ''' Shared by 年 and 月, so sender is whichever box changed.
    ''' </summary>
    Private Sub 年_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 年.TextChanged, 月.TextChanged

        ' Matches any character that is not an ASCII digit. Clearing the box raises this handler
        ' again with "", which passes and recomputes the button state.
        If Regex.IsMatch(DirectCast(sender, TextBox).Text, "[^0-9]+") Then
            DirectCast(sender, TextBox).Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.Information, "メッセージ")
        End If

        ' The button is enabled only for a year of four digits and a month from 1 to 12.
        家計簿作成.Enabled = 年.Text.Length = 4 AndAlso Val(月.Text) >= 1 AndAlso Val(月.Text) <= 12

    End Sub

End Class
