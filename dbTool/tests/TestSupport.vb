Imports System.Configuration
Imports System.Reflection
Imports System.Xml

''' <summary>
''' What the tests share: the program's main form as the program creates it, a working folder
''' where "c:\data.ini" can be written, a pump for the message loop, and settings changed for
''' one test.
''' </summary>
Module TestSupport

    Public ReadOnly Property MainForm As Global.dbTool.frmDB
        Get
            Return Global.dbTool.My.MyProject.Forms.frmDB
        End Get
    End Property

    ''' <summary>
    ''' A fresh working folder of the tests' own, with the "c:" folder that MONO_IOMAP maps
    ''' "c:\data.ini" into, and the shipped, empty list of connection records, as the build keeps
    ''' the records of an earlier run.
    ''' </summary>
    Public Sub MakeWorkingFolder()
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "dbTool.Tests." & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(Path.Combine(strFolder, "c:"))
        Directory.SetCurrentDirectory(strFolder)
        File.Copy(Path.Combine(Application.StartupPath, "../../../../src/ConnectionStrings.xml"), Global.dbTool.Xml.mXmlFilePath, True)
    End Sub

    Public ReadOnly Property IniPath As String
        Get
            Return Path.Combine(Directory.GetCurrentDirectory(), "c:", "data.ini")
        End Get
    End Property

    ''' <summary>
    ''' Shows the main form as the program does; its Load runs the licence check, whose trial
    ''' dialog is closed here. Returns the trial dialog's text.
    ''' </summary>
    Public Function StartProgram() As String
        Dim strDays As String = Nothing
        Dialogs.OnShown(Of frmRegister)(Sub(f)
                                            strDays = f.lblTrialDays.Text
                                            f.btnExit.PerformClick()
                                        End Sub)
        MainForm.Show()
        Pump(200)
        Return strDays
    End Function

    Public Sub EnsureProgramStarted()
        If Global.dbTool.My.MyProject.Forms.m_frmDB Is Nothing OrElse Not MainForm.Visible Then StartProgram()
    End Sub

    ''' <summary>
    ''' Makes an empty database NAME in the SQL Server stand-in that test.sh started, and returns
    ''' the server ("127.0.0.1,PORT") that reaches it with the login sa and Password.
    ''' </summary>
    Public Function NewDatabase(ByVal strName As String) As String
        File.WriteAllBytes(Path.Combine(Environ("SQLSTANDIN_TEST_DATA"), strName & ".db"), New Byte() {})
        Return "127.0.0.1," & Environ("SQLSTANDIN_TEST_PORT")
    End Function

    Public ReadOnly Property Password As String
        Get
            Return Environ("SQLSTANDIN_TEST_PASSWORD")
        End Get
    End Property

    ''' <summary>
    ''' Connects the program to a new database as a user does on the db Connection tab: New, the
    ''' record's fields, Save, then Set db Connection.
    ''' </summary>
    Public Sub Connect(ByVal strDatabase As String)
        SaveRecord(strDatabase, NewDatabase(strDatabase), strDatabase, Password)
        MainForm.btndbDefault.PerformClick()
    End Sub

    ''' <summary>
    ''' New, the fields, then Save on the db Connection tab; a password of Nothing chooses Windows
    ''' Authentication, and an empty one leaves the user name empty too.
    ''' </summary>
    Public Sub SaveRecord(ByVal strName As String, ByVal strServer As String, ByVal strDb As String, ByVal strPwd As String)
        EnsureProgramStarted()
        With MainForm
            .tabDb.SelectedIndex = 0
            .btnNew.PerformClick()
            .txtName.Text = strName
            .txtServer.Text = strServer
            .txtDb.Text = strDb
            If strPwd Is Nothing Then .rbWindow.Checked = True Else .rbSql.Checked = True
            If strPwd <> "" Then .txtUid.Text = "sa"
            .txtPwd.Text = strPwd
            .btnAddElement.PerformClick()
        End With
    End Sub

    ''' <summary>
    ''' Closes the main form as Exit does, so that the next StartProgram loads a new one.
    ''' </summary>
    Public Sub StopProgram()
        If Global.dbTool.My.MyProject.Forms.m_frmDB IsNot Nothing Then
            MainForm.Dispose()
            Global.dbTool.My.MyProject.Forms.frmDB = Nothing
        End If
        Dialogs.Clear()
    End Sub

    Public Sub Pump(ByVal intMilliseconds As Integer)
        Dim dtmEnd As Date = Now.AddMilliseconds(intMilliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < dtmEnd
    End Sub

    ''' <summary>Raises a control's Click, for controls that have no PerformClick.</summary>
    Public Sub RaiseClick(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    Public Sub ClickColumn(ByVal lv As ListView, ByVal intColumn As Integer)
        GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(lv, New Object() {New ColumnClickEventArgs(intColumn)})
    End Sub

    ''' <summary>
    ''' Sets an appSettings value of the running configuration until the returned object is
    ''' disposed.
    ''' </summary>
    Public Function AppSetting(ByVal strKey As String, ByVal strValue As String) As IDisposable
        Return New ChangedSetting(strKey, strValue)
    End Function

    Private Class ChangedSetting
        Implements IDisposable

        Private mstrKey, mstrOld As String

        Public Sub New(ByVal strKey As String, ByVal strValue As String)
            mstrKey = strKey
            mstrOld = ConfigurationManager.AppSettings(strKey)
            Write(strValue)
        End Sub

        Private Sub Write(ByVal strValue As String)
            Dim strFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
            Dim doc As New XmlDocument
            doc.Load(strFile)
            CType(doc.SelectSingleNode("//appSettings/add[@key='" & mstrKey & "']"), XmlElement).SetAttribute("value", strValue)
            doc.Save(strFile)
            ConfigurationManager.RefreshSection("appSettings")
            ' Mono's RefreshSection does nothing; dropping its cached configuration reads the file again.
            Dim configSystem = GetType(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
            configSystem.GetType().GetField("cfg", BindingFlags.NonPublic Or BindingFlags.Instance)?.SetValue(configSystem, Nothing)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Write(mstrOld)
        End Sub
    End Class

End Module

''' <summary>
''' The program shows modal dialogs and message boxes. A timer that ticks inside their message
''' loop answers each: a form a test waits for gets the test's answer, and a message box is closed
''' with OK (or the answer the test set) after its text is kept in Messages.
''' </summary>
Module Dialogs

    Public ReadOnly Messages As New List(Of String)
    Public MessageBoxAnswer As DialogResult = DialogResult.OK
    Private ReadOnly mAnswers As New List(Of Func(Of Form, Boolean))
    Private WithEvents mTimer As New Timer With {.Interval = 50, .Enabled = True}

    Public Sub OnShown(Of T As Form)(ByVal answer As Action(Of T))
        mAnswers.Add(Function(f)
                         If Not TypeOf f Is T Then Return False
                         answer(CType(f, T))
                         Return True
                     End Function)
    End Sub

    Public Sub Clear()
        Messages.Clear()
        mAnswers.Clear()
        MessageBoxAnswer = DialogResult.OK
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = MessageBoxAnswer
                Exit For
            End If
            Dim answer = mAnswers.FirstOrDefault(Function(a) a(f))
            If answer IsNot Nothing Then
                mAnswers.Remove(answer)
                Exit For
            End If
        Next
    End Sub

End Module
