''' <summary>
''' The database jobs of frmDB against a database of the test's own (Customer, Orders with 30 rows
''' and a descending index, and a view): the db Connection tab, Column Search, Table Definition, Data
''' Dictionary and Query with its results.
''' </summary>
<Order(10)>
Public Class DatabaseTests

    ''' <summary>
    ''' Holds the database name for the current test, which is also the name the connection record
    ''' is saved under.
    ''' </summary>
    Private mstrDb As String
    ''' <summary>
    ''' Shared, so the counter keeps going across tests: each SetUp builds a fresh database
    ''' (DbTests1, DbTests2, ...) and no test sees another's tables.
    ''' </summary>
    Private Shared mintDb As Integer

    <SetUp>
    Public Sub ConnectToNewDatabase()
        Dialogs.Clear()
        mintDb += 1
        mstrDb = "DbTests" & mintDb
        ' RemoveRecord later deletes the connection record only while txtName still shows this
        ' mstrDb.
        Connect(mstrDb)
        Dim strSql As String = "create table Customer (id int not null primary key, Name nvarchar(20) not null, Notes text null) " &
            "create table Orders (id int not null primary key, CustomerId int not null references Customer(id), Amount float null) " &
            "create index IX_Orders_Customer on Orders (CustomerId desc) " &
            "insert Customer values (1, 'Ann', 'a') insert Customer values (2, 'Bob', null) insert Customer values (3, 'Ann', null) insert Customer values (4, '', null) "
        For i As Integer = 1 To 30
            ' CustomerId is 1 + i Mod 3. For example, i = 1 gives 2, i = 2 gives 3 and i = 3 gives
            ' 1, so customers 1 to 3 get ten orders each and customer 4 gets none. Amount is i.5,
            ' so row 7 holds 7.5.
            strSql &= "insert Orders values (" & i & ", " & (1 + i Mod 3) & ", " & i & ".5) "
        Next
        ' The whole schema and data go in as one batch. The view is created on its own because
        ' CREATE VIEW must be the only statement in its batch.
        Assert.IsTrue(Global.dbTool.modDB.ExecuteQueryReturnBoolean(strSql))
        Assert.IsTrue(Global.dbTool.modDB.ExecuteQueryReturnBoolean("create view CustomerView as select id, Name from Customer"))
    End Sub

    <TearDown>
    Public Sub RemoveRecord()
        ' Tab 0 holds txtName and btnRemoveElement, so it is shown first. A record a test left on
        ' another name is not removed.
        MainForm.tabDb.SelectedIndex = 0
        If MainForm.txtName.Text = mstrDb Then MainForm.btnRemoveElement.PerformClick()
        Dialogs.Clear()
    End Sub

    <Test>
    Public Sub ConnectionIsSetCheckedAndRefused()
        With MainForm
            Assert.AreEqual("DB Query Tool  - connected to " & mstrDb, .Text)
            .btnCheckDbConnection.PerformClick()
            Assert.AreEqual("Database connection established.", .txtStatusBar.Text)
            ' Password and database name are broken in turn. Each time, the wrong value is saved
            ' and made the default, which must drop the connection. Then the old value is saved
            ' back and reconnects.
            For Each strField As String In {"txtPwd", "txtDb"}
                Dim txt As TextBox = CType(.Controls.Find(strField, True)(0), TextBox)
                Dim strOld As String = txt.Text
                txt.Text = "wrong"
                .btnAddElement.PerformClick()
                .btndbDefault.PerformClick()
                Assert.AreEqual("DB Query Tool  - no database connection ", .Text)
                .btnCheckDbConnection.PerformClick()
                Assert.AreEqual("Unable to establish a database connection.", .txtStatusBar.Text)
                ' Without a connection, choosing tab 2 is refused: the selection snaps back to 0
                ' and the status bar explains why.
                .tabDb.SelectedIndex = 2
                Assert.AreEqual(0, .tabDb.SelectedIndex)
                Assert.AreEqual("A valid database connection, must 1st be set.", .txtStatusBar.Text)
                txt.Text = strOld
                .btnAddElement.PerformClick()
                .btndbDefault.PerformClick()
                Assert.AreEqual("DB Query Tool  - connected to " & mstrDb, .Text)
            Next
            ' Once reconnected, the same tab change is allowed.
            .tabDb.SelectedIndex = 2
            Assert.AreEqual(2, .tabDb.SelectedIndex)
        End With
    End Sub

    <Test>
    Public Sub ColumnSearchFindsColumnsAndTheirData()
        With MainForm
            .tabDb.SelectedIndex = 1
            ' "ID" finds both id columns whatever the case. The exact match leaves out CustomerId,
            ' and the view's columns never appear. The nvarchar(20) Name column reports 40 and
            ' text reports 16.
            Assert.AreEqual({"id Customer int 4 No", "id Orders int 4 No"}, Search(.rbExact, "ID"))
            Assert.AreEqual({"CustomerId Orders int 4 No"}, Search(.rbStart, "cust"))
            Assert.AreEqual({"id Customer int 4 No", "id Orders int 4 No", "CustomerId Orders int 4 No"}, Search(.rbAny, "id"))
            Assert.AreEqual({"Name Customer nvarchar 40 No", "Notes Customer text 16 Yes"}, Search(.rbStart, "N"))

            ' After the "N" search, item 0 is Name. The Top result lists the names as stored and
            ' has no entry for customer 4, whose Name is ''. The Distinct result is sorted before
            ' comparing because its order is not fixed.
            .lvColumns.Items(0).Selected = True
            .rbTop.Checked = True
            .btnData.PerformClick()
            Assert.AreEqual({"Ann", "Bob", "Ann"}, Texts(.lvData))
            .rbDistinct.Checked = True
            .btnData.PerformClick()
            Assert.AreEqual({"Ann", "Bob"}, Texts(.lvData).OrderBy(Function(s) s).ToArray())

            ' Item 1 is Notes, a text column, which Column Data refuses.
            .lvColumns.Items(1).Selected = True
            .btnData.PerformClick()
            Assert.AreEqual("Can not process this data type.", .txtStatusBar.Text)

            Search(.rbExact, "Amount")
            .lvColumns.Items(0).Selected = True
            .rbTop.Checked = True
            .btnData.PerformClick()
            ' Orders has 30 rows, but Top shows only 25.
            Assert.AreEqual(25, .lvData.Items.Count)
        End With
    End Sub

    <Test>
    Public Sub TableDefinitionShowsColumnsRowsAndIndexes()
        With MainForm
            .tabDb.SelectedIndex = 2
            ' The list holds the two tables and not the view, with nothing chosen at first.
            Assert.AreEqual({"Customer", "Orders"}, .cboTables.Items.Cast(Of Object)().Select(Function(o) .cboTables.GetItemText(o)).ToArray())
            Assert.AreEqual(-1, .cboTables.SelectedIndex)
            .cboTables.SelectedIndex = 0
            Assert.AreEqual({"id int 4 No", "Name nvarchar 40 No", "Notes text 16 Yes"}, Texts(.lvTable))
            .btnSampleTableData.PerformClick()
            Assert.AreEqual(4, .lvTableRows.Items.Count)
            .cboTables.SelectedIndex = 1
            .btnSampleTableData.PerformClick()
            ' Customer's sample shows all 4 rows, while Orders' sample stops at 25 of its 30.
            Assert.AreEqual(25, .lvTableRows.Items.Count)
            .btnTableIndexes.PerformClick()
            CollectionAssert.Contains(Texts(.lvTableRows), "IX_Orders_Customer CustomerId DESC")
            ' The primary key's index has a server-made name, so only its " id ASC" ending is
            ' checked.
            Assert.IsTrue(Texts(.lvTableRows).Any(Function(s) s.EndsWith(" id ASC")))
        End With
    End Sub

    <Test>
    Public Sub DataDictionaryStoresDescriptions()
        With MainForm
            .tabDb.SelectedIndex = 3
            ' Six rows: three columns in each of the two tables, with the view left out.
            Assert.AreEqual(6, .lvDictionary.Items.Count)
            CollectionAssert.Contains(Texts(.lvDictionary), "Customer Name nvarchar 40 No")
            Assert.IsTrue(.btnAddTable.Visible)
            Assert.IsFalse(.btnDictionaryUpdate.Visible)
            ' Creates and fills tblDataDictionary with the same six rows, after which the button
            ' hides itself.
            .btnAddTable.PerformClick()
            Assert.IsFalse(.btnAddTable.Visible)
            Assert.AreEqual(6, Global.dbTool.modDB.ExeQueryReturnLong("select count(*) from tblDataDictionary"))

            Describe("Customer", "Name", "")
            ' An empty description is refused with this status text, spelt as the program shows
            ' it.
            Assert.AreEqual("Descrpition is required.", .txtStatusBar.Text)
            Describe("Customer", "Name", "Who ordered")
            Assert.AreEqual("Record Updated.", .txtStatusBar.Text)
            ' Leaving the tab and coming back reloads the list, so the text read back comes from
            ' what was saved.
            .tabDb.SelectedIndex = 0
            .tabDb.SelectedIndex = 3
            Assert.AreEqual("Who ordered", Describe("Customer", "Name", Nothing))
            Assert.AreEqual("Who ordered", Stored("Customer", "Name"))

            ' Extra is created after the dictionary table exists. Reconnecting and reopening tab 3
            ' lists it. Two saves on x leave the count at 7, so the second save updates the row
            ' rather than adding another.
            Assert.IsTrue(Global.dbTool.modDB.ExecuteQueryReturnBoolean("create table Extra (x int)"))
            .tabDb.SelectedIndex = 0
            .btndbDefault.PerformClick()
            .tabDb.SelectedIndex = 3
            Describe("Extra", "x", "First")
            Assert.AreEqual("First", Stored("Extra", "x"))
            Describe("Extra", "x", "Second")
            Assert.AreEqual("Second", Stored("Extra", "x"))
            Assert.AreEqual(7, Global.dbTool.modDB.ExeQueryReturnLong("select count(*) from tblDataDictionary"))
        End With
    End Sub

    <Test>
    Public Sub QueryRunsWithTheRowLimit()
        With MainForm
            .chkReturnAll.Checked = False
            ' An empty limit is put back to 25 when the query runs. A statement that is not a
            ' select still moves to tab 5.
            .txtMaxRowsReturned.Text = ""
            Query("create table t (a int) insert t values (1) insert t values (2)", Nothing)
            Assert.AreEqual("25", .txtMaxRowsReturned.Text)
            Assert.AreEqual(5, .tabDb.SelectedIndex)
            Query("select * from t", "1")
            Assert.AreEqual({"1"}, Texts(.lvResults))
            Assert.AreEqual("1 Rows returned.", .txtStatusBar.Text)
            Query("select * from Orders", "25")
            Assert.AreEqual(25, .lvResults.Items.Count)
            Query("select * from Orders", "x")
            ' A limit that is not a number ("x") still returns 25 rows.
            Assert.AreEqual(25, .lvResults.Items.Count)
            .chkReturnAll.Checked = True
            Query("select * from Orders", Nothing)
            Assert.AreEqual(30, .lvResults.Items.Count)
            .chkReturnAll.Checked = False

            .tabDb.SelectedIndex = 4
            .rtbQuery.Text = "select Name from Customer where id = 2" & vbLf & "select * from Orders"
            ' With text selected, only the selection (the first line) runs, so the second
            ' statement is ignored.
            .rtbQuery.Select(0, .rtbQuery.Text.IndexOf(vbLf))
            .btnQuery.PerformClick()
            Assert.AreEqual({"Bob"}, Texts(.lvResults))

            ' With one pooled connection, each query must hand it back, after an error too.
            SetConnectionString(GetConnectionString() & ";Max Pool Size=1;Connect Timeout=2")
            ' With one pooled connection, a connection kept after this error would leave the two
            ' queries below waiting for the pool. The short timeout then fails them, and the "2
            ' Rows returned." check catches it.
            Query("select * from Ordrs", "")
            ' A failed query stays on the Query tab and sets the status to "Error".
            Assert.AreEqual(4, .tabDb.SelectedIndex)
            Assert.AreEqual("Error", .txtStatusBar.Text)
            Query("select * from t", "")
            Query("select * from t", "")
            Assert.AreEqual("2 Rows returned.", .txtStatusBar.Text)
            ' The stand-in sends the error once; Mono's SqlClient gives its message twice.
            Assert.AreEqual(1, Dialogs.Messages.Count)
            StringAssert.EndsWith("Invalid object name 'Ordrs'. in GetReader", Dialogs.Messages(0))
        End With
    End Sub

    ''' <summary>Runs strSql on the Query tab (index 4; the Data Dictionary is 3), with strLimit unless it is Nothing.</summary>
    Private Sub Query(ByVal strSql As String, ByVal strLimit As String)
        MainForm.tabDb.SelectedIndex = 4
        ' Nothing keeps the limit already in the box. An empty string sets it empty, which the
        ' program then resets to 25.
        If strLimit IsNot Nothing Then MainForm.txtMaxRowsReturned.Text = strLimit
        MainForm.rtbQuery.Text = strSql
        MainForm.btnQuery.PerformClick()
    End Sub

    Private Function Search(ByVal rb As RadioButton, ByVal strText As String) As String()
        ' Choosing the radio button sets the match mode before the text is searched.
        rb.Checked = True
        MainForm.txtSearch.Text = strText
        MainForm.btnOK.PerformClick()
        Return Texts(MainForm.lvColumns)
    End Function

    ''' <summary>Chooses the dictionary row as a user does and, unless strText is Nothing, saves strText.</summary>
    Private Function Describe(ByVal strTable As String, ByVal strColumn As String, ByVal strText As String) As String
        Dim lv As ListView = MainForm.lvDictionary
        ' Single makes the test fail at once if the row is missing or listed twice.
        Dim item = lv.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = strTable AndAlso i.SubItems(1).Text = strColumn)
        ' Clears the selection so the click acts on this row alone. RaiseClick then fires the
        ' list's Click as a user's click would, which fills txtDataDescription.
        lv.SelectedItems.Clear()
        item.Selected = True
        RaiseClick(lv)
        If strText IsNot Nothing Then
            MainForm.txtDataDescription.Text = strText
            MainForm.btnDictionaryUpdate.PerformClick()
        End If
        ' Returns what the box shows after the click, or after the save when text was given.
        Return MainForm.txtDataDescription.Text
    End Function

    Private Function Stored(ByVal strTable As String, ByVal strColumn As String) As String
        ' Reads tblDataDictionary directly, so the check does not depend on how the form displays
        ' it.
        Dim dt As DataTable = Global.dbTool.modDB.GetData("select [Table Name], [Column Name], Description from tblDataDictionary")
        ' Gives Nothing when no row matches and throws when more than one does.
        Return dt.Rows.Cast(Of DataRow)().Where(Function(r) r(0).ToString() = strTable AndAlso r(1).ToString() = strColumn) _
            .Select(Function(r) r(2).ToString()).SingleOrDefault()
    End Function

    Private Function Texts(ByVal lv As ListView) As String()
        ' SubItems(0) is the item's own text, so each row reads as its columns joined by single
        ' spaces.
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join(" ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

End Class
