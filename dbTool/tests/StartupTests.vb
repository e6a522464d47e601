''' <summary>
''' The start and the licence check: the first start begins the 30-day trial; a date on record
''' past 30 days, or one that is not a date, gives the expired path.
''' </summary>
<Order(1)>
Public Class StartupTests

    <Test>
    Public Sub FirstStartBeginsTheTrialWithThirtyDays()
        File.Delete(IniPath)

        Assert.AreEqual("30 Days left on your demo version.", StartProgram())
        Assert.IsTrue(File.Exists(IniPath))
        Assert.AreEqual(6, MainForm.tabDb.TabPages.Count)
        Assert.IsTrue(MainForm.Enabled)
    End Sub

    <Test>
    Public Sub DatePastThirtyDaysGivesTheExpiredPath()
        Dim ini As New Global.dbTool.iniFile(IniPath)
        ini.WriteString("Data", "Date", SimpleCrypt(CStr(Now.Date.AddDays(-40))))

        Assert.AreEqual("Trial period has expired!  Purchase at www.softwareshop.example", ExpiredText())
    End Sub

    <Test>
    Public Sub DateThatIsNotADateGivesTheExpiredPath()
        Dim ini As New Global.dbTool.iniFile(IniPath)
        ini.WriteString("Data", "Date", SimpleCrypt("not a date"))

        Assert.AreEqual("Trial period has expired!  Purchase at www.softwareshop.example", ExpiredText())
    End Sub

    ''' <summary>
    ''' Runs the check and returns what the registration dialog says. The dialog is closed
    ''' without its Close button, which ends the program when no trial days are left.
    ''' </summary>
    Private Function ExpiredText() As String
        Dim strText As String = Nothing
        Dialogs.OnShown(Of frmKeyCode)(Sub(f)
                                           strText = f.txtStatusBar.Text
                                           f.Close()
                                           f.Dispose()
                                       End Sub)
        Global.dbTool.modLicense.CheckIfOkToStart()
        Return strText
    End Function

    <TearDown>
    Public Sub RestoreTrialStart()
        Dim ini As New Global.dbTool.iniFile(IniPath)
        ini.WriteString("Data", "Date", SimpleCrypt(CStr(Now.Date)))
    End Sub

End Class
