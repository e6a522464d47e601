' Turns the result of an arbitrary SQL query into list view columns and rows, and turns a list
' view back into a printable layout. SetUpListView reads with a SqlDataReader and sizes columns
' from header length and provider type. It then calls AdjustLvColumnWidth, which overrides widths
' for known titles and resizes the control to match panels on frmDB. PrintOrPreviewLv converts the
' on-screen pixel widths of visible columns into character widths, builds a header line from the
' column names, and picks the orientation and characters per line from the total width.
Imports System.Data.SqlClient
Imports ADODB

Module modListView


    ''' <summary>
    ''' Returns the number of rows loaded, or -1 when GetReader gives Nothing. After an exception it
    ''' shows a message and returns the default 0. Existing columns and items are cleared first.
    ''' </summary>
    Public Function SetUpListView(ByVal LV As ListView, ByVal strSql As String, ByVal strTitle As String) As Long
        'procedure to create listview with string as column headers

        Dim rs As SqlDataReader
        Dim lngLen As Long, lngTotalWidth As Long, lngCount As Long
        Dim colHeader As ColumnHeader
        Dim lvItem As ListViewItem
        Dim intCnt As Short, FieldType As String


        Try
            rs = GetReader(strSql)
            If rs Is Nothing Then Return -1
            With LV
                .Clear()
                For intCnt = 0 To rs.FieldCount - 1
                    colHeader = New ColumnHeader
                    colHeader.Text = rs.GetName(intCnt)
                    colHeader.Name = rs.GetName(intCnt)
                    ' Starting width is 4 pixels per header character, e.g. "Size" gives 16.
                    lngLen = (Len(rs.GetName(intCnt))) * 4
                    'should have alignment overide code here but....
                    FieldType = rs.GetProviderSpecificFieldType(intCnt).Name
                    Select Case FieldType
                        Case "SqlString"
                            ' String columns get 3.5 times the header-based width, e.g. "Table
                            ' Name" (10 characters) gives 40, then 140.
                            lngLen = lngLen * 3.5
                        Case "SqlDateTime"
                            ' For the listed non-string types, any header shorter than 25
                            ' characters (under 100 pixels) gets a fixed width, e.g. 75 for dates.
                            ' A 20-character header computed as 80 therefore becomes 75. Types not
                            ' listed keep 4 pixels per character and left alignment.
                            If lngLen < 100 Then lngLen = 75
                        Case "SqlInteger"
                            colHeader.TextAlign = HorizontalAlignment.Right
                            If lngLen < 100 Then lngLen = 50
                        Case "SqlDouble"
                            colHeader.TextAlign = HorizontalAlignment.Right
                            If lngLen < 100 Then lngLen = 60
                        Case "SqlInt32"
                            colHeader.TextAlign = HorizontalAlignment.Right
                            If lngLen < 100 Then lngLen = 60
                        Case "SqlBoolean"
                            colHeader.TextAlign = HorizontalAlignment.Right
                            If lngLen < 100 Then lngLen = 50
                    End Select

                    colHeader.Width = lngLen
                    lngTotalWidth = lngTotalWidth + colHeader.Width
                    LV.Columns.Add(colHeader)

                Next
                colHeader = Nothing
                Do While rs.Read
                    lvItem = New ListViewItem
                    ' The first field becomes the item text and the rest become sub-items, so
                    ' sub-item n holds field n. Nulls are shown as "".
                    If IsDBNull(rs(0)) Then
                        lvItem.Text = ""
                    Else
                        lvItem.Text = rs(0).ToString
                    End If
                    For intCnt = 1 To (rs.FieldCount - 1)
                        If rs.IsDBNull(intCnt) Then
                            lvItem.SubItems.Add("")
                        Else
                            lvItem.SubItems.Add(rs(intCnt).ToString)
                        End If
                    Next
                    LV.Items.Add(lvItem)
                    lngCount = lngCount + 1
                Loop


                ' The control is made as wide as all columns plus 20 pixels, which
                ' AdjustLvColumnWidth may then override.
                LV.Width = lngTotalWidth + 20
                Call AdjustLvColumnWidth(LV, strTitle)
                Return lngCount
            End With

        Catch ex As Exception
            MsgBox("Error in SetUpListView " & ex.Message)
        Finally
            ' Closes the reader on every path, including the early Return after a successful read.
            If rs IsNot Nothing Then rs.Close()
            rs = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Looks up columns by the Name that SetUpListView set from the field name. If a name is
    ''' absent, the lookup yields Nothing, the width assignment throws, and the remaining widths for
    ''' that title are skipped.
    ''' </summary>
    Private Sub AdjustLvColumnWidth(ByVal LV As ListView, ByVal strTitle As String)

        Try
            Select Case strTitle
                Case "Matching Columns"
                    LV.Columns("Column").Width = 110
                    LV.Columns("Table").Width = 143
                    LV.Columns("Data Type").Width = 63
                    LV.Columns("Size").Width = 36
                    LV.Columns("Nullable").Width = 50
                    LV.Width = 440
                Case "Sample Data"
                    LV.Columns("Data").Width = 200
                Case "Table Definition"
                    LV.Columns("Column").Width = 138
                    LV.Columns("Data Type").Width = 70
                    LV.Columns("Size").Width = 45
                    LV.Columns("Nullable").Width = 50
                    LV.Width = frmDB.scTables.Panel1.Width
                Case "Results"
                    LV.Width = frmDB.tabDb.Width - 20
                Case "Sample Table Data"
                    LV.Width = frmDB.scTables.Panel2.Width
                Case "Data Dictionary"
                    LV.Columns("Table Name").Width = 121
                    LV.Columns("Column Name").Width = 112
                    LV.Columns("Data Type").Width = 70
                    LV.Columns("size").Width = 40
                    LV.Columns("Nullable").Width = 50
                    LV.Columns("Description").Width = 225
                    ' Zero width hides the dictionary key columns while keeping their values for
                    ' UpdateDataDictionary. PrintOrPreviewLv also leaves zero-width columns out of
                    ' the printout.
                    LV.Columns("dTable").Width = 0
                    LV.Columns("dColumn").Width = 0
                    LV.Width = frmDB.tabDb.Width - 12
                Case "Data Dictionary w/0"
                    LV.Columns("Table Name").Width = 225
                    LV.Columns("Column Name").Width = 220
                    LV.Columns("Data Type").Width = 75
                    LV.Columns("size").Width = 40
                    LV.Columns("Nullable").Width = 58
                    LV.Width = frmDB.tabDb.Width - 12
                Case Else
            End Select
        Catch ex As Exception
            MsgBox("Error in AdjustLvColumnWidth " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Print widths come from on-screen widths at 6 pixels per character, and each header name is
    ''' followed by enough spaces to reach the next column's start.
    ''' </summary>
    Public Sub PrintOrPreviewLv(ByVal Preview As CPrintReportString.PrintPreview, ByVal strTitle As String, _
                                ByVal Lv As ListView)

        Dim colPrintColCollection As New CPrintReportString.PrintListViewCollection
        Dim objPrintStructureListView As CPrintReportString.PrintStructureListView
        Dim cntCol As Short, lngCol As Double, lngLen As Double, intExtend As Integer
        Dim dblTotalWidth As Double, objPrintGrid As CPrintReportString.CPrintGrid
        Dim pHdr As String

        Dim p As CPrintReportString.PrintOptions

        Try

            pHdr = " "

            p = New CPrintReportString.PrintOptions

            For cntCol = 0 To (Lv.Columns.Count - 1)

                objPrintStructureListView = New CPrintReportString.PrintStructureListView
                objPrintStructureListView.Column = cntCol
                objPrintStructureListView.NumberDataColumnChars = (Lv.Columns(cntCol).Width / 6)
                If Lv.Columns(cntCol).TextAlign = HorizontalAlignment.Left Then
                    objPrintStructureListView.Alignment = CPrintReportString.Align.Left

                Else
                    objPrintStructureListView.Alignment = CPrintReportString.Align.Right
                End If
                'Only add columns with greather that zero width
                If Lv.Columns(cntCol).Width > 0 Then

                    objPrintStructureListView.PrintColumnWidth = (Lv.Columns(cntCol).Width / 6)
                    colPrintColCollection.Add(objPrintStructureListView)
                    lngCol = Len(Lv.Columns(cntCol).Name)
                    lngLen = (Lv.Columns(cntCol).Width / 6)
                    ' Assigning to an Integer rounds the Double. With the Data Dictionary layout,
                    ' "Column Name" is 112 pixels wide, giving 18.67 characters, so the padding is
                    ' 0.5 + 18.67 - 11, which rounds to 8 spaces.
                    intExtend = 0.5 + lngLen - lngCol
                    ' When the name is longer than the column, the name and one space set the
                    ' column's width, and the total counts the name plus half a character.
                    If intExtend < 0 Then
                        intExtend = 1
                        objPrintStructureListView.PrintColumnWidth = lngCol + 1
                        dblTotalWidth = dblTotalWidth + 0.5 + lngCol
                    Else
                        dblTotalWidth = dblTotalWidth + lngLen
                    End If
                    pHdr = pHdr & Lv.Columns(cntCol).Name & Space(intExtend)
                End If  ' end greather that zero test

            Next cntCol



            p.ColHdr1 = pHdr

            'Is report too wide?
            If dblTotalWidth < 101 Then
                p.Portrait = CPrintReportString.PrintOrientation.Portrait
                p.CharsPerLine = CPrintReportString.CharsPerLine.CPL80
            ElseIf dblTotalWidth < 145 Then
                p.Portrait = CPrintReportString.PrintOrientation.Landscape
                p.CharsPerLine = CPrintReportString.CharsPerLine.CPL120
            ElseIf dblTotalWidth <= 180 Then
                p.Portrait = CPrintReportString.PrintOrientation.Landscape
                p.CharsPerLine = CPrintReportString.CharsPerLine.CPL160
            Else
                DisPlayMsg("Report is too wide to print.", "Red")
                Beep()
                Exit Sub
            End If
            p.Title = strTitle
            p.PrintOrPreview = Preview
            ' The subtitle is the current date, as in PrintOrPreviewLvTables.
            p.SubTitle = Today
            p.Boxed = False
            p.LeftMarginExtender = CPrintReportString.MarginExtender.OneQuarterInch
            p.RightMarginExtender = CPrintReportString.MarginExtender.None
            p.TopMarginExtender = CPrintReportString.MarginExtender.OneHalfInch
            p.BottomMarginExtender = CPrintReportString.MarginExtender.OneHalfInch

            objPrintGrid = New CPrintReportString.CPrintGrid
            objPrintGrid.PrintGrid(Lv, colPrintColCollection, p)


        Catch ex As Exception
            ' Any failure is reported in a message box without printing.
            MsgBox(ex.Message)
        End Try

    End Sub

End Module
