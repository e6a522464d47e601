''' <summary>
''' Connection String Maintenance on the db Connection tab: records saved to, updated in and
''' deleted from ConnectionStrings.xml, walked with First, Previous, Next and Last, and refused
''' with a field missing. Records already there (from other fixtures) are left as they are.
''' </summary>
<Order(40)>
Public Class ConnectionRecordTests

    <Test>
    Public Sub RecordsAreSavedWalkedUpdatedAndDeleted()
        ' A deletion reaches the file when the program closes, so the file is brought up to date first.
        StopProgram()
        Dim intBefore As Integer = Records().Count
        SaveRecord("UrSql", "srv1", "db1", "pw1")
        SaveRecord("UrWin", "srv2", "db2", Nothing)
        Assert.IsFalse(MainForm.txtUid.Enabled Or MainForm.txtPwd.Enabled)
        Dim r = Records()
        Assert.AreEqual(intBefore + 2, r.Count)
        Assert.AreEqual({"UrSql", "srv1", "db1", "sa", SimpleCrypt("pw1"), "N"}, r(intBefore).Elements.Select(Function(e) e.Value))
        Assert.AreEqual({"UrWin", "Blank", SimpleCrypt("Blank")}, {r.Last.<Name>.Value, r.Last.<Uid>.Value, r.Last.<Password>.Value})

        ' Walking to the end and back shows each record once; Save then leaves the first as it was.
        Dim names As New List(Of String)
        MainForm.btnFirstConnectionStr.PerformClick()
        Do
            names.Add(MainForm.txtName.Text)
            MainForm.btnNext.PerformClick()
        Loop Until MainForm.txtStatusBar.Text = "End of records." Or names.Count > 99
        Assert.AreEqual(r.Select(Function(e) e.<Name>.Value), names)
        For Each strName In names
            MainForm.btnPrevious.PerformClick()
        Next
        Assert.AreEqual({"Beginning of records.", names(0)}, {MainForm.txtStatusBar.Text, MainForm.txtName.Text})
        MainForm.btnAddElement.PerformClick()
        Assert.AreEqual(r.Select(Function(e) e.ToString()), Records().Select(Function(e) e.ToString()))

        MainForm.btnLastConnectionStr.PerformClick()
        Dialogs.MessageBoxAnswer = DialogResult.Cancel
        MainForm.btnRemoveElement.PerformClick()
        Assert.AreEqual("UrWin", MainForm.txtName.Text)
        Dialogs.MessageBoxAnswer = DialogResult.OK
        MainForm.btnRemoveElement.PerformClick()
        Assert.AreEqual({"Delete this record?", "Delete this record?"}, Dialogs.Messages)
        Assert.AreEqual("UrSql", MainForm.txtName.Text)
        MainForm.btnNext.PerformClick()
        Assert.AreEqual("End of records.", MainForm.txtStatusBar.Text)

        ' Saving the record shown updates it and keeps its password.
        MainForm.txtServer.Text = "srv9"
        MainForm.btnAddElement.PerformClick()
        Assert.AreEqual({"srv9", SimpleCrypt("pw1")}, {Records().Last.<Server>.Value, Records().Last.<Password>.Value})

        MainForm.btnRemoveElement.PerformClick()
        StopProgram()
        Assert.AreEqual(intBefore, Records().Count)
    End Sub

    <Test>
    Public Sub RecordWithAFieldMissingIsRefused()
        Dim intBefore As Integer = Records().Count
        SaveRecord("UrNoServer", "", "db1", "pw1")
        Assert.AreEqual(" Server name is missing. ", MainForm.txtStatusBar.Text)
        SaveRecord("UrNoLogin", "srv1", "db1", "")
        Assert.AreEqual(" User Name is missing.  Password is missing. ", MainForm.txtStatusBar.Text)
        Assert.AreEqual(intBefore, Records().Count)
    End Sub

    Private Function Records() As List(Of System.Xml.Linq.XElement)
        Return System.Xml.Linq.XElement.Load(Global.dbTool.Xml.mXmlFilePath).<String>.ToList()
    End Function

    <SetUp, TearDown>
    Public Sub ClearDialogs()
        Dialogs.Clear()
    End Sub

End Class
