' Lists the rows of DateTable in the ListView 日付テーブル when the form loads. When 家計簿削除 is clicked,
' it deletes every row whose Line1 matches each selected entry from thirteen tables of the SQL
' Server Compact file Database1.sdf, then reloads the list. A completed delete sets
' intDeleteCheck, and only then does closing the form rebuild frmMainX.年 from the remaining
' DateTable rows and disable controls on frmMainX when none remain. Each handler opens its own
' connection to the file. On any exception it appends a tagged message to logu.txt and shows the
' message in a message box.
Imports System.Data.SqlServerCe
Imports System.IO

Public Class frmHouseDelete

    ''' <summary>
    ''' Writer shared by the three catch blocks; each opens it on logu.txt, writes a timestamped tag
    ''' line plus the exception message, and closes it before the message box appears.
    ''' </summary>
    Dim TextFile As StreamWriter

    ''' <summary>
    ''' Set to 1 only after a delete pass and the list reload finish without an exception. Nothing
    ''' resets it, so one success during the form's lifetime is enough for FormClosed to refresh
    ''' frmMainX.
    ''' </summary>
    Dim intDeleteCheck As Integer = 0 'データ削除を行ったか

    '閉じたときの処理
    Private Sub frmHouseDelete_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim strYear As String
        Dim strFileDB As String
        Dim MyConnection As SqlCeConnection
        Dim MyCommand As SqlCeCommand
        Dim myReader As SqlCeDataReader

        ' When the form closes without a completed delete, nothing on frmMainX is touched.
        If intDeleteCheck = 1 Then

            Cursor.Current = Cursors.WaitCursor

            Try

                ' Both lists are emptied first, so years that were just deleted do not remain
                ' selectable. With no month picked, the entry buttons are disabled.
                frmMainX.年.Items.Clear()
                frmMainX.月.Items.Clear()
                frmMainX.収入B.Enabled = False
                frmMainX.支出B.Enabled = False
                frmMainX.固定支出.Enabled = False
                frmMainX.支出明細.Enabled = False

                MyConnection = New SqlCeConnection()

                ' GetFullPath resolves the relative name against the current working directory, so
                ' every handler here reaches the file only when the process runs from the folder
                ' that holds it.
                strFileDB = Path.GetFullPath("./Database1.sdf")
                'データベースへ接続する
                MyConnection.ConnectionString = "Data Source=" & strFileDB & ";"

                MyConnection.Open()

                MyCommand = New SqlCeCommand("SELECT * FROM DateTable ORDER BY Line1", MyConnection)

                'レコード読み取り
                myReader = MyCommand.ExecuteReader()

                strYear = Nothing

                ' Only column 1 of each row is used. A value is added when it differs from the
                ' last one added, so duplicates are skipped only when they are adjacent. This
                ' relies on ORDER BY Line1 keeping rows with equal column 1 values together; rows
                ' reading 2020, 2020, 2021 in that order give two entries.
                Do While (myReader.Read)

                    If strYear = Nothing Then
                        'まだ何も追加されていないので、最初の項目を追加
                        strYear = myReader.GetString(1)
                        frmMainX.年.Items.Add(strYear)

                    Else
                        '別の項目が追加される場合、追加できるかを確認する
                        If strYear <> myReader.GetString(1) Then
                            'まだ追加されていない場合、追加する
                            strYear = myReader.GetString(1)
                            frmMainX.年.Items.Add(strYear)
                        End If
                    End If
                Loop

                MyConnection.Close()
                MyConnection.Dispose()

                ' An empty list means DateTable has no rows left. The menu item, both lists and
                ' the four buttons are then disabled, and the three labels keep only their caption
                ' text.
                If frmMainX.年.Items.Count = 0 Then
                    frmMainX.家計簿削除DToolStripMenuItem.Enabled = False
                    frmMainX.年.Enabled = False
                    frmMainX.月.Enabled = False
                    frmMainX.収入B.Enabled = False
                    frmMainX.支出B.Enabled = False
                    frmMainX.固定支出.Enabled = False
                    frmMainX.支出明細.Enabled = False

                    frmMainX.収入T.Text = "収入："
                    frmMainX.支出T.Text = "支出："
                    frmMainX.残高.Text = "残高："
                End If

            Catch expl As Exception

                If MyConnection IsNot Nothing Then MyConnection.Dispose()

                ' Whether or not the log exists, it ends up with a timestamp line tagged [家計簿削除1]
                ' followed by the exception message. The tag number, 1 to 3, tells which handler
                ' failed.
                If File.Exists(Path.GetFullPath("./logu.txt")) Then

                    TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                    TextFile.WriteLine(DateTime.Now.ToString + "[家計簿削除1]")
                    TextFile.WriteLine(expl.Message)
                    TextFile.Close()

                Else

                    TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                    TextFile.Close()

                    TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                    TextFile.WriteLine(DateTime.Now.ToString + "[家計簿削除1]")
                    TextFile.WriteLine(expl.Message)
                    TextFile.Close()

                End If

                'フォームにメッセージを表示する
                MsgBox(expl.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "メッセージ")

            End Try

            Cursor.Current = Cursors.Default

        End If

    End Sub

    '表示時
    Private Sub frmHouseDelete_Load(ByVal sender As Object, _
     ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strFileDB As String
        Dim MyConnection As SqlCeConnection
        Dim MyCommand As SqlCeCommand
        Dim myReader As SqlCeDataReader
        Dim r As ListViewItem


        Cursor.Current = Cursors.WaitCursor

        Try
            MyConnection = New SqlCeConnection()

            strFileDB = Path.GetFullPath("./Database1.sdf")
            'データベースへ接続する
            MyConnection.ConnectionString = "Data Source=" & strFileDB & ";"

            MyConnection.Open()

            MyCommand = New SqlCeCommand( _
             "SELECT * FROM DateTable ORDER BY Line1", MyConnection)

            'レコード読み取り
            myReader = MyCommand.ExecuteReader()

            ' Each DateTable row becomes one ListViewItem: column 1 is the item text, column 2 the
            ' first sub-item, and the Int64 in column 3 the second. The delete handler later
            ' rebuilds the key from Text and SubItems(1).
            Do While (myReader.Read)

                r = New ListViewItem

                r.Text = myReader.GetString(1)
                r.SubItems.Add(myReader.GetString(2))
                r.SubItems.Add(myReader.GetInt64(3).ToString)

                日付テーブル.Items.Add(r)


            Loop


            MyConnection.Close()
            MyConnection.Dispose()

        Catch expl As Exception

            If MyConnection IsNot Nothing Then MyConnection.Dispose()

            If File.Exists(Path.GetFullPath("./logu.txt")) Then

                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString + "[家計簿削除2]")
                TextFile.WriteLine(expl.Message)
                TextFile.Close()

            Else

                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()

                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString + "[家計簿削除2]")
                TextFile.WriteLine(expl.Message)
                TextFile.Close()

            End If

            'フォームにメッセージを表示する
            MsgBox(expl.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "メッセージ")
        End Try

        Cursor.Current = Cursors.Default


    End Sub

    '家計簿削除
    Private Sub 家計簿削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 家計簿削除.Click
        Dim i As Integer
        Dim Response As String

        Dim strFileDB As String
        Dim MyConnection As SqlCeConnection
        Dim MyCommand As SqlCeCommand
        Dim myReader As SqlCeDataReader
        Dim r As ListViewItem
        Dim blnSuccess As Boolean = False

        Cursor.Current = Cursors.WaitCursor

        Try

            ' The single-item prompt shows the key built the same way as the DELETE parameter. Any
            ' other selection count gets a generic prompt that states the count.
            Response = Nothing

            '複数か否か
            If 日付テーブル.SelectedItems.Count = 1 Then
                '削除確認 1個の場合
                Response = MsgBox("家計簿「" & 日付テーブル.SelectedItems(0).Text & 日付テーブル.SelectedItems(0).SubItems(1).Text.PadLeft(2, "0"c) & "」を削除してもよろしいですか？", MsgBoxStyle.YesNo, "メッセージ")
            Else
                '削除確認 複数の場合
                Response = MsgBox("これらの" & CStr(日付テーブル.SelectedItems.Count) & "個のレコードを削除してもよろしいですか？", _
                      MsgBoxStyle.YesNo, _
                      "メッセージ")
            End If

            ' Answering No returns before a connection is opened, so nothing is deleted; Yes falls
            ' through to the delete pass.
            If Response = MsgBoxResult.Yes Then

            ElseIf Response = MsgBoxResult.No Then
                'Noの場合
                Exit Sub

            End If

            MyConnection = New SqlCeConnection()

            strFileDB = Path.GetFullPath("./Database1.sdf")
            'データベースへ接続する
            MyConnection.ConnectionString = "Data Source=" & strFileDB & ";"

            MyConnection.Open()

            '削除処理
            For i = 1 To 日付テーブル.SelectedItems.Count

                ' i runs from 1 while SelectedItems is 0-based, hence i - 1. The key is the item
                ' text plus sub-item 1, left-padded with "0" to two characters. Text 2020 with
                ' sub-item 7 gives 202007, and with sub-item 12 gives 202012. The same key is
                ' bound to each of the thirteen DELETE statements in turn.
                MyCommand = New SqlCeCommand( _
                 "DELETE FROM IncomeTable " & _
                 " WHERE Line1=@Line1", _
                 MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))
                MyCommand.ExecuteNonQuery()


                MyCommand = New SqlCeCommand( _
                "DELETE FROM ExpenditureTable " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()


                MyCommand = New SqlCeCommand( _
                "DELETE FROM FixExpenditureTable " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()

                MyCommand = New SqlCeCommand( _
                "DELETE FROM ExpenditureDetails1Table " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()

                MyCommand = New SqlCeCommand( _
                "DELETE FROM ExpenditureDetails2Table " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()

                MyCommand = New SqlCeCommand( _
                "DELETE FROM ExpenditureDetails3Table " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()

                MyCommand = New SqlCeCommand( _
                "DELETE FROM ExpenditureDetails4Table " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()

                MyCommand = New SqlCeCommand( _
                "DELETE FROM ExpenditureDetails5Table " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()

                MyCommand = New SqlCeCommand( _
                "DELETE FROM ExpenditureDetails6Table " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()

                MyCommand = New SqlCeCommand( _
                "DELETE FROM ExpenditureDetails7Table " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()

                MyCommand = New SqlCeCommand( _
                "DELETE FROM ExpenditureDetails8Table " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()


                MyCommand = New SqlCeCommand( _
                "DELETE FROM TotalTable " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()


                ' DateTable is the last table deleted from. The statements run without a
                ' transaction, so an exception partway through leaves the earlier deletes in
                ' place. It also skips the reload and leaves intDeleteCheck and blnSuccess unset.
                MyCommand = New SqlCeCommand( _
                "DELETE FROM DateTable " & _
                " WHERE Line1=@Line1", _
                MyConnection)
                MyCommand.Parameters.AddWithValue("@Line1", 日付テーブル.SelectedItems(i - 1).Text & 日付テーブル.SelectedItems(i - 1).SubItems(1).Text.PadLeft(2, "0"c))

                MyCommand.ExecuteNonQuery()

            Next

            ' The list is cleared only after the loop because the loop reads every key from
            ' SelectedItems; clearing it first would empty the selection.
            MyConnection.Close()

            日付テーブル.Items.Clear()

            ' The closed connection object is reopened with the same string to reread DateTable,
            ' using the same column mapping as the Load handler.
            MyConnection.ConnectionString = "Data Source=" & strFileDB & ";"

            MyConnection.Open()

            MyCommand = New SqlCeCommand("SELECT * FROM DateTable ORDER BY Line1", MyConnection)

            'レコード読み取り
            myReader = MyCommand.ExecuteReader()

            Do While (myReader.Read)

                r = New ListViewItem

                r.Text = myReader.GetString(1)
                r.SubItems.Add(myReader.GetString(2))
                r.SubItems.Add(myReader.GetInt64(3).ToString)

                日付テーブル.Items.Add(r)


            Loop


            ' After the reload nothing is selected, so the delete button is disabled until
            ' SelectedIndexChanged sees a new selection.
            MyConnection.Close()
            MyConnection.Dispose()


            家計簿削除.Enabled = False

            ' Both flags are set only here, after every delete and the reload succeed.
            ' intDeleteCheck makes FormClosed refresh frmMainX, and blnSuccess gates the
            ' completion message below.
            intDeleteCheck = 1
            blnSuccess = True

        Catch expl As Exception

            If MyConnection IsNot Nothing Then MyConnection.Dispose()

            If File.Exists(Path.GetFullPath("./logu.txt")) Then

                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString + "[家計簿削除3]")
                TextFile.WriteLine(expl.Message)
                TextFile.Close()

            Else

                TextFile = File.CreateText(Path.GetFullPath("./logu.txt"))
                TextFile.Close()

                TextFile = File.AppendText(Path.GetFullPath("./logu.txt"))
                TextFile.WriteLine(DateTime.Now.ToString + "[家計簿削除3]")
                TextFile.WriteLine(expl.Message)
                TextFile.Close()

            End If

            'フォームにメッセージを表示する
            MsgBox(expl.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "メッセージ")
        End Try

        Cursor.Current = Cursors.Default

        ' The completion message comes after the Try and after the cursor is restored, and only on
        ' success, so a failed pass shows only the exception message box.
        If blnSuccess Then
            MsgBox("家計簿の削除が完了しました。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "メッセージ")
        End If

    End Sub

    ''' <summary>
    ''' The delete button stays enabled only while at least one row is selected, so a click always
    ''' has keys to read.
    ''' </summary>
    Private Sub 日付テーブル_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 日付テーブル.SelectedIndexChanged
        If 日付テーブル.SelectedItems.Count = 0 Then
            家計簿削除.Enabled = False
        Else
            家計簿削除.Enabled = True
        End If
    End Sub

End Class
