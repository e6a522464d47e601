' Manages the database window's lifecycle and tab switching. Load sets default options, applies
' settings, shows the form, runs the start check, then loads the XML file; the status bar text
' after that load decides edit mode and whether the connection string is retrieved. Tab changes
' are refused until a connection flag is set. The table list is filled from sysobjects until a
' load succeeds, while the dictionary is rebuilt on each visit. On dispose the XML file is saved,
' and the window size and position are stored only when the window is in its normal state.
Imports System.Configuration

Partial Public Class frmDB
    Inherits System.Windows.Forms.Form


    Private Sub frmDB_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        UnLoadSaveXmlDoc(mXmlFilePath)

        'Store Form size in config file
        If Me.WindowState <> FormWindowState.Maximized And Me.WindowState <> FormWindowState.Minimized Then
            SaveConfigueValue("AppHeight", CStr(Me.Height))
            SaveConfigueValue("AppWidth", CStr(Me.Width))
            SaveConfigueValue("AppLocationX", CStr(Me.Location.X))
            SaveConfigueValue("AppLocationY", CStr(Me.Location.Y))
        End If
    End Sub

    Private Sub frmDB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        rbTop.Checked = True
        rbExact.Checked = True
        OpenToolStripMenuItem.Enabled = False
        SaveToolStripMenuItem.Enabled = False


        DoApplicationSetting()

        ' The form is shown before the start check and the XML load, so those steps run with the
        ' window already on screen.
        Me.Show()

        CheckIfOkToStart()

        ' The match is exact and case-sensitive, so a missing key or a value such as "true" hides
        ' the menu item.
        If ConfigurationManager.AppSettings.Item("Admin") = "True" Then
            EncryptToolStripMenuItem.Visible = True
        Else
            EncryptToolStripMenuItem.Visible = False
        End If


        LoadXmlDocument(mXmlFilePath)



        ' Only the exact text "No Records" turns edit mode off; any other text, even an empty one,
        ' turns it on and retrieves the connection string.
        If txtStatusBar.Text = "No Records" Then
            mEditMode = False
        Else
            mEditMode = True

            ' Pending paint messages are handled before the wait cursor is shown and the retrieval
            ' runs.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            RetrieveConnectionString()
            Me.Cursor = Cursors.Default

        End If


        hpdbTool.HelpNamespace = Application.StartupPath & "\dbQueryTool.chm"

        hpdbTool.SetHelpNavigator(Me, HelpNavigator.TableOfContents)
    End Sub

    Private Sub FillCboTables()
        Dim strSql As String

        ' Type 'U' selects user tables, and dtproperties is left out.
        strSql = "select name as tableName from sysobjects where type = 'U' and [name] <> 'dtproperties' order by tableName"

        Try

            PopulateCbo(strSql, cboTables, False)

            ' No table is selected after filling, so the user must pick one.
            cboTables.SelectedIndex = -1

        Catch ex As Exception
            ErrorHandler(ex.Message)

        End Try
    End Sub

    Private Sub tabDb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabDb.SelectedIndexChanged

        DisPlayMsg("", "")

        ' Resetting to tab 0 raises this event again, but that call also returns here, and the
        ' index is already 0.
        If mbConnected = False AndAlso gbDbConnected = False Then
            tabDb.SelectedIndex = 0
            DisPlayMsg("A valid database connection, must 1st be set.", "Red")
            Beep()
            Exit Sub
        End If

        OpenToolStripMenuItem.Enabled = False
        SaveToolStripMenuItem.Enabled = False

        Select Case tabDb.SelectedTab.Name

            Case "TabSearch"
                rbAny.Checked = True
                rbTop.Checked = True
                txtSearch.Focus()
                ' On the search tab, Enter presses OK. The queries tab clears this, so Enter adds
                ' new lines in the query box.
                Me.AcceptButton = btnOK

            Case "TabTables"

                If bCboTablesLoaded = False Then
                    'Long running task
                    'Get the processor to show sand glass cursor
                    Cursor = Cursors.WaitCursor
                    DisPlayMsg("Processing...", "")
                    Application.DoEvents()
                    FillCboTables()


                    ' A list that failed to load is loaded again on the next visit.
                    bCboTablesLoaded = cboTables.DataSource IsNot Nothing
                    'Reset cursor to Arrow
                    Cursor = Cursors.Default
                    DisPlayMsg("", "")

                End If

            Case "TabQueries"
                Me.AcceptButton = Nothing

                ' A row limit of 25 is filled in only when "return all" is off and no limit is
                ' given; an existing value is kept.
                If chkReturnAll.Checked = False And txtMaxRowsReturned.Text = "" Then
                    txtMaxRowsReturned.Text = "25"
                End If

                OpenToolStripMenuItem.Enabled = True
                SaveToolStripMenuItem.Enabled = True
                rtbQuery.Focus()

            Case "TabDictionary"
                'Long running task
                'Get the processor to show sand glass cursor
                Cursor = Cursors.WaitCursor
                DisPlayMsg("Processing...", "")
                Application.DoEvents()
                DoDataDictionary()
                'Reset cursor to Arrow
                Cursor = Cursors.Default
                DisPlayMsg("", "")
        End Select
    End Sub

    Private Sub getTableDefinition()
        Dim sql As String
        Dim lRecs As Long

        Try
            DisPlayMsg("", "")


            ' Single quotes are doubled so a name such as O'Brien becomes 'O''Brien' and stays one
            ' literal.
            sql = "select c.name as [Column], t.name as [Data Type] ,c.length as [Size] , case c.isnullable when 0 then 'No' when 1 then 'Yes' end  as Nullable from syscolumns c join sysobjects o on o.Id = c.Id join systypes t on c.xtype = t.xusertype where o.name = '" & cboTables.Text.Replace("'", "''") & "' and o.name <> 'dtproperties'  "
            'Get the processor to show sand glass cursor
            Me.Cursor = Cursors.WaitCursor


            lRecs = SetUpListView(lvTable, sql, "Table Definition")

            'Reset cursor to Arrow
            Me.Cursor = Cursors.Default

            ' With 12 columns found, the message reads "12 Rows returned."
            DisPlayMsg(CStr(lRecs) & " Rows returned.", "")
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub


    Private Sub lvTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTable.Click
    End Sub

End Class
