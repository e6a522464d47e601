' Loads the database's column catalogue into the data dictionary list on frmDB, lets the user save
' a description per column, and provides file pickers and a fixed-layout print routine.
' DoDataDictionary decides what to show. It uses SqlTableExists to check for tblDataDictionary,
' then fills lvDictionary through one of two catalogue queries, both of which go through
' SetUpListView. The shared flag mblnDictionaryPopulated prevents repeated loads.
' CreateDictionaryTable clears that flag so the next DoDataDictionary reloads the list with
' description columns. UpdateDataDictionary depends on the column order that the description query
' produces.
Option Strict Off

Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Office.Interop
Imports ADODB


Module ModuserInterface

    ''' <summary>
    ''' True after lvDictionary has been filled. While it is True, DoDataDictionary returns at once.
    ''' CreateDictionaryTable and SetDictionaryPopulated(False) clear it so the next call rebuilds
    ''' the list.
    ''' </summary>
    Private mblnDictionaryPopulated As Boolean

    ''' <summary>
    ''' Uses four fixed print columns (widths 40, 30, 15, 15) at 80 characters per line in portrait.
    ''' Nothing is derived from the list view's own column widths, unlike PrintOrPreviewLv.
    ''' </summary>
    Public Sub PrintOrPreviewLvTables(ByVal Preview As CPrintReportString.PrintPreview, ByVal strTitle As String, _
                            ByVal Lv As ListView)
        'print flavor for displaying table and column information

        Dim colPrintColCollection As New CPrintReportString.PrintListViewCollection
        Dim objPrintStructureListView As CPrintReportString.PrintStructureListView
        Dim objPrintGrid As CPrintReportString.CPrintGrid
        Dim p As CPrintReportString.PrintOptions

        Try
            'define columns
            objPrintStructureListView = New CPrintReportString.PrintStructureListView
            ' Each PrintStructureListView maps one list view column index to a print width and
            ' alignment, and is only used once it is added to the collection.
            objPrintStructureListView.Column = 0
            objPrintStructureListView.NumberDataColumnChars = 20
            objPrintStructureListView.Alignment = CPrintReportString.Align.Left
            objPrintStructureListView.PrintColumnWidth = 40
            colPrintColCollection.Add(objPrintStructureListView)


            objPrintStructureListView = New CPrintReportString.PrintStructureListView
            objPrintStructureListView.Column = 1
            objPrintStructureListView.NumberDataColumnChars = 20
            objPrintStructureListView.Alignment = CPrintReportString.Align.Left
            objPrintStructureListView.PrintColumnWidth = 30
            colPrintColCollection.Add(objPrintStructureListView)

            objPrintStructureListView = New CPrintReportString.PrintStructureListView
            objPrintStructureListView.Column = 2
            objPrintStructureListView.NumberDataColumnChars = 15
            objPrintStructureListView.Alignment = CPrintReportString.Align.Left
            objPrintStructureListView.PrintColumnWidth = 15
            colPrintColCollection.Add(objPrintStructureListView)

            objPrintStructureListView = New CPrintReportString.PrintStructureListView
            objPrintStructureListView.Column = 3
            objPrintStructureListView.NumberDataColumnChars = 15
            objPrintStructureListView.Alignment = CPrintReportString.Align.Left
            objPrintStructureListView.PrintColumnWidth = 15
            colPrintColCollection.Add(objPrintStructureListView)

            p = New CPrintReportString.PrintOptions
            p.CharsPerLine = CPrintReportString.CharsPerLine.CPL80
            ' PadRight only pads and never truncates, so a literal already longer than its width
            ' keeps its own length: "Column Name" plus its spaces is 26 characters, which stays 26
            ' under PadRight(25).
            p.ColHdr1 = " " + "Column Name               ".PadRight(25) + "Data Type                     ".PadRight(15) + " Size     ".PadRight(12) + " Nullable     ".PadRight(10)
            p.Portrait = CPrintReportString.PrintOrientation.Portrait
            p.Title = strTitle
            p.PrintOrPreview = Preview
            ' Today is assigned as the subtitle, which prints the current date on the report.
            p.SubTitle = Today
            p.Boxed = False
            p.LeftMarginExtender = CPrintReportString.MarginExtender.OneQuarterInch
            p.RightMarginExtender = CPrintReportString.MarginExtender.None
            p.TopMarginExtender = CPrintReportString.MarginExtender.OneHalfInch
            p.BottomMarginExtender = CPrintReportString.MarginExtender.OneHalfInch

            objPrintGrid = New CPrintReportString.CPrintGrid
            objPrintGrid.PrintGrid(Lv, colPrintColCollection, p)

        Catch ex As Exception
            ' Any failure is shown in a message box and nothing is printed.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Callers get three kinds of result: the literal "Cancel" when the user cancels, String.Empty
    ''' if an exception occurs, otherwise the chosen path. GetQueryPath and SetQueryPath follow the
    ''' same contract.
    ''' </summary>
    Public Function SetExportPath() As String

        'Displays files to select in which to export data
        Dim dlgExportPath As New SaveFileDialog()
        Try
            With dlgExportPath
                .DefaultExt = "xls"
                'set the initial directory
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                .Title = "Export to Excel."
                .Filter = "Excel Files (*.XLS)|*.xls"
                .FileName = ""
                ' Only Cancel is treated as abandoning; every other dialog result returns
                ' FileName.
                If dlgExportPath.ShowDialog = DialogResult.Cancel Then
                    Return "Cancel"
                Else
                    Return dlgExportPath.FileName
                End If
            End With
        Catch ex As Exception
            Return String.Empty
        Finally
            ' Finally runs after the Return value is computed, so clearing the local reference
            ' does not affect what the caller receives.
            dlgExportPath = Nothing
        End Try

    End Function


    ''' <summary>
    ''' Open dialog for .dbq query files, starting in the user's documents folder.
    ''' </summary>
    Public Function GetQueryPath() As String
        'Displays files from which to get queries
        Dim dlgGetPath As New OpenFileDialog()
        Try
            With dlgGetPath
                .DefaultExt = "dbq"
                'set the initial directory
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                .Title = "Get queries."
                .Filter = "Query Files (*.DBQ)|*.dbq"
                .FileName = ""
                If dlgGetPath.ShowDialog = DialogResult.Cancel Then
                    Return "Cancel"
                Else
                    Return dlgGetPath.FileName
                End If
            End With
        Catch ex As Exception
            Return String.Empty
        Finally
            dlgGetPath = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Save dialog for .dbq files, with the same "Cancel" / empty / path return contract as the
    ''' other pickers.
    ''' </summary>
    Public Function SetQueryPath() As String

        'Displays files in which to save queries
        Dim dlgQueryPath As New SaveFileDialog()
        Try
            With dlgQueryPath
                .DefaultExt = "dbq"
                'set the inital directory
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                .Title = "Save Query"
                .Filter = "Excel Files (*.DBQ)|*.dbq"
                .FileName = ""
                If dlgQueryPath.ShowDialog = DialogResult.Cancel Then
                    Return "Cancel"
                Else
                    Return dlgQueryPath.FileName
                End If
            End With
        Catch ex As Exception
            Return String.Empty
        Finally
            dlgQueryPath = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Passing False makes the next DoDataDictionary call requery; passing True suppresses loading.
    ''' </summary>
    Public Sub SetDictionaryPopulated(ByVal blnValue As Boolean)

        mblnDictionaryPopulated = blnValue

    End Sub

    ''' <summary>
    ''' The branch decides both the query and which editing controls are visible. Descriptions can
    ''' only be edited when tblDataDictionary exists; otherwise btnAddTable is offered so the table
    ''' can be created.
    ''' </summary>
    Public Sub DoDataDictionary()

        Try
            If mblnDictionaryPopulated Then Exit Sub
            'get data dictionary with parameters
            If SqlTableExists("tblDataDictionary") Then
                Call GetDataDictionaryWithDescriptions(frmDB.lvDictionary)
                frmDB.btnAddTable.Visible = False
                frmDB.txtDataDescription.Visible = True
                frmDB.btnDictionaryUpdate.Visible = True
            Else
                'get default data dictionary and ask if they want to create parameters
                Call GetDataDictionary(frmDB.lvDictionary)
                frmDB.btnAddTable.Visible = True
                frmDB.txtDataDescription.Visible = False
                frmDB.btnDictionaryUpdate.Visible = False
            End If
            ' The flag is set before the first row is selected. If the list is empty, Items(0)
            ' throws and ErrorHandler reports it, but later calls will still skip reloading.
            mblnDictionaryPopulated = True
            frmDB.lvDictionary.Focus()
            frmDB.lvDictionary.Items(0).Selected = True
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The left join keeps columns that have no dictionary row. For those, Description, dTable and
    ''' dColumn are null and SetUpListView shows them as "". UpdateDataDictionary relies on a blank
    ''' dTable to choose an insert.
    ''' </summary>
    Public Sub GetDataDictionaryWithDescriptions(ByVal lv As ListView)

        Dim lng As Long, strSql As String

        Try
            DisPlayMsg("", "")
            lv.Clear()

            ' User tables only (type 'U'), excluding dtproperties and the dictionary table itself.
            ' Columns 5, 6 and 7 of the result are Description, dTable and dColumn.
            strSql = _
            "select o.name as [Table Name], c.Name as [Column Name], t.name as [Data Type] ," & _
                    "c.length as [Size], case c.isnullable when 0 then 'No' when 1 then 'Yes' end " & _
                    " as Nullable , dd.Description , dd.[Table Name] as dTable, dd.[Column Name] as dColumn" & _
                    " from syscolumns c " & _
                    "	join sysobjects o on o.Id = c.Id " & _
                    "join systypes t on c.xtype = t.xusertype left join tblDataDictionary dd on o.name = dd.[Table Name] and c.Name = dd.[Column Name]" & _
                    " where o.type = 'U' and o.name <> 'dtproperties' and o.name <> 'tblDataDictionary' order by o.name"

            ' The title "Data Dictionary" selects the layout in AdjustLvColumnWidth that gives
            ' dTable and dColumn zero width. SetUpListView returns -1 when no reader is obtained,
            ' which this message would show as "-1 Rows returned".
            lng = SetUpListView(lv, strSql, "Data Dictionary")

            DisPlayMsg(CStr(lng) & " Rows returned", "")


        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same catalogue listing without the description columns. The title "Data Dictionary w/0"
    ''' selects its own width layout.
    ''' </summary>
    Public Sub GetDataDictionary(ByVal lv As ListView)

        Dim lng As Long, strSql As String

        Try
            DisPlayMsg("", "")
            lv.Clear()

            strSql = "select o.name as [Table Name], c.Name as [Column Name], t.name as [Data Type] ," & _
                    "c.length as [Size] , " & _
                    "case c.isnullable when 0 then 'No' " & _
                    "when 1 then 'Yes' end  as Nullable from syscolumns c " & _
                    "join sysobjects o on o.Id = c.Id " & _
                    "join systypes t on  c.xtype = t.xusertype where o.type = 'U' " & _
                    "and o.name <> 'dtproperties' and o.name <> 'tblDataDictionary' order by o.name"

            lng = SetUpListView(lv, strSql, "Data Dictionary w/0")

            DisPlayMsg(CStr(lng) & " Rows returned", "")


        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The batch returns 1 if the table exists and 2 if not. Any other value is treated as absent.
    ''' After an exception, ErrorHandler runs and the function ends without a Return, so it yields
    ''' False.
    ''' </summary>
    Public Function SqlTableExists(ByVal strTable As String) As Boolean

        Dim strSql As String, lngReturncode As Long

        Try
            ' Single quotes are doubled so the name stays inside the SQL literal, e.g. a'b becomes
            ' a''b.
            strSql = "if EXISTS (select * from INFORMATION_SCHEMA.tables where table_name = '" & Replace(strTable, "'", "''") & "')  " & _
            "Select 1 else select 2"

            lngReturncode = ExeQueryReturnLong(strSql)

            If lngReturncode = 1 Then
                Return True
            ElseIf lngReturncode = 2 Then
                Return False
            Else
                Return False
            End If

        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' One batch creates the table, adds a unique clustered index on (Table Name, Column Name), and
    ''' seeds one row per user column with an empty description. With IGNORE_DUP_KEY, duplicate
    ''' pairs are dropped with a warning instead of failing the insert.
    ''' </summary>
    Public Function CreateDictionaryTable() As Boolean

        Dim strSql As String, blnReturnCode As Boolean

        Try

            strSql = "CREATE TABLE [dbo].[tblDataDictionary] ( [Table Name] [sysname] NOT NULL , [Column Name] [sysname] NOT NULL , [Description] [varchar] (75) )  ON [PRIMARY] " & _
                " CREATE  UNIQUE  CLUSTERED  INDEX [IX_tblDataDictionary] ON [dbo].[tblDataDictionary]([Table Name], [Column Name]) WITH  IGNORE_DUP_KEY ,  FILLFACTOR = 80 ON [PRIMARY]"
            strSql = strSql & " " & _
            " Insert tblDataDictionary select o.name as [Table Name], c.Name as [Column Name], '' as [Description] " & _
            "	from syscolumns c join sysobjects o on o.Id = c.Id join systypes t on c.xtype = t.xusertype where o.type = 'U' and o.name <> 'dtproperties'  and o.name <> 'tblDataDictionary' order by o.name"

            blnReturnCode = ExecuteQueryReturnBoolean(strSql)

            ' Clearing the flag makes the next DoDataDictionary requery, find the new table and
            ' switch to the description layout.
            mblnDictionaryPopulated = False
            Return blnReturnCode

        Catch ex As Exception
            ' On an exception the function falls through and returns False.
            ErrorHandler(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Requires a selected row in lvDictionary laid out by GetDataDictionaryWithDescriptions:
    ''' sub-item 5 is the description, and 6 and 7 are the dictionary row's table and column. With
    ''' no selection, SelectedItems(0) throws and ErrorHandler reports it.
    ''' </summary>
    Public Sub UpdateDataDictionary()

        Dim strTable As String, strColumn As String, strScratch As String, strDescription As String, _
                strOldTable As String, strOldColumn As String


        Try
            strTable = frmDB.lvDictionary.SelectedItems(0).Text
            strColumn = frmDB.lvDictionary.SelectedItems(0).SubItems(1).Text
            strOldTable = frmDB.lvDictionary.SelectedItems(0).SubItems(6).Text
            strOldColumn = frmDB.lvDictionary.SelectedItems(0).SubItems(7).Text
            'the description
            strDescription = frmDB.txtDataDescription.Text.Trim
            ' In Visual Basic, a string compared to Nothing is equal when empty, so a blank or
            ' all-space description is rejected before any SQL runs.
            If strDescription = Nothing Then
                DisPlayMsg("Descrpition is required.", "")
                Exit Sub
            End If
            ' A blank dTable means the left join found no dictionary row, so a row is inserted.
            ' Sub-items 6 and 7 are then filled so the next save of the same row takes the update
            ' path.
            If strOldTable = Nothing Then
                strScratch = "Insert tblDataDictionary (description, [Table Name],[Column Name] ) Values('" & Replace(strDescription, "'", "''") & "', '" & Replace(strTable, "'", "''") & "','" & Replace(strColumn, "'", "''") & "')"
                If ExecuteQueryReturnBoolean(strScratch) Then
                    frmDB.lvDictionary.SelectedItems(0).SubItems(5).Text = strDescription
                    frmDB.lvDictionary.SelectedItems(0).SubItems(6).Text = strTable
                    frmDB.lvDictionary.SelectedItems(0).SubItems(7).Text = strColumn
                    DisPlayMsg("Record Updated.", "")
                End If
            Else
                ' The update is keyed by the dictionary row's own table and column names, with
                ' quotes doubled as in the insert.
                strScratch = "Update tblDataDictionary set description = '" & Replace(strDescription, "'", "''") & "' where [Table Name] = '" & Replace(strOldTable, "'", "''") & "' and [Column Name] = '" & Replace(strOldColumn, "'", "''") & "'"

                If ExecuteQueryReturnBoolean(strScratch) Then
                    frmDB.lvDictionary.SelectedItems(0).SubItems(5).Text = strDescription
                    DisPlayMsg("Record Updated.", "")
                End If
            End If

        Catch ex As Exception
            ErrorHandler(ex.Message)

        End Try

    End Sub


End Module
