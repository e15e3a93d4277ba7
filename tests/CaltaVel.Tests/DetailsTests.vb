Imports NUnit.Framework

''' <summary>
''' Each test starts from two months created by AddMonths, with March open in the main window.
''' </summary>
<TestFixture>
Public Class DetailsTests
    Inherits TestBase

    <SetUp>
    Public Sub AddMonths()
        ' March's detail total of 870 equals the lines inserted below: 2 × 150 + 1 × 70 + 1 × 500.
        AddBook("202603", income:="200000", details:="870", fix:="1000")
        AddBook("202604")
        ' Columns are key, day, content, quantity and price; the day form multiplies ordinals 3
        ' and 4, so "05","パン","2","150" adds 300 to day 5. April's 999 must not reach March.
        Exec("INSERT INTO ExpenditureDetails1Table(Line1,Line2,Line3,Line4,Line5) VALUES('202603','05','パン','2','150'),('202603','06','米','1','70'),('202604','05','肉','1','999')")
        ' Table 7 is the ペット category, the seventh day-row column.
        Exec("INSERT INTO ExpenditureDetails7Table(Line1,Line2,Line3,Line4,Line5) VALUES('202603','05','餌','1','500')")
        StartMain("2026", "3")
    End Sub

    ''' <summary>
    ''' Selects the row whose first cell equals text in a form of type T, then clicks the given
    ''' button.
    ''' </summary>
    Private Shared Function Pick(Of T As Form)(list As Func(Of T, ListView), text As String, button As Func(Of T, Button)) As [Step]
        Return WithForm(Of T)(Sub(f)
                                  list(f).Items.Cast(Of ListViewItem)().First(Function(i) i.Text = text).Selected = True
                                  button(f).PerformClick()
                              End Sub)
    End Function

    <Test>
    Public Sub DayRowsHoldThatDaysSumsOfTheMonth()
        Dim rows As List(Of String) = Nothing
        Drive(Sub() Main.支出明細.PerformClick(),
              WithForm(Of frmExpenditureDetails)(Sub(f)
                                                     rows = Cells(f.支出明細テーブル)
                                                     f.Close()
                                                 End Sub))
        ' March has 31 days, one row each, including days with no lines.
        Assert.AreEqual(31, rows.Count)
        ' Rows 3 to 5 are days 4, 5 and 6: day 4 is all zeros, day 5 has 300 in category 1 and 500
        ' in category 7, day 6 has 70, and April's 999 is absent.
        Assert.AreEqual({"4,0,0,0,0,0,0,0,0", "5,300,0,0,0,0,0,500,0", "6,70,0,0,0,0,0,0,0"}, rows.GetRange(3, 3))
    End Sub

    <Test>
    Public Sub AddingChangingAndDeletingLinesUpdatesTheDayAndTheTotals()
        Dim lists As New List(Of List(Of String))
        Dim dayRow As String = Nothing
        Dim buttons As New List(Of String)
        ' Records the list with each row's last cell cut off, plus the change and delete buttons'
        ' state, after each edit.
        Dim keep = Function() WithForm(Of frmExpenditureDetails2)(Sub(f)
                                                                      lists.Add(Cells(f.支出明細テーブル).Select(Function(r) r.Substring(0, r.LastIndexOf(","))).ToList())
                                                                      buttons.Add(f.支出明細変更.Enabled & "|" & f.支出明細削除.Enabled)
                                                                  End Sub)
        Drive(Sub() Main.支出明細.PerformClick(),
              Pick(Of frmExpenditureDetails)(Function(f) f.支出明細テーブル, "5", Function(f) f.日別明細),
              Pick(Of frmExpenditureDetails2)(Function(f) f.支出明細テーブル, "食費", Function(f) f.支出明細登録),
              WithForm(Of frmExpenditureDetails2Insert)(Sub(f)
                                                            ' Adds a 外食費 line of 2 × 800 on day 5; it is then
                                                            ' changed to 3 × 800 = 2400 and the 食費 line is
                                                            ' deleted.
                                                            f.ComboBox1.SelectedItem = "外食費"
                                                            f.内容.Text = "ランチ"
                                                            f.個数.Text = "2"
                                                            f.金額.Text = "800"
                                                            f.支出明細登録.PerformClick()
                                                        End Sub),
              Answer(), WithForm(Of frmExpenditureDetails2Insert)(Sub(f) f.Close()), keep(),
              Pick(Of frmExpenditureDetails2)(Function(f) f.支出明細テーブル, "外食費", Function(f) f.支出明細変更),
              WithForm(Of frmExpenditureDetails2Update)(Sub(f)
                                                            f.個数.Text = "3"
                                                            f.支出明細変更.PerformClick()
                                                        End Sub),
              Answer(), WithForm(Of frmExpenditureDetails2Update)(Sub(f) f.Close()), keep(),
              Pick(Of frmExpenditureDetails2)(Function(f) f.支出明細テーブル, "食費", Function(f) f.支出明細削除),
              Answer(DialogResult.Yes), Answer(), keep(),
              WithForm(Of frmExpenditureDetails2)(Sub(f) f.Close()),
              WithForm(Of frmExpenditureDetails)(Sub(f)
                                                     dayRow = Cells(f.支出明細テーブル)(4)
                                                     f.Close()
                                                 End Sub))
        Assert.AreEqual({"支出明細登録が完了しました。", "支出明細変更が完了しました。", "食費「パン」を削除してもよろしいですか？", "支出明細削除が完了しました。"}, Messages)
        Assert.AreEqual({"食費,パン,2,150", "外食費,ランチ,2,800", "ペット,餌,1,500"}, lists(0))
        Assert.AreEqual({"食費,パン,2,150", "外食費,ランチ,3,800", "ペット,餌,1,500"}, lists(1))
        Assert.AreEqual({"外食費,ランチ,3,800", "ペット,餌,1,500"}, lists(2))
        ' After every edit the list is rebuilt with nothing selected, so both buttons are off.
        Assert.AreEqual({"False|False", "False|False", "False|False"}, buttons)
        ' Day 5 after the edits: category 1 drops from 300 to 0, category 2 is 2400 and category 7
        ' keeps 500.
        Assert.AreEqual("5,0,2400,0,0,0,0,500,0", dayRow)
        ' Category 1 keeps only day 6's 70.
        CollectionAssert.AreEqual({"202603,70,2400,0,0,0,0,500,0"}, Rows("SELECT * FROM ExpenditureTable WHERE Line1='202603'"))
        ' Details 70 + 2400 + 500 = 2970; balance 200000 − 2970 − 1000 = 196030.
        CollectionAssert.AreEqual({"202603,200000,2970,1000,196030"}, Rows("SELECT * FROM TotalTable WHERE Line1='202603'"))
        ' Spending is details plus fixed: 2970 + 1000 = 3970.
        Assert.AreEqual({"支出：3970", "残高：196030"}, {Main.支出T.Text, Main.残高.Text})
    End Sub

    ''' <summary>
    ''' The table is dropped after the day list has loaded, so the change and the delete both fail.
    ''' </summary>
    <Test>
    Public Sub AFailedChangeOrDeleteIsNotReportedAsDone()
        Drive(Sub() Main.支出明細.PerformClick(),
              Pick(Of frmExpenditureDetails)(Function(f) f.支出明細テーブル, "5", Function(f) f.日別明細),
              WithForm(Of frmExpenditureDetails2)(Sub(f) Exec("DROP TABLE ExpenditureDetails1Table")),
              Pick(Of frmExpenditureDetails2)(Function(f) f.支出明細テーブル, "食費", Function(f) f.支出明細変更),
              WithForm(Of frmExpenditureDetails2Update)(Sub(f) f.支出明細変更.PerformClick()),
              Answer(), WithForm(Of frmExpenditureDetails2Update)(Sub(f) f.Close()),
              Pick(Of frmExpenditureDetails2)(Function(f) f.支出明細テーブル, "食費", Function(f) f.支出明細削除),
              Answer(DialogResult.Yes), Answer(),
              WithForm(Of frmExpenditureDetails2)(Sub(f) f.Close()),
              WithForm(Of frmExpenditureDetails)(Sub(f) f.Close()))
        ' Two errors and the confirmation, and no completion message.
        Assert.AreEqual(3, Messages.Count)
        StringAssert.Contains("ExpenditureDetails1Table", Messages(0))
        Assert.AreEqual("食費「パン」を削除してもよろしいですか？", Messages(1))
        StringAssert.Contains("ExpenditureDetails1Table", Messages(2))
    End Sub

    <Test>
    Public Sub AFailedLoadIsLoggedAndShown()
        ' Load fails inside its loop over the eight tables, at table 3.
        Exec("DROP TABLE ExpenditureDetails3Table")
        Drive(Sub() Main.支出明細.PerformClick(), Answer(), WithForm(Of frmExpenditureDetails)(Sub(f) f.Close()))
        StringAssert.Contains("[支出明細1]", IO.File.ReadAllText("logu.txt"))
        StringAssert.Contains("ExpenditureDetails3Table", Messages(0))
    End Sub

    ''' <summary>
    ''' "二" is a numeral but not one of 0 to 9, so the quantity box refuses it.
    ''' </summary>
    <Test>
    Public Sub ALetterInTheQuantityIsRefused()
        Dim state As String = Nothing
        Drive(Sub() Main.支出明細.PerformClick(),
              Pick(Of frmExpenditureDetails)(Function(f) f.支出明細テーブル, "1", Function(f) f.日別明細),
              WithForm(Of frmExpenditureDetails2)(Sub(f) f.支出明細登録.PerformClick()),
              WithForm(Of frmExpenditureDetails2Insert)(Sub(f)
                                                            f.内容.Text = "パン"
                                                            f.金額.Text = "100"
                                                            f.個数.Text = "二"
                                                        End Sub),
              Answer(),
              WithForm(Of frmExpenditureDetails2Insert)(Sub(f)
                                                            state = f.個数.Text & "|" & f.支出明細登録.Enabled
                                                            f.Close()
                                                        End Sub),
              WithForm(Of frmExpenditureDetails2)(Sub(f) f.Close()),
              WithForm(Of frmExpenditureDetails)(Sub(f) f.Close()))
        Assert.AreEqual("数字以外の文字は入力できません。", Messages(0))
        ' The box is cleared and registering stays disabled.
        Assert.AreEqual("|False", state)
    End Sub

End Class
