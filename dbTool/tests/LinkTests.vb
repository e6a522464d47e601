''' <summary>
''' The web and mail links hand their addresses to Process.Start: Tools > Buy on line, the
''' Register dialog's Buy on line, the start dialog's two web links and Buy on Line, and
''' Help > Support. Mono 6.8 runs a program named as the address if PATH has one, and never
''' xdg-open (see the README), so a recorder is put on PATH under each address expected.
''' </summary>
<Order(43)>
Public Class LinkTests

    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "dbTool.links." & Process.GetCurrentProcess().Id)
    Private ReadOnly mPath As String = Environ("PATH")

    <Test>
    Public Sub LinksHandTheirAddressesToTheDesktop()
        Dim expected = {"http://www.vendor-site.example", "http://www.vendor.example", "http://www.sqlviewer.example",
                        "http://www.sqlviewer.example", "http://www.sqlviewer.example", "mailto:support@vendor-site.example"}
        For Each strFile In expected.Select(Function(a) mFolder & "/" & a)
            Directory.CreateDirectory(Path.GetDirectoryName(strFile))
            File.WriteAllText(strFile, "#!/bin/sh" & vbLf & "echo ""${0#" & mFolder & "/}"" >> " & mFolder & "/opened" & vbLf)
            Process.Start("chmod", "+x """ & strFile & """").WaitForExit()
        Next
        Environment.SetEnvironmentVariable("PATH", mFolder & ":" & mPath)

        EnsureProgramStarted()
        MainForm.BuyOnnLineToolStripMenuItem.PerformClick()
        Dialogs.OnShown(Of frmKeyCode)(Sub(f)
                                           f.btnBuyOnLine.PerformClick()
                                           f.btnClose.PerformClick()
                                       End Sub)
        MainForm.RegisterToolStripMenuItem.PerformClick()
        Using f As New frmRegister
            f.Show()
            For Each lbl In {f.lblwebsite, f.lblWebRegister}
                RaiseClick(lbl)
            Next
            f.btnRegister.PerformClick()
            f.Close()
        End Using
        MainForm.SupportToolStripMenuItem.PerformClick()

        Dim opened As String() = {}
        For i = 1 To 50
            Pump(100)
            If File.Exists(mFolder & "/opened") Then opened = File.ReadAllLines(mFolder & "/opened")
            If opened.Length = expected.Length Then Exit For
        Next
        ' Each recorder runs as a process of its own, so the records may come in any order.
        CollectionAssert.AreEquivalent(expected, opened)
    End Sub

    <TearDown>
    Public Sub Restore()
        Environment.SetEnvironmentVariable("PATH", mPath)
        If Directory.Exists(mFolder) Then Directory.Delete(mFolder, True)
    End Sub

End Class
