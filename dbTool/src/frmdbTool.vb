' Lets the user browse and query a SQL Server database and keep a list of saved connection
' entries. A search on column names fills lvColumns from the system catalog. Picking a row there
' and pressing btnData samples that column into lvData, and a change of selection in lvColumns
' clears lvData. Other handlers fill lvTableRows with table samples or index lists, and run editor
' text into lvResults for printing or export. The three sortable lists share one mlvwColumnSorter.
' mEditMode decides whether saving a connection adds a new entry or updates the current one.
Partial Public Class frmDB
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' lvTable, lvColumns and lvResults all use the same mlvwColumnSorter, so SortColumn and Order
    ''' carry over between them. For example, sorting column 0 of lvColumns and then clicking column
    ''' 0 of lvTable reverses the order instead of starting ascending.
    ''' </summary>
    Private Sub lvTable_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvTable.ColumnClick
        lvTable.ListViewItemSorter = mlvwColumnSorter
        Try
            Select Case e.Column
                Case -1
                    mlvwColumnSorter.ColumnDataType = "Date"
                ' Column index 2 is compared as a number. Every other clicked index falls to Case
                ' Else and is compared as a string.
                Case 2
                    mlvwColumnSorter.ColumnDataType = "Number"

                Case Else 'Column 1 and 2
                    mlvwColumnSorter.ColumnDataType = "String"
            End Select

            ' Determine whether the clicked column is already the column that 
            ' is being sorted. 
            If e.Column = mlvwColumnSorter.SortColumn Then
                ' Reverse the current sort order. 
                If mlvwColumnSorter.Order = SortOrder.Ascending Then
                    mlvwColumnSorter.Order = SortOrder.Descending
                Else
                    mlvwColumnSorter.Order = SortOrder.Ascending
                End If
            Else
                ' Set the column number that is to be sorted; the default is ascending.
                mlvwColumnSorter.SortColumn = e.Column
                mlvwColumnSorter.Order = SortOrder.Ascending
            End If

            ' Perform the sort with these new sort options. 
            Me.lvTable.Sort()
        Catch ex As Exception
            ' Sort failures show the exception text in a message box instead of going through
            ' ErrorHandler.
            MsgBox("Error in sort " & ex.Message)
        End Try
    End Sub

    Private Sub lvTable_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvTable.DoubleClick
        ' Shows the first-column text of the first selected row.
        txtStatusBar.Text = lvTable.SelectedItems(0).Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim lRows As Long
        Dim strQuery As String

        Dim s0 As String = ""
        Dim s1 As String = ""

        Try
            ' Clears the status message so a result from an earlier action is not left on screen.
            DisPlayMsg("", "")
            ' Any earlier data sample belonged to a previous search result, so it is cleared.
            lvData.Clear()

            ' Wildcards for the LIKE pattern. With neither option the match is exact. rbStart
            ' appends % to find names that start with the text, and rbAny wraps both sides. For
            ' example, "Id" becomes 'Id%' or '%Id%'.
            If rbStart.Checked Then
                s1 = "%"
            End If
            If rbAny.Checked Then
                s0 = "%"
                s1 = "%"
            End If

            ' Result columns are Column, Table, Data Type, Size and Nullable. btnData reads Table
            ' and Data Type from SubItems(1) and SubItems(2), and lvColumns sorts index 3 (Size)
            ' as a number. Only user tables (type 'U') with id above 100 are kept, and
            ' dtproperties is left out. Single quotes in the search text are doubled, so O'Brien
            ' becomes O''Brien inside the literal.
            strQuery = _
             "select c.name as [Column], o.name as [Table], t.name as [Data Type], c.length as Size  , case c.isnullable " & _
             "when 0 then 'No' when 1 then 'Yes' end  as Nullable from syscolumns c join sysobjects o on o.Id = c.Id " & _
             "and c.id > 100 join systypes t on c.xtype = t.xusertype where c.name like '" & s0 & _
             txtSearch.Text.Replace("'", "''") & s1 & "' AND (o.type = 'U' ) and o.name <> 'dtproperties'"


            ' The wait cursor is restored both here and in the Catch, so a failed query does not
            ' leave it stuck.
            Cursor = Cursors.WaitCursor
            lRows = SetUpListView(lvColumns, strQuery, "Matching Columns")
            Cursor = Cursors.Default
            DisPlayMsg(lRows & " Rows returned", "")
        Catch ex As Exception
            Cursor = Cursors.Default
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub btnData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnData.Click
        Dim itemCurrent As New ListViewItem
        Dim collSelected As ListView.SelectedListViewItemCollection
        Dim lRows As Long
        Dim strQuery As String
        Dim strDataType As String
        Dim strTableName As String

        Dim paramColumnName As String


        Try
            DisPlayMsg("", "")
            ' Returns early when no search has been run or nothing is selected.
            If lvColumns.Items.Count = 0 Then
                DisPlayMsg("No data to display.", "")
                Return
            End If
            collSelected = Me.lvColumns.SelectedItems
            If collSelected.Count = 0 Then
                DisPlayMsg("Please select a column first.", "")
                Return
            End If

            ' When several rows are selected, each pass overwrites the values, so the last
            ' selected row is the one sampled.
            For Each itemCurrent In collSelected
                paramColumnName = itemCurrent.Text
                strTableName = itemCurrent.SubItems(1).Text
                strDataType = itemCurrent.SubItems(2).Text
            Next

            ' The type name is lowercased before comparing, so text, ntext, image and timestamp
            ' columns are refused in any letter case before a query is built.
            If strDataType.ToLower = "text" Or strDataType.ToLower = "ntext" Or strDataType.ToLower = "image" Or strDataType.ToLower = "timestamp" Then
                DisPlayMsg("Can not process this data type.", "Red")
                Beep()
                Return
            End If


            If strTableName = String.Empty Then
                DisPlayMsg("Please, select a table.", "Red")
                Beep()
                Return
            End If

            ' rbTop returns the first 25 rows, otherwise distinct values. Both forms skip values
            ' equal to the empty string. Names are bracketed with ] doubled, so a column named a]b
            ' becomes [a]]b].
            If rbTop.Checked Then
                strQuery = "Select top 25 [" & paramColumnName.Replace("]", "]]") & "] as Data from [" & strTableName.Replace("]", "]]") & _
                "] where [" & paramColumnName.Replace("]", "]]") & "]<> ''"
            Else
                strQuery = "Select distinct [" & paramColumnName.Replace("]", "]]") & "] as Data from [" & strTableName.Replace("]", "]]") & _
                "] where [" & paramColumnName.Replace("]", "]]") & "]<> ''"
            End If


            Cursor = Cursors.WaitCursor
            DisPlayMsg("Processing...", "")
            ' Lets the "Processing..." message repaint before the query blocks the UI thread.
            Application.DoEvents()
            lRows = SetUpListView(lvData, strQuery, "Sample Data")
            Cursor = Cursors.Default
            DisPlayMsg(lRows & " Rows returned.", "")

        Catch ex As Exception
            Cursor = Cursors.Default
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub lvColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvColumns.Click
    End Sub

    Private Sub lvColumns_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvColumns.ColumnClick
        lvColumns.ListViewItemSorter = mlvwColumnSorter

        Try
            ' Specify whether the column sorts as a date, text or numeric.
            Select Case e.Column
                Case -1
                    mlvwColumnSorter.ColumnDataType = "Date"
                ' Index 3 is the Size column of the search result, so it sorts numerically.
                Case 3 'column three
                    mlvwColumnSorter.ColumnDataType = "Number"
                Case Else
                    mlvwColumnSorter.ColumnDataType = "String"
            End Select

            ' Determine whether the clicked column is already the column that 
            ' is being sorted. 
            If e.Column = mlvwColumnSorter.SortColumn Then
                ' Reverse the current sort order. 
                If mlvwColumnSorter.Order = SortOrder.Ascending Then
                    mlvwColumnSorter.Order = SortOrder.Descending
                Else
                    mlvwColumnSorter.Order = SortOrder.Ascending
                End If
            Else
                ' Set the column number that is to be sorted; the default is ascending.
                mlvwColumnSorter.SortColumn = e.Column
                mlvwColumnSorter.Order = SortOrder.Ascending
            End If

            ' Perform the sort with these new sort options. 
            Me.lvColumns.Sort()
        Catch ex As Exception
            MsgBox("Error in sort " & ex.Message)
        End Try
    End Sub

    Private Sub lvColumns_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvColumns.MouseDown
        Try
            ' Only the right button copies; other buttons are left to the list view's normal
            ' selection. Any exception here is ignored.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim itm As ListViewItem = lvColumns.GetItemAt(e.X, e.Y)
                If Not itm Is Nothing Then
                    ' The copied text is column name, six spaces, then table name, taken from
                    ' the row under the pointer. Right-clicking empty space copies an empty string.
                    CopyToClipBoardForRichTextBox(itm.Text & _
                    "      " & itm.SubItems(1).Text)
                Else
                    CopyToClipBoardForRichTextBox("")
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvColumns.SelectedIndexChanged
        ' Keeps lvData from showing a sample of a different column than the one now selected.
        lvData.Clear()
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' After typing a search term, Enter runs the column search.
        Me.AcceptButton = btnOK
    End Sub

    Private Sub rbDistinct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDistinct.CheckedChanged
        ' Toggling the sample-mode option makes Enter fetch column data instead.
        AcceptButton = Me.btnData
    End Sub

    Private Sub btnPrintTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintTable.Click
        DisPlayMsg("", "")
        Cursor = Cursors.WaitCursor
        If Me.lvTable.Items.Count <> 0 Then
            ' Prints lvTable titled with the chosen table name. An empty list only shows a red
            ' message and beeps.
            PrintOrPreviewLv(CPrintReportString.PrintPreview.Print, Me.cboTables.Text, Me.lvTable)
        Else
            DisPlayMsg("There is no data to print.", "Red")
            Beep()
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub btnQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuery.Click
        Dim lRows As Long
        Dim strQuery As String = "set rowcount "
        Dim strTmp As String = String.Empty

        Try
            ' A highlighted part of the editor runs by itself; otherwise the whole editor text
            ' runs.
            If Me.rtbQuery.SelectedText <> String.Empty Then
                strTmp = Me.rtbQuery.SelectedText
            Else
                strTmp = Me.rtbQuery.Text
            End If

            ' "all" in any case sends the text unchanged. A positive number N prefixes "set
            ' rowcount N ", so "10" turns "select * from t" into "set rowcount 10 select * from
            ' t". Blank, zero, negative or non-numeric input (Val gives 0) caps the result at 25.
            ' Val("12abc") gives 12.
            If Me.txtMaxRowsReturned.Text.ToLower = "all" Then
                strQuery = strTmp
            ElseIf Val(Me.txtMaxRowsReturned.Text) > 0 Then
                strQuery = strQuery & Val(Me.txtMaxRowsReturned.Text) & " " & strTmp
            Else
                strQuery = strQuery & 25 & " " & strTmp
            End If

            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            lRows = SetUpListView(Me.lvResults, strQuery, "Results")
            Cursor = Cursors.Default
            ' A return of -1 is treated as failure. Otherwise the view switches to tab index 5 and
            ' column widths fit the headers.
            If lRows <> -1 Then
                Me.tabDb.SelectedIndex = 5
                Me.lvResults.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
                DisPlayMsg(lRows & " Rows returned.", "")
            Else
                DisPlayMsg("Error", "Red")
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub btnPrintResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintResults.Click
        Dim strPrintTitle As String
        If Me.lvResults.Items.Count = 0 Then
            DisPlayMsg("No data to print.", "")
            Beep()
            Return
        End If
        ' Cancelling the InputBox returns an empty string, and then nothing is printed.
        strPrintTitle = InputBox("Please enter a title", "Title", "db Query Tool Query Results")
        ' An empty title stops here, so nothing is printed.
        If strPrintTitle = String.Empty Then Return
        PrintOrPreviewLv(CPrintReportString.PrintPreview.Print, strPrintTitle, Me.lvResults)
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        DisPlayMsg("", "")
        ' Clears the status line, then moves to the next connection entry through MoveNext.
        MoveNext()
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        DisPlayMsg("", "")
        MovePrevious()
    End Sub

    Private Sub btnAddElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddElement.Click
        Dim bUsingSql As Boolean
        ' bUsingSql is passed to ValidateElement as False when rbSql is checked and True
        ' otherwise.
        If Me.rbSql.Checked Then
            bUsingSql = False
        Else
            bUsingSql = True
        End If
        If ValidateElement(txtName.Text, txtServer.Text, txtDb.Text, _
            Me.txtUid.Text, Me.txtPwd.Text, bUsingSql) = True Then

            ' In edit mode the current entry is updated in place.
            If mEditMode Then
                UpdateXmlDoc()
            Else
                If Me.rbSql.Checked Then
                    ' With rbSql checked, the typed uid and pwd are stored. Otherwise the literal
                    ' "Blank" is stored for both.
                    AddElement(txtName.Text, txtServer.Text, txtDb.Text, _
                    Me.txtUid.Text, Me.txtPwd.Text)
                Else
                    AddElement(txtName.Text, txtServer.Text, txtDb.Text, _
                   "Blank", "Blank")
                End If
                ' After an add, the form switches to edit mode, so the next click updates the
                ' entry just added instead of adding a duplicate.
                mEditMode = True
            End If
        End If
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ClearConnectionFields()
        ' Leaving edit mode makes the next save add a new entry.
        mEditMode = False
        txtName.Focus()
    End Sub

    Private Sub btnRemoveElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveElement.Click
        Dim obResult As Object

        obResult = MsgBox("Delete this record?", MsgBoxStyle.OkCancel, "Delete db Connection")
        If obResult = MsgBoxResult.Ok Then
            ' The fields are cleared only when RemoveElement returns 0.
            If RemoveElement() = 0 Then ClearConnectionFields()
        End If
    End Sub

    Private Sub ClearConnectionFields()
        Me.txtName.Text = String.Empty
        Me.txtServer.Text = String.Empty
        Me.txtDb.Text = String.Empty
        txtUid.Text = String.Empty
        txtPwd.Text = String.Empty
    End Sub

    Private Sub btndbDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndbDefault.Click
        DisPlayMsg("", "")
        SetDefaultDbConnection()
        ' After the default connection changes, every list, the query editor and the search box
        ' are cleared. The table list and dictionary are flagged as not loaded, so nothing from
        ' the previous database stays on screen.
        bCboTablesLoaded = False
        Me.lvColumns.Clear()
        Me.lvTable.Clear()
        Me.lvResults.Clear()
        Me.lvTableRows.Clear()
        Me.lvDictionary.Clear()
        Me.lvData.Clear()
        Me.rtbQuery.Clear()
        Me.txtSearch.Text = String.Empty
        SetDictionaryPopulated(False)
    End Sub

    Private Sub btnCheckDbConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckDbConnection.Click
        Try
            DisPlayMsg("", "")

            Cursor = Cursors.WaitCursor
            If CheckDbConnection() Then
                ' mbConnected records the outcome of the check for the rest of the form.
                mbConnected = True
                DisPlayMsg("Database connection established.", "")
            Else
                mbConnected = False
                DisPlayMsg("Unable to establish a database connection.", "Red")
                Beep()
            End If
            Cursor = Cursors.Default

        Catch ex As Exception
            ' Reset
            Cursor = Cursors.Default
            ' On an exception the caption is reset to the plain title.
            Me.Text = "db Query Tool"
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub btnSampleTableData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSampleTableData.Click
        Dim lRows As Long
        Dim strQuery As String


        Try
            DisPlayMsg("", "")
            If Me.cboTables.Text = String.Empty Then
                DisPlayMsg("Please, select a table.", "Red")
                Beep()
                Return
            End If
            ' The first 25 rows of every column of the chosen table go into lvTableRows. The name
            ' is bracketed with ] doubled.
            strQuery = "Select top 25 *  from " & "[" & cboTables.Text.Replace("]", "]]") & "]"

            Cursor = Cursors.WaitCursor
            lRows = SetUpListView(lvTableRows, strQuery, "Sample Table Data")
            Cursor = Cursors.Default
            DisPlayMsg(lRows & " Rows returned.", "")
        Catch ex As Exception
            Cursor = Cursors.Default
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub btnExcelExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelExport.Click
        Dim strFName As String

        Try
            DisPlayMsg("", "")
            If Me.lvResults.Items.Count = 0 Then
                DisPlayMsg("No data to export.", "")
                Beep()
                Return
            End If

            ' SetExportPath returns the string "Cancel" when the user backs out, so the export
            ' stops there.
            strFName = SetExportPath()
            If strFName = "Cancel" Then Return

            Cursor = Cursors.WaitCursor
            DisPlayMsg("Processing...", "")
            ' The success message appears only when ExportToExcel returns True.
            If ExportToExcel(Me.lvResults, strFName) Then
                DisPlayMsg("Data exported.", "")
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            DisPlayMsg("", "")
            Cursor = Cursors.Default
            ErrorHandler(ex.Message)
        End Try

    End Sub

    Private Sub btnOpenSql_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strFile As String
        strFile = GetQueryPath()
        ' GetQueryPath returns "Cancel" when the user backs out, and then no file is loaded.
        If strFile = "Cancel" Then Return
        Me.rtbQuery.LoadFile(strFile)
    End Sub

    Private Sub btnSaveQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Returns True only for the seven listed words. Any other input, including an empty string,
    ''' returns False.
    ''' </summary>
    Public Function IsKeyWord(ByVal strWord As String) As Boolean

        Select Case strWord
            Case "select", "from", "and", "exist", "for", "Begin", "End"
                Return True
        End Select

        Return False
    End Function

    Private Sub btnTableIndexes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTableIndexes.Click
        Dim strQuery As String
        Dim lRows As Long
        Try
            DisPlayMsg("", "")
            ' Gives one row per index key column, with ASC or DESC taken from IndexKey_property.
            ' Index names matching the _WA_SYS pattern are left out. The table is matched through
            ' object_name, with single quotes in its name doubled. Results share lvTableRows with
            ' the sample-data button.
            strQuery = ("select i.name as IndexName,  c.name as ColumnName,  case IndexKey_property(" & _
               "i.Id, i.Indid, ik.Keyno, 'IsDescending') when 1 then 'DESC' else 'ASC' end as Sort from sysindexes i" & _
               " join sysindexkeys ik on ik.id = i.id And ik.indid = i.indid join syscolumns c on c.id = ik.id And c.colid" & _
               " = ik.colid where i.name not like '_WA_SYS%' and object_name(i.Id) = '" & cboTables.Text.Replace("'", "''") & "'")

            Cursor = Cursors.WaitCursor
            lRows = SetUpListView(lvTableRows, strQuery, "Table Indexes")
            Cursor = Cursors.Default
            DisPlayMsg(lRows & " Rows returned.", "")

        Catch ex As Exception
            Cursor = Cursors.Default
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub cboTables_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboTables.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' A right-click copies the current table name for use in the query editor.
                CopyToClipBoardForRichTextBox(cboTables.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTables.SelectedIndexChanged
        ' Loads the new table's definition and clears rows sampled from the previous table.
        getTableDefinition()
        Me.lvTableRows.Clear()
    End Sub



    Private Sub TabConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabConnection.Click

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim frmAbout As New frmAbout
        ' Centres the About dialog over the main form. It is disposed after the modal dialog
        ' closes.
        frmAbout.Top = (Me.Top + (Me.Height - frmAbout.Height) / 2)
        frmAbout.Left = (Me.Left + ((Me.Width - frmAbout.Width) / 2))
        frmAbout.ShowDialog()
        frmAbout.Dispose()
    End Sub

    Private Sub ContextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextToolStripMenuItem.Click
        ' Opens the help file named by hpdbTool; the next handler opens its index.
        Help.ShowHelp(Me, hpdbTool.HelpNamespace)
    End Sub

    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Help.ShowHelpIndex(Me, hpdbTool.HelpNamespace)
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim strFile As String
        strFile = GetQueryPath()
        If strFile = "Cancel" Then Return
        Me.rtbQuery.LoadFile(strFile)
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim strFile As String
        strFile = SetQueryPath()
        If strFile = "Cancel" Then Return
        ' The query is saved as plain text, dropping any rich-text formatting.
        Me.rtbQuery.SaveFile(strFile, RichTextBoxStreamType.PlainText)
    End Sub


    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        ' Disposing the main form closes it.
        Me.Dispose()

    End Sub

    Private Sub lvResults_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvResults.ColumnClick
        ' Here every clicked index is set to string comparison; unlike the other two lists, no
        ' column is typed as a number.
        lvResults.ListViewItemSorter = mlvwColumnSorter


        Try
            Select Case e.Column
                Case -1
                    mlvwColumnSorter.ColumnDataType = "Date"

                Case Else
                    mlvwColumnSorter.ColumnDataType = "String"
            End Select

            ' Determine whether the clicked column is already the column that 
            ' is being sorted. 
            If e.Column = mlvwColumnSorter.SortColumn Then
                ' Reverse the current sort order. 
                If mlvwColumnSorter.Order = SortOrder.Ascending Then
                    ' Reverses the order when the same column is clicked again. Because the sorter
                    ' is shared, this also applies after a click on the same index in another
                    ' list.
                    mlvwColumnSorter.Order = SortOrder.Descending
                Else
                    mlvwColumnSorter.Order = SortOrder.Ascending
                End If
            Else
                ' Set the column number that is to be sorted; the default is ascending.
                mlvwColumnSorter.SortColumn = e.Column
                mlvwColumnSorter.Order = SortOrder.Ascending
            End If

            ' Perform the sort with these new sort options. 
            Me.lvResults.Sort()
        Catch ex As Exception
            ' As in the other sort handlers, errors go to a message box with the exception text.
            MsgBox("Error in sort " & ex.Message)
        End Try
    End Sub



End Class
