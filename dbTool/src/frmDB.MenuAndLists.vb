' Event handlers and helpers for the database browser form cover list sorting, clipboard copy and
' paste, data dictionary actions, exports, printing, menu dialogs and the form's starting size and
' position. All three column-click handlers share one sorter object, mlvwColumnSorter, which they
' attach to their list and then adjust before calling Sort. Export and print handlers clear or set
' the status line through DisPlayMsg, show a wait cursor while they work, and pass failures to
' ErrorHandler. DoApplicationSetting reads width, height and location from the application's
' appSettings section.
Imports System.Xml
Imports System.Configuration
Imports EldaRel.Forms
Imports System.Data.SqlClient

Partial Public Class frmDB
    Inherits System.Windows.Forms.Form

#Region "ControlEvents"

    ''' <summary>
    ''' The sorter is shared with lvData and lvDictionary, so its SortColumn and Order carry over
    ''' between lists. If column 2 was last sorted ascending in lvData, clicking column 2 here sorts
    ''' this list descending.
    ''' </summary>
    Private Sub lvTableRows_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvTableRows.ColumnClick
        lvTableRows.ListViewItemSorter = mlvwColumnSorter
        Try
            Dim sDataType As String
            ' A header click always reports a column index of zero or more, so every column here
            ' is compared as "String".
            Select Case e.Column
                Case Is = -1
                    sDataType = "Date"
                Case Else
                    sDataType = "String"
            End Select
            mlvwColumnSorter.ColumnDataType = sDataType
            ' A second click on the current sort column flips the order, and a click on any other
            ' column starts ascending.
            If e.Column = mlvwColumnSorter.SortColumn Then
                If mlvwColumnSorter.Order = SortOrder.Ascending Then
                    mlvwColumnSorter.Order = SortOrder.Descending
                Else
                    mlvwColumnSorter.Order = SortOrder.Ascending
                End If
            Else
                mlvwColumnSorter.SortColumn = e.Column
                mlvwColumnSorter.Order = SortOrder.Ascending
            End If
            lvTableRows.Sort()
        Catch ex As Exception
            MsgBox("Error in sort " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This works the same way as the lvTableRows handler and uses the same shared sorter.
    ''' </summary>
    Private Sub lvData_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvData.ColumnClick
        lvData.ListViewItemSorter = mlvwColumnSorter
        Try
            Dim sDataType As String
            Select Case e.Column
                Case -1
                    sDataType = "Date"
                Case Else
                    sDataType = "String"
            End Select
            mlvwColumnSorter.ColumnDataType = sDataType
            If e.Column = mlvwColumnSorter.SortColumn Then
                If mlvwColumnSorter.Order = SortOrder.Ascending Then
                    mlvwColumnSorter.Order = SortOrder.Descending
                Else
                    mlvwColumnSorter.Order = SortOrder.Ascending
                End If
            Else
                mlvwColumnSorter.SortColumn = e.Column
                mlvwColumnSorter.Order = SortOrder.Ascending
            End If
            lvData.Sort()
        Catch ex As Exception
            MsgBox("Error in sort " & ex.Message)
        End Try
    End Sub


    Private Sub lvTable_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvTable.MouseUp
        Try
            'Allows user to copy column name by right clicking on it.
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' GetItemAt returns Nothing when the right-click lands below the last item, and in
                ' that case an empty string is copied instead.
                Dim columnItem As ListViewItem = lvTable.GetItemAt(e.X, e.Y)
                If columnItem IsNot Nothing Then
                    CopyToClipBoardForRichTextBox(columnItem.Text)
                Else
                    CopyToClipBoardForRichTextBox("")
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub rtbQuery_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbQuery.MouseDown
        'Right mouse button pastes into Query window
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            PasteIntoRichTextBox(rtbQuery)
        End If
    End Sub
   
#End Region
   
    Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
        ' CreateDictionaryTable has to run before DoDataDictionary. DoEvents between them lets the
        ' "Processing..." message and the wait cursor repaint.
        Cursor = Cursors.WaitCursor
        DisPlayMsg("Processing...", "")
        CreateDictionaryTable()
        Application.DoEvents()
        DoDataDictionary()
        Cursor = Cursors.Default
        ' The success message is shown whenever the two calls return without an exception.
        DisPlayMsg("Table created.", "")
    End Sub
    Private Sub lvDictionary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDictionary.Click
        If txtDataDescription.Visible Then
            ' SelectedItems(0) needs at least one selected item. The sixth column (index 5) holds
            ' the description shown in the text box.
            txtDataDescription.Text = lvDictionary.SelectedItems(0).SubItems(5).Text
        End If
    End Sub
    Private Sub btnDictionaryUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDictionaryUpdate.Click
        UpdateDataDictionary()
    End Sub
    Private Sub chkReturnAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReturnAll.CheckedChanged
        ' "ALL" in the max-rows box marks an unlimited row count. Unchecking clears the box only
        ' while it still holds that marker, so a typed number is kept.
        If chkReturnAll.Checked = True Then
            txtMaxRowsReturned.Text = "ALL"
        Else
            If txtMaxRowsReturned.Text = "ALL" Then txtMaxRowsReturned.Text = ""
        End If
    End Sub
    Private Sub txtMaxRowsReturned_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMaxRowsReturned.KeyUp
        ' Any key released in the box unchecks "return all". For example, with the box checked and
        ' showing "ALL", pressing an arrow key leaves the text at "ALL", so the CheckedChanged
        ' handler clears it.
        chkReturnAll.Checked = False
    End Sub
#Region "Menu Bar"
    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        Dim frmKeyCode As New frmKeyCode
        ' Centering is computed with the dialog's designer height, before Height is set to 161.
        ' The "/" gives a Double, which is rounded when assigned to Top. For example, form Top
        ' 100, form Height 343 and dialog Height 200 give 100 + 71.5, which becomes 172.
        frmKeyCode.Top = Me.Top + ((Me.Height - frmKeyCode.Height) / 2)
        frmKeyCode.Left = Me.Left + ((Me.Width - frmKeyCode.Width) / 2)
        frmKeyCode.Height = 161
        frmKeyCode.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clearing the status line first keeps an earlier message from staying on screen while the
    ''' document opens.
    ''' </summary>
    Private Sub BuyOnnLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuyOnnLineToolStripMenuItem.Click
        Try
            DisPlayMsg("", "")
            OpenDocument("http://www.vendor-site.example")
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub EncryptToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncryptToolStripMenuItem.Click
        Dim frmEncrypt As New frmEncrypt
        ' As with the key-code dialog, the position uses the dialog's height before it is changed
        ' to 158.
        frmEncrypt.Top = Me.Top + ((Me.Height - frmEncrypt.Height) / 2)
        frmEncrypt.Left = Me.Left + ((Me.Width - frmEncrypt.Width) / 2)
        frmEncrypt.Height = 158
        frmEncrypt.ShowDialog()
    End Sub
#End Region

    Private Sub DoApplicationSetting()
        ' AppSettings returns a string, which is converted for the numeric test. A missing key
        ' compares as 0 and falls through to the default width of 673; the same holds for height,
        ' where the default is 343.
        If ConfigurationManager.AppSettings("AppWidth") > 0 Then
            Me.Width = CType(ConfigurationManager.AppSettings("AppWidth"), Integer)
        Else
            Me.Width = 673
        End If
        If ConfigurationManager.AppSettings("AppHeight") > 0 Then
            Me.Height = CType(ConfigurationManager.AppSettings("AppHeight"), Integer)
        Else
            Me.Height = 343
        End If
        ' Only AppLocationX is tested, and a missing X gives the default place. AppLocationY is
        ' read without a check, and a missing Y becomes 0.
        If ConfigurationManager.AppSettings("AppLocationX") IsNot Nothing AndAlso ConfigurationManager.AppSettings("AppLocationX") > -1 Then
            Me.Location = New Point(CType(ConfigurationManager.AppSettings("AppLocationX"), Integer), CType(ConfigurationManager.AppSettings("AppLocationY"), Integer))
        Else
            Me.Location = New Point(270, 180)
        End If
    End Sub

    Private Sub btnDictionaryPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDictionaryPrint.Click
        ' Mid is 1-based, so the title takes up to 75 characters of the form caption starting at
        ' character 31. A caption shorter than 31 characters gives an empty suffix.
        PrintOrPreviewLv(CPrintReportString.PrintPreview.Print, "Data Dictionary for " & Mid(Me.Text, 31, 75), lvDictionary)
    End Sub

    Private Sub btnExportDictionary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportDictionary.Click
        Try
            DisPlayMsg("", "")
            ' An empty list stops here with a beep, before any path is asked for.
            If lvDictionary.Items.Count = 0 Then
                DisPlayMsg("No data to export.", "")
                Beep()
                Exit Sub
            Else
                Dim sPath As String = SetExportPath()
                ' SetExportPath returns the literal "Cancel" when no path is chosen, and the
                ' export is then skipped without a message.
                If sPath = "Cancel" Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                DisPlayMsg("Processing...", "")
                System.Windows.Forms.Application.DoEvents()
                ' If ExportToExcel returns False, the "Processing..." message stays, and only the
                ' cursor is reset.
                If ExportToExcel(lvDictionary, sPath) Then
                    DisPlayMsg("Data exported.", "")
                End If
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ' The cursor is reset here as well, so an exception thrown during export does not
            ' leave the wait cursor showing.
            Me.Cursor = Cursors.Default
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub DefaultSizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultSizeToolStripMenuItem.Click
        ' These values are fixed and do not depend on the appSettings values read in
        ' DoApplicationSetting.
        Me.Width = 671
        Me.Height = 350
    End Sub

    Private Sub btnPrintSampleData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintSampleData.Click
        DisPlayMsg("", "")
        Me.Cursor = Cursors.WaitCursor
        If lvTableRows.Items.Count > 0 Then
            ' The table combo's text becomes the printed report title.
            PrintOrPreviewLv(CPrintReportString.PrintPreview.Print, cboTables.Text, lvTableRows)
        Else
            DisPlayMsg("There is no data to print.", "Red")
            Beep()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub rbWindow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbWindow.CheckedChanged
        ' With Windows authentication chosen, the user name and password boxes are disabled;
        ' otherwise they are enabled.
        If rbWindow.Checked = True Then
            txtUid.Enabled = False
            txtPwd.Enabled = False
        Else
            txtUid.Enabled = True
            txtPwd.Enabled = True
        End If
    End Sub

    Private Sub rbSql_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSql.CheckedChanged
        ' This tests rbWindow, not rbSql. The outcome therefore matches the rbWindow handler no
        ' matter which button's event fires first.
        If rbWindow.Checked = True Then
            txtUid.Enabled = False
            txtPwd.Enabled = False
        Else
            txtUid.Enabled = True
            txtPwd.Enabled = True
        End If
    End Sub

    Private Sub btnLastConnectionStr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLastConnectionStr.Click
        DisPlayMsg("", "")
        ' Clearing the status line first leaves a message from an earlier action hidden before the
        ' move.
        Xml.MoveLast()
    End Sub

    Private Sub btnFirstConnectionStr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirstConnectionStr.Click
        DisPlayMsg("", "")
        Xml.MoveFirst()
    End Sub

    Private Sub lvColumns_VirtualItemsSelectionRangeChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewVirtualItemsSelectionRangeChangedEventArgs) Handles lvColumns.VirtualItemsSelectionRangeChanged
        ' Pending window messages are handled here so that the list repaints while its selection
        ' range changes.
        Application.DoEvents()
    End Sub
    Private Sub lvColumns_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvColumns.VisibleChanged
        ' Pending messages are handled when the list is shown or hidden, so it paints before later
        ' work runs.
        Application.DoEvents()
    End Sub

    Private Sub lvDictionary_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvDictionary.ColumnClick
        lvDictionary.ListViewItemSorter = mlvwColumnSorter
        Try
            Dim sDataType As String
            ' Column 3 is compared as "Number" so that numeric values sort by value rather than as
            ' text. For example, 10 comes after 9 instead of before it.
            Select Case e.Column
                Case -1
                    sDataType = "Date"
                Case 3
                    sDataType = "Number"
                Case Else
                    sDataType = "String"
            End Select
            mlvwColumnSorter.ColumnDataType = sDataType
            ' The same toggle rule applies here, with the same sorter state shared across the
            ' three lists.
            If e.Column = mlvwColumnSorter.SortColumn Then
                If mlvwColumnSorter.Order = SortOrder.Ascending Then
                    mlvwColumnSorter.Order = SortOrder.Descending
                Else
                    mlvwColumnSorter.Order = SortOrder.Ascending
                End If
            Else
                mlvwColumnSorter.SortColumn = e.Column
                mlvwColumnSorter.Order = SortOrder.Ascending
            End If
            lvDictionary.Sort()
        Catch ex As Exception
            MsgBox("Error in sort " & ex.Message)
        End Try
    End Sub

    Private Sub btnExportTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportTable.Click
        Try
            DisPlayMsg("", "")
            ' This works the same way as the dictionary export, but uses lvTable as the source
            ' list.
            If lvTable.Items.Count = 0 Then
                DisPlayMsg("No data to export.", "")
                Beep()
                Exit Sub
            Else
                Dim sPath As String = SetExportPath()
                If sPath = "Cancel" Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                DisPlayMsg("Processing...", "")
                System.Windows.Forms.Application.DoEvents()
                If ExportToExcel(lvTable, sPath) Then
                    DisPlayMsg("Data exported.", "")
                End If
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub SupportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportToolStripMenuItem.Click
        ' Process.Start with a mailto: URI opens the system's default mail handler, addressed to
        ' the support address.
        System.Diagnostics.Process.Start("mailto:support@vendor-site.example")
    End Sub

End Class
