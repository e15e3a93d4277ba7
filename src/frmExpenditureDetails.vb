Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' Lists every day of the month with that day's sum of 個数 × 金額 in each of the eight categories,
''' and opens the selected day's lines. On close after a line was added, changed or deleted, it saves
''' the month's category sums to ExpenditureTable and the new totals to TotalTable and the main window.
''' </summary>
Public Class frmExpenditureDetails

    Private Sub frmExpenditureDetails_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If intEditingCheck = 1 Then

            Cursor.Current = Cursors.WaitCursor

            Dim cn As New SqlCeConnection
            Try
                ' Sub-items 1 to 8 of the day rows hold the categories in the order of
                ' ExpenditureDetails1Table to ExpenditureDetails8Table and of ExpenditureTable's
                ' Line2 to Line9.
                Dim intCategory(8) As Integer
                Dim intDetailsTotal As Integer = 0
                Dim intFix As Integer = 0

                For Each Item As ListViewItem In 支出明細テーブル.Items
                    For intTable As Integer = 1 To 8
                        intCategory(intTable) += CInt(Item.SubItems(intTable).Text)
                        intDetailsTotal += CInt(Item.SubItems(intTable).Text)
                    Next
                Next

                cn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
                cn.Open()

                Dim Command As New SqlCeCommand("UPDATE ExpenditureTable SET Line2=@Line2,Line3=@Line3,Line4=@Line4,Line5=@Line5," &
                                                "Line6=@Line6,Line7=@Line7,Line8=@Line8,Line9=@Line9 WHERE Line1=@Line1", cn)
                For intTable As Integer = 1 To 8
                    Command.Parameters.AddWithValue("@Line" & (intTable + 1), CStr(intCategory(intTable)))
                Next
                Command.Parameters.AddWithValue("@Line1", strHouseDate)
                Command.ExecuteNonQuery()

                ' The balance is the income (Line2) less the detail lines (Line3) and the fixed
                ' expenses (Line4).
                Command = New SqlCeCommand("SELECT * FROM TotalTable WHERE Line1=@Line1", cn)
                Command.Parameters.AddWithValue("@Line1", strHouseDate)
                Dim Reader As SqlCeDataReader = Command.ExecuteReader

                While Reader.Read
                    intIncomeTotal = Int(Reader.GetString(1))
                    intFix = Int(Reader.GetString(3))
                End While

                intBalance = intIncomeTotal - intDetailsTotal - intFix

                Command = New SqlCeCommand("UPDATE TotalTable SET Line3=@Line3,Line5=@Line5 WHERE Line1=@Line1", cn)
                Command.Parameters.AddWithValue("@Line3", CStr(intDetailsTotal))
                Command.Parameters.AddWithValue("@Line5", CStr(intBalance))
                Command.Parameters.AddWithValue("@Line1", strHouseDate)
                Command.ExecuteNonQuery()

                cn.Close()
                cn.Dispose()

                intExpenditureTotal = intDetailsTotal + intFix

                frmMainX.収入T.Text = "収入：" & intIncomeTotal
                frmMainX.支出T.Text = "支出：" & intExpenditureTotal
                frmMainX.残高.Text = "残高：" & intBalance

            Catch ex As Exception
                cn.Dispose()
                WriteLog("[支出明細2]", ex)
            End Try

            intEditingCheck = 0

            Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub frmExpenditureDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        Me.Text = "支出明細「" & frmMainX.年.Text.Trim & "年" & frmMainX.月.Text.Trim & "月」"

        Dim cn As New SqlCeConnection
        Try
            strHouseDate = frmMainX.年.Text.Trim & frmMainX.月.Text.PadLeft(2, "0"c)

            ' intSum(day, n) is that day's sum of 個数 × 金額 in ExpenditureDetails{n}Table.
            Dim intDays As Integer = Date.DaysInMonth(CInt(frmMainX.年.Text.Trim), CInt(frmMainX.月.Text.Trim))
            Dim intSum(intDays, 8) As Integer

            cn.ConnectionString = "Data Source=" & Path.GetFullPath("./Database1.sdf") & ";"
            cn.Open()

            For intTable As Integer = 1 To 8
                Dim Command As New SqlCeCommand("SELECT * FROM ExpenditureDetails" & intTable & "Table WHERE Line1=@Line1", cn)
                Command.Parameters.AddWithValue("@Line1", strHouseDate)
                Dim Reader As SqlCeDataReader = Command.ExecuteReader

                While Reader.Read
                    intSum(CInt(Reader.GetString(1)), intTable) += Int(Reader.GetString(3)) * Int(Reader.GetString(4))
                End While
            Next

            cn.Close()
            cn.Dispose()

            ' One row a day from day 1, so day d is row d - 1, as frmExpenditureDetails2 expects.
            For intDay As Integer = 1 To intDays
                Dim Item As New ListViewItem(CStr(intDay))
                For intTable As Integer = 1 To 8
                    Item.SubItems.Add(CStr(intSum(intDay, intTable)))
                Next
                支出明細テーブル.Items.Add(Item)
            Next

        Catch ex As Exception
            cn.Dispose()
            WriteLog("[支出明細1]", ex)
        End Try

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub 日別明細_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 日別明細.Click

        Dim f As New frmExpenditureDetails2
        frmExpenditureDetailsX = Me
        f.ShowDialog()
        f.Dispose()

    End Sub

    Private Sub 支出明細テーブル_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 支出明細テーブル.SelectedIndexChanged

        日別明細.Enabled = (支出明細テーブル.SelectedItems.Count <> 0)

    End Sub

End Class
