''' <summary>
''' Adds one expense entry to one of eight category tables in a local SQL Server Compact database,
''' then rebuilds the expense list on frmExpenditureDetails2X when the form closes. The register
''' click picks the table from ComboBox1's text. It binds Line1 and Line2 from strHouseDate and
''' strHouseDateDay, plus the three trimmed text fields, and inserts one row. A successful insert
''' sets intInsertCheck, and FormClosed uses that flag to re-query all eight tables with the same
''' Line1 and Line2 and refill the other form's list. The TextChanged handlers keep the register
''' button disabled until content, count and amount are all filled, and both database paths log
''' failures to logu.txt before showing the message.
''' </summary>
Public Class frmExpenditureDetails2Insert
    ''' <summary>
    ''' Writer shared by both error handlers; each handler opens, writes and closes it within one
    ''' Catch block, so it is not held open between calls.
    ''' </summary>
    Dim TextFile As IO.StreamWriter
    ''' <summary>
    ''' Becomes 1 after the first successful insert and is never reset here, so closing after one or
    ''' more inserts triggers a single list reload, while 0 leaves the other form untouched.
    ''' </summary>
    Dim intInsertCheck As Integer = 0

    Private Sub frmExpenditureDetails2Insert_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        If intInsertCheck = 1 Then

            Cursor.Current = Cursors.WaitCursor

            Dim objConnection As System.Data.SqlServerCe.SqlCeConnection
            Try


                Dim objCommand As System.Data.SqlServerCe.SqlCeCommand
                Dim objDataReader As System.Data.SqlServerCe.SqlCeDataReader

                Dim strConnectionName As String


                ' The list is emptied first because every loop below only appends; without this,
                ' rows already shown would appear twice. The change and delete buttons are turned
                ' off, and nothing in this form turns them back on.
                frmExpenditureDetails2X.支出明細テーブル.Items.Clear()
                frmExpenditureDetails2X.支出明細変更.Enabled = False
                frmExpenditureDetails2X.支出明細削除.Enabled = False

                objConnection = New System.Data.SqlServerCe.SqlCeConnection()

                ' The relative path is resolved against the process's current directory, so the
                ' database is found only when that directory holds Database1.sdf; the insert
                ' handler builds the same path.
                strConnectionName = System.IO.Path.GetFullPath("./Database1.sdf")

                objConnection.ConnectionString = "Data Source=" + strConnectionName + ";"

                objConnection.Open()

                ' The eight queries run on one open connection in table order 1 to 8, each
                ' filtered by the same Line1 and Line2 and sorted by Line3. The list is therefore
                ' grouped by category and sorted by content text within each group; for example,
                ' table 1 rows "b" and "a" and a table 2 row "c" show as a, b, c.
                objCommand = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ExpenditureDetails1Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objConnection)
                ' Each query gets a new command object, so its parameter collection starts empty
                ' and receives exactly one @Line1 and one @Line2.
                SetSelectParameters(objCommand)

                objDataReader = objCommand.ExecuteReader()

                Dim lv1 As ListViewItem = Nothing

                Do While objDataReader.Read()

                    lv1 = New ListViewItem

                    ' The first column is the category label, the same text as the ComboBox1 case
                    ' that inserts into ExpenditureDetails1Table; each later block pairs its label
                    ' with its own table number the same way.
                    lv1.Text = "食費"
                    ' Columns 2 to 4 are read as strings and column 5 as a 64-bit integer, by
                    ' position in SELECT *, so these reads depend on the table's column order. A
                    ' NULL in any of them throws, and items already added stay in the list when
                    ' the Catch runs.
                    lv1.SubItems.Add(objDataReader.GetString(2))
                    lv1.SubItems.Add(objDataReader.GetString(3))
                    lv1.SubItems.Add(objDataReader.GetString(4))
                    lv1.SubItems.Add(objDataReader.GetInt64(5).ToString())

                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(lv1)

                Loop

                objCommand = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ExpenditureDetails2Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objConnection)
                SetSelectParameters(objCommand)

                objDataReader = objCommand.ExecuteReader()

                Dim lv2 As ListViewItem = Nothing

                Do While objDataReader.Read()

                    lv2 = New ListViewItem

                    lv2.Text = "外食費"
                    lv2.SubItems.Add(objDataReader.GetString(2))
                    lv2.SubItems.Add(objDataReader.GetString(3))
                    lv2.SubItems.Add(objDataReader.GetString(4))
                    lv2.SubItems.Add(objDataReader.GetInt64(5).ToString())

                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(lv2)

                Loop

                objCommand = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ExpenditureDetails3Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objConnection)
                SetSelectParameters(objCommand)

                objDataReader = objCommand.ExecuteReader()

                Dim lv3 As ListViewItem = Nothing

                Do While objDataReader.Read()

                    lv3 = New ListViewItem

                    lv3.Text = "住居"
                    lv3.SubItems.Add(objDataReader.GetString(2))
                    lv3.SubItems.Add(objDataReader.GetString(3))
                    lv3.SubItems.Add(objDataReader.GetString(4))
                    lv3.SubItems.Add(objDataReader.GetInt64(5).ToString())

                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(lv3)

                Loop

                objCommand = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ExpenditureDetails4Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objConnection)
                SetSelectParameters(objCommand)

                objDataReader = objCommand.ExecuteReader()

                Dim lv4 As ListViewItem = Nothing

                Do While objDataReader.Read()

                    lv4 = New ListViewItem

                    lv4.Text = "医療衛生"
                    lv4.SubItems.Add(objDataReader.GetString(2))
                    lv4.SubItems.Add(objDataReader.GetString(3))
                    lv4.SubItems.Add(objDataReader.GetString(4))
                    lv4.SubItems.Add(objDataReader.GetInt64(5).ToString())

                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(lv4)

                Loop

                objCommand = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ExpenditureDetails5Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objConnection)
                SetSelectParameters(objCommand)

                objDataReader = objCommand.ExecuteReader()

                Dim lv5 As ListViewItem = Nothing

                Do While objDataReader.Read()

                    lv5 = New ListViewItem

                    lv5.Text = "交通通信"
                    lv5.SubItems.Add(objDataReader.GetString(2))
                    lv5.SubItems.Add(objDataReader.GetString(3))
                    lv5.SubItems.Add(objDataReader.GetString(4))
                    lv5.SubItems.Add(objDataReader.GetInt64(5).ToString())

                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(lv5)

                Loop

                objCommand = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ExpenditureDetails6Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objConnection)
                SetSelectParameters(objCommand)

                objDataReader = objCommand.ExecuteReader()

                Dim lv6 As ListViewItem = Nothing

                Do While objDataReader.Read()

                    lv6 = New ListViewItem

                    lv6.Text = "教養娯楽"
                    lv6.SubItems.Add(objDataReader.GetString(2))
                    lv6.SubItems.Add(objDataReader.GetString(3))
                    lv6.SubItems.Add(objDataReader.GetString(4))
                    lv6.SubItems.Add(objDataReader.GetInt64(5).ToString())

                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(lv6)

                Loop

                objCommand = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ExpenditureDetails7Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objConnection)
                SetSelectParameters(objCommand)

                objDataReader = objCommand.ExecuteReader()

                Dim lv7 As ListViewItem = Nothing

                Do While objDataReader.Read()

                    lv7 = New ListViewItem

                    lv7.Text = "ペット"
                    lv7.SubItems.Add(objDataReader.GetString(2))
                    lv7.SubItems.Add(objDataReader.GetString(3))
                    lv7.SubItems.Add(objDataReader.GetString(4))
                    lv7.SubItems.Add(objDataReader.GetInt64(5).ToString())

                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(lv7)

                Loop

                objCommand = New System.Data.SqlServerCe.SqlCeCommand("SELECT * FROM ExpenditureDetails8Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objConnection)
                SetSelectParameters(objCommand)

                objDataReader = objCommand.ExecuteReader()

                Dim lv8 As ListViewItem = Nothing

                Do While objDataReader.Read()

                    lv8 = New ListViewItem

                    ' The last block; after its loop the list holds every matching row from all
                    ' eight tables.
                    lv8.Text = "その他"
                    lv8.SubItems.Add(objDataReader.GetString(2))
                    lv8.SubItems.Add(objDataReader.GetString(3))
                    lv8.SubItems.Add(objDataReader.GetString(4))
                    lv8.SubItems.Add(objDataReader.GetInt64(5).ToString())

                    frmExpenditureDetails2X.支出明細テーブル.Items.Add(lv8)

                Loop

                ' Close and Dispose run here only when all eight reads succeed; on failure the
                ' Catch disposes the connection instead.
                objConnection.Close()

                objConnection.Dispose()

            Catch ex As Exception

                ' objConnection is still Nothing if the exception came before it was assigned,
                ' hence the check.
                If objConnection IsNot Nothing Then objConnection.Dispose()

                ' When the log is missing it is created empty, closed, and reopened for append, so
                ' both branches write the same two lines. The first is a timestamp with the tag
                ' [支出明細登録1], marking a reload failure, and the second is the exception message.
                If IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) Then
                    TextFile = IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                    TextFile.WriteLine(Date.Now.ToString & "[支出明細登録1]")
                    TextFile.WriteLine(ex.Message)
                    TextFile.Close()
                Else
                    TextFile = IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                    TextFile.Close()
                    TextFile = IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                    TextFile.WriteLine(Date.Now.ToString & "[支出明細登録1]")
                    TextFile.WriteLine(ex.Message)
                    TextFile.Close()
                End If

                ' The message is shown after it has been logged; the cursor is reset below in
                ' either case.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "メッセージ")

            End Try

            Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub frmExpenditureDetails2Insert_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        ' Preselects the first category so ComboBox1 holds a choice before the first register
        ' click.
        ComboBox1.SelectedIndex = 0

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Inserts one row into the table chosen by ComboBox1.Text. Success is reported only after the
    ''' connection is closed and the form state is updated.
    ''' </summary>
    Private Sub 支出明細登録_Click(sender As Object, e As EventArgs) Handles 支出明細登録.Click

        Cursor.Current = Cursors.WaitCursor

        ' Set to True last inside the Try, so the success message appears only when every step
        ' before it completed.
        Dim blnInserted As Boolean = False

        Dim objConnection As System.Data.SqlServerCe.SqlCeConnection
        Try

            Dim objCommand As System.Data.SqlServerCe.SqlCeCommand

            Dim strConnectionName As String

            objConnection = New System.Data.SqlServerCe.SqlCeConnection()

            strConnectionName = System.IO.Path.GetFullPath("./Database1.sdf")

            objConnection.ConnectionString = "Data Source=" + strConnectionName + ";"

            objConnection.Open()

            ' The category text picks one of eight tables in the same order the reload reads them.
            ' For example, "住居" goes to ExpenditureDetails3Table and comes back in the list
            ' labelled "住居".
            Select Case ComboBox1.Text
                Case "食費"

                    objCommand = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO ExpenditureDetails1Table(Line1,Line2,Line3,Line4,Line5) " _
                                                                          & "VALUES(@Line1,@Line2,@Line3,@Line4,@Line5)", objConnection)
                    ' Line1 and Line2 come from the same values the reload filters on, so the new
                    ' row appears in the list rebuilt at close.
                    SetInsertParameters(objCommand)

                    objCommand.ExecuteNonQuery()

                Case "外食費"

                    objCommand = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO ExpenditureDetails2Table(Line1,Line2,Line3,Line4,Line5) " _
                                                                          & "VALUES(@Line1,@Line2,@Line3,@Line4,@Line5)", objConnection)
                    SetInsertParameters(objCommand)

                    objCommand.ExecuteNonQuery()

                Case "住居"

                    objCommand = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO ExpenditureDetails3Table(Line1,Line2,Line3,Line4,Line5) " _
                                                                          & "VALUES(@Line1,@Line2,@Line3,@Line4,@Line5)", objConnection)
                    SetInsertParameters(objCommand)

                    objCommand.ExecuteNonQuery()

                Case "医療衛生"

                    objCommand = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO ExpenditureDetails4Table(Line1,Line2,Line3,Line4,Line5) " _
                                                                          & "VALUES(@Line1,@Line2,@Line3,@Line4,@Line5)", objConnection)
                    SetInsertParameters(objCommand)

                    objCommand.ExecuteNonQuery()

                Case "交通通信"

                    objCommand = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO ExpenditureDetails5Table(Line1,Line2,Line3,Line4,Line5) " _
                                                                          & "VALUES(@Line1,@Line2,@Line3,@Line4,@Line5)", objConnection)
                    SetInsertParameters(objCommand)

                    objCommand.ExecuteNonQuery()

                Case "教養娯楽"

                    objCommand = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO ExpenditureDetails6Table(Line1,Line2,Line3,Line4,Line5) " _
                                                                          & "VALUES(@Line1,@Line2,@Line3,@Line4,@Line5)", objConnection)
                    SetInsertParameters(objCommand)

                    objCommand.ExecuteNonQuery()

                Case "ペット"

                    objCommand = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO ExpenditureDetails7Table(Line1,Line2,Line3,Line4,Line5) " _
                                                                          & "VALUES(@Line1,@Line2,@Line3,@Line4,@Line5)", objConnection)
                    SetInsertParameters(objCommand)

                    objCommand.ExecuteNonQuery()

                Case "その他"

                    objCommand = New System.Data.SqlServerCe.SqlCeCommand("INSERT INTO ExpenditureDetails8Table(Line1,Line2,Line3,Line4,Line5) " _
                                                                          & "VALUES(@Line1,@Line2,@Line3,@Line4,@Line5)", objConnection)
                    SetInsertParameters(objCommand)

                    objCommand.ExecuteNonQuery()

            End Select

            objConnection.Close()

            objConnection.Dispose()

            内容.Text = Nothing
            個数.Text = Nothing
            金額.Text = Nothing

            ' Clearing the three fields above raised their TextChanged handlers, which disabled
            ' the register button again, while the category stays selected for the next entry.
            ' This flag makes the close handler reload the list.
            intInsertCheck = 1

            ' Set to 1 on each successful insert; nothing in this form reads it.
            intEditingCheck = 1

            blnInserted = True

        Catch ex As Exception

            If objConnection IsNot Nothing Then objConnection.Dispose()

            ' Same logging as the close handler, tagged [支出明細登録2] to mark an insert failure. The
            ' fields keep their text, so the user can retry without retyping.
            If IO.File.Exists(System.IO.Path.GetFullPath("./logu.txt")) Then
                TextFile = IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[支出明細登録2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                TextFile = IO.File.CreateText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.Close()
                TextFile = IO.File.AppendText(System.IO.Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(Date.Now.ToString & "[支出明細登録2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If

            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "メッセージ")

        End Try

        Cursor.Current = Cursors.Default

        ' Shown only on success and after the cursor is reset; a failure has already shown its own
        ' message in the Catch.
        If blnInserted Then
            MsgBox("支出明細登録が完了しました。", MsgBoxStyle.OkOnly, "メッセージ")
        End If

    End Sub

    Private Sub 内容_KeyPress(sender As Object, e As KeyPressEventArgs) Handles 内容.KeyPress

        ' Enter moves focus to the next tab stop, wrapping past the last control, and Handled
        ' stops the text box from processing the key further.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same Enter-to-next-field handling as the content box.
    ''' </summary>
    Private Sub 個数_KeyPress(sender As Object, e As KeyPressEventArgs) Handles 個数.KeyPress

        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same Enter-to-next-field handling as the content box.
    ''' </summary>
    Private Sub 金額_KeyPress(sender As Object, e As KeyPressEventArgs) Handles 金額.KeyPress

        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
            e.Handled = True
        End If

    End Sub

    Private Sub 内容_TextChanged(sender As Object, e As EventArgs) Handles 内容.TextChanged
        ' The button is enabled only when all three fields are non-empty. A field of spaces counts
        ' as filled, though the insert trims it to an empty string.
        If 内容.Text.Length = 0 Or 個数.Text.Length = 0 Or 金額.Text.Length = 0 Then
            支出明細登録.Enabled = False
        Else
            支出明細登録.Enabled = True
        End If
    End Sub

    Private Sub 個数_TextChanged(sender As Object, e As EventArgs) Handles 個数.TextChanged

        ' The pattern matches any run of characters other than ASCII digits, so "12a", "1+2" or a
        ' full-width "１" clears the whole field. Clearing raises TextChanged again, which then
        ' finds no match and disables the button.
        If System.Text.RegularExpressions.Regex.IsMatch(個数.Text, "[^0-9]+") Then
            個数.Text = ""
            ' The nested TextChanged raised by the clear has already run and disabled the button
            ' before this message box appears.
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "メッセージ")
        End If

        ' Re-evaluated after a possible clear, so the button state reflects the emptied field.
        If 内容.Text.Length = 0 Or 個数.Text.Length = 0 Or 金額.Text.Length = 0 Then
            支出明細登録.Enabled = False
        Else
            支出明細登録.Enabled = True
        End If

    End Sub

    Private Sub 金額_TextChanged(sender As Object, e As EventArgs) Handles 金額.TextChanged

        ' Same digit-only rule as the count field: "1,000" or "-5" is cleared, because the comma
        ' or minus matches the pattern.
        If System.Text.RegularExpressions.Regex.IsMatch(金額.Text, "[^0-9]+") Then
            金額.Text = ""
            MsgBox("数字以外の文字は入力できません。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "メッセージ")
        End If

        If 内容.Text.Length = 0 Or 個数.Text.Length = 0 Or 金額.Text.Length = 0 Then
            支出明細登録.Enabled = False
        Else
            支出明細登録.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Binds the two filter values shared by the select and insert commands. A Nothing value
    ''' becomes an empty string, so each parameter always carries a string.
    ''' </summary>
    Private Sub SetSelectParameters(objCommand As System.Data.SqlServerCe.SqlCeCommand)
        objCommand.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
        objCommand.Parameters.AddWithValue("@Line2", If(strHouseDateDay, ""))
    End Sub

    ''' <summary>
    ''' Builds on the select parameters, so Line1 and Line2 come from one source for both commands.
    ''' The three text fields are trimmed and bound as text, including the count and the amount.
    ''' </summary>
    Private Sub SetInsertParameters(objCommand As System.Data.SqlServerCe.SqlCeCommand)
        SetSelectParameters(objCommand)
        objCommand.Parameters.AddWithValue("@Line3", 内容.Text.Trim())
        objCommand.Parameters.AddWithValue("@Line4", 個数.Text.Trim())
        objCommand.Parameters.AddWithValue("@Line5", 金額.Text.Trim())
    End Sub

End Class
