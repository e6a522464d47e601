''' <summary>
''' Export of the lists to Excel through modDB.ExportToExcel (here the Excel stand-in, whose Save As
''' writes the cells as tab-separated lines), from the Export buttons and their file dialog.
''' </summary>
<Order(21)>
Public Class ExportTests

    Private ReadOnly mstrFile As String = Path.Combine(Path.GetTempPath(), "dbTool.Export.xls")

    <SetUp>
    Public Sub MakeDatabase()
        MakeParts("Export")
        File.Delete(mstrFile)
    End Sub

    <Test>
    Public Sub QueryResultsExportWritesHeaderAndRows()
        Query("select PartNo, Name from Parts")
        Answer("DialogForm", mstrFile)
        MainForm.btnExcelExport.PerformClick()
        Assert.AreEqual("Data exported.", MainForm.txtStatusBar.Text)
        Assert.AreEqual("PartNo|Name / 1|Bolt / 2|Nut", Exported())
        ' A column dragged to no width is left out, and the others keep their data.
        MainForm.lvResults.Columns(0).Width = 0
        File.Delete(mstrFile)
        Answer("DialogForm", mstrFile)
        MainForm.btnExcelExport.PerformClick()
        Assert.AreEqual("Name / Bolt / Nut", Exported())
    End Sub

    <Test>
    Public Sub DictionaryExportLeavesOutTheZeroWidthColumns()
        MainForm.tabDb.SelectedIndex = 3
        MainForm.btnAddTable.PerformClick()
        Answer("DialogForm", mstrFile)
        MainForm.btnExportDictionary.PerformClick()
        Assert.AreEqual("Table Name|Column Name|Data Type|Size|Nullable|Description / Parts|PartNo|int|4|No| / Parts|Name|varchar|20|Yes|", Exported())
    End Sub

    ''' <summary>The exported file's lines joined by " / ", its tabs shown as "|".</summary>
    Private Function Exported() As String
        Return String.Join(" / ", File.ReadAllLines(mstrFile)).Replace(vbTab, "|")
    End Function

    <Test>
    Public Sub EmptyListsAreNotExported()
        For Each b As Button In {MainForm.btnExportTable, MainForm.btnExcelExport}
            MainForm.tabDb.SelectedIndex = If(b Is MainForm.btnExportTable, 2, 5)
            Answer("DialogForm", mstrFile)
            b.PerformClick()
            Dialogs.Clear()
            Assert.AreEqual("No data to export.", MainForm.txtStatusBar.Text)
            Assert.IsFalse(File.Exists(mstrFile))
        Next
    End Sub

    <Test>
    Public Sub ExportToAMissingFolderFailsWithAMessage()
        Query("select PartNo, Name from Parts")
        Assert.IsFalse(ExportToExcel(MainForm.lvResults, "/missing/Parts.xls"))
        StringAssert.Contains("/missing/Parts.xls", Dialogs.Messages.Last())
    End Sub

    <TearDown>
    Public Sub RemoveRecord()
        MainForm.tabDb.SelectedIndex = 0
        MainForm.btnRemoveElement.PerformClick()
    End Sub

End Class
