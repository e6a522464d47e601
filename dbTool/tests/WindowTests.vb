''' <summary>
''' The main window's size and place: read from the settings at start, written to
''' dbTool.exe.config when the window closes, and Tools > Default Size. A restart is the next
''' start reading the values that the close wrote.
''' </summary>
<Order(41)>
Public Class WindowTests

    Private ReadOnly mConfig As String = Path.Combine(Path.GetDirectoryName(GetType(Global.dbTool.frmDB).Assembly.Location), "dbTool.exe.config")
    Private ReadOnly mKeys As String() = {"AppLocationX", "AppLocationY", "AppWidth", "AppHeight"}
    Private mstrSaved As String
    Private ReadOnly mSettings As New Stack(Of IDisposable)

    <Test>
    Public Sub WindowComesBackWhereItWasLeft()
        StopProgram()
        mstrSaved = File.ReadAllText(mConfig)
        For Each v In {"50", "60", "700", "400"}.Zip(mKeys, Function(a, b) AppSetting(b, a))
            mSettings.Push(v)
        Next
        StartProgram()
        Assert.AreEqual(New Rectangle(50, 60, 700, 400), MainForm.Bounds)

        MainForm.Bounds = New Rectangle(120, 90, 800, 450)
        StopProgram()
        For Each strKey In mKeys
            mSettings.Push(AppSetting(strKey, GetConfigueValue(strKey)))
        Next
        StartProgram()
        Assert.AreEqual(New Rectangle(120, 90, 800, 450), MainForm.Bounds)

        MainForm.DefaultSizeToolStripMenuItem.PerformClick()
        Assert.AreEqual(New Size(671, 350), MainForm.Size)
    End Sub

    <TearDown>
    Public Sub Restore()
        StopProgram()
        If mstrSaved IsNot Nothing Then File.WriteAllText(mConfig, mstrSaved)
        Do While mSettings.Count > 0
            mSettings.Pop().Dispose()
        Loop
    End Sub

End Class
