Imports System
Imports System.Windows.Forms

Module Xml

    ''' <summary>
    ''' Path of the XML store, next to the executable; every lazy load and every save in this
    ''' module, except UnLoadSaveXmlDoc, uses it.
    ''' </summary>
    Public mXmlFilePath As String = Application.StartupPath & "\ConnectionStrings.xml"
    ''' <summary>
    ''' Count of child nodes under the Connection element. It is set on load and kept in step by
    ''' AddElement and RemoveElement, and MoveLast jumps to it.
    ''' </summary>
    Private mMaxCnt As Long
    Private mxmlDoc As System.Xml.XmlDocument
    ''' <summary>
    ''' One-based position of the current String record; 0 means there are no records, and each
    ''' navigation method refuses to move while it is 0.
    ''' </summary>
    Private mintRecNbr As Integer
    ''' <summary>
    ''' Node last reached by DisplayRecord or a loop. UpdateXmlDoc edits it in place and
    ''' SetDefaultDbConnection reads its name, so both act on whatever was left here.
    ''' </summary>
    Private mThisRec As System.Xml.XmlLinkedNode

    Public Sub LoadXmlDocument(ByVal strFile As String)
        Try
            mxmlDoc = New System.Xml.XmlDocument
            mxmlDoc.Load(strFile)
            ' Counts every child of Connection, whether it is a String element or not.
            mMaxCnt = mxmlDoc.Item("Connection").ChildNodes.Count
            ' DisplayRecord returns 0 only when Connection holds no String records (or an error
            ' occurs), which leaves position 0 and blocks navigation.
            If DisplayRecord(1) = 0 Then
                mintRecNbr = 0
                DisPlayMsg("No Records", "")
            Else
                mintRecNbr = 1
            End If
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Walks the Connection children, counting only String elements, until the count reaches
    ''' intRecNbr, then fills the form from that node. Returns the record number shown, the total
    ''' String count when the request lies past the end (form unchanged), or 0 when there are none
    ''' (form cleared); an exception also leaves the result 0. With 3 records, asking for 5 returns
    ''' 3, and asking for 0 also returns 3 because the count never equals 0.
    ''' </summary>
    Public Function DisplayRecord(ByVal intRecNbr As Integer) As Integer

        Dim ctr As Integer
        mThisRec = Nothing
        Try
            If mxmlDoc Is Nothing Then
                mxmlDoc = New System.Xml.XmlDocument
                mxmlDoc.Load(mXmlFilePath)
            End If
            ' The module field is the loop variable, so the matched node stays in mThisRec for
            ' UpdateXmlDoc and SetDefaultDbConnection.
            For Each mThisRec In mxmlDoc.Item("Connection")
                If mThisRec.Name = "String" Then
                    ctr = ctr + 1
                    If ctr = intRecNbr Then
                        Exit For
                    End If
                End If
            Next
            ' No String element was seen at all, so the form is blanked.
            If ctr = 0 Then
                With frmDB
                    .txtName.Text = String.Empty
                    .txtServer.Text = String.Empty
                    .txtDb.Text = String.Empty
                    .txtUid.Text = String.Empty
                    .txtPwd.Text = String.Empty
                End With
                DisplayRecord = 0
                Exit Function
            ElseIf ctr <> intRecNbr Then
                DisplayRecord = ctr
                Exit Function
            End If
            With frmDB
                .txtName.Text = mThisRec.Item("Name").FirstChild.Value
                .txtServer.Text = mThisRec.Item("Server").FirstChild.Value
                .txtDb.Text = mThisRec.Item("Database").FirstChild.Value
                ' A Uid of "Blank" together with a Password that SimpleCrypt turns into "Blank"
                ' marks Windows authentication, so the SQL credential boxes are emptied rather
                ' than showing the marker.
                If mThisRec.Item("Uid").FirstChild.Value = "Blank" And SimpleCrypt(mThisRec.Item("Password").FirstChild.Value) = "Blank" Then
                    .rbSql.Checked = False
                    .rbWindow.Checked = True
                    .txtUid.Text = ""
                    .txtPwd.Text = ""
                Else
                    .rbSql.Checked = True
                    .rbWindow.Checked = False
                    .txtUid.Text = mThisRec.Item("Uid").FirstChild.Value
                    ' The stored password goes through SimpleCrypt before display, the same call
                    ' AddElement and UpdateXmlDoc apply before storing.
                    .txtPwd.Text = SimpleCrypt(mThisRec.Item("Password").FirstChild.Value)
                End If
            End With
            DisplayRecord = ctr

        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
        
    End Function
    ''' <summary>
    ''' Steps one record forward. At the end DisplayRecord returns fewer than asked: at 3 of 3 it
    ''' asks for 4, gets 3, beeps and restores the position to 3.
    ''' </summary>
    Public Sub MoveNext()
        Try
            If mintRecNbr > 0 Then
                mintRecNbr = mintRecNbr + 1
                If DisplayRecord(mintRecNbr) < mintRecNbr Then
                    Beep()
                    DisPlayMsg("End of records.", "")
                    mintRecNbr = mintRecNbr - 1
                    Return
                End If
            Else
                Beep()
                DisPlayMsg("No records.", "Red")
            End If
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Steps one record back. Moving back from record 1 asks for 0, which DisplayRecord answers
    ''' with the total count, so the larger result triggers the beep, and record 1 is shown again
    ''' and its number kept.
    ''' </summary>
    Public Sub MovePrevious()
       
        Try
            If mintRecNbr > 0 Then
                mintRecNbr = mintRecNbr - 1
                If DisplayRecord(mintRecNbr) > mintRecNbr Then
                    Beep()
                    DisPlayMsg("Beginning of records.", "")
                    mintRecNbr = DisplayRecord(mintRecNbr + 1)
                    Return
                End If
            Else
                Beep()
                DisPlayMsg("No records.", "Red")
            End If
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub
    Public Sub MoveLast()
        Try
            If mintRecNbr > 0 Then
                ' The position is set from the child count, not from a count of String elements
                ' alone.
                mintRecNbr = mMaxCnt
                DisplayRecord(mMaxCnt)
            Else
                Beep()
                DisPlayMsg("No records.", "Red")
            End If
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub
    Public Sub MoveFirst()
        Try
            If mintRecNbr > 0 Then
                mintRecNbr = 1
                DisplayRecord(1)
            Else
                Beep()
                DisPlayMsg("No records.", "Red")
            End If
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the form fields into the current node and saves the whole document, so a record must
    ''' have been displayed first for mThisRec to point at it.
    ''' </summary>
    Public Sub UpdateXmlDoc()
        Try
            If mxmlDoc Is Nothing Then
                mxmlDoc = New System.Xml.XmlDocument
                mxmlDoc.Load(mXmlFilePath)
            End If
            With frmDB
                mThisRec.Item("Name").FirstChild.Value = .txtName.Text
                mThisRec.Item("Server").FirstChild.Value = .txtServer.Text
                mThisRec.Item("Database").FirstChild.Value = .txtDb.Text
                If .rbSql.Checked = True Then
                    mThisRec.Item("Uid").FirstChild.Value = .txtUid.Text
                    mThisRec.Item("Password").FirstChild.Value = SimpleCrypt(.txtPwd.Text)
                Else
                    ' Windows authentication is stored as the "Blank" marker pair that
                    ' DisplayRecord and RetrieveConnectionString recognise.
                    mThisRec.Item("Uid").FirstChild.Value = "Blank"
                    mThisRec.Item("Password").FirstChild.Value = SimpleCrypt("Blank")
                End If
            End With
            mxmlDoc.Save(mXmlFilePath)
            DisPlayMsg("Record Updated.", "")
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Makes the displayed record the default: every Default of "Y" first becomes "N", then each
    ''' record whose Name equals the current one gets "Y", so records sharing that name all become
    ''' default. The change stays in memory until the document is saved.
    ''' </summary>
    Public Sub SetDefaultDbConnection()
        Dim strName As String
        Try
            If mintRecNbr > 0 Then
                strName = mThisRec.Item("Name").FirstChild.Value
                ' These loops reuse mThisRec, so the current record is lost here;
                ' RetrieveConnectionString afterwards repositions and redisplays.
                For Each mThisRec In mxmlDoc.Item("Connection")
                    If mThisRec.Name = "String" Then
                        If mThisRec.Item("Default").FirstChild.Value = "Y" Then
                            mThisRec.Item("Default").FirstChild.Value = "N"
                        End If
                    End If
                Next
                For Each mThisRec In mxmlDoc.Item("Connection")
                    If mThisRec.Name = "String" Then
                        If mThisRec.Item("Name").FirstChild.Value = strName Then
                            mThisRec.Item("Default").FirstChild.Value = "Y"
                        End If
                    End If
                Next
                RetrieveConnectionString()
            Else
                DisPlayMsg("Not Connected.", "")
            End If
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Saves to the given file and drops the document, so the next method that loads lazily reads
    ''' mXmlFilePath afresh.
    ''' </summary>
    Public Sub UnLoadSaveXmlDoc(ByVal strFile As String)
        If Not mxmlDoc Is Nothing Then
            mxmlDoc.Save(strFile)
            mxmlDoc = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Collects one message per empty required field and shows them together in red. User name and
    ''' password are only required when bWindowsAuthentication is False.
    ''' </summary>
    Public Function ValidateElement(ByVal strName As String, ByVal strServer As String, ByVal strDb As String, ByVal strUid As String, ByVal strPwd As String, ByVal bWindowsAuthentication As Boolean) As Boolean
        Dim strMsg As String = Nothing
        Dim bValid As Boolean = True
        Try
            ' In Visual Basic, comparing a String to Nothing is also true for an empty string, so
            ' blank text boxes fail here.
            If strName = Nothing Then
                strMsg = strMsg & " Name is missing. "
                bValid = False
            End If
            If strServer = Nothing Then
                strMsg = strMsg & " Server name is missing. "
                bValid = False
            End If
            If strDb = Nothing Then
                strMsg = strMsg & " Database name is missing. "
                bValid = False
            End If
            If Not bWindowsAuthentication Then
                If strUid = Nothing Then
                    strMsg = strMsg & " User Name is missing. "
                    bValid = False
                End If
                If strPwd = Nothing Then
                    strMsg = strMsg & " Password is missing. "
                    bValid = False
                End If
            End If
            If Not bValid Then
                DisPlayMsg(strMsg, "Red")
            End If
            Return bValid
        Catch ex As Exception
            ErrorHandler(ex.Message)
            Return False
        End Try     
    End Function
    ''' <summary>
    ''' Builds a String element with a StringId attribute equal to the name, the five value children
    ''' and a Default of "N". It appends that element under the first Connection element, saves, and
    ''' shows it as the last record; adding to 3 records sets the count and position to 4.
    ''' </summary>
    Public Sub AddElement(ByVal strName As String, ByVal strServer As String, ByVal strDb As String, ByVal strUid As String, ByVal strPwd As String)
        Dim docFrag As System.Xml.XmlDocumentFragment
        Dim StringNode As System.Xml.XmlElement
        Dim xmlAtt As System.Xml.XmlAttribute
        Dim NameNode As System.Xml.XmlElement
        Dim ServerNode As System.Xml.XmlElement
        Dim DatabaseNode As System.Xml.XmlElement
        Dim UidNode As System.Xml.XmlElement
        Dim PasswordNode As System.Xml.XmlElement
        Dim DefaultNode As System.Xml.XmlElement
        Try
            If mxmlDoc Is Nothing Then
                mxmlDoc = New System.Xml.XmlDocument
                mxmlDoc.Load(mXmlFilePath)
            End If
            docFrag = mxmlDoc.CreateDocumentFragment()
            StringNode = mxmlDoc.CreateElement("", "String", "")
            xmlAtt = mxmlDoc.CreateAttribute("StringId")
            xmlAtt.Value = strName
            StringNode.Attributes.SetNamedItem(xmlAtt)
            NameNode = mxmlDoc.CreateElement("Name")
            NameNode.InnerText = strName
            StringNode.AppendChild(NameNode)
            ServerNode = mxmlDoc.CreateElement("Server")
            ServerNode.InnerText = strServer
            StringNode.AppendChild(ServerNode)
            DatabaseNode = mxmlDoc.CreateElement("Database")
            DatabaseNode.InnerText = strDb
            StringNode.AppendChild(DatabaseNode)
            UidNode = mxmlDoc.CreateElement("Uid")
            UidNode.InnerText = strUid
            StringNode.AppendChild(UidNode)
            PasswordNode = mxmlDoc.CreateElement("Password")
            ' The password is stored only after passing through SimpleCrypt, matching what
            ' DisplayRecord undoes on read.
            PasswordNode.InnerText = SimpleCrypt(strPwd)
            StringNode.AppendChild(PasswordNode)
            DefaultNode = mxmlDoc.CreateElement("Default")
            DefaultNode.InnerText = "N"
            StringNode.AppendChild(DefaultNode)
            docFrag.AppendChild(StringNode)
            ' "//Connection" selects the first Connection element anywhere in the document.
            Dim nodeInsert As System.Xml.XmlElement = CType(mxmlDoc.SelectSingleNode("//Connection"), System.Xml.XmlElement)
            nodeInsert.AppendChild(docFrag.FirstChild)
            mxmlDoc.Save(mXmlFilePath)
            mMaxCnt = mMaxCnt + 1
            mintRecNbr = mMaxCnt
            DisplayRecord(mintRecNbr)
            DisPlayMsg("Record Added.", "")
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the current record by its position among all Connection children, then moves back
    ''' one. Returns the new position, -1 on an exception, and 0 without removing anything when
    ''' there is no current record.
    ''' </summary>
    Public Function RemoveElement() As Long
        Dim nodeRemove As System.Xml.XmlElement
        Try
            If mxmlDoc Is Nothing Then
                mxmlDoc = New System.Xml.XmlDocument
                mxmlDoc.Load(mXmlFilePath)
            End If
            If mintRecNbr > 0 Then
                Dim nodeStrings As System.Xml.XmlElement = CType(mxmlDoc.SelectSingleNode("//Connection"), System.Xml.XmlElement)
                nodeRemove = CType(nodeStrings.ChildNodes(mintRecNbr - 1), System.Xml.XmlElement)
                nodeStrings.RemoveChild(nodeRemove)
                mintRecNbr = mintRecNbr - 1
                mMaxCnt = mMaxCnt - 1
                ' Deleting record 1 of 3 leaves position 0 with 2 remaining, so the new first
                ' record is shown. Deleting the only record leaves 0, and DisplayRecord clears the
                ' form.
                If mintRecNbr = 0 And mMaxCnt > 0 Then
                    mintRecNbr = 1
                End If
                DisplayRecord(mintRecNbr)
                DisPlayMsg("Record Deleted.", "")
                Return mintRecNbr
            End If
        Catch ex As Exception
            ErrorHandler(ex.Message)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Finds the first record whose Default is "Y", builds a connection string from it, applies and
    ''' tests it, and titles the form by the outcome. The default record then becomes the current
    ''' one; without a default, or when no document is loaded, record 1 is shown.
    ''' </summary>
    Public Sub RetrieveConnectionString()
        Dim strConnection As String = String.Empty
        Dim strName As String = String.Empty
        Dim strDb As String = String.Empty
        Dim strServer As String = String.Empty
        Dim strUid As String = String.Empty
        Dim strPwd As String = String.Empty
        Dim bDefaultFnd As Boolean
        Dim intCtr As Short
        Try
            If Not mxmlDoc Is Nothing Then
                For Each mThisRec In mxmlDoc.Item("Connection")
                    ' Counts every child node, not only String ones, so intCtr ends as the
                    ' default's position among all children.
                    intCtr = intCtr + 1
                    If mThisRec.Name = "String" Then
                        If mThisRec.Item("Default").FirstChild.Value = "Y" Then
                            strName = mThisRec.Item("Name").FirstChild.Value
                            strServer = mThisRec.Item("Server").FirstChild.Value
                            strDb = mThisRec.Item("Database").FirstChild.Value
                            strUid = mThisRec.Item("Uid").FirstChild.Value
                            strPwd = SimpleCrypt(mThisRec.Item("Password").FirstChild.Value)
                            bDefaultFnd = True
                            Exit For
                        End If
                    End If
                Next
            End If
            If bDefaultFnd Then
                ' The marker pair selects integrated security: server S and database D give "data
                ' source=S;database=D;Integrated Security=SSPI;". Otherwise uid and pwd are
                ' appended instead.
                If strUid = "Blank" And strPwd = "Blank" Then
                    strConnection = "data source=" & strServer & ";database=" & strDb & ";Integrated Security=SSPI;"
                Else
                    strConnection = "data source=" & strServer & ";database=" & strDb & ";uid=" & strUid & ";pwd=" & strPwd
                End If
                SetConnectionString(strConnection)
                ' The CheckDbConnection result decides both the window title and the message
                ' shown.
                If CheckDbConnection() Then
                    frmDB.Text = "DB Query Tool  - connected to " & strName
                    DisPlayMsg("Connected", "")
                Else
                    frmDB.Text = "DB Query Tool  - no database connection "
                    DisPlayMsg("Not Connected", "Red")
                End If
            Else
                intCtr = 1
                frmDB.Text = "DB Query Tool  - no database connection "
            End If
            ' Positions navigation on the default record so later moves start from it.
            mintRecNbr = intCtr
            DisplayRecord(mintRecNbr)
        Catch ex As Exception
            frmDB.Text = "DB Tool - no database connection "
            ErrorHandler(ex.Message)
        End Try
    End Sub
End Module
