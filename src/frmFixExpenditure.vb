' Edits the ten fixed monthly expenditure amounts for the year and month shown on frmMainX, stored
' in a SQL Server Compact file resolved from the working directory. On load, the
' FixExpenditureTable row keyed by the trimmed year text plus the two-digit month is copied into
' ten text boxes. The change button writes the boxes back to that row, then recomputes the
' expenditure total and balance for the same key in TotalTable. FormClosed pushes the shared
' totals intIncomeTotal, intExpenditureTotal and intBalance to frmMainX only after a change has
' succeeded. Every box accepts digits only, and the change button stays disabled while any of the
' ten is empty.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Data.SqlServerCe

Public Class frmFixExpenditure

    ''' <summary>
    ''' Reused by both database handlers' catch blocks to append error entries to logu.txt. Each use
    ''' opens the writer and closes it before returning, so nothing stays open between calls.
    ''' </summary>
    Dim TextFile As StreamWriter
    '更新チェック
    Dim intUpdateCheck As Integer = 0

    ''' <summary>
    ''' Copies the shared totals into the frmMainX labels only when intUpdateCheck was set by a
    ''' successful change. The flag is never reset, so one success earlier in the form's life is
    ''' enough. Closing without a change leaves the main form's labels as they were.
    ''' </summary>
    Private Sub frmFixExpenditure_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If intUpdateCheck = 1 Then
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            frmMainX.収入T.Text = "収入：" & intIncomeTotal
            frmMainX.支出T.Text = "支出：" & intExpenditureTotal
            frmMainX.残高.Text = "残高：" & intBalance
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Shows the month in the title and fills the ten boxes from FixExpenditureTable. Each Text
    ''' assignment raises that box's TextChanged handler. The last assignment, スカパーe2, re-checks all
    ''' ten boxes, so the button state after loading reflects the stored values. A stored value
    ''' containing a non-digit is cleared and reported during load.
    ''' </summary>
    Private Sub frmFixExpenditure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.Text = "固定支出「" & frmMainX.年.Text.Trim & "年" & frmMainX.月.Text.Trim & "月」"
        Dim SqlConnection As New SqlCeConnection
        Try
            Dim SqlCommand As SqlCeCommand
            Dim SqlDR As SqlCeDataReader
            Dim SqlConnectionStr As String
            ' Path.GetFullPath resolves the database against the process's current directory, not
            ' the executable's folder.
            SqlConnectionStr = Path.GetFullPath("./Database1.sdf")
            SqlConnection.ConnectionString = "Data Source=" & SqlConnectionStr & ";"
            SqlConnection.Open()
            SqlCommand = New SqlCeCommand("SELECT * FROM FixExpenditureTable WHERE Line1=@Line1", SqlConnection)
            ' The key is the trimmed year text followed by the month text left-padded with "0" to
            ' two characters. For example, month text "4" becomes "04" and is appended to the
            ' year. A month that is already two characters is used unchanged.
            SqlCommand.Parameters.AddWithValue("@Line1", frmMainX.年.Text.Trim & frmMainX.月.Text.PadLeft(2, "0"))
            SqlDR = SqlCommand.ExecuteReader
            ' Columns 1 to 10 map to the ten boxes in the order they appear on the form. If
            ' several rows share the key, the last one read wins. If none match, the boxes keep
            ' their designer values. GetString throws on a non-string or null column, and the
            ' catch block handles that.
            While SqlDR.Read
                家賃.Text = SqlDR.GetString(1)
                水道.Text = SqlDR.GetString(2)
                電気.Text = SqlDR.GetString(3)
                ガス.Text = SqlDR.GetString(4)
                NHK.Text = SqlDR.GetString(5)
                電話.Text = SqlDR.GetString(6)
                新聞.Text = SqlDR.GetString(7)
                携帯電話.Text = SqlDR.GetString(8)
                インターネット.Text = SqlDR.GetString(9)
                スカパーe2.Text = SqlDR.GetString(10)
            End While
            ' Reached only when every read succeeds. On failure the catch block's Dispose releases
            ' the connection instead.
            SqlConnection.Close()
            SqlConnection.Dispose()
        Catch ex As Exception
            ' Disposing also closes the connection if the failure happened after Open.
            SqlConnection.Dispose()
            ' Each entry is a timestamped line with the tag [固定支出1], followed by the exception
            ' message. The tag tells this handler's failures apart from the change handler's
            ' [固定支出2].
            If File.Exists(Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString() & "[固定支出1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                ' When the log is missing, it is created and closed first, then reopened for
                ' append, so both branches write the same two lines.
                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString() & "[固定支出1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            ' The user sees the same message that was logged. The form stays open with whatever
            ' boxes were filled before the failure.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "メッセージ")
        End Try
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves the ten boxes, then updates TotalTable for the same year and month. blnSuccess and
    ''' intUpdateCheck are set only if every step up to the end of the loop completes. A failure
    ''' part way through can leave the first UPDATE committed while TotalTable is left unchanged.
    ''' </summary>
    Private Sub 固定支出変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 固定支出変更.Click
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim blnSuccess As Boolean = False
        Dim SqlConnection As New SqlCeConnection
        Try
            Dim SqlCommand As SqlCeCommand
            Dim SqlDR As SqlCeDataReader
            Dim SqlConnectionStr As String
            SqlConnectionStr = Path.GetFullPath("./Database1.sdf")
            SqlConnection.ConnectionString = "Data Source=" & SqlConnectionStr & ";"
            SqlConnection.Open()
            ' Only Line2 to Line11 are changed. If no row has this key, nothing is inserted and
            ' the statement affects zero rows without raising an error.
            SqlCommand = New SqlCeCommand("UPDATE FixExpenditureTable SET Line2=@Line2,Line3=@Line3,Line4=@Line4,Line5=@Line5,Line6=@Line6," & _
                                          "Line7=@Line7,Line8=@Line8,Line9=@Line9,Line10=@Line10,Line11=@Line11 WHERE Line1=@Line1", SqlConnection)
            SqlCommand.Parameters.AddWithValue("@Line2", 家賃.Text.Trim)
            SqlCommand.Parameters.AddWithValue("@Line3", 水道.Text.Trim)
            SqlCommand.Parameters.AddWithValue("@Line4", 電気.Text.Trim)
            SqlCommand.Parameters.AddWithValue("@Line5", ガス.Text.Trim)
            SqlCommand.Parameters.AddWithValue("@Line6", NHK.Text.Trim)
            SqlCommand.Parameters.AddWithValue("@Line7", 電話.Text.Trim)
            SqlCommand.Parameters.AddWithValue("@Line8", 新聞.Text.Trim)
            SqlCommand.Parameters.AddWithValue("@Line9", 携帯電話.Text.Trim)
            SqlCommand.Parameters.AddWithValue("@Line10", インターネット.Text.Trim)
            SqlCommand.Parameters.AddWithValue("@Line11", スカパーe2.Text.Trim)
            ' Parameters are matched by name, so adding @Line1 after the SET values does not
            ' misplace it. The key is built exactly as in Load, so the row read there is the row
            ' updated here.
            SqlCommand.Parameters.AddWithValue("@Line1", frmMainX.年.Text.Trim & frmMainX.月.Text.PadLeft(2, "0"))
            SqlCommand.ExecuteNonQuery()
            ' The connection must be closed before its ConnectionString can be reassigned. The
            ' same file is then reopened for the TotalTable work.
            SqlConnection.Close()
            SqlConnection.ConnectionString = "Data Source=" & SqlConnectionStr & ";"
            SqlConnection.Open()
            SqlCommand = New SqlCeCommand("SELECT * FROM TotalTable WHERE Line1=@Line1", SqlConnection)
            SqlCommand.Parameters.AddWithValue("@Line1", frmMainX.年.Text.Trim & frmMainX.月.Text.PadLeft(2, "0"))
            SqlDR = SqlCommand.ExecuteReader
            ' The total is rebuilt from the boxes rather than from the database. Because
            ' TextChanged keeps each box to ASCII digits, Int converts each text to a whole
            ' number. An empty box would make Int throw, but the button is disabled in that case.
            intExpenditureTotal = 0
            intExpenditureTotal = Int(家賃.Text) + Int(水道.Text) + Int(電気.Text)
            intExpenditureTotal = intExpenditureTotal + Int(ガス.Text) + Int(NHK.Text) + Int(電話.Text)
            intExpenditureTotal = intExpenditureTotal + Int(新聞.Text) + Int(携帯電話.Text) + Int(インターネット.Text) + Int(スカパーe2.Text)
            ' The UPDATE inside the loop runs on the same connection while the reader is still
            ' open. Each matching TotalTable row triggers one write for the shared key.
            While SqlDR.Read
                ' Column 2 of TotalTable is added to the fixed sum before subtracting from
                ' intIncomeTotal. For example, with income 200000, column 2 "12000" and boxes
                ' summing to 50000, the balance is 200000 − 62000 = 138000.
                intBalance = intIncomeTotal - Int(CDbl(SqlDR.GetString(2)) + intExpenditureTotal)
                ' Line4 receives the ten-box sum only, and Line5 the balance computed from the sum
                ' plus column 2. In the example above, Line4 is written as "50000" and Line5 as
                ' "138000".
                SqlCommand = New SqlCeCommand("UPDATE TotalTable SET Line4=@Line4,Line5=@Line5 WHERE Line1=@Line1", SqlConnection)
                SqlCommand.Parameters.AddWithValue("@Line4", CStr(intExpenditureTotal))
                SqlCommand.Parameters.AddWithValue("@Line5", CStr(intBalance))
                SqlCommand.Parameters.AddWithValue("@Line1", frmMainX.年.Text.Trim & frmMainX.月.Text.PadLeft(2, "0"))
                SqlCommand.ExecuteNonQuery()
                ' After this line, intExpenditureTotal includes column 2, so FormClosed shows
                ' 62000 in the example. If TotalTable has no matching row, the loop never runs:
                ' intBalance keeps its previous value and the total is the ten-box sum alone.
                intExpenditureTotal = intExpenditureTotal + Int(SqlDR.GetString(2))
            End While
            SqlConnection.Close()
            SqlConnection.Dispose()
            ' Set even when TotalTable had no matching row, so FormClosed will still refresh the
            ' main form's labels.
            intUpdateCheck = 1
            blnSuccess = True
        Catch ex As Exception
            ' The same logging sequence as Load, tagged [固定支出2], followed by the error message
            ' box. The success message below is then skipped because blnSuccess stays False.
            SqlConnection.Dispose()
            If File.Exists(Path.GetFullPath("./logu.txt")) Then
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString() & "[固定支出2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString() & "[固定支出2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "メッセージ")
        End Try
        Cursor.Current = System.Windows.Forms.Cursors.Default
        ' The completion message waits until the cursor has been restored, so it never appears
        ' under the wait cursor.
        If blnSuccess Then
            MsgBox("固定支出変更が完了しました。", MsgBoxStyle.OkOnly, "メッセージ")
        End If
    End Sub

#Region "KeyPress"
    ''' <summary>
    ''' Enter moves focus forward in tab order among tab-stop controls, including nested ones,
    ''' wrapping at the end. Marking the key handled stops the box from processing the carriage
    ''' return itself. Each of the ten boxes has an identical handler.
    ''' </summary>
    Private Sub 家賃_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 家賃.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub 水道_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 水道.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub 電気_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 電気.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub ガス_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ガス.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub NHK_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NHK.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub 電話_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 電話.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub 新聞_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 新聞.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub 携帯電話_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 携帯電話.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub インターネット_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles インターネット.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub スカパーe2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles スカパーe2.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.SelectNextControl(sender, True, True, True, True)
            e.Handled = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The digit filter and enable rule here are repeated in each of the ten boxes' TextChanged
    ''' handlers. A change to the rule has to be made in all ten.
    ''' </summary>
    Private Sub 家賃_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 家賃.TextChanged
        ' The class rejects anything that is not a digit. Clearing the text raises TextChanged
        ' again for this box, and that second pass disables the button.
        If Regex.IsMatch(家賃.Text, "[^0-9]+") Then
            家賃.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "メッセージ")
        End If
        ' The button is enabled only when all ten boxes hold text. The checks are split into three
        ' groups, and the first group with an empty box disables the button and exits. Because Or
        ' does not short-circuit, every length in a group is evaluated. An earlier pass may have
        ' enabled the button, so each failing group must disable it again.
        If 家賃.Text.Length = 0 Or 水道.Text.Length = 0 Or 電気.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If ガス.Text.Length = 0 Or NHK.Text.Length = 0 Or 電話.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If 新聞.Text.Length = 0 Or 携帯電話.Text.Length = 0 Or インターネット.Text.Length = 0 Or スカパーe2.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        固定支出変更.Enabled = True
    End Sub

    ''' <summary>
    ''' The pattern matches any character outside ASCII 0 to 9 anywhere in the text. Minus signs,
    ''' decimal points and full-width digits therefore clear the whole box, not just the bad
    ''' character.
    ''' </summary>
    Private Sub 水道_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 水道.TextChanged
        If Regex.IsMatch(水道.Text, "[^0-9]+") Then
            水道.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "メッセージ")
        End If
        If 家賃.Text.Length = 0 Or 水道.Text.Length = 0 Or 電気.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If ガス.Text.Length = 0 Or NHK.Text.Length = 0 Or 電話.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If 新聞.Text.Length = 0 Or 携帯電話.Text.Length = 0 Or インターネット.Text.Length = 0 Or スカパーe2.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        固定支出変更.Enabled = True
    End Sub

    ''' <summary>
    ''' Clearing the box re-enters this handler before the message box appears. By the time the user
    ''' sees the message, the button has already been disabled.
    ''' </summary>
    Private Sub 電気_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 電気.TextChanged
        If Regex.IsMatch(電気.Text, "[^0-9]+") Then
            電気.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "メッセージ")
        End If
        If 家賃.Text.Length = 0 Or 水道.Text.Length = 0 Or 電気.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If ガス.Text.Length = 0 Or NHK.Text.Length = 0 Or 電話.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If 新聞.Text.Length = 0 Or 携帯電話.Text.Length = 0 Or インターネット.Text.Length = 0 Or スカパーe2.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        固定支出変更.Enabled = True
    End Sub

    ''' <summary>
    ''' Leading zeros and values of any length pass this filter. Their numeric size is checked only
    ''' when Int converts them in the change handler.
    ''' </summary>
    Private Sub ガス_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ガス.TextChanged
        If Regex.IsMatch(ガス.Text, "[^0-9]+") Then
            ガス.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "メッセージ")
        End If
        If 家賃.Text.Length = 0 Or 水道.Text.Length = 0 Or 電気.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If ガス.Text.Length = 0 Or NHK.Text.Length = 0 Or 電話.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If 新聞.Text.Length = 0 Or 携帯電話.Text.Length = 0 Or インターネット.Text.Length = 0 Or スカパーe2.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        固定支出変更.Enabled = True
    End Sub

    ''' <summary>
    ''' An empty box does not match the pattern, so deleting the text reaches only the enable check
    ''' and shows no message.
    ''' </summary>
    Private Sub NHK_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NHK.TextChanged
        If Regex.IsMatch(NHK.Text, "[^0-9]+") Then
            NHK.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "メッセージ")
        End If
        If 家賃.Text.Length = 0 Or 水道.Text.Length = 0 Or 電気.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If ガス.Text.Length = 0 Or NHK.Text.Length = 0 Or 電話.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If 新聞.Text.Length = 0 Or 携帯電話.Text.Length = 0 Or インターネット.Text.Length = 0 Or スカパーe2.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        固定支出変更.Enabled = True
    End Sub

    ''' <summary>
    ''' Each handler tests only its own box for non-digits but re-checks all ten for emptiness.
    ''' Editing any one box can therefore enable or disable the button.
    ''' </summary>
    Private Sub 電話_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 電話.TextChanged
        If Regex.IsMatch(電話.Text, "[^0-9]+") Then
            電話.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "メッセージ")
        End If
        If 家賃.Text.Length = 0 Or 水道.Text.Length = 0 Or 電気.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If ガス.Text.Length = 0 Or NHK.Text.Length = 0 Or 電話.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If 新聞.Text.Length = 0 Or 携帯電話.Text.Length = 0 Or インターネット.Text.Length = 0 Or スカパーe2.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        固定支出変更.Enabled = True
    End Sub

    ''' <summary>
    ''' Pasted text containing one non-digit is rejected in full. Any digits in the pasted text are
    ''' lost along with it.
    ''' </summary>
    Private Sub 新聞_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 新聞.TextChanged
        If Regex.IsMatch(新聞.Text, "[^0-9]+") Then
            新聞.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "メッセージ")
        End If
        If 家賃.Text.Length = 0 Or 水道.Text.Length = 0 Or 電気.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If ガス.Text.Length = 0 Or NHK.Text.Length = 0 Or 電話.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If 新聞.Text.Length = 0 Or 携帯電話.Text.Length = 0 Or インターネット.Text.Length = 0 Or スカパーe2.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        固定支出変更.Enabled = True
    End Sub

    ''' <summary>
    ''' Text set from code, such as the values assigned in Load, passes through the same filter as
    ''' typed input.
    ''' </summary>
    Private Sub 携帯電話_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 携帯電話.TextChanged
        If Regex.IsMatch(携帯電話.Text, "[^0-9]+") Then
            携帯電話.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "メッセージ")
        End If
        If 家賃.Text.Length = 0 Or 水道.Text.Length = 0 Or 電気.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If ガス.Text.Length = 0 Or NHK.Text.Length = 0 Or 電話.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If 新聞.Text.Length = 0 Or 携帯電話.Text.Length = 0 Or インターネット.Text.Length = 0 Or スカパーe2.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        固定支出変更.Enabled = True
    End Sub

    ''' <summary>
    ''' If this box becomes the last one filled, this handler is the one that enables the button.
    ''' </summary>
    Private Sub インターネット_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles インターネット.TextChanged
        If Regex.IsMatch(インターネット.Text, "[^0-9]+") Then
            インターネット.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "メッセージ")
        End If
        If 家賃.Text.Length = 0 Or 水道.Text.Length = 0 Or 電気.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If ガス.Text.Length = 0 Or NHK.Text.Length = 0 Or 電話.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If 新聞.Text.Length = 0 Or 携帯電話.Text.Length = 0 Or インターネット.Text.Length = 0 Or スカパーe2.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        固定支出変更.Enabled = True
    End Sub

    ''' <summary>
    ''' Load assigns this box last, so this handler settles the button's state when the form opens.
    ''' </summary>
    Private Sub スカパーe2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles スカパーe2.TextChanged
        If Regex.IsMatch(スカパーe2.Text, "[^0-9]+") Then
            スカパーe2.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "メッセージ")
        End If
        If 家賃.Text.Length = 0 Or 水道.Text.Length = 0 Or 電気.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If ガス.Text.Length = 0 Or NHK.Text.Length = 0 Or 電話.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        If 新聞.Text.Length = 0 Or 携帯電話.Text.Length = 0 Or インターネット.Text.Length = 0 Or スカパーe2.Text.Length = 0 Then
            固定支出変更.Enabled = False
            Exit Sub
        End If
        固定支出変更.Enabled = True
    End Sub

End Class
