''' <summary>
''' Header clicks on the table definition list: Size sorts as a number and a second click
''' reverses it; a text column sorts without regard to case.
''' </summary>
<Order(30)>
Public Class SorterTests

    <Test>
    Public Sub SizeSortsAsNumberAndReversesTextIgnoresCase()
        Connect("SorterTests")
        Global.dbTool.modDB.ExecuteQueryReturnBoolean("create table Sizes (B varchar(10), a varchar(9), c int)")
        MainForm.tabDb.SelectedIndex = 2
        MainForm.cboTables.SelectedIndex = 0
        Dim lv As ListView = MainForm.lvTable

        ' The lists share one sorter; column 1 first makes the click on column 0 start ascending.
        ClickColumn(lv, 1)
        ClickColumn(lv, 0)
        Assert.AreEqual("a B c", Texts(lv, 0))
        ClickColumn(lv, 2)
        Assert.AreEqual("4 9 10", Texts(lv, 2))
        ClickColumn(lv, 2)
        Assert.AreEqual("10 9 4", Texts(lv, 2))
    End Sub

    Private Function Texts(ByVal lv As ListView, ByVal intColumn As Integer) As String
        Return String.Join(" ", lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(intColumn).Text))
    End Function

    <TearDown>
    Public Sub BackToFirstTab()
        MainForm.tabDb.SelectedIndex = 0
    End Sub

End Class
