Imports NUnit.Framework

<TestFixture>
Public Class ExpenditureTests
    Inherits TestBase

    <SetUp>
    Public Sub AddMonths()
        ' The March totals are set directly, so they need not match the category sums below.
        AddBook("202603", income:="200000", details:="40000", fix:="1000")
        AddBook("202604")
        Exec("UPDATE ExpenditureTable SET Line2='100',Line3='200',Line4='300',Line5='400',Line6='500',Line7='600',Line8='700',Line9='800' WHERE Line1='202603'")
        ' April differs from March in category 1, so reading the wrong month would show 9.
        Exec("UPDATE ExpenditureTable SET Line2='9' WHERE Line1='202604'")
        ' Ten distinct values show the order of the fixed-expense columns Line2 to Line11.
        Exec("UPDATE FixExpenditureTable SET Line2='1',Line3='2',Line4='3',Line5='4',Line6='5',Line7='6',Line8='7',Line9='8',Line10='9',Line11='10' WHERE Line1='202603'")
        StartMain("2026", "3")
    End Sub

    <Test>
    Public Sub SpendingShowsTheMonthsEightCategories()
        Dim values As String() = Nothing
        Drive(Sub() Main.支出B.PerformClick(),
              WithForm(Of frmExpenditure)(Sub(f)
                                              values = {f.食費.Text, f.外食費.Text, f.住居.Text, f.医療衛生.Text, f.交通通信.Text, f.教養娯楽.Text, f.ペット.Text, f.その他.Text}
                                              f.Close()
                                          End Sub))
        ' The boxes show Line2 to Line9 of March's ExpenditureTable row in order.
        Assert.AreEqual({"100", "200", "300", "400", "500", "600", "700", "800"}, values)
    End Sub

    ''' <summary>
    ''' In the order of FixExpenditureTable's Line2 to Line11, as the loaded values and the saved
    ''' row show.
    ''' </summary>
    Private Shared Function Boxes(f As frmFixExpenditure) As TextBox()
        Return {f.家賃, f.水道, f.電気, f.ガス, f.NHK, f.電話, f.新聞, f.携帯電話, f.インターネット, f.スカパーe2}
    End Function

    <Test>
    Public Sub SavingFixedExpensesUpdatesTheTotals()
        Dim loaded As String() = Nothing
        Drive(Sub() Main.固定支出.PerformClick(),
              WithForm(Of frmFixExpenditure)(Sub(f)
                                                 loaded = Boxes(f).Select(Function(b) b.Text).ToArray()
                                                 For Each b In Boxes(f)
                                                     b.Text = "0"
                                                 Next
                                                 ' Fixed total 50000 + 3000 = 53000.
                                                 f.家賃.Text = "50000"
                                                 f.水道.Text = "3000"
                                                 f.固定支出変更.PerformClick()
                                             End Sub),
              Answer(),
              WithForm(Of frmFixExpenditure)(Sub(f) f.Close()))
        Assert.AreEqual({"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"}, loaded)
        Assert.AreEqual("固定支出変更が完了しました。", Messages(0))
        CollectionAssert.AreEqual({"202603,50000,3000,0,0,0,0,0,0,0,0"}, Rows("SELECT * FROM FixExpenditureTable WHERE Line1='202603'"))
        ' Balance 200000 − 40000 − 53000 = 107000, with the detail total unchanged.
        CollectionAssert.AreEqual({"202603,200000,40000,53000,107000"}, Rows("SELECT * FROM TotalTable WHERE Line1='202603'"))
        ' Spending shown is detail plus fixed: 40000 + 53000 = 93000.
        Assert.AreEqual({"収入：200000", "支出：93000", "残高：107000"}, {Main.収入T.Text, Main.支出T.Text, Main.残高.Text})
    End Sub

    <Test>
    Public Sub AFailedSaveOfFixedExpensesIsNotReportedAsDone()
        ' A detail total that is not a number makes the save fail on converting "x".
        Exec("UPDATE TotalTable SET Line3='x' WHERE Line1='202603'")
        Drive(Sub() Main.固定支出.PerformClick(),
              WithForm(Of frmFixExpenditure)(Sub(f) f.固定支出変更.PerformClick()),
              Answer(),
              WithForm(Of frmFixExpenditure)(Sub(f) f.Close()))
        ' Only the error is shown, with no completion message.
        Assert.AreEqual(1, Messages.Count)
        StringAssert.Contains("""x""", Messages(0))
        StringAssert.Contains("[固定支出2]", IO.File.ReadAllText("logu.txt"))
    End Sub

    <Test>
    Public Sub ALetterInAFixedExpenseIsRefused()
        Dim state As String = Nothing
        Drive(Sub() Main.固定支出.PerformClick(),
              WithForm(Of frmFixExpenditure)(Sub(f) f.NHK.Text = "x"),
              Answer(),
              WithForm(Of frmFixExpenditure)(Sub(f)
                                                 state = f.NHK.Text & "|" & f.固定支出変更.Enabled
                                                 f.Close()
                                             End Sub))
        Assert.AreEqual("数字以外の文字は入力できません。", Messages(0))
        ' The box is cleared and saving is disabled.
        Assert.AreEqual("|False", state)
    End Sub

End Class
