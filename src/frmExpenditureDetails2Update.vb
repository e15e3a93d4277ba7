' Edits one expense row chosen in 支出明細テーブル on frmExpenditureDetails2X, and rebuilds that list when
' this form closes after a save. Load copies the selected item's category label and its three text
' columns into the editor. 支出明細変更_Click uses the category text to pick one of eight tables and
' updates the row whose Line6 equals the selected item's SubItems(4). A successful update sets
' intUpdateCheck, which FormClosed reads to decide whether to re-query all eight tables for the
' shared values strHouseDate and strHouseDateDay. The TextChanged handlers keep the update button
' disabled while any box is empty, and they clear non-digit input in 個数 and 金額.
Option Strict On
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text.RegularExpressions

Public Class frmExpenditureDetails2Update

    ''' <summary>
    ''' Log writer shared by both Catch blocks; each one opens it, writes two lines and closes it
    ''' again, so no file stays open between calls.
    ''' </summary>
    Dim TextFile As StreamWriter

    'データ更新チェック用変数
    Dim intUpdateCheck As Integer = 0

    ''' <summary>
    ''' Does work only when intUpdateCheck is 1, which is set only after a successful update, so
    ''' closing without saving leaves the list as it was. Otherwise it clears the list and re-reads
    ''' the tables in a fixed order (食費, 外食費, 住居, 医療衛生, 交通通信, 教養娯楽, ペット, その他), so rows come out
    ''' grouped by category and sorted by Line3 within each.
    ''' </summary>
    Private Sub frmExpenditureDetails2Update_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If intUpdateCheck = 1 Then

            Cursor.Current = Cursors.WaitCursor

            ' Created before Try so the Catch can dispose it even when Open fails.
            Dim connection As New SqlCeConnection
            Try

                'すべての支出情報Itemsをクリア
                frmExpenditureDetails2X.支出明細テーブル.Items.Clear()
                ' Both buttons are disabled because the cleared list no longer has a selection for
                ' them to act on.
                frmExpenditureDetails2X.支出明細変更.Enabled = False
                frmExpenditureDetails2X.支出明細削除.Enabled = False

                'データベースに接続
                ' GetFullPath resolves against the process's current directory, not the
                ' executable's folder, so the database and logu.txt are found only when the
                ' working directory holds them.
                Dim dataBasePath As String = Path.GetFullPath("./Database1.sdf")

                connection.ConnectionString = "Data Source=" & dataBasePath & ";"

                '接続を開く
                connection.Open()

                ' One command variable and one reader variable are reused for all eight queries;
                ' each new ExecuteReader assignment replaces the previous reader.
                Dim command As SqlCeCommand

                Dim dataReader As SqlCeDataReader

                '家計簿支出明細Table硬帳用に選択
                command = New SqlCeCommand("SELECT * FROM ExpenditureDetails1Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3" _
                                            , connection)
                ' Every query filters on the same two shared values, so the rebuilt list holds
                ' only rows that match both of them.
                command.Parameters.AddWithValue("@Line1", strHouseDate)
                command.Parameters.AddWithValue("@Line2", strHouseDateDay)

                dataReader = command.ExecuteReader

                '支出明細テーブル
                Dim objLSIFood As ListViewItem
                ' Columns are read by ordinal: 2 to 4 as strings and 5 as a 64-bit integer. A NULL
                ' or a differently typed value at these positions throws into the Catch, and any
                ' items already added stay in the list.
                While dataReader.Read

                    objLSIFood = New ListViewItem()
                    ' This label is what Load copies into ComboBox1 and what 支出明細変更_Click switches
                    ' on, so it must match the Case strings exactly.
                    objLSIFood.Text = "食費"
                    objLSIFood.SubItems().Add(dataReader.GetString(2))
                    objLSIFood.SubItems().Add(dataReader.GetString(3))
                    objLSIFood.SubItems().Add(dataReader.GetString(4))
                    ' Stored as text in SubItems(4); 支出明細変更_Click sends this value as @Line6 to
                    ' find the row to update.
                    objLSIFood.SubItems.Add(dataReader.GetInt64(5).ToString)
                    '表にレコードを追加
                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(objLSIFood)
                End While

                '家計簿支出明細Table硬帳用に選択
                command = New SqlCeCommand("SELECT * FROM ExpenditureDetails2Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3" _
                                            , connection)
                ' Each table gets a fresh command with its own parameters. The same pattern
                ' repeats for tables 3 to 8, and each table maps to exactly one label.
                command.Parameters.AddWithValue("@Line1", strHouseDate)
                command.Parameters.AddWithValue("@Line2", strHouseDateDay)

                dataReader = command.ExecuteReader

                '支出明細テーブル
                Dim objLSIMealFood As ListViewItem
                While dataReader.Read

                    objLSIMealFood = New ListViewItem()
                    ' Rows from ExpenditureDetails2Table are labelled 外食費; the label-to-table
                    ' pairing must stay the same as in the UPDATE cases.
                    objLSIMealFood.Text = "外食費"
                    objLSIMealFood.SubItems().Add(dataReader.GetString(2))
                    objLSIMealFood.SubItems().Add(dataReader.GetString(3))
                    objLSIMealFood.SubItems().Add(dataReader.GetString(4))
                    objLSIMealFood.SubItems.Add(dataReader.GetInt64(5).ToString)
                    '表にレコードを追加
                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(objLSIMealFood)
                End While

                '家計簿支出明細Table硬帳用に選択
                command = New SqlCeCommand("SELECT * FROM ExpenditureDetails3Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3" _
                                            , connection)
                command.Parameters.AddWithValue("@Line1", strHouseDate)
                command.Parameters.AddWithValue("@Line2", strHouseDateDay)

                dataReader = command.ExecuteReader

                '支出明細テーブル
                Dim objLSIHousing As ListViewItem
                While dataReader.Read

                    objLSIHousing = New ListViewItem()
                    ' ExpenditureDetails3Table maps to 住居, matching the third Case in
                    ' 支出明細変更_Click.
                    objLSIHousing.Text = "住居"
                    objLSIHousing.SubItems().Add(dataReader.GetString(2))
                    objLSIHousing.SubItems().Add(dataReader.GetString(3))
                    objLSIHousing.SubItems().Add(dataReader.GetString(4))
                    objLSIHousing.SubItems.Add(dataReader.GetInt64(5).ToString)
                    '表にレコードを追加
                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(objLSIHousing)
                End While

                '家計簿支出明細Table硬帳用に選択
                command = New SqlCeCommand("SELECT * FROM ExpenditureDetails4Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3" _
                                            , connection)
                command.Parameters.AddWithValue("@Line1", strHouseDate)
                command.Parameters.AddWithValue("@Line2", strHouseDateDay)

                dataReader = command.ExecuteReader

                '支出明細テーブル
                Dim objLSIMedical As ListViewItem
                While dataReader.Read

                    objLSIMedical = New ListViewItem()
                    ' ExpenditureDetails4Table maps to 医療衛生.
                    objLSIMedical.Text = "医療衛生"
                    objLSIMedical.SubItems().Add(dataReader.GetString(2))
                    objLSIMedical.SubItems().Add(dataReader.GetString(3))
                    objLSIMedical.SubItems().Add(dataReader.GetString(4))
                    objLSIMedical.SubItems.Add(dataReader.GetInt64(5).ToString)
                    '表にレコードを追加
                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(objLSIMedical)
                End While

                '家計簿支出明細Table硬帳用に選択
                command = New SqlCeCommand("SELECT * FROM ExpenditureDetails5Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3" _
                                            , connection)
                command.Parameters.AddWithValue("@Line1", strHouseDate)
                command.Parameters.AddWithValue("@Line2", strHouseDateDay)

                dataReader = command.ExecuteReader

                '支出明細テーブル
                Dim objLSITraffic As ListViewItem
                While dataReader.Read

                    objLSITraffic = New ListViewItem()
                    ' ExpenditureDetails5Table maps to 交通通信.
                    objLSITraffic.Text = "交通通信"
                    objLSITraffic.SubItems().Add(dataReader.GetString(2))
                    objLSITraffic.SubItems().Add(dataReader.GetString(3))
                    objLSITraffic.SubItems().Add(dataReader.GetString(4))
                    objLSITraffic.SubItems.Add(dataReader.GetInt64(5).ToString)
                    '表にレコードを追加
                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(objLSITraffic)
                End While

                '家計簿支出明細Table硬帳用に選択
                command = New SqlCeCommand("SELECT * FROM ExpenditureDetails6Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3" _
                                            , connection)
                command.Parameters.AddWithValue("@Line1", strHouseDate)
                command.Parameters.AddWithValue("@Line2", strHouseDateDay)

                dataReader = command.ExecuteReader

                '支出明細テーブル
                Dim objLSIAmusement As ListViewItem
                While dataReader.Read

                    objLSIAmusement = New ListViewItem()
                    ' ExpenditureDetails6Table maps to 教養娯楽.
                    objLSIAmusement.Text = "教養娯楽"
                    objLSIAmusement.SubItems().Add(dataReader.GetString(2))
                    objLSIAmusement.SubItems().Add(dataReader.GetString(3))
                    objLSIAmusement.SubItems().Add(dataReader.GetString(4))
                    objLSIAmusement.SubItems.Add(dataReader.GetInt64(5).ToString)
                    '表にレコードを追加
                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(objLSIAmusement)
                End While

                '家計簿支出明細Table硬帳用に選択
                command = New SqlCeCommand("SELECT * FROM ExpenditureDetails7Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3" _
                                            , connection)
                command.Parameters.AddWithValue("@Line1", strHouseDate)
                command.Parameters.AddWithValue("@Line2", strHouseDateDay)

                dataReader = command.ExecuteReader

                '支出明細テーブル
                Dim objLSIPet As ListViewItem
                While dataReader.Read

                    objLSIPet = New ListViewItem()
                    ' ExpenditureDetails7Table maps to ペット.
                    objLSIPet.Text = "ペット"
                    objLSIPet.SubItems().Add(dataReader.GetString(2))
                    objLSIPet.SubItems().Add(dataReader.GetString(3))
                    objLSIPet.SubItems().Add(dataReader.GetString(4))
                    objLSIPet.SubItems.Add(dataReader.GetInt64(5).ToString)
                    '表にレコードを追加
                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(objLSIPet)
                End While

                '家計簿支出明細Table硬帳用に選択
                command = New SqlCeCommand("SELECT * FROM ExpenditureDetails8Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3" _
                                            , connection)
                command.Parameters.AddWithValue("@Line1", strHouseDate)
                command.Parameters.AddWithValue("@Line2", strHouseDateDay)

                dataReader = command.ExecuteReader

                '支出明細テーブル
                Dim objLSIOther As ListViewItem
                While dataReader.Read

                    objLSIOther = New ListViewItem()
                    ' ExpenditureDetails8Table maps to その他, the last group in the rebuilt list.
                    objLSIOther.Text = "その他"
                    objLSIOther.SubItems().Add(dataReader.GetString(2))
                    objLSIOther.SubItems().Add(dataReader.GetString(3))
                    objLSIOther.SubItems().Add(dataReader.GetString(4))
                    objLSIOther.SubItems.Add(dataReader.GetInt64(5).ToString)
                    '表にレコードを追加
                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(objLSIOther)
                End While

                '接続を閉じる
                connection.Close()
                'リソースを解放
                connection.Dispose()

            Catch ed As Exception
                ' Dispose also closes the connection if Open had succeeded, so no separate Close
                ' is needed on this path.
                connection.Dispose()
                ' If the log exists, it is appended to. Otherwise it is created empty, closed, and
                ' reopened for append. Both branches write the same two lines: a timestamp with
                ' the tag [支出明細変更1], then the exception message.
                If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) = True Then
                    TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                    TextFile.WriteLine(System.DateTime.Now.ToString & "[支出明細変更1]")
                    TextFile.WriteLine(ed.Message)
                    TextFile.Close()
                Else
                    TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                    TextFile.Close()
                    TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                    TextFile.WriteLine(System.DateTime.Now.ToString & "[支出明細変更1]")
                    TextFile.WriteLine(ed.Message)
                    TextFile.Close()
                End If
                ' The user sees the same message that was just logged, and the form still finishes
                ' closing.
                MsgBox(ed.Message, MsgBoxStyle.Exclamation, "メッセージ")

            End Try

            ' Reset inside the If, so it pairs only with the wait cursor set at the start of this
            ' branch.
            Cursor.Current = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Requires at least one selected item in the list form when this form opens, because
    ''' SelectedItems(0) throws otherwise. Each assignment fires that box's TextChanged handler.
    ''' With 内容 set first, the button stays disabled until 金額, the last box filled, is non-empty.
    ''' </summary>
    Private Sub frmExpenditureDetails2Update_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        ' ComboBox1 receives the category label, which later decides which table the UPDATE
        ' targets.
        Me.ComboBox1.Text = frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).Text
        Me.内容.Text = frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(1).Text
        Me.個数.Text = frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(2).Text
        Me.金額.Text = frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(3).Text

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Writes the three edited values back to the table that holds the selected row, then sets the
    ''' flags that make closing this form rebuild the list; errors are logged and shown rather than
    ''' propagated.
    ''' </summary>
    Private Sub 支出明細変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 支出明細変更.Click


        Cursor.Current = Cursors.WaitCursor

        ' Stays False if any step in the Try throws, so the completion message appears only after
        ' the UPDATE and the connection close both succeed.
        Dim blnUpdated As Boolean = False
        Dim connection As New SqlCeConnection()
        Try

            Dim dataBasePath As String = Path.GetFullPath("./Database1.sdf")

            connection.ConnectionString = "Data Source=" & dataBasePath & ";"

            connection.Open()

            ' If the text matches none of the eight Case strings, no UPDATE runs, yet the flags
            ' below are still set and the completion message still shows.
            Select Case Me.ComboBox1.Text

                Case "食費"

                    ' Line3 to Line5 get the trimmed box texts, and the row is found by Line6. If
                    ' no row matches, ExecuteNonQuery changes nothing and raises no error.
                    Dim command = New SqlCeCommand("UPDATE ExpenditureDetails1Table SET Line3=@Line3,Line4=@Line4,Line5=@Line5 WHERE Line6=@Line6" _
                                                , connection)
                    command.Parameters.AddWithValue("@Line3", Me.内容.Text.Trim)
                    command.Parameters.AddWithValue("@Line4", Me.個数.Text.Trim)
                    command.Parameters.AddWithValue("@Line5", Me.金額.Text.Trim)
                    ' The key is read from the list form's current selection at click time, not
                    ' from a value saved during Load.
                    command.Parameters.AddWithValue("@Line6", frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(4).Text)
                    command.ExecuteNonQuery()

                Case "外食費"

                    ' Every other Case repeats this statement; only the table number changes, and
                    ' it follows the same order as the reload in FormClosed.
                    Dim command = New SqlCeCommand("UPDATE ExpenditureDetails2Table SET Line3=@Line3,Line4=@Line4,Line5=@Line5 WHERE Line6=@Line6" _
                                                , connection)
                    command.Parameters.AddWithValue("@Line3", Me.内容.Text.Trim)
                    command.Parameters.AddWithValue("@Line4", Me.個数.Text.Trim)
                    command.Parameters.AddWithValue("@Line5", Me.金額.Text.Trim)
                    command.Parameters.AddWithValue("@Line6", frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(4).Text)
                    command.ExecuteNonQuery()

                Case "住居"

                    Dim command = New SqlCeCommand("UPDATE ExpenditureDetails3Table SET Line3=@Line3,Line4=@Line4,Line5=@Line5 WHERE Line6=@Line6" _
                                                , connection)
                    command.Parameters.AddWithValue("@Line3", Me.内容.Text.Trim)
                    command.Parameters.AddWithValue("@Line4", Me.個数.Text.Trim)
                    command.Parameters.AddWithValue("@Line5", Me.金額.Text.Trim)
                    command.Parameters.AddWithValue("@Line6", frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(4).Text)
                    command.ExecuteNonQuery()

                Case "医療衛生"

                    Dim command = New SqlCeCommand("UPDATE ExpenditureDetails4Table SET Line3=@Line3,Line4=@Line4,Line5=@Line5 WHERE Line6=@Line6" _
                                                , connection)
                    command.Parameters.AddWithValue("@Line3", Me.内容.Text.Trim)
                    command.Parameters.AddWithValue("@Line4", Me.個数.Text.Trim)
                    command.Parameters.AddWithValue("@Line5", Me.金額.Text.Trim)
                    command.Parameters.AddWithValue("@Line6", frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(4).Text)
                    command.ExecuteNonQuery()

                Case "交通通信"

                    Dim command = New SqlCeCommand("UPDATE ExpenditureDetails5Table SET Line3=@Line3,Line4=@Line4,Line5=@Line5 WHERE Line6=@Line6" _
                                                , connection)
                    command.Parameters.AddWithValue("@Line3", Me.内容.Text.Trim)
                    command.Parameters.AddWithValue("@Line4", Me.個数.Text.Trim)
                    command.Parameters.AddWithValue("@Line5", Me.金額.Text.Trim)
                    command.Parameters.AddWithValue("@Line6", frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(4).Text)
                    command.ExecuteNonQuery()

                Case "教養娯楽"

                    Dim command = New SqlCeCommand("UPDATE ExpenditureDetails6Table SET Line3=@Line3,Line4=@Line4,Line5=@Line5 WHERE Line6=@Line6" _
                                                , connection)
                    command.Parameters.AddWithValue("@Line3", Me.内容.Text.Trim)
                    command.Parameters.AddWithValue("@Line4", Me.個数.Text.Trim)
                    command.Parameters.AddWithValue("@Line5", Me.金額.Text.Trim)
                    command.Parameters.AddWithValue("@Line6", frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(4).Text)
                    command.ExecuteNonQuery()

                Case "ペット"

                    Dim command = New SqlCeCommand("UPDATE ExpenditureDetails7Table SET Line3=@Line3,Line4=@Line4,Line5=@Line5 WHERE Line6=@Line6" _
                                                , connection)
                    command.Parameters.AddWithValue("@Line3", Me.内容.Text.Trim)
                    command.Parameters.AddWithValue("@Line4", Me.個数.Text.Trim)
                    command.Parameters.AddWithValue("@Line5", Me.金額.Text.Trim)
                    command.Parameters.AddWithValue("@Line6", frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(4).Text)
                    command.ExecuteNonQuery()

                Case "その他"

                    Dim command = New SqlCeCommand("UPDATE ExpenditureDetails8Table SET Line3=@Line3,Line4=@Line4,Line5=@Line5 WHERE Line6=@Line6" _
                                                , connection)
                    command.Parameters.AddWithValue("@Line3", Me.内容.Text.Trim)
                    command.Parameters.AddWithValue("@Line4", Me.個数.Text.Trim)
                    command.Parameters.AddWithValue("@Line5", Me.金額.Text.Trim)
                    command.Parameters.AddWithValue("@Line6", frmExpenditureDetails2X.支出明細テーブル.SelectedItems(0).SubItems(4).Text)
                    command.ExecuteNonQuery()

            End Select

            ' Closed before the flags are set, so an exception here also leaves intUpdateCheck at
            ' 0 and skips the reload.
            connection.Close()
            connection.Dispose()

            'データ更新チェック用
            intUpdateCheck = 1

            '変更をしたよチェック
            intEditingCheck = 1
            ' Set last in the Try, so it is True only when every earlier step finished without
            ' throwing.
            blnUpdated = True

        Catch ed As Exception
            ' Dispose also closes the connection if Open had succeeded.
            connection.Dispose()

            ' Same create-or-append logging as in FormClosed, but tagged [支出明細変更2] so the two
            ' failure points can be told apart in the log.
            If System.IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) = True Then
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(System.DateTime.Now.ToString & "[支出明細変更2]")
                TextFile.WriteLine(ed.Message)
                TextFile.Close()
            Else
                TextFile = System.IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = System.IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(System.DateTime.Now.ToString & "[支出明細変更2]")
                TextFile.WriteLine(ed.Message)
                TextFile.Close()
            End If
            ' Shown before the cursor reset below; no completion message follows, because
            ' blnUpdated is still False.
            MsgBox(ed.Message, MsgBoxStyle.Exclamation, "メッセージ")

        End Try

        Cursor.Current = Cursors.Default

        ' Shown after the cursor is reset, so the message box appears with the normal cursor.
        If blnUpdated Then
            MsgBox("支出明細変更が完了しました。", MsgBoxStyle.OkOnly, "メッセージ")
        End If

    End Sub

    '支出内容
    Private Sub 内容_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 内容.KeyPress
        ' Enter moves focus to the next tab-stop control, wrapping past the last one. The key is
        ' marked handled so the text box never receives the carriage return.
        If e.KeyChar = ControlChars.Cr Then
            SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub
    '個数
    Private Sub 個数_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 個数.KeyPress
        ' Same Enter-to-next-field behaviour as 内容.
        If e.KeyChar = ControlChars.Cr Then
            SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub
    '金額
    Private Sub 金額_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles 金額.KeyPress
        ' Same Enter-to-next-field behaviour; from here focus moves on to whichever tab-stop
        ' control follows, with wrapping.
        If e.KeyChar = ControlChars.Cr Then
            SelectNextControl(CType(sender, Control), True, True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub 内容_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 内容.TextChanged
        ' Or evaluates all three lengths, and the button is enabled only when none is empty. A 内容
        ' of spaces alone counts as non-empty here, although the update stores it trimmed to an
        ' empty string.
        If Me.内容.Text.Length = 0 Or Me.個数.Text.Length = 0 Or Me.金額.Text.Length = 0 Then
            Me.支出明細変更.Enabled = False
        Else
            Me.支出明細変更.Enabled = True
        End If
    End Sub

    '個数
    Private Sub 個数_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 個数.TextChanged

        '数字以外の場合
        If Regex.IsMatch(Me.個数.Text, "[^0-9]+") Then
            '空白
            Me.個数.Text = ""
            '通知
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.Information, "メッセージ")
        End If

        ' Runs after the digit filter, so typing "12a" empties the box and this check disables the
        ' button. Clearing the text raises TextChanged again; the empty string has no non-digit,
        ' so that nested call only re-evaluates the button. [0-9] matches ASCII digits only, so
        ' full-width digits are rejected too.
        If Me.内容.Text.Length = 0 Or Me.個数.Text.Length = 0 Or Me.金額.Text.Length = 0 Then
            Me.支出明細変更.Enabled = False
        Else
            Me.支出明細変更.Enabled = True
        End If


    End Sub

    '金額
    Private Sub 金額_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 金額.TextChanged

        '数字以外の場合
        If Regex.IsMatch(Me.金額.Text, "[^0-9]+") Then
            '空白
            Me.金額.Text = ""
            '通知
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.Information, "メッセージ")
        End If

        ' Same rule as for 個数: any non-ASCII-digit character clears the whole amount, and the
        ' emptied box then keeps the update button disabled until a valid amount is typed.
        If Me.内容.Text.Length = 0 Or Me.個数.Text.Length = 0 Or Me.金額.Text.Length = 0 Then
            Me.支出明細変更.Enabled = False
        Else
            Me.支出明細変更.Enabled = True
        End If

    End Sub
End Class
