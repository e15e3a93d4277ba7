' Shows every expense record for one day, read from eight category tables
' (ExpenditureDetails1Table to ExpenditureDetails8Table) of a local SQL Server Compact database,
' and lets the user add, change or delete records. On load, the day comes from the selected row of
' 支出明細テーブル on frmExpenditureDetailsX and is kept, zero-padded, in the shared strHouseDateDay. That
' day is then used by the queries, by delete and by the close handler. Each database record
' becomes one row of this form's 支出明細テーブル, labelled with its category name. Delete removes one
' record and reloads the whole list. When the form closes, per-category totals are rebuilt from
' the list alone and written back into that day's row of the parent list.
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.IO.Path
''' <summary>
''' The category label in column 0 of a list row ties three things together in the same order: table
''' numbers 1 to 8 in load and delete, and parent columns 1 to 8 in the close totals. 食費, 外食費, 住居,
''' 医療衛生, 交通通信, 教養娯楽, ペット and その他 map to 1 through 8, so a new category must be added consistently
''' in all three places.
''' </summary>
Public Class frmExpenditureDetails2
    ''' <summary>
    ''' Writer for the error log. Each Catch block opens it on logu.txt, writes two lines and closes
    ''' it again, so it holds no open file between calls.
    ''' </summary>
    Private TextFile As StreamWriter

    '***************************************************************
    '   ID：    S0
    '   処理名称：  フォームクローズ後処理
    '***************************************************************
    Private Sub frmExpenditureDetails2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' One-based loop counter; each use subtracts one to index the zero-based Items collection.
        Dim intCount As Integer
        ' Running totals, one per category, in the order of parent columns 1 to 8.
        Dim intFood As Integer
        Dim intMealFood As Integer
        Dim intHousing As Integer
        Dim intMedical As Integer
        Dim intTraffic As Integer
        Dim intAmusement As Integer
        Dim intPet As Integer
        Dim intOthers As Integer

        ' The wait cursor is restored at the end of this handler.
        Cursor.Current = Cursors.WaitCursor

        ' Starting at zero means a category with no rows in the list reports 0 to the parent.
        intFood = 0
        intMealFood = 0
        intHousing = 0
        intMedical = 0
        intTraffic = 0
        intAmusement = 0
        intPet = 0
        intOthers = 0

        ' The parent row index is the day number minus one, so "05" gives index 4. The parent list
        ' must therefore hold day 1 at index 0, in day order. The row is zeroed first, so if the
        ' summing below throws, it shows zeros rather than earlier totals.
        With frmExpenditureDetailsX.支出明細テーブル
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(1).Text = CStr(intFood)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(2).Text = CStr(intMealFood)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(3).Text = CStr(intHousing)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(4).Text = CStr(intMedical)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(5).Text = CStr(intTraffic)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(6).Text = CStr(intAmusement)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(7).Text = CStr(intPet)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(8).Text = CStr(intOthers)
        End With

        ' An empty list gives no iterations, and every parent column ends up 0.
        For intCount = 1 To 支出明細テーブル.Items.Count

            ' Rows are summed by their category label; a label matching none of the eight cases
            ' adds to no total.
            Select Case 支出明細テーブル.Items(intCount - 1).Text
                Case = "食費"
                    ' The amount is SubItems(2) times SubItems(3), both converted from text by
                    ' Int, which drops fractions. For example, "3" and "120" add 360 to the food
                    ' total. Non-numeric text throws, and a total outside Integer range overflows
                    ' on assignment.
                    intFood = intFood + (Int(支出明細テーブル.Items(intCount - 1).SubItems(2).Text) * Int(支出明細テーブル.Items(intCount - 1).SubItems(3).Text))
                Case = "外食費"
                    intMealFood = intMealFood + (Int(支出明細テーブル.Items(intCount - 1).SubItems(2).Text) * Int(支出明細テーブル.Items(intCount - 1).SubItems(3).Text))
                Case = "住居"
                    intHousing = intHousing + (Int(支出明細テーブル.Items(intCount - 1).SubItems(2).Text) * Int(支出明細テーブル.Items(intCount - 1).SubItems(3).Text))
                Case = "医療衛生"
                    intMedical = intMedical + (Int(支出明細テーブル.Items(intCount - 1).SubItems(2).Text) * Int(支出明細テーブル.Items(intCount - 1).SubItems(3).Text))
                Case = "交通通信"
                    intTraffic = intTraffic + (Int(支出明細テーブル.Items(intCount - 1).SubItems(2).Text) * Int(支出明細テーブル.Items(intCount - 1).SubItems(3).Text))
                Case = "教養娯楽"
                    intAmusement = intAmusement + (Int(支出明細テーブル.Items(intCount - 1).SubItems(2).Text) * Int(支出明細テーブル.Items(intCount - 1).SubItems(3).Text))
                Case = "ペット"
                    intPet = intPet + (Int(支出明細テーブル.Items(intCount - 1).SubItems(2).Text) * Int(支出明細テーブル.Items(intCount - 1).SubItems(3).Text))
                Case = "その他"
                    intOthers = intOthers + (Int(支出明細テーブル.Items(intCount - 1).SubItems(2).Text) * Int(支出明細テーブル.Items(intCount - 1).SubItems(3).Text))
            End Select

        Next

        ' The same row index as above now receives the finished totals, column by column in
        ' category order.
        With frmExpenditureDetailsX.支出明細テーブル
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(1).Text = CStr(intFood)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(2).Text = CStr(intMealFood)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(3).Text = CStr(intHousing)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(4).Text = CStr(intMedical)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(5).Text = CStr(intTraffic)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(6).Text = CStr(intAmusement)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(7).Text = CStr(intPet)
            .Items.Item(CInt(strHouseDateDay) - 1).SubItems.Item(8).Text = CStr(intOthers)
        End With

        ' Restores the normal cursor set at the start of this handler.
        Cursor.Current = Cursors.Default

    End Sub

    '***************************************************************
    '   ID：    S1
    '   処理名称：  初期処理
    '***************************************************************
    Private Sub frmExpenditureDetails2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The wait cursor stays until the end of this handler, including after a logged failure.
        Cursor.Current = Cursors.WaitCursor

        ' The title uses the year and month text from frmMainX plus the selected parent day. This
        ' line sits outside the Try, so the parent list must have a selected row when this form
        ' loads, or the exception is not handled here.
        Me.Text = "支出明細「" & frmMainX.年.Text.Trim() & "年" & frmMainX.月.Text.Trim() & "月" & frmExpenditureDetailsX.支出明細テーブル.SelectedItems(0).Text.PadLeft(2, "0"c) & "日」"

        ' Declared before the Try so the Catch can dispose it. As a reference it is Nothing if the
        ' failure comes before the assignment, which the IsNot check relies on.
        Dim objCon As SqlCeConnection
        Try
            Dim objCmm As SqlCeCommand
            Dim objDr As SqlCeDataReader
            Dim path As String
            Dim objLSIFood As ListViewItem
            Dim objLSIMealFood As ListViewItem
            Dim objLSIHousing As ListViewItem
            Dim objLSIMedical As ListViewItem
            Dim objLSITraffic As ListViewItem
            Dim objLSIAmusement As ListViewItem
            Dim objLSIPet As ListViewItem
            Dim objLSIOther As ListViewItem

            ' Padded to two digits, so "5" becomes "05" and "12" stays "12". The same value
            ' filters the queries here and in delete, and picks the parent row in FormClosed.
            strHouseDateDay = frmExpenditureDetailsX.支出明細テーブル.SelectedItems(0).Text.PadLeft(2, "0"c)

            'Connectionオブジェクトを作成する
            objCon = New SqlCeConnection
            ' GetFullPath resolves the relative name against the process's current directory.
            path = GetFullPath("./Database1.sdf")
            objCon.ConnectionString = "Data Source=" & path & ";"
            objCon.Open()

            ' Values go in as parameters, not concatenated SQL. A Nothing strHouseDate is replaced
            ' by an empty string, which matches only records whose Line1 is empty.
            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails1Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            ' Each record read becomes one list row with the label for this table.
            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIFood = New ListViewItem
                objLSIFood.Text = "食費"
                ' List columns 1 to 3 take record columns 2 to 4 as strings, and list column 4
                ' takes column 5 read as Int64. GetString and GetInt64 throw on NULL or on a
                ' column of another type, which lands in the Catch.
                objLSIFood.SubItems.Add(objDr.GetString(2))
                objLSIFood.SubItems.Add(objDr.GetString(3))
                objLSIFood.SubItems.Add(objDr.GetString(4))
                ' This number in SubItems(4) is what delete later matches against Line6.
                objLSIFood.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIFood)

            Loop

            ' Tables 2 to 8 repeat the same pattern. In the list, rows are therefore grouped by
            ' table order and, within a table, ordered by Line3.
            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails2Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIMealFood = New ListViewItem
                objLSIMealFood.Text = "外食費"
                objLSIMealFood.SubItems.Add(objDr.GetString(2))
                objLSIMealFood.SubItems.Add(objDr.GetString(3))
                objLSIMealFood.SubItems.Add(objDr.GetString(4))
                objLSIMealFood.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIMealFood)

            Loop

            ' Table 3 holds the 住居 records, which feed parent column 3 at close.
            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails3Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIHousing = New ListViewItem
                objLSIHousing.Text = "住居"
                objLSIHousing.SubItems.Add(objDr.GetString(2))
                objLSIHousing.SubItems.Add(objDr.GetString(3))
                objLSIHousing.SubItems.Add(objDr.GetString(4))
                objLSIHousing.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIHousing)

            Loop

            ' Table 4 holds the 医療衛生 records, which feed parent column 4.
            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails4Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIMedical = New ListViewItem
                objLSIMedical.Text = "医療衛生"
                objLSIMedical.SubItems.Add(objDr.GetString(2))
                objLSIMedical.SubItems.Add(objDr.GetString(3))
                objLSIMedical.SubItems.Add(objDr.GetString(4))
                objLSIMedical.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIMedical)

            Loop

            ' Table 5 holds the 交通通信 records, which feed parent column 5.
            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails5Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSITraffic = New ListViewItem
                objLSITraffic.Text = "交通通信"
                objLSITraffic.SubItems.Add(objDr.GetString(2))
                objLSITraffic.SubItems.Add(objDr.GetString(3))
                objLSITraffic.SubItems.Add(objDr.GetString(4))
                objLSITraffic.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSITraffic)

            Loop

            ' Table 6 holds the 教養娯楽 records, which feed parent column 6.
            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails6Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIAmusement = New ListViewItem
                objLSIAmusement.Text = "教養娯楽"
                objLSIAmusement.SubItems.Add(objDr.GetString(2))
                objLSIAmusement.SubItems.Add(objDr.GetString(3))
                objLSIAmusement.SubItems.Add(objDr.GetString(4))
                objLSIAmusement.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIAmusement)

            Loop

            ' Table 7 holds the ペット records, which feed parent column 7.
            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails7Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIPet = New ListViewItem
                objLSIPet.Text = "ペット"
                objLSIPet.SubItems.Add(objDr.GetString(2))
                objLSIPet.SubItems.Add(objDr.GetString(3))
                objLSIPet.SubItems.Add(objDr.GetString(4))
                objLSIPet.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIPet)

            Loop

            ' Table 8 holds the その他 records, which feed parent column 8.
            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails8Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIOther = New ListViewItem
                objLSIOther.Text = "その他"
                objLSIOther.SubItems.Add(objDr.GetString(2))
                objLSIOther.SubItems.Add(objDr.GetString(3))
                objLSIOther.SubItems.Add(objDr.GetString(4))
                objLSIOther.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIOther)

            Loop
            ' The Catch below disposes the connection after a failure.
            objCon.Close()
            ' Reached only when all eight queries succeed.
            objCon.Dispose()
        Catch ex As Exception
            ' Rows added before the failure stay in the list, so the close totals cover only those
            ' rows.
            If objCon IsNot Nothing Then objCon.Dispose()
            ' An existing log is appended to. Otherwise the file is created, closed and reopened
            ' for append. Both paths write a timestamp tagged [支出明細2_1] and then the exception
            ' message.
            If File.Exists(GetFullPath("./logu.txt")) Then
                Me.TextFile = File.AppendText(GetFullPath("./logu.txt"))
                TextFile.WriteLine(System.DateTime.Now.ToString & "[支出明細2_1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                Me.TextFile = File.CreateText(GetFullPath("./logu.txt"))
                TextFile.Close()
                Me.TextFile = File.AppendText(GetFullPath("./logu.txt"))
                TextFile.WriteLine(System.DateTime.Now.ToString & "[支出明細2_1]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            ' Besides the log entry, the user sees the same message.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        End Try

        Cursor.Current = Cursors.Default

    End Sub

    '***************************************************************
    '   ID：    S2
    '   処理名称：  支出明細登録処理
    '***************************************************************
    Private Sub 支出明細登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 支出明細登録.Click

        ' A new dialog is created on each click and released after it closes.
        Dim objF As New frmExpenditureDetails2Insert()

        ' Makes this form reachable through the shared frmExpenditureDetails2X before the modal
        ' dialog opens.
        frmExpenditureDetails2X = Me

        ' ShowDialog blocks until the dialog closes; this handler does not reload 支出明細テーブル itself.
        objF.ShowDialog()
        objF.Dispose()

    End Sub

    '***************************************************************
    '   ID：    S3
    '   処理名称：  支出明細変更処理
    '***************************************************************
    Private Sub 支出明細変更_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 支出明細変更.Click

        ' A new dialog is created on each click, mirroring the insert handler.
        Dim objF As New frmExpenditureDetails2Update()

        ' Makes this form reachable through the shared frmExpenditureDetails2X before the dialog
        ' opens.
        frmExpenditureDetails2X = Me

        ' Blocks until the dialog closes; no reload follows in this handler.
        objF.ShowDialog()
        objF.Dispose()

    End Sub

    '***************************************************************
    '   ID：    S4
    '   処理名称：  支出明細削除処理
    '***************************************************************
    Private Sub 支出明細削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 支出明細削除.Click

        ' Holds the MsgBox result after its conversion to String, which is compared against vbYes
        ' and vbNo below.
        Dim strAns As String = Nothing
        Dim objCmm As SqlCeCommand
        Dim objCon As SqlCeConnection
        Dim objDr As SqlCeDataReader
        Dim path As String
        Dim objLSIFood As ListViewItem
        Dim objLSIMealFood As ListViewItem
        Dim objLSIHousing As ListViewItem
        Dim objLSIMedical As ListViewItem
        Dim objLSITraffic As ListViewItem
        Dim objLSIAmusement As ListViewItem
        Dim objLSIPet As ListViewItem
        Dim objLSIOther As ListViewItem
        ' Becomes True only after both the delete and the full reload succeed, and gates the
        ' completion message.
        Dim blnDeleted As Boolean = False

        Cursor.Current = Cursors.WaitCursor

        Try
            ' SelectedItems(0) is available because the change and delete buttons are enabled only
            ' while a row is selected. The prompt names the row's category and its column 1 text.
            strAns = MsgBox(支出明細テーブル.SelectedItems(0).Text & "「" & 支出明細テーブル.SelectedItems(0).SubItems(1).Text & "」を削除してもよろしいですか？", MsgBoxStyle.YesNo, "メッセージ")

            ' Yes falls through to the delete, while No returns before any database work.
            If strAns = vbYes Then

            ElseIf strAns = vbNo Then
                Exit Sub
            End If

            'Connectionオブジェクトを作成する
            objCon = New SqlCeConnection
            path = GetFullPath("./Database1.sdf")
            objCon.ConnectionString = "Data Source=" & path & ";"
            objCon.Open()

            ' The label picks the table, and the number in SubItems(4) is matched against Line6.
            ' For example, a 住居 row showing 17 deletes every record in ExpenditureDetails3Table
            ' whose Line6 is 17. CLng on non-numeric text throws into the Catch. An unmatched
            ' label deletes nothing, but the reload below still runs.
            Select Case 支出明細テーブル.SelectedItems(0).Text
                Case = "食費"
                    objCmm = New SqlCeCommand("DELETE FROM ExpenditureDetails1Table WHERE Line6=@Line6", objCon)
                    objCmm.Parameters.AddWithValue("@Line6", CLng(支出明細テーブル.SelectedItems(0).SubItems(4).Text))
                    objCmm.ExecuteNonQuery()
                Case = "外食費"
                    objCmm = New SqlCeCommand("DELETE FROM ExpenditureDetails2Table WHERE Line6=@Line6", objCon)
                    objCmm.Parameters.AddWithValue("@Line6", CLng(支出明細テーブル.SelectedItems(0).SubItems(4).Text))
                    objCmm.ExecuteNonQuery()
                Case = "住居"
                    objCmm = New SqlCeCommand("DELETE FROM ExpenditureDetails3Table WHERE Line6=@Line6", objCon)
                    objCmm.Parameters.AddWithValue("@Line6", CLng(支出明細テーブル.SelectedItems(0).SubItems(4).Text))
                    objCmm.ExecuteNonQuery()
                Case = "医療衛生"
                    objCmm = New SqlCeCommand("DELETE FROM ExpenditureDetails4Table WHERE Line6=@Line6", objCon)
                    objCmm.Parameters.AddWithValue("@Line6", CLng(支出明細テーブル.SelectedItems(0).SubItems(4).Text))
                    objCmm.ExecuteNonQuery()
                Case = "交通通信"
                    objCmm = New SqlCeCommand("DELETE FROM ExpenditureDetails5Table WHERE Line6=@Line6", objCon)
                    objCmm.Parameters.AddWithValue("@Line6", CLng(支出明細テーブル.SelectedItems(0).SubItems(4).Text))
                    objCmm.ExecuteNonQuery()
                Case = "教養娯楽"
                    objCmm = New SqlCeCommand("DELETE FROM ExpenditureDetails6Table WHERE Line6=@Line6", objCon)
                    objCmm.Parameters.AddWithValue("@Line6", CLng(支出明細テーブル.SelectedItems(0).SubItems(4).Text))
                    objCmm.ExecuteNonQuery()
                Case = "ペット"
                    objCmm = New SqlCeCommand("DELETE FROM ExpenditureDetails7Table WHERE Line6=@Line6", objCon)
                    objCmm.Parameters.AddWithValue("@Line6", CLng(支出明細テーブル.SelectedItems(0).SubItems(4).Text))
                    objCmm.ExecuteNonQuery()
                Case = "その他"
                    objCmm = New SqlCeCommand("DELETE FROM ExpenditureDetails8Table WHERE Line6=@Line6", objCon)
                    objCmm.Parameters.AddWithValue("@Line6", CLng(支出明細テーブル.SelectedItems(0).SubItems(4).Text))
                    objCmm.ExecuteNonQuery()
            End Select

            ' Before the connection reopens, the list is emptied and both buttons are disabled,
            ' since no row remains selected.
            objCon.Close()

            支出明細テーブル.Items.Clear()
            支出明細変更.Enabled = False
            支出明細削除.Enabled = False

            ' The same connection object is reopened with the same string to reload the list.
            objCon.ConnectionString = "Data Source=" & path & ";"
            objCon.Open()

            ' The reload repeats the eight queries of Load with the same day filter, so the list
            ' matches the database after the delete.
            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails1Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIFood = New ListViewItem
                objLSIFood.Text = "食費"
                objLSIFood.SubItems.Add(objDr.GetString(2))
                objLSIFood.SubItems.Add(objDr.GetString(3))
                objLSIFood.SubItems.Add(objDr.GetString(4))
                objLSIFood.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIFood)

            Loop

            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails2Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIMealFood = New ListViewItem
                objLSIMealFood.Text = "外食費"
                objLSIMealFood.SubItems.Add(objDr.GetString(2))
                objLSIMealFood.SubItems.Add(objDr.GetString(3))
                objLSIMealFood.SubItems.Add(objDr.GetString(4))
                objLSIMealFood.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIMealFood)

            Loop

            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails3Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIHousing = New ListViewItem
                objLSIHousing.Text = "住居"
                objLSIHousing.SubItems.Add(objDr.GetString(2))
                objLSIHousing.SubItems.Add(objDr.GetString(3))
                objLSIHousing.SubItems.Add(objDr.GetString(4))
                objLSIHousing.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIHousing)

            Loop

            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails4Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIMedical = New ListViewItem
                objLSIMedical.Text = "医療衛生"
                objLSIMedical.SubItems.Add(objDr.GetString(2))
                objLSIMedical.SubItems.Add(objDr.GetString(3))
                objLSIMedical.SubItems.Add(objDr.GetString(4))
                objLSIMedical.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIMedical)

            Loop

            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails5Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSITraffic = New ListViewItem
                objLSITraffic.Text = "交通通信"
                objLSITraffic.SubItems.Add(objDr.GetString(2))
                objLSITraffic.SubItems.Add(objDr.GetString(3))
                objLSITraffic.SubItems.Add(objDr.GetString(4))
                objLSITraffic.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSITraffic)

            Loop

            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails6Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIAmusement = New ListViewItem
                objLSIAmusement.Text = "教養娯楽"
                objLSIAmusement.SubItems.Add(objDr.GetString(2))
                objLSIAmusement.SubItems.Add(objDr.GetString(3))
                objLSIAmusement.SubItems.Add(objDr.GetString(4))
                objLSIAmusement.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIAmusement)

            Loop

            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails7Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIPet = New ListViewItem
                objLSIPet.Text = "ペット"
                objLSIPet.SubItems.Add(objDr.GetString(2))
                objLSIPet.SubItems.Add(objDr.GetString(3))
                objLSIPet.SubItems.Add(objDr.GetString(4))
                objLSIPet.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIPet)

            Loop

            objCmm = New SqlCeCommand("SELECT * FROM ExpenditureDetails8Table WHERE Line1=@Line1 AND Line2=@Line2 ORDER BY Line3", objCon)
            objCmm.Parameters.AddWithValue("@Line1", If(strHouseDate, ""))
            objCmm.Parameters.AddWithValue("@Line2", strHouseDateDay)

            objDr = objCmm.ExecuteReader

            Do While objDr.Read

                objLSIOther = New ListViewItem
                objLSIOther.Text = "その他"
                objLSIOther.SubItems.Add(objDr.GetString(2))
                objLSIOther.SubItems.Add(objDr.GetString(3))
                objLSIOther.SubItems.Add(objDr.GetString(4))
                objLSIOther.SubItems.Add(objDr.GetInt64(5).ToString())
                支出明細テーブル.Items.Add(objLSIOther)

            Loop
            ' Reached only when the delete and all eight reload queries succeed.
            objCon.Close()
            ' The connection is disposed here on success, and in the Catch on failure.
            objCon.Dispose()

            ' Set to 1 only after a successful delete and reload.
            intEditingCheck = 1
            blnDeleted = True
        Catch ex As Exception
            ' A failure after Items.Clear leaves the list partly reloaded or empty until the form
            ' is opened again.
            If objCon IsNot Nothing Then objCon.Dispose()
            ' Same logging as in Load, but tagged [支出明細2_2] so delete failures can be told apart.
            If File.Exists(GetFullPath("./logu.txt")) Then
                Me.TextFile = File.AppendText(GetFullPath("./logu.txt"))
                TextFile.WriteLine(System.DateTime.Now.ToString & "[支出明細2_2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            Else
                Me.TextFile = File.CreateText(GetFullPath("./logu.txt"))
                TextFile.Close()
                Me.TextFile = File.AppendText(GetFullPath("./logu.txt"))
                TextFile.WriteLine(System.DateTime.Now.ToString & "[支出明細2_2]")
                TextFile.WriteLine(ex.Message)
                TextFile.Close()
            End If
            ' Shows the failure to the user; blnDeleted stays False, so no completion message
            ' follows.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")
        End Try

        Cursor.Current = Cursors.Default

        ' The completion message appears only after the cursor is restored and the list is
        ' rebuilt.
        If blnDeleted Then
            MsgBox("支出明細削除が完了しました。", MsgBoxStyle.OkOnly, "メッセージ")
        End If

    End Sub

    '***************************************************************
    '   ID：    ME0
    '   処理名称：  支出明細テーブル　インデックス変更処理
    '***************************************************************
    Private Sub 支出明細テーブル_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 支出明細テーブル.SelectedIndexChanged

        ' Keeping both buttons disabled without a selection protects the SelectedItems(0) access
        ' in the delete handler.
        If 支出明細テーブル.SelectedItems.Count = 0 Then
            支出明細変更.Enabled = False
            支出明細削除.Enabled = False
        Else
            支出明細変更.Enabled = True
            支出明細削除.Enabled = True
        End If

    End Sub

End Class
