' Main window of a household-account program kept in a SQL Server Compact file, Database1.sdf,
' which sits in the working directory. On load, the distinct years from DateTable fill the 年 list.
' Picking a year fills 月 with that year's months. Picking a month reads one TotalTable row and
' shows its income, expenditure and balance. The other handlers open modal dialogs, and every
' database failure is appended to logu.txt and then shown in a message box.
Imports System.Data.SqlServerCe
Imports System.IO

Public Class frmMain

    ''' <summary>
    ''' Shared by every Catch block: it is opened, written and closed within a single handler, so it
    ''' never stays open between events.
    ''' </summary>
    Dim TextFile As StreamWriter

    ''' <summary>
    ''' Fills the year list and enables the delete menu, 年 and 月 only when at least one year was
    ''' found, so a new database leaves them in the state the designer set.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        ' データベースを開く
        Dim cnn As New SqlCeConnection()
        Try

            Dim cmd As SqlCeCommand
            Dim rdr As SqlCeDataReader
            ' GetFullPath resolves the relative name against the process's current directory, not
            ' the executable's folder.
            Dim db As String = Path.GetFullPath("./Database1.sdf")

            cnn.ConnectionString = "Data Source=" & db & ";"

            ' データベースに接続する
            cnn.Open()
            ' Rows come back sorted by Line1, so the same year values sit next to each other, and
            ' the loop below relies on that to skip repeats.
            cmd = New SqlCeCommand("SELECT * FROM DateTable ORDER BY Line1", cnn)
            rdr = cmd.ExecuteReader()
            Dim StrYear As String = Nothing

            Do While rdr.Read()

                ' A year is added only when it differs from the one just before it. For example,
                ' rows with column 1 values A, A, B give the items A and B. Unsorted input could
                ' repeat a year.
                If StrYear = Nothing Then

                    StrYear = rdr.GetString(1)
                    年.Items.Add(StrYear)

                ElseIf StrYear <> rdr.GetString(1) Then

                    StrYear = rdr.GetString(1)
                    年.Items.Add(StrYear)

                End If

            Loop

            cnn.Close()
            cnn.Dispose()

            ' Menu and lists stay as they were when DateTable yields no rows.
            If 年.Items.Count <> 0 Then

                家計簿削除DToolStripMenuItem.Enabled = True
                年.Enabled = True
                月.Enabled = True

            End If

        Catch ex As Exception

            ' Releases the connection when the exception came before the Close above.
            cnn.Dispose()

            ' 例外が発生した時に、例外を処理する
            If File.Exists(Path.GetFullPath("./logu.txt")) = True Then

                ' 例外が発生した時に、例外を処理する
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                ' Each failure writes two lines: the current time with a tag that names the
                ' handler ([家計簿1] here, 2 and 3 in the others), then the exception text.
                TextFile.WriteLine(Date.Now.ToString & "[家計簿1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            Else

                ' ファイルを作成して開いたファイルを閉じる
                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                ' The new empty file is closed right away, so the append below can reopen it the
                ' same way as in the branch where it already exists.
                TextFile.Close()

                ' 例外が発生した時に、例外を処理する
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[家計簿1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If

            ' Shown after logging, so the log entry is written even if the user leaves the box
            ' open.
            MsgBox(ex.Message, MessageBoxIcon.Exclamation + MessageBoxButtons.OK, "メッセージ")

        End Try

        ' Reached on success and on a handled error alike, because the Catch swallows the
        ' exception.
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Each dialog handler stores this form in frmMainX before showing it, then blocks in
    ''' ShowDialog until the dialog closes.
    ''' </summary>
    Private Sub 家計簿作成IToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 家計簿作成IToolStripMenuItem.Click

        ' インスタンス化
        Dim u As New frmHouseInsert

        ' インスタンス化してフォームを開くときは、ひとつ前のフォームを残して開く
        frmMainX = Me

        ' インスタンス化してフォームを開く
        u.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        u.Dispose()

    End Sub

    Private Sub 家計簿削除DToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 家計簿削除DToolStripMenuItem.Click

        ' インスタンス化
        Dim u As New frmHouseDelete

        ' インスタンス化してフォームを開くときは、ひとつ前のフォームを残して開く
        frmMainX = Me

        ' インスタンス化してフォームを開く
        u.ShowDialog()
        u.Dispose()

    End Sub

    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click

        ' 終了
        Me.Close()

    End Sub

    ''' <summary>
    ''' Unlike the other dialogs, this one does not set frmMainX.
    ''' </summary>
    Private Sub バージョン情報VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報VToolStripMenuItem.Click

        ' インスタンス化
        Dim u As New frmVersion

        ' インスタンス化してフォームを開く
        u.ShowDialog()
        u.Dispose()

    End Sub

    Private Sub 収入B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 収入B.Click

        ' インスタンス化
        Dim u As New frmIncome

        ' インスタンス化してフォームを開くときは、ひとつ前のフォームを残して開く
        frmMainX = Me

        ' インスタンス化してフォームを開く
        u.ShowDialog()
        u.Dispose()

    End Sub

    Private Sub 支出B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 支出B.Click

        ' インスタンス化
        Dim u As New frmExpenditure

        ' インスタンス化してフォームを開くときは、ひとつ前のフォームを残して開く
        frmMainX = Me

        ' インスタンス化してフォームを開く
        u.ShowDialog()
        u.Dispose()

    End Sub

    Private Sub 固定支出_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 固定支出.Click

        ' インスタンス化
        Dim u As New frmFixExpenditure

        ' インスタンス化してフォームを開くときは、ひとつ前のフォームを残して開く
        frmMainX = Me

        ' インスタンス化してフォームを開く
        u.ShowDialog()
        u.Dispose()

    End Sub

    Private Sub 支出明細_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 支出明細.Click

        ' インスタンス化
        Dim u As New frmExpenditureDetails

        ' インスタンス化してフォームを開くときは、ひとつ前のフォームを残して開く
        frmMainX = Me

        ' インスタンス化してフォームを開く
        u.ShowDialog()
        u.Dispose()

    End Sub

    ''' <summary>
    ''' Runs whenever the year changes. It rebuilds 月 for the new year and puts the screen back into
    ''' a no-month state.
    ''' </summary>
    Private Sub 年_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 年.SelectedIndexChanged

        Cursor.Current = Cursors.WaitCursor

        Dim cnn As New SqlCeConnection()
        Try

            月.Items.Clear()

            ' Clearing 月 first keeps months of the previous year out of the list, even when the
            ' query then fails.
            Dim cmd As SqlCeCommand
            Dim rdr As SqlCeDataReader
            Dim db As String = Path.GetFullPath("./Database1.sdf")

            cnn.ConnectionString = "Data Source=" & db & ";"

            ' データベースに接続する
            cnn.Open()

            ' The year is passed as a parameter, trimmed, and matched against Line2. Column 2 of
            ' each row becomes one month entry, in Line1 order.
            cmd = New SqlCeCommand("SELECT * FROM DateTable WHERE Line2=@Line2 ORDER BY Line1", cnn)
            cmd.Parameters.AddWithValue("@Line2", 年.Text.Trim)
            rdr = cmd.ExecuteReader()

            Do While rdr.Read()

                月.Items.Add(rdr.GetString(2))

            Loop

            ' After a successful reload no month is selected, so the four buttons are disabled and
            ' the labels lose their figures until 月 changes.
            cnn.Close()
            cnn.Dispose()

            収入B.Enabled = False
            支出B.Enabled = False
            固定支出.Enabled = False
            支出明細.Enabled = False

            収入T.Text = "収入："
            支出T.Text = "支出："
            残高.Text = "残高："

        Catch ex As Exception

            cnn.Dispose()

            ' 例外が発生した時に、例外を処理する
            If File.Exists(Path.GetFullPath("./logu.txt")) = True Then

                ' 例外が発生した時に、例外を処理する
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[家計簿2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            Else

                ' ファイルを作成して開いたファイルを閉じる
                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()

                ' 例外が発生した時に、例外を処理する
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[家計簿2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If

            MsgBox(ex.Message, MessageBoxIcon.Exclamation + MessageBoxButtons.OK, "メッセージ")

        End Try

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows the totals for the chosen year and month, and enables the buttons that work on that
    ''' month.
    ''' </summary>
    Private Sub 月_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 月.SelectedIndexChanged

        Cursor.Current = Cursors.WaitCursor

        ' データベースを開く
        Dim cnn As New SqlCeConnection()
        Try

            Dim cmd As SqlCeCommand
            Dim rdr As SqlCeDataReader
            Dim db As String = Path.GetFullPath("./Database1.sdf")

            cnn.ConnectionString = "Data Source=" & db & ";"

            ' データベースに接続する
            cnn.Open()

            cmd = New SqlCeCommand("SELECT * FROM TotalTable WHERE Line1=@Line1", cnn)
            ' The key is the trimmed year text followed by the month padded to two digits, so a
            ' month of "3" becomes "03" after the year.
            cmd.Parameters.AddWithValue("@Line1", 年.Text.Trim & 月.Text.PadLeft(2, "0"c))
            rdr = cmd.ExecuteReader()

            ' If no TotalTable row matches, these fields stay 0, so no figures of the month picked
            ' before are shown.
            intIncomeTotal = 0
            intExpenditureTotal = 0
            intBalance = 0

            ' If several rows share the key, the values of the last row read are the ones kept.
            Do While rdr.Read()

                intIncomeTotal = Int(rdr.GetString(1))
                ' In Visual Basic, + between a String and a number adds numerically, so column 2
                ' "1200" and column 3 "300" give 1500. Int then truncates any fraction downward.
                intExpenditureTotal = Int(rdr.GetString(2) + Int(rdr.GetString(3)))
                intBalance = Int(rdr.GetString(4))

            Loop

            cnn.Close()
            cnn.Dispose()

            収入B.Enabled = True
            支出B.Enabled = True
            固定支出.Enabled = True
            支出明細.Enabled = True

            収入T.Text = "収入：" & intIncomeTotal
            支出T.Text = "支出：" & intExpenditureTotal
            残高.Text = "残高：" & intBalance

        Catch ex As Exception

            cnn.Dispose()

            ' 例外が発生した時に、例外を処理する
            If File.Exists(Path.GetFullPath("./logu.txt")) = True Then

                ' 例外が発生した時に、例外を処理する
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[家計簿3]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            Else

                ' ファイルを作成して開いたファイルを閉じる
                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()

                ' 例外が発生した時に、例外を処理する
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[家計簿3]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()

            End If

            MsgBox(ex.Message, MessageBoxIcon.Exclamation + MessageBoxButtons.OK, "メッセージ")

        End Try

        ' The cursor is restored after both the success path and a logged error.
        Cursor.Current = Cursors.Default

    End Sub

End Class
