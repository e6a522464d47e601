''' <summary>
''' Help > Context hands the help viewer (MONO_HELP_VIEWER) the path of the help file.
''' </summary>
<Order(32)>
Public Class HelpTests

    <Test>
    Public Sub ContextHandsTheViewerTheHelpFile()
        EnsureProgramStarted()
        ' The process id in the folder name keeps concurrent runs apart.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "HelpTests." & Process.GetCurrentProcess().Id)
        Dim strRecord As String = Path.Combine(strFolder, "path")
        Dim strViewer As String = Path.Combine(strFolder, "viewer.sh")
        Directory.CreateDirectory(strFolder)
        ' The script writes its first argument to a .tmp file and then renames it. Once the record
        ' exists, it is therefore complete.
        File.WriteAllText(strViewer, "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & strRecord & ".tmp"" && mv """ & strRecord & ".tmp"" """ & strRecord & """" & vbLf)
        Process.Start("chmod", "+x """ & strViewer & """").WaitForExit()
        ' The old value is restored in Finally, so the viewer setting does not outlast this test
        ' even if the click throws.
        Dim strOld As String = Environment.GetEnvironmentVariable("MONO_HELP_VIEWER")
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", strViewer)
        Try
            MainForm.ContextToolStripMenuItem.PerformClick()
            Dim dtmEnd As Date = Now.AddSeconds(10)
            ' The loop polls for up to ten seconds, pumping messages while the viewer runs.
            Do Until File.Exists(strRecord) OrElse Now > dtmEnd
                Pump(50)
            Loop
        Finally
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", strOld)
        End Try

        ' Backslashes become slashes so that the path can be checked with "/".
        Dim strPath As String = File.ReadAllText(strRecord).Replace("\", "/")
        Directory.Delete(strFolder, True)
        StringAssert.EndsWith("/dbQueryTool.chm", strPath)
        Assert.IsTrue(File.Exists(strPath), strPath)
    End Sub

End Class
