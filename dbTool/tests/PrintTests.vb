''' <summary>
''' Printing the lists through CPrintReportString to the PDF printer: Print Schema, Print Data,
''' the Data Dictionary's Print and Query Results' Print, and what keeps a list from printing.
''' </summary>
<Order(20)>
Public Class PrintTests

    <SetUp>
    Public Sub MakeDatabase()
        MakeParts("Print")
    End Sub

    <Test>
    Public Sub PrintSchemaPrintsTheChosenTablesColumns()
        ChooseTable("Parts")
        Dim s As String = PdfOf(Sub() MainForm.btnPrintTable.PerformClick())
        StringAssert.IsMatch("(?m)^ *Parts *\n.*\n+ *Column +Data Type +Size +Nullable *\n", s)
        StringAssert.IsMatch("\n *PartNo +int +4 *No *\n *Name +varchar +20 *Yes *\n", s)
    End Sub

    <Test>
    Public Sub PrintDataAndQueryResultsPrintTitleHeaderAndRows()
        ChooseTable("Parts")
        MainForm.btnSampleTableData.PerformClick()
        AssertParts("Parts", PdfOf(Sub() MainForm.btnPrintSampleData.PerformClick()))
        Query("select PartNo, Name from Parts")
        Answer("Form", "Stock list")
        AssertParts("Stock list", PdfOf(Sub() MainForm.btnPrintResults.PerformClick()))
    End Sub

    Private Sub AssertParts(ByVal strTitle As String, ByVal s As String)
        StringAssert.IsMatch("(?m)^ *" & strTitle & " *\n.*\n+ *PartNo +Name *\n +1 *Bolt *\n +2 *Nut *\n", s)
    End Sub

    <Test>
    Public Sub DictionaryPrintLeavesOutTheZeroWidthColumns()
        MainForm.tabDb.SelectedIndex = 3
        MainForm.btnAddTable.PerformClick()
        Dim s As String = PdfOf(Sub() MainForm.btnDictionaryPrint.PerformClick())
        StringAssert.IsMatch("(?m)^ *Data Dictionary for Print *\n.*\n+ *Table Name +Column Name +Data Type +Size +Nullable +Description *\n", s)
        StringAssert.IsMatch("\n *Parts +PartNo +int +4 *No *\n *Parts +Name +varchar +20 *Yes *\n", s)
    End Sub

    <Test>
    Public Sub EmptyListsPrintNothing()
        Assert.IsNull(PdfOf(Sub()
                                MainForm.tabDb.SelectedIndex = 2
                                For Each b As Button In {MainForm.btnPrintTable, MainForm.btnPrintSampleData}
                                    b.PerformClick()
                                    Assert.AreEqual("There is no data to print.", MainForm.txtStatusBar.Text)
                                Next
                                MainForm.tabDb.SelectedIndex = 5
                                Answer("Form", "")
                                MainForm.btnPrintResults.PerformClick()
                                Dialogs.Clear()
                                Assert.AreEqual("No data to print.", MainForm.txtStatusBar.Text)
                            End Sub, 10))
    End Sub

    <Test>
    Public Sub ListWiderThan180CharactersIsNotPrinted()
        ExecuteQueryReturnBoolean("create table Wide (" & String.Join(", ", Enumerable.Range(1, 4).Select(Function(i) "Column" & i & "WithALongName varchar(5)")) & ")")
        ExecuteQueryReturnBoolean("insert Wide values ('a', 'b', 'c', 'd')")
        ChooseTable("Wide")
        MainForm.btnSampleTableData.PerformClick()
        Assert.IsNull(PdfOf(Sub() MainForm.btnPrintSampleData.PerformClick(), 10))
        Assert.AreEqual("Report is too wide to print.", MainForm.txtStatusBar.Text)
    End Sub

    ' No button calls PrintOrPreviewLvTables, the fixed layout for a table's columns.
    <Test>
    Public Sub TablesLayoutPrintsColumnNameTypeSizeAndNullable()
        ChooseTable("Parts")
        Dim s As String = PdfOf(Sub() PrintOrPreviewLvTables(CPrintReportString.PrintPreview.Print, "Parts", MainForm.lvTable))
        StringAssert.IsMatch("(?m)^ *Parts *\n.*\n+ *Column Name +Data Type +Size +Nullable *\n", s)
        StringAssert.IsMatch("\n *PartNo +int +4 *No *\n *Name +varchar +20 *Yes *\n", s)
    End Sub

    <TearDown>
    Public Sub RemoveRecord()
        MainForm.tabDb.SelectedIndex = 0
        MainForm.btnRemoveElement.PerformClick()
    End Sub

End Class

''' <summary>
''' What PrintTests and ExportTests share: a new database with a table Parts of two rows, lists
''' filled through the program's tabs, the text of a printed PDF, and answers to dialogs.
''' </summary>
Module PrintSupport

    Public Sub MakeParts(ByVal strDatabase As String)
        Connect(strDatabase)
        ExecuteQueryReturnBoolean("create table Parts (PartNo int not null, Name varchar(20) null)")
        ExecuteQueryReturnBoolean("insert Parts values (1, 'Bolt')")
        ExecuteQueryReturnBoolean("insert Parts values (2, 'Nut')")
    End Sub

    Public Sub ChooseTable(ByVal strTable As String)
        MainForm.tabDb.SelectedIndex = 2
        MainForm.cboTables.SelectedIndex = MainForm.cboTables.FindStringExact(strTable)
    End Sub

    Public Sub Query(ByVal strSql As String)
        MainForm.tabDb.SelectedIndex = 4
        MainForm.rtbQuery.Text = strSql
        MainForm.btnQuery.PerformClick()
    End Sub

    ''' <summary>
    ''' Runs the action and returns the text of the PDF it prints, or Nothing when no new PDF
    ''' lands in ~/PDF within the given seconds.
    ''' </summary>
    Public Function PdfOf(ByVal action As Action, Optional ByVal intSeconds As Integer = 30) As String
        Dim strFolder As String = Path.Combine(Environ("HOME"), "PDF")
        ' An earlier job still in CUPS's queue would land as a new PDF too: wait for the queue first.
        For intTry As Integer = 1 To 120
            If Run("lpstat", "-o") = "" Then Exit For
            Pump(250)
        Next
        Dim old As String() = Directory.CreateDirectory(strFolder).GetFiles().Select(Function(f) f.Name).ToArray()
        action()
        Dim dtmEnd As Date = Now.AddSeconds(intSeconds)
        Do
            Pump(250)
            For Each strFile As String In Directory.GetFiles(strFolder).Where(Function(f) Not old.Contains(Path.GetFileName(f)))
                Dim strText As String = Run("pdftotext", "-layout """ & strFile & """ -")
                If strText IsNot Nothing Then Return strText
            Next
        Loop While Now < dtmEnd
        Return Nothing
    End Function

    ''' <summary>The program's output, or Nothing when it fails.</summary>
    Private Function Run(ByVal strProgram As String, ByVal strArguments As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo(strProgram, strArguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim strText As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return If(p.ExitCode = 0, strText, Nothing)
    End Function

    ''' <summary>
    ''' Answers the next modal dialog whose form type is named strType (an InputBox is a plain
    ''' "Form", a file dialog a "DialogForm"): types strText into it and clicks its accept button.
    ''' </summary>
    Public Sub Answer(ByVal strType As String, ByVal strText As String)
        Dialogs.OnShown(Of Form)(Sub(f)
                                     Dim dlg As Form = Application.OpenForms.Cast(Of Form)().Last(Function(x) x.GetType().Name = strType)
                                     dlg.Controls.Cast(Of Control)().First(Function(c) TypeOf c Is TextBox OrElse TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown).Text = strText
                                     CType(dlg.AcceptButton, Button).PerformClick()
                                 End Sub)
    End Sub

End Module
