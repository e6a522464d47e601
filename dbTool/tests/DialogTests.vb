''' <summary>
''' Help > About, Tools > Encrypt (shown to admins only) and the checks of Tools > Register.
''' </summary>
<Order(31)>
Public Class DialogTests

    <Test>
    Public Sub AboutSaysTrialVersionWithoutLicensee()
        ' EnsureProgramStarted runs first so that MainForm and its menu items exist before the
        ' click.
        EnsureProgramStarted()
        Dim strRegistered As String = Nothing
        ' The handler is registered before the click that opens the dialog. It reads the label and
        ' then closes the dialog, so strRegistered is already set when the click returns.
        Dialogs.OnShown(Of frmAbout)(Sub(f)
                                         strRegistered = f.lblRegisteredTo.Text
                                         f.btnClose.PerformClick()
                                     End Sub)
        MainForm.AboutToolStripMenuItem.PerformClick()

        Assert.AreEqual("Registered to: Trial Version", strRegistered)
        ' The main form must be enabled again once the dialog has closed.
        Assert.IsTrue(MainForm.Enabled)
    End Sub

    <Test>
    Public Sub EncryptGivesTheShippedIniCntOfZeroAndNothingForAName()
        EnsureProgramStarted()
        ' The Encrypt item is hidden until the program starts with the Admin setting set to True.
        Assert.IsFalse(MainForm.EncryptToolStripMenuItem.Available)
        Dim strEncrypted As String = Nothing, strOfName As String = Nothing
        Using AppSetting("Admin", "True")
            ' The program is restarted inside the Using block so that it starts with Admin set to
            ' True. Only after this restart does the item become available.
            StopProgram()
            StartProgram()
            Assert.IsTrue(MainForm.EncryptToolStripMenuItem.Available)
            ' One deferred pass runs two entries. "0" is a whole number in 0 to 32767, so it
            ' encrypts. The name is not, so it raises the range message and leaves txtEncrypted
            ' empty.
            Dialogs.OnShown(Of frmEncrypt)(Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                                                     f.txtValue.Text = "0"
                                                                     f.btnEncrypt.PerformClick()
                                                                     strEncrypted = f.txtEncrypted.Text
                                                                     f.txtValue.Text = "Tester Person"
                                                                     f.btnEncrypt.PerformClick()
                                                                     strOfName = f.txtEncrypted.Text
                                                                     f.btnClose.PerformClick()
                                                                 End Sub)))
            MainForm.EncryptToolStripMenuItem.PerformClick()
        End Using
        ' Only the name raised a message, so exactly one message is recorded.
        Assert.AreEqual({"Value must be a whole number from 0 to 32767."}, Dialogs.Messages)
        Assert.AreEqual("", strOfName)
        ' The restart after the Using block ends means the running program no longer starts with
        ' Admin set to True.
        StopProgram()
        StartProgram()

        ' The path climbs four folders from the test's startup path to the source App.config. The
        ' regex captures the value attribute of the IniCnt key, so the encrypted "0" must match
        ' the value that is shipped.
        Dim strConfig As String = File.ReadAllText(Path.Combine(Application.StartupPath, "../../../../src/App.config"))
        Assert.AreEqual(Text.RegularExpressions.Regex.Match(strConfig, "key=""IniCnt"" value=""([^""]*)""").Groups(1).Value, strEncrypted)
        ' Trim drops any padding that the decrypted text carries around the value.
        Assert.AreEqual("0", CryptDecrypt(strEncrypted).Trim)
    End Sub

    <Test>
    Public Sub RegisterRefusesBadEntriesAndAllowsThreeTries()
        ' Clearing first means Messages holds only the message raised by this call.
        Dialogs.Clear()
        ' The entries run as follows. The empty entry fails the name check. "Short" leaves the
        ' status empty and shows the nine-character message. "Ninechars" has no key.
        ' "Ninechars|wrongkey" fails the key check and disables OK.
        Assert.AreEqual({"Name is required.", "", "Registration code is required.", "Invalid key. You are only allowed three tries.False"},
                        Register("", "Short", "Ninechars", "Ninechars|wrongkey"))
        Assert.AreEqual({"User Name must be at least 9 characters long."}, Dialogs.Messages)
        ' Reopening the dialog with the same wrong key gives a different status.
        Assert.AreEqual({"Invalid registration."}, Register("Ninechars|wrongkey"))
    End Sub

    ''' <summary>
    ''' Opens Tools > Register and clicks OK with each "name|key"; returns the status texts, with
    ''' "False" added where OK is disabled. Close, as the trial runs, disposes the dialog without
    ''' ending the program (a dialog left undisposed crashes Mono's finalizer). The clicks run
    ''' after the answer returns: Mono's timer does not tick inside its own tick, so a
    ''' message box shown there would not be answered.
    ''' </summary>
    Private Function Register(ByVal ParamArray strEntries As String()) As List(Of String)
        Dim lstStatus As New List(Of String)
        EnsureProgramStarted()
        Dialogs.OnShown(Of frmKeyCode)(Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                                                 For Each strEntry In strEntries
                                                                     ' Split(0) is the whole entry when it has no bar.
                                                                     f.txtName.Text = strEntry.Split("|"c)(0)
                                                                     ' Appending "|" ensures that index 1 exists. "Short"
                                                                     ' becomes "Short|", giving the key "", and
                                                                     ' "Ninechars|wrongkey|" gives "wrongkey".
                                                                     f.txtKey.Text = (strEntry & "|").Split("|"c)(1)
                                                                     f.btnOk.PerformClick()
                                                                     ' The status is read after each click. "False"
                                                                     ' records that OK ended up disabled.
                                                                     lstStatus.Add(f.txtStatusBar.Text & If(f.btnOk.Enabled, "", "False"))
                                                                 Next
                                                                 f.btnClose.PerformClick()
                                                             End Sub)))
        MainForm.RegisterToolStripMenuItem.PerformClick()
        Return lstStatus
    End Function

End Class
