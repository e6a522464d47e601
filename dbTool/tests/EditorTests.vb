Imports System.Reflection
Imports EldaRel.Forms

''' <summary>
''' The query editor on the Query tab: rtbQuery colours a query as it is typed, File > Save and
''' File > Open keep it in a .dbq file, a right click pastes; and the editor control expands a Tab.
''' </summary>
<Order(50)>
Public Class EditorTests

    <SetUp>
    Public Sub OpenQueryTab()
        If Not MainForm.Text.EndsWith("connected to EditorTests") Then Connect("EditorTests")
        MainForm.tabDb.SelectedIndex = 4
    End Sub

    <Test>
    Public Sub QueryIsColouredAfterItChanges()
        Dim q As SqlServerSyntaxHilightTextBox = MainForm.rtbQuery
        q.Text = "select name from t -- a note" & vbLf & "/* where */ 'on' ""x"" order by selected"
        Pump(300)

        Assert.AreEqual("select ____ from _ __ _ ____" & vbLf & "__ _____ __ ____ ___ order by ________", Marked(q, Color.Blue))
        Assert.AreEqual("______ ____ ____ _ -- a note" & vbLf & "/* where */ ____ ___ _____ __ ________", Marked(q, Color.Green))
        Assert.AreEqual("______ ____ ____ _ __ _ ____" & vbLf & "__ _____ __ 'on' ""x"" _____ __ ________", Marked(q, Color.Brown))
    End Sub

    <Test>
    Public Sub SaveThenOpenBringsTheQueryBack()
        Dim strFile As String = Path.GetFullPath("EditorTests.dbq")
        File.Delete(strFile)
        Dim strQuery As String = "select 2 -- two" & vbLf & "select 3"
        MainForm.rtbQuery.Text = strQuery

        AnswerFileDialog(strFile)
        MainForm.SaveToolStripMenuItem.PerformClick()
        Assert.IsTrue(File.Exists(strFile))
        MainForm.rtbQuery.Text = "x"
        Pump(300)
        AnswerFileDialog(strFile)
        MainForm.OpenToolStripMenuItem.PerformClick()
        Pump(300)

        Assert.AreEqual(strQuery, MainForm.rtbQuery.Text)
        Assert.AreEqual("select _ __ ___" & vbLf & "select _", Marked(MainForm.rtbQuery, Color.Blue))
        File.Delete(strFile)
    End Sub

    <Test>
    Public Sub RightClickPastesCopiedText()
        MainForm.rtbQuery.Text = "select  from t"
        CopyToClipBoardForRichTextBox("name")

        MouseDown(MouseButtons.Left)
        Assert.AreEqual("select  from t", MainForm.rtbQuery.Text)
        MainForm.rtbQuery.Select(7, 0)
        MouseDown(MouseButtons.Right)
        Assert.AreEqual("select name from t", MainForm.rtbQuery.Text)
    End Sub

    <Test>
    Public Sub ExpandTabTurnsATabIntoTabSizeSpaces()
        Using frm As New Form
            Dim box As New SqlServerSyntaxHilightTextBox With {.Text = "ab", .ExpandTab = True, .TabSize = 3}
            frm.Controls.Add(box)
            frm.Show()
            box.Select(1, 0)
            Dim m As Message = Message.Create(box.Handle, &H100, New IntPtr(CInt(Keys.Tab)), IntPtr.Zero)
            box.PreProcessMessage(m)
            Assert.AreEqual("a   b", box.Text)
            box.ExpandTab = False
            box.PreProcessMessage(m)
            Assert.AreEqual("a   b", box.Text)
        End Using
    End Sub

    ''' <summary>
    ''' The box's text with each character that is not white space and not in the colour made "_".
    ''' </summary>
    Friend Shared Function Marked(ByVal box As RichTextBox, ByVal clr As Color) As String
        Dim chars() As Char = box.Text.ToCharArray()
        For i As Integer = 0 To chars.Length - 1
            box.Select(i, 1)
            If Not Char.IsWhiteSpace(chars(i)) AndAlso box.SelectionColor.ToArgb() <> clr.ToArgb() Then chars(i) = "_"c
        Next
        Return New String(chars)
    End Function

    ''' <summary>
    ''' Under Mono the file dialogs are forms of an internal type; the main form is the first
    ''' shown form the answer gets, so the answer looks for the dialog itself.
    ''' </summary>
    Private Sub AnswerFileDialog(ByVal strFile As String)
        Dialogs.OnShown(Of Form)(Sub(f)
                                     Dim dlg As Form = Application.OpenForms.Cast(Of Form)().First(Function(x) x.GetType().Name = "DialogForm")
                                     dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                                     CType(dlg.AcceptButton, Button).PerformClick()
                                 End Sub)
    End Sub

    Private Sub MouseDown(ByVal button As MouseButtons)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(MainForm.rtbQuery, New Object() {New MouseEventArgs(button, 1, 5, 5, 0)})
    End Sub

End Class
