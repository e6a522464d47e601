Imports System.Data
Imports System.Data.SqlClient


Module modDB
    ''' <summary>
    ''' Shared by every query helper in this module; SetConnectionString must run before any of
    ''' them, or each connection attempt fails into its own error path.
    ''' </summary>
    Private mdbConnectionString As String
    ''' <summary>
    ''' Written only by CheckDbConnection, so it reflects the latest connection test rather than the
    ''' outcome of later queries.
    ''' </summary>
    Public gbDbConnected As Boolean
    
    Public Function GetConnectionString() As String
        Try
            Return mdbConnectionString
        Catch ex As Exception
            MsgBox("Error in GetConnectionString " & ex.Message)
            GetConnectionString = Nothing
        End Try
    End Function
    Public Sub SetConnectionString(ByVal strdbConnection As String)
        Try
            mdbConnectionString = strdbConnection
        Catch ex As Exception
            MsgBox("Error in SetConnectionString " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs strSQL as text and returns the first result table. The adapter opens and closes the
    ''' connection itself during Fill, so no explicit Open is needed. A statement that returns no
    ''' result set leaves Tables empty and Tables(0) throws; that and any SQL error show a message
    ''' box and yield Nothing, which callers such as PopulateCbo must expect.
    ''' </summary>
    Public Function GetData(ByVal strSQL As String) As DataTable
        Dim dtaDA As SqlDataAdapter

        Dim dbCommand As SqlCommand
        Dim dstData As DataSet
        Dim sqlConn As SqlConnection
        Try
            sqlConn = New SqlConnection(GetConnectionString)
            dbCommand = New SqlCommand

            With dbCommand
                .CommandText = strSQL
                .Connection = sqlConn
            End With

            dtaDA = New SqlDataAdapter
            dtaDA.SelectCommand = dbCommand

            ' Populate dataset with data range.
            dstData = New DataSet
            dtaDA.Fill(dstData)

            GetData = dstData.Tables(0)

        Catch ex As Exception
            MsgBox(ex.Message & " in GetData")
            GetData = Nothing
        Finally
            If dtaDA IsNot Nothing Then
                dtaDA.Dispose()
            End If
            If dstData IsNot Nothing Then
                dstData.Dispose()
            End If
            If dbCommand IsNot Nothing Then
                dbCommand.Dispose()
            End If
            If sqlConn IsNot Nothing Then
                sqlConn.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Opens a connection and returns a live reader over it. The caller owns that reader and must
    ''' close it, because the connection stays open until then. Any failure shows a message box and
    ''' returns Nothing.
    ''' </summary>
    Public Function GetReader(ByVal strSql As String) As SqlDataReader
        Dim dbCommand As SqlCommand
        Try
            Dim sqlConn As SqlConnection

            sqlConn = New SqlConnection(GetConnectionString)
            sqlConn.Open()
            dbCommand = New SqlCommand

            With dbCommand
                .CommandText = strSql
                .Connection = sqlConn
            End With

            ' Closing the reader closes its connection too.
            GetReader = dbCommand.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            ' The command only exists once its connection was opened, so the connection is closed
            ' here since no reader exists to close it.
            If dbCommand IsNot Nothing Then dbCommand.Connection.Close()
            MsgBox(ex.Message & " in GetReader")
            GetReader = Nothing
        Finally
            If dbCommand IsNot Nothing Then
                dbCommand.Dispose()
            End If

        End Try
    End Function
    ''' <summary>
    ''' Runs a parameterless stored procedure by name and returns True only once ExecuteNonQuery
    ''' completes. On any error the full exception text is shown and the Boolean default False is
    ''' returned.
    ''' </summary>
    Public Function ExecuteSPReturnBoolean(ByVal strProcedure As String) As Boolean
        Dim cmdExecute As SqlCommand
        Dim sqlConn As SqlConnection
        Try
            sqlConn = New SqlConnection
            sqlConn.ConnectionString = GetConnectionString
            sqlConn.Open()

            cmdExecute = New SqlCommand
            With cmdExecute
                .Connection = sqlConn
                .CommandType = CommandType.StoredProcedure
                .CommandText = strProcedure

                .ExecuteNonQuery()
            End With
            ExecuteSPReturnBoolean = True
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            If sqlConn IsNot Nothing Then
                sqlConn.Close()
            End If
            If cmdExecute IsNot Nothing Then
                cmdExecute.Dispose()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Binds the combo box to the rows of strSql. Column 0 supplies the displayed text and, when
    ''' bItemData is True, column 1 supplies SelectedValue, so the query must return at least that
    ''' many columns.
    ''' </summary>
    Public Sub PopulateCbo(ByVal strSql As String, ByVal Cbo As System.Windows.Forms.ComboBox, ByVal bItemData As Boolean)
        Try
            ' DataSource is cleared first because WinForms refuses Items.Clear while a combo box
            ' is data bound.
            Cbo.DataSource = Nothing
            Cbo.Items.Clear()

            Dim dtData As DataTable = GetData(strSql)

            ' If GetData returned Nothing, the Columns access below throws and the message box is
            ' shown with the box left empty.
            Cbo.DataSource = dtData
            Cbo.DisplayMember = dtData.Columns(0).ColumnName
            If bItemData Then
                Cbo.ValueMember = dtData.Columns(1).ColumnName
            End If

            dtData = Nothing
        Catch ex As Exception
            MsgBox("Error in FillCboBox. " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first column of the first row converted to Long; for example, SELECT COUNT(*)
    ''' over 42 rows returns 42. With no rows ExecuteScalar yields Nothing, which converts to 0. Any
    ''' error, including a value that cannot convert such as DBNull, shows a message box and returns
    ''' 0.
    ''' </summary>
    Public Function ExeQueryReturnLong(ByVal strSql As String) As Long
        Dim cmd As SqlCommand
        Dim sqlConn As SqlConnection
        Try
            sqlConn = New SqlConnection()
            sqlConn.ConnectionString = GetConnectionString()

            cmd = New SqlCommand()
            With cmd
                .CommandType = CommandType.Text
                .CommandText = strSql
                .Connection = sqlConn
                .Connection.Open()

                ExeQueryReturnLong = .ExecuteScalar()
            End With
        Catch ex As Exception

            MsgBox(ex.Message & " in ExeQueryReturnLong")

        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
            If Not sqlConn Is Nothing Then
                sqlConn.Close()
            End If

        End Try
    End Function
    ''' <summary>
    ''' Same pattern as ExeQueryReturnLong but converts the scalar to String. No rows gives Nothing,
    ''' and an error shows a message box and returns Nothing.
    ''' </summary>
    Public Function ExeQueryReturnStr(ByVal strSql As String) As String
        Dim cmd As SqlCommand
        Dim sqlConn As SqlConnection
        Try
            sqlConn = New SqlConnection()
            sqlConn.ConnectionString = GetConnectionString()

            cmd = New SqlCommand()
            With cmd
                .CommandType = CommandType.Text
                .CommandText = strSql
                .Connection = sqlConn
                .Connection.Open()

                ExeQueryReturnStr = .ExecuteScalar()
            End With
        Catch ex As Exception

            MsgBox(ex.Message & " in ExeQueryReturnStr")
            ExeQueryReturnStr = Nothing
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
            If Not sqlConn Is Nothing Then
                sqlConn.Close()
            End If

        End Try
    End Function
    ''' <summary>
    ''' Text-command counterpart of ExecuteSPReturnBoolean: True after the statement runs, or False
    ''' with the full exception shown on failure. Affected row counts are discarded.
    ''' </summary>
    Public Function ExecuteQueryReturnBoolean(ByVal strQuery As String) As Boolean
        Dim cmdExecute As SqlCommand
        Dim sqlConn As SqlConnection
        Try
            sqlConn = New SqlConnection
            sqlConn.ConnectionString = GetConnectionString
            sqlConn.Open()

            cmdExecute = New SqlCommand
            With cmdExecute
                .Connection = sqlConn
                .CommandType = CommandType.Text
                .CommandText = strQuery

                .ExecuteNonQuery()
            End With
            ExecuteQueryReturnBoolean = True
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            If sqlConn IsNot Nothing Then
                sqlConn.Close()
            End If
            If cmdExecute IsNot Nothing Then
                cmdExecute.Dispose()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Tests whether the stored connection string can open a connection and records the result in
    ''' gbDbConnected. A failure is silent apart from the flag and the False result.
    ''' </summary>
    Public Function CheckDbConnection() As Boolean
        Dim cnTest
        cnTest = New SqlConnection
        Try

            DisPlayMsg("Processing...", "")
            cnTest.ConnectionString = GetConnectionString()
            ' Lets the form repaint the status message before Open blocks the UI thread.
            Application.DoEvents()
            cnTest.Open()
            DisPlayMsg("", "")
            gbDbConnected = True
            CheckDbConnection = True

        Catch ex As Exception
            gbDbConnected = False
            CheckDbConnection = False
        Finally
            If Not cnTest Is Nothing Then
                cnTest.close()
            End If
        End Try
    End Function
    'convert a database contained query into a spreadsheet
    Public Function Export() As Boolean
        ' Copies the Customers table into a sheet of a workbook in a fixed folder using the
        ' provider's SELECT INTO ... IN syntax; nothing from the caller is used. Returns True only
        ' after the statement completes, while any failure goes to ErrorHandler and returns False.
        Try

            Dim strFolderPath As String
            strFolderPath = "c:"

            Dim MyConnection As ADODB.Connection
            MyConnection = New ADODB.ConnectionClass
            'Replace the Database Connection String and tablename with
            'your actual values.
            MyConnection.ConnectionString = "provider=sqloledb;;" & _
                    "data source=dbserver.example\sql2k;" & _
                    "Initial catalog = Northwind;user id=sa;password=<password>;"
            MyConnection.Open()
            'Replace the defined path with your actual path to save the spreadsheet
            MyConnection.Execute("SELECT * INTO [Sheet1] IN '' " & _
                     "[Excel 8.0;Database=" & strFolderPath & "\book1.xls] " & _
                     "FROM Customers")
            MyConnection.Close()
            MyConnection = Nothing
            Export = True
        Catch ex As Exception
            ErrorHandler(ex.Message)

        End Try

    End Function
    Public Sub DoListview(ByVal lv As ListView)


        Dim i, c As Integer
        Dim strAllRecords As String

        For i = 0 To lv.Columns.Count - 1
            strAllRecords = lv.Columns(i).Name
        Next

        For i = 0 To lv.Items.Count - 1
            strAllRecords = lv.Items(i).Text
            For c = 0 To lv.Items(i).SubItems.Count - 1
                strAllRecords = lv.Items(i).SubItems(c).Text
            Next
        Next

    End Sub
    ''' <summary>
    ''' Writes the list view to a new single-sheet workbook at strPath, with visible column headers
    ''' in row 1 and each item on the next row. Columns of width 0 are skipped and cnt packs the
    ''' rest to the left, so with widths 80, 0 and 50, list columns 0 and 2 land in Excel columns 1
    ''' and 2. Every item needs a subitem for each visible column index, or the SubItems lookup
    ''' throws into the error path.
    ''' </summary>
    Public Function ExportToExcel(ByVal lv As ListView, ByVal strPath As String) As Boolean
        Dim XL As Excel.Application = New Excel.ApplicationClass
        Try
            Dim cnt As Integer
            With XL
                .SheetsInNewWorkbook = 1
                .Workbooks.Add()
                .Worksheets(1).Select()

                For nColIndex As Integer = 0 To lv.Columns.Count - 1
                    If lv.Columns(nColIndex).Width > 0 Then
                        'hidden columns have width = 0 in listview
                        .Cells(1, cnt + 1).Value = lv.Columns(nColIndex).Text
                        cnt = cnt + 1
                    End If
                Next

                ' nRow counts the rows already written, starting with the header, so item n goes
                ' to sheet row n + 2.
                Dim nRow As Integer = 1

                For nIndex As Integer = 0 To lv.Items.Count - 1
                    cnt = 0
                    For nColIndex As Integer = 0 To lv.Columns.Count - 1
                        If lv.Columns(nColIndex).Width > 0 Then
                            cnt = cnt + 1
                            .Cells(nRow + 1, cnt).Value _
                                = lv.Items(nIndex).SubItems(nColIndex).Text
                        End If
                    Next
                    nRow = nRow + 1
                Next

                ' Suppresses Excel's prompts, so SaveAs overwrites an existing file at strPath
                ' without asking.
                .Application.DisplayAlerts = False
                .ActiveWorkbook.SaveAs(strPath)
                .ActiveWorkbook.Close()
            End With
            XL.Quit()
            ' Dropping the reference and forcing a collection releases the COM object so the Excel
            ' process can exit after Quit.
            XL = Nothing
            GC.Collect()
            ExportToExcel = True
        Catch ex As Exception
            ' Closes any open workbook and quits Excel so a failed export does not leave the Excel
            ' instance running.
            If XL.ActiveWorkbook IsNot Nothing Then XL.ActiveWorkbook.Close()
            XL.Quit()

            ErrorHandler(ex.Message)
            ExportToExcel = False

        End Try
    End Function
End Module
