Imports NUnit.Framework

<TestFixture>
Public Class IncomeTests
    Inherits TestBase

    <SetUp>
    Public Sub AddMonths()
        AddBook("202603", income:="1000", details:="200", fix:="300")
        AddBook("202604", income:="9000")
        Exec("INSERT INTO IncomeTable(Line1,Line2,Line3) VALUES('202603','給料','1000'),('202604','賞与','9000')")
        StartMain("2026", "3")
    End Sub

    ''' <summary>
    ''' Opens 収入 from the main window, runs the steps and closes it.
    ''' </summary>
    Private Function OnIncome(ParamArray steps() As [Step]) As List(Of String)
        Dim list As List(Of String) = Nothing
        Drive(Sub() Main.収入B.PerformClick(),
              steps.Concat({WithForm(Of frmIncome)(Sub(f)
                                                       list = Cells(f.収入テーブル)
                                                       f.Close()
                                                   End Sub)}).ToArray())
        Return list
    End Function

    Private Shared Function SelectRow(index As Integer, button As Func(Of frmIncome, Button)) As [Step]
        Return WithForm(Of frmIncome)(Sub(f)
                                          f.収入テーブル.Items(index).Selected = True
                                          button(f).PerformClick()
                                      End Sub)
    End Function

    <Test>
    Public Sub ListsTheMonthsIncomesOnly()
        CollectionAssert.AreEqual({"給料,1000,1"}, OnIncome())
    End Sub

    <Test>
    Public Sub AddingIncomesUpdatesTheListAndTheTotals()
        Dim add = Function(text As String, amount As String) WithForm(Of frmIncomeInsert)(Sub(f)
                                                                                           f.内容.Text = text
                                                                                           f.金額.Text = amount
                                                                                           f.収入登録.PerformClick()
                                                                                       End Sub)
        Dim buttons As String = Nothing
        Dim list = OnIncome(SelectRow(0, Function(f) f.収入登録),
                            add("副業", "500"), Answer(), add("利息", "20"), Answer(),
                            WithForm(Of frmIncomeInsert)(Sub(f) f.Close()),
                            WithForm(Of frmIncome)(Sub(f) buttons = f.収入変更.Enabled & "|" & f.収入削除.Enabled))
        Assert.AreEqual({"収入登録が完了しました。", "収入登録が完了しました。"}, Messages)
        Assert.AreEqual("False|False", buttons)
        CollectionAssert.AreEqual({"給料,1000,1", "副業,500,3", "利息,20,4"}, list)
        CollectionAssert.AreEqual({"202603,1520,200,300,1020"}, Rows("SELECT * FROM TotalTable WHERE Line1='202603'"))
        Assert.AreEqual({"収入：1520", "支出：500", "残高：1020"}, {Main.収入T.Text, Main.支出T.Text, Main.残高.Text})
    End Sub

    <Test>
    Public Sub ChangingAnIncomeUpdatesTheListAndTheTotals()
        Dim buttons As String = Nothing
        Dim list = OnIncome(SelectRow(0, Function(f) f.収入変更),
                            WithForm(Of frmIncomeUpdate)(Sub(f)
                                                             f.金額.Text = "2500"
                                                             f.収入変更.PerformClick()
                                                         End Sub),
                            Answer(), WithForm(Of frmIncomeUpdate)(Sub(f) f.Close()),
                            WithForm(Of frmIncome)(Sub(f) buttons = f.収入変更.Enabled & "|" & f.収入削除.Enabled))
        Assert.AreEqual("収入変更が完了しました。", Messages(0))
        Assert.AreEqual("False|False", buttons)
        CollectionAssert.AreEqual({"給料,2500,1"}, list)
        CollectionAssert.AreEqual({"202603,2500,200,300,2000"}, Rows("SELECT * FROM TotalTable WHERE Line1='202603'"))
        Assert.AreEqual({"収入：2500", "残高：2000"}, {Main.収入T.Text, Main.残高.Text})
    End Sub

    <Test>
    Public Sub DeletingAnIncomeAfterYesRecomputesTheTotalsAndNoKeepsIt()
        Dim list = OnIncome(SelectRow(0, Function(f) f.収入削除), Answer(DialogResult.No))
        CollectionAssert.AreEqual({"給料,1000,1"}, list)
        list = OnIncome(SelectRow(0, Function(f) f.収入削除), Answer(DialogResult.Yes), Answer())
        Assert.AreEqual({"給料を削除してもよろしいですか？", "給料を削除してもよろしいですか？", "収入削除が完了しました。"}, Messages)
        CollectionAssert.IsEmpty(list)
        CollectionAssert.AreEqual({"202603,0,200,300,-500"}, Rows("SELECT * FROM TotalTable WHERE Line1='202603'"))
        Assert.AreEqual({"収入：0", "残高：-500"}, {Main.収入T.Text, Main.残高.Text})
    End Sub

    <Test>
    Public Sub ALetterInTheAmountIsRefused()
        Dim amount As String = Nothing
        OnIncome(WithForm(Of frmIncome)(Sub(f) f.収入登録.PerformClick()),
                 WithForm(Of frmIncomeInsert)(Sub(f)
                                                  f.内容.Text = "給料"
                                                  f.金額.Text = "12a"
                                              End Sub),
                 Answer(),
                 WithForm(Of frmIncomeInsert)(Sub(f)
                                                  amount = f.金額.Text & "|" & f.収入登録.Enabled
                                                  f.Close()
                                              End Sub))
        Assert.AreEqual("数字以外の文字は入力できません。", Messages(0))
        Assert.AreEqual("|False", amount)
    End Sub

End Class
