Imports System.IO
Imports NUnit.Framework

<TestFixture>
Public Class MainWindowTests
    Inherits TestBase

    <Test>
    Public Sub StartListsEachYearOnce()
        AddBook("202603")
        AddBook("202501")
        AddBook("202604")
        StartMain()
        CollectionAssert.AreEqual({"2025", "2026"}, Main.年.Items)
        Assert.IsTrue(Main.年.Enabled And Main.月.Enabled And Main.家計簿削除DToolStripMenuItem.Enabled)
    End Sub

    <Test>
    Public Sub PickingAYearAndAMonthShowsItsTotals()
        AddBook("202603", income:="200000", details:="1200", fix:="53000")
        AddBook("202604")
        AddBook("202501")
        Exec("INSERT INTO DateTable(Line1,Line2,Line3) VALUES('202605','2026','5')")
        StartMain("2026")
        CollectionAssert.AreEqual({"3", "4", "5"}, Main.月.Items)
        Assert.IsFalse(Main.収入B.Enabled)
        Main.月.SelectedItem = "3"
        Assert.AreEqual({"収入：200000", "支出：54200", "残高：145800"}, {Main.収入T.Text, Main.支出T.Text, Main.残高.Text})
        Assert.IsTrue(Main.収入B.Enabled And Main.支出B.Enabled And Main.固定支出.Enabled And Main.支出明細.Enabled)
        ' A month without a TotalTable row shows no figures of the month before.
        Main.月.SelectedItem = "5"
        Assert.AreEqual({"収入：0", "支出：0", "残高：0"}, {Main.収入T.Text, Main.支出T.Text, Main.残高.Text})
    End Sub

    <Test>
    Public Sub ADatabaseWithoutDateTableIsLoggedAndShown()
        Exec("DROP TABLE DateTable")
        Drive(AddressOf StartMain, Answer())
        StringAssert.Contains("[家計簿1]", File.ReadAllText("logu.txt"))
        StringAssert.Contains("DateTable", Messages(0))
        Assert.IsFalse(Main.年.Enabled)
    End Sub

    <Test>
    Public Sub QuitClosesTheMainWindow()
        StartMain()
        Main.終了XToolStripMenuItem.PerformClick()
        Assert.IsTrue(Main.IsDisposed)
    End Sub

    <Test>
    Public Sub VersionDialogShowsTheAssemblyVersion()
        Dim text As String = Nothing
        StartMain()
        Drive(Sub() Main.バージョン情報VToolStripMenuItem.PerformClick(),
              WithForm(Of frmVersion)(Sub(f)
                                          text = f.バージョン.Text
                                          f.OK.PerformClick()
                                      End Sub))
        StringAssert.Contains(GetType(frmMain).Assembly.GetName().Version.ToString(), text)
    End Sub

End Class
