Option Explicit On
Option Strict On
Imports EldaRel.Forms

Partial Public Class frmDB
    Inherits System.Windows.Forms.Form

#Region "Component Designer generated code"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDB))
        Me.txtStatusBar = New System.Windows.Forms.TextBox()
        Me.TabQueries = New System.Windows.Forms.TabPage()
        Me.chkReturnAll = New System.Windows.Forms.CheckBox()
        Me.rtbQuery = New EldaRel.Forms.SqlServerSyntaxHilightTextBox()
        Me.txtMaxRowsReturned = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnQuery = New System.Windows.Forms.Button()
        Me.TabTables = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnExportTable = New System.Windows.Forms.Button()
        Me.btnPrintSampleData = New System.Windows.Forms.Button()
        Me.btnTableIndexes = New System.Windows.Forms.Button()
        Me.btnSampleTableData = New System.Windows.Forms.Button()
        Me.btnPrintTable = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboTables = New System.Windows.Forms.ComboBox()
        Me.scTables = New System.Windows.Forms.SplitContainer()
        Me.lvTable = New System.Windows.Forms.ListView()
        Me.lvTableRows = New System.Windows.Forms.ListView()
        Me.TabSearch = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lvColumns = New System.Windows.Forms.ListView()
        Me.lvData = New System.Windows.Forms.ListView()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnData = New System.Windows.Forms.Button()
        Me.rbTop = New System.Windows.Forms.RadioButton()
        Me.rbDistinct = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbAny = New System.Windows.Forms.RadioButton()
        Me.rbStart = New System.Windows.Forms.RadioButton()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.rbExact = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tabDb = New System.Windows.Forms.TabControl()
        Me.TabConnection = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnFirstConnectionStr = New System.Windows.Forms.Button()
        Me.btnLastConnectionStr = New System.Windows.Forms.Button()
        Me.rbSql = New System.Windows.Forms.RadioButton()
        Me.rbWindow = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnAddElement = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnRemoveElement = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.txtPwd = New System.Windows.Forms.TextBox()
        Me.txtDb = New System.Windows.Forms.TextBox()
        Me.txtUid = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnCheckDbConnection = New System.Windows.Forms.Button()
        Me.btndbDefault = New System.Windows.Forms.Button()
        Me.TabDictionary = New System.Windows.Forms.TabPage()
        Me.btnExportDictionary = New System.Windows.Forms.Button()
        Me.btnDictionaryPrint = New System.Windows.Forms.Button()
        Me.txtDataDescription = New System.Windows.Forms.TextBox()
        Me.btnDictionaryUpdate = New System.Windows.Forms.Button()
        Me.btnAddTable = New System.Windows.Forms.Button()
        Me.lvDictionary = New System.Windows.Forms.ListView()
        Me.TabQyResult = New System.Windows.Forms.TabPage()
        Me.btnExcelExport = New System.Windows.Forms.Button()
        Me.btnPrintResults = New System.Windows.Forms.Button()
        Me.lvResults = New System.Windows.Forms.ListView()
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuyOnnLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EncryptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.hpdbTool = New System.Windows.Forms.HelpProvider()
        Me.TabQueries.SuspendLayout()
        Me.TabTables.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.scTables.Panel1.SuspendLayout()
        Me.scTables.Panel2.SuspendLayout()
        Me.scTables.SuspendLayout()
        Me.TabSearch.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabDb.SuspendLayout()
        Me.TabConnection.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabDictionary.SuspendLayout()
        Me.TabQyResult.SuspendLayout()
        Me.msMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtStatusBar
        '
        Me.txtStatusBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatusBar.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtStatusBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatusBar.Location = New System.Drawing.Point(0, 330)
        Me.txtStatusBar.Name = "txtStatusBar"
        Me.txtStatusBar.ReadOnly = True
        Me.txtStatusBar.Size = New System.Drawing.Size(661, 20)
        Me.txtStatusBar.TabIndex = 8
        '
        'TabQueries
        '
        Me.TabQueries.Controls.Add(Me.chkReturnAll)
        Me.TabQueries.Controls.Add(Me.rtbQuery)
        Me.TabQueries.Controls.Add(Me.txtMaxRowsReturned)
        Me.TabQueries.Controls.Add(Me.Label7)
        Me.TabQueries.Controls.Add(Me.btnQuery)
        Me.hpdbTool.SetHelpKeyword(Me.TabQueries, "11")
        Me.hpdbTool.SetHelpNavigator(Me.TabQueries, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabQueries.Location = New System.Drawing.Point(4, 22)
        Me.TabQueries.Name = "TabQueries"
        Me.hpdbTool.SetShowHelp(Me.TabQueries, True)
        Me.TabQueries.Size = New System.Drawing.Size(642, 279)
        Me.TabQueries.TabIndex = 2
        Me.TabQueries.Text = "Query"
        Me.TabQueries.UseVisualStyleBackColor = True
        '
        'chkReturnAll
        '
        Me.chkReturnAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkReturnAll.AutoSize = True
        Me.hpdbTool.SetHelpKeyword(Me.chkReturnAll, "11")
        Me.hpdbTool.SetHelpNavigator(Me.chkReturnAll, System.Windows.Forms.HelpNavigator.TopicId)
        Me.chkReturnAll.Location = New System.Drawing.Point(507, 257)
        Me.chkReturnAll.Name = "chkReturnAll"
        Me.hpdbTool.SetShowHelp(Me.chkReturnAll, True)
        Me.chkReturnAll.Size = New System.Drawing.Size(37, 17)
        Me.chkReturnAll.TabIndex = 8
        Me.chkReturnAll.Text = "All"
        Me.chkReturnAll.UseVisualStyleBackColor = True
        '
        'rtbQuery
        '
        Me.rtbQuery.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbQuery.AutoHilight = True
        Me.rtbQuery.ClosedCommentEndMark = "*/"
        Me.rtbQuery.ClosedCommentStartMark = "/*"
        Me.rtbQuery.CommentColor = System.Drawing.Color.Green
        Me.rtbQuery.EndOfLineCommentMark = "--"
        Me.rtbQuery.ExpandTab = False
        Me.rtbQuery.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hpdbTool.SetHelpKeyword(Me.rtbQuery, "11")
        Me.hpdbTool.SetHelpNavigator(Me.rtbQuery, System.Windows.Forms.HelpNavigator.TopicId)
        Me.hpdbTool.SetHelpString(Me.rtbQuery, "")
        Me.rtbQuery.KeywordColor = System.Drawing.Color.Blue
        Me.rtbQuery.Location = New System.Drawing.Point(0, 3)
        Me.rtbQuery.Name = "rtbQuery"
        Me.rtbQuery.QuoteChars = "'"""
        Me.rtbQuery.QuotedColor = System.Drawing.Color.Brown
        Me.rtbQuery.RefreshDelay = 100
        Me.hpdbTool.SetShowHelp(Me.rtbQuery, True)
        Me.rtbQuery.Size = New System.Drawing.Size(639, 244)
        Me.rtbQuery.TabIndex = 7
        Me.rtbQuery.TabSize = 4
        Me.rtbQuery.Text = ""
        Me.ttMain.SetToolTip(Me.rtbQuery, "Right click to paste.")
        '
        'txtMaxRowsReturned
        '
        Me.txtMaxRowsReturned.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMaxRowsReturned.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hpdbTool.SetHelpKeyword(Me.txtMaxRowsReturned, "11")
        Me.hpdbTool.SetHelpNavigator(Me.txtMaxRowsReturned, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtMaxRowsReturned.Location = New System.Drawing.Point(456, 253)
        Me.txtMaxRowsReturned.MaxLength = 5
        Me.txtMaxRowsReturned.Name = "txtMaxRowsReturned"
        Me.hpdbTool.SetShowHelp(Me.txtMaxRowsReturned, True)
        Me.txtMaxRowsReturned.Size = New System.Drawing.Size(41, 20)
        Me.txtMaxRowsReturned.TabIndex = 4
        Me.txtMaxRowsReturned.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ttMain.SetToolTip(Me.txtMaxRowsReturned, "Enter 'All' to return all rows")
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(281, 256)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(169, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Maximun number of rows to return:"
        '
        'btnQuery
        '
        Me.btnQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQuery.Location = New System.Drawing.Point(562, 252)
        Me.btnQuery.Name = "btnQuery"
        Me.btnQuery.Size = New System.Drawing.Size(75, 23)
        Me.btnQuery.TabIndex = 1
        Me.btnQuery.Text = "&Process"
        Me.ttMain.SetToolTip(Me.btnQuery, "Process the query.")
        Me.btnQuery.UseVisualStyleBackColor = True
        '
        'TabTables
        '
        Me.TabTables.Controls.Add(Me.GroupBox5)
        Me.TabTables.Controls.Add(Me.scTables)
        Me.hpdbTool.SetHelpKeyword(Me.TabTables, "7")
        Me.hpdbTool.SetHelpNavigator(Me.TabTables, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabTables.Location = New System.Drawing.Point(4, 22)
        Me.TabTables.Name = "TabTables"
        Me.TabTables.Padding = New System.Windows.Forms.Padding(3)
        Me.hpdbTool.SetShowHelp(Me.TabTables, True)
        Me.TabTables.Size = New System.Drawing.Size(642, 279)
        Me.TabTables.TabIndex = 1
        Me.TabTables.Text = "Table Definition"
        Me.TabTables.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.btnExportTable)
        Me.GroupBox5.Controls.Add(Me.btnPrintSampleData)
        Me.GroupBox5.Controls.Add(Me.btnTableIndexes)
        Me.GroupBox5.Controls.Add(Me.btnSampleTableData)
        Me.GroupBox5.Controls.Add(Me.btnPrintTable)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.cboTables)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(624, 38)
        Me.GroupBox5.TabIndex = 14
        Me.GroupBox5.TabStop = False
        '
        'btnExportTable
        '
        Me.btnExportTable.Location = New System.Drawing.Point(227, 10)
        Me.btnExportTable.Name = "btnExportTable"
        Me.btnExportTable.Size = New System.Drawing.Size(45, 23)
        Me.btnExportTable.TabIndex = 15
        Me.btnExportTable.Text = "&Export"
        Me.btnExportTable.UseVisualStyleBackColor = True
        '
        'btnPrintSampleData
        '
        Me.btnPrintSampleData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintSampleData.Location = New System.Drawing.Point(360, 10)
        Me.btnPrintSampleData.Name = "btnPrintSampleData"
        Me.btnPrintSampleData.Size = New System.Drawing.Size(79, 23)
        Me.btnPrintSampleData.TabIndex = 14
        Me.btnPrintSampleData.Text = "Print Data"
        Me.btnPrintSampleData.UseVisualStyleBackColor = True
        '
        'btnTableIndexes
        '
        Me.btnTableIndexes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTableIndexes.Location = New System.Drawing.Point(445, 10)
        Me.btnTableIndexes.Name = "btnTableIndexes"
        Me.btnTableIndexes.Size = New System.Drawing.Size(54, 23)
        Me.btnTableIndexes.TabIndex = 13
        Me.btnTableIndexes.Text = "&Indexes"
        Me.btnTableIndexes.UseVisualStyleBackColor = True
        '
        'btnSampleTableData
        '
        Me.btnSampleTableData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSampleTableData.Location = New System.Drawing.Point(505, 10)
        Me.btnSampleTableData.Name = "btnSampleTableData"
        Me.btnSampleTableData.Size = New System.Drawing.Size(104, 22)
        Me.btnSampleTableData.TabIndex = 12
        Me.btnSampleTableData.Text = "&SampleTable Data"
        Me.btnSampleTableData.UseVisualStyleBackColor = True
        '
        'btnPrintTable
        '
        Me.btnPrintTable.Location = New System.Drawing.Point(277, 10)
        Me.btnPrintTable.Name = "btnPrintTable"
        Me.btnPrintTable.Size = New System.Drawing.Size(36, 23)
        Me.btnPrintTable.TabIndex = 8
        Me.btnPrintTable.Text = "&Print Schema"
        Me.btnPrintTable.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Tables:"
        '
        'cboTables
        '
        Me.cboTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTables.FormattingEnabled = True
        Me.hpdbTool.SetHelpKeyword(Me.cboTables, "7")
        Me.hpdbTool.SetHelpNavigator(Me.cboTables, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cboTables.Location = New System.Drawing.Point(48, 11)
        Me.cboTables.Name = "cboTables"
        Me.hpdbTool.SetShowHelp(Me.cboTables, True)
        Me.cboTables.Size = New System.Drawing.Size(171, 21)
        Me.cboTables.TabIndex = 7
        Me.ttMain.SetToolTip(Me.cboTables, "Right click to copy.")
        '
        'scTables
        '
        Me.scTables.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scTables.Location = New System.Drawing.Point(3, 51)
        Me.scTables.Name = "scTables"
        '
        'scTables.Panel1
        '
        Me.scTables.Panel1.Controls.Add(Me.lvTable)
        '
        'scTables.Panel2
        '
        Me.scTables.Panel2.Controls.Add(Me.lvTableRows)
        Me.scTables.Size = New System.Drawing.Size(633, 222)
        Me.scTables.SplitterDistance = 323
        Me.scTables.TabIndex = 9
        '
        'lvTable
        '
        Me.lvTable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvTable.FullRowSelect = True
        Me.lvTable.GridLines = True
        Me.hpdbTool.SetHelpKeyword(Me.lvTable, "7")
        Me.hpdbTool.SetHelpNavigator(Me.lvTable, System.Windows.Forms.HelpNavigator.TopicId)
        Me.hpdbTool.SetHelpString(Me.lvTable, "")
        Me.lvTable.HideSelection = False
        Me.lvTable.Location = New System.Drawing.Point(1, -2)
        Me.lvTable.Name = "lvTable"
        Me.hpdbTool.SetShowHelp(Me.lvTable, True)
        Me.lvTable.Size = New System.Drawing.Size(318, 239)
        Me.lvTable.TabIndex = 4
        Me.ttMain.SetToolTip(Me.lvTable, "Right click to copy.")
        Me.lvTable.UseCompatibleStateImageBehavior = False
        Me.lvTable.View = System.Windows.Forms.View.Details
        '
        'lvTableRows
        '
        Me.lvTableRows.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvTableRows.FullRowSelect = True
        Me.lvTableRows.GridLines = True
        Me.hpdbTool.SetHelpKeyword(Me.lvTableRows, "7")
        Me.hpdbTool.SetHelpNavigator(Me.lvTableRows, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lvTableRows.HideSelection = False
        Me.lvTableRows.Location = New System.Drawing.Point(3, -2)
        Me.lvTableRows.Name = "lvTableRows"
        Me.hpdbTool.SetShowHelp(Me.lvTableRows, True)
        Me.lvTableRows.Size = New System.Drawing.Size(302, 230)
        Me.lvTableRows.TabIndex = 5
        Me.lvTableRows.UseCompatibleStateImageBehavior = False
        Me.lvTableRows.View = System.Windows.Forms.View.Details
        '
        'TabSearch
        '
        Me.TabSearch.Controls.Add(Me.SplitContainer1)
        Me.TabSearch.Controls.Add(Me.SplitContainer4)
        Me.hpdbTool.SetHelpKeyword(Me.TabSearch, "6")
        Me.hpdbTool.SetHelpNavigator(Me.TabSearch, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabSearch.Location = New System.Drawing.Point(4, 22)
        Me.TabSearch.Name = "TabSearch"
        Me.TabSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.hpdbTool.SetShowHelp(Me.TabSearch, True)
        Me.TabSearch.Size = New System.Drawing.Size(642, 279)
        Me.TabSearch.TabIndex = 0
        Me.TabSearch.Text = "Column Search"
        Me.TabSearch.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 56)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvColumns)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvData)
        Me.SplitContainer1.Size = New System.Drawing.Size(633, 219)
        Me.SplitContainer1.SplitterDistance = 423
        Me.SplitContainer1.TabIndex = 1
        '
        'lvColumns
        '
        Me.lvColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvColumns.FullRowSelect = True
        Me.lvColumns.GridLines = True
        Me.hpdbTool.SetHelpKeyword(Me.lvColumns, "6")
        Me.hpdbTool.SetHelpNavigator(Me.lvColumns, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lvColumns.HideSelection = False
        Me.lvColumns.Location = New System.Drawing.Point(0, 0)
        Me.lvColumns.Name = "lvColumns"
        Me.hpdbTool.SetShowHelp(Me.lvColumns, True)
        Me.lvColumns.Size = New System.Drawing.Size(423, 219)
        Me.lvColumns.TabIndex = 12
        Me.ttMain.SetToolTip(Me.lvColumns, "Right click to copy.")
        Me.lvColumns.UseCompatibleStateImageBehavior = False
        Me.lvColumns.View = System.Windows.Forms.View.Details
        '
        'lvData
        '
        Me.lvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvData.FullRowSelect = True
        Me.lvData.GridLines = True
        Me.hpdbTool.SetHelpKeyword(Me.lvData, "6")
        Me.hpdbTool.SetHelpNavigator(Me.lvData, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lvData.HideSelection = False
        Me.lvData.Location = New System.Drawing.Point(0, 0)
        Me.lvData.Name = "lvData"
        Me.hpdbTool.SetShowHelp(Me.lvData, True)
        Me.lvData.Size = New System.Drawing.Size(206, 219)
        Me.lvData.TabIndex = 13
        Me.lvData.UseCompatibleStateImageBehavior = False
        Me.lvData.View = System.Windows.Forms.View.Details
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.GroupBox2)
        Me.SplitContainer4.Panel1.Controls.Add(Me.GroupBox1)
        Me.hpdbTool.SetHelpKeyword(Me.SplitContainer4.Panel1, "6")
        Me.hpdbTool.SetHelpNavigator(Me.SplitContainer4.Panel1, System.Windows.Forms.HelpNavigator.TopicId)
        Me.hpdbTool.SetShowHelp(Me.SplitContainer4.Panel1, True)
        Me.SplitContainer4.Panel2Collapsed = True
        Me.SplitContainer4.Size = New System.Drawing.Size(636, 273)
        Me.SplitContainer4.SplitterDistance = 205
        Me.SplitContainer4.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnData)
        Me.GroupBox2.Controls.Add(Me.rbTop)
        Me.GroupBox2.Controls.Add(Me.rbDistinct)
        Me.GroupBox2.Location = New System.Drawing.Point(430, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 42)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Column Data :"
        '
        'btnData
        '
        Me.btnData.Location = New System.Drawing.Point(143, 12)
        Me.btnData.Name = "btnData"
        Me.btnData.Size = New System.Drawing.Size(51, 22)
        Me.btnData.TabIndex = 12
        Me.btnData.Text = "&Data"
        Me.btnData.UseVisualStyleBackColor = True
        '
        'rbTop
        '
        Me.rbTop.AutoSize = True
        Me.rbTop.Location = New System.Drawing.Point(12, 15)
        Me.rbTop.Name = "rbTop"
        Me.rbTop.Size = New System.Drawing.Size(59, 17)
        Me.rbTop.TabIndex = 11
        Me.rbTop.TabStop = True
        Me.rbTop.Text = "Top 25"
        Me.rbTop.UseVisualStyleBackColor = True
        '
        'rbDistinct
        '
        Me.rbDistinct.AutoSize = True
        Me.rbDistinct.Location = New System.Drawing.Point(77, 15)
        Me.rbDistinct.Name = "rbDistinct"
        Me.rbDistinct.Size = New System.Drawing.Size(60, 17)
        Me.rbDistinct.TabIndex = 10
        Me.rbDistinct.TabStop = True
        Me.rbDistinct.Text = "Distinct"
        Me.rbDistinct.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbAny)
        Me.GroupBox1.Controls.Add(Me.rbStart)
        Me.GroupBox1.Controls.Add(Me.txtSearch)
        Me.GroupBox1.Controls.Add(Me.rbExact)
        Me.GroupBox1.Controls.Add(Me.btnOK)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(419, 42)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Column Name to Search for:"
        '
        'rbAny
        '
        Me.rbAny.AutoSize = True
        Me.rbAny.Location = New System.Drawing.Point(313, 14)
        Me.rbAny.Name = "rbAny"
        Me.rbAny.Size = New System.Drawing.Size(43, 17)
        Me.rbAny.TabIndex = 13
        Me.rbAny.TabStop = True
        Me.rbAny.Text = "Any"
        Me.rbAny.UseVisualStyleBackColor = True
        '
        'rbStart
        '
        Me.rbStart.AutoSize = True
        Me.rbStart.Location = New System.Drawing.Point(260, 15)
        Me.rbStart.Name = "rbStart"
        Me.rbStart.Size = New System.Drawing.Size(47, 17)
        Me.rbStart.TabIndex = 12
        Me.rbStart.TabStop = True
        Me.rbStart.Text = "Start"
        Me.rbStart.UseVisualStyleBackColor = True
        '
        'txtSearch
        '
        Me.txtSearch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hpdbTool.SetHelpKeyword(Me.txtSearch, "6")
        Me.hpdbTool.SetHelpNavigator(Me.txtSearch, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtSearch.Location = New System.Drawing.Point(6, 14)
        Me.txtSearch.Name = "txtSearch"
        Me.hpdbTool.SetShowHelp(Me.txtSearch, True)
        Me.txtSearch.Size = New System.Drawing.Size(190, 20)
        Me.txtSearch.TabIndex = 0
        '
        'rbExact
        '
        Me.rbExact.AutoSize = True
        Me.rbExact.Location = New System.Drawing.Point(202, 15)
        Me.rbExact.Name = "rbExact"
        Me.rbExact.Size = New System.Drawing.Size(52, 17)
        Me.rbExact.TabIndex = 9
        Me.rbExact.TabStop = True
        Me.rbExact.Text = "Exact"
        Me.rbExact.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(362, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(51, 22)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&Search"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'tabDb
        '
        Me.tabDb.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabDb.Controls.Add(Me.TabConnection)
        Me.tabDb.Controls.Add(Me.TabSearch)
        Me.tabDb.Controls.Add(Me.TabTables)
        Me.tabDb.Controls.Add(Me.TabDictionary)
        Me.tabDb.Controls.Add(Me.TabQueries)
        Me.tabDb.Controls.Add(Me.TabQyResult)
        Me.hpdbTool.SetHelpKeyword(Me.tabDb, " ")
        Me.hpdbTool.SetHelpNavigator(Me.tabDb, System.Windows.Forms.HelpNavigator.TopicId)
        Me.tabDb.Location = New System.Drawing.Point(6, 22)
        Me.tabDb.Name = "tabDb"
        Me.tabDb.SelectedIndex = 0
        Me.hpdbTool.SetShowHelp(Me.tabDb, True)
        Me.tabDb.Size = New System.Drawing.Size(650, 305)
        Me.tabDb.TabIndex = 0
        '
        'TabConnection
        '
        Me.TabConnection.Controls.Add(Me.GroupBox4)
        Me.TabConnection.Controls.Add(Me.GroupBox3)
        Me.hpdbTool.SetHelpKeyword(Me.TabConnection, "5")
        Me.hpdbTool.SetHelpNavigator(Me.TabConnection, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabConnection.Location = New System.Drawing.Point(4, 22)
        Me.TabConnection.Name = "TabConnection"
        Me.hpdbTool.SetShowHelp(Me.TabConnection, True)
        Me.TabConnection.Size = New System.Drawing.Size(642, 279)
        Me.TabConnection.TabIndex = 4
        Me.TabConnection.Text = "db Connection"
        Me.TabConnection.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GroupBox4.Controls.Add(Me.btnFirstConnectionStr)
        Me.GroupBox4.Controls.Add(Me.btnLastConnectionStr)
        Me.GroupBox4.Controls.Add(Me.rbSql)
        Me.GroupBox4.Controls.Add(Me.rbWindow)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.txtName)
        Me.GroupBox4.Controls.Add(Me.btnAddElement)
        Me.GroupBox4.Controls.Add(Me.btnNew)
        Me.GroupBox4.Controls.Add(Me.btnRemoveElement)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.btnNext)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtServer)
        Me.GroupBox4.Controls.Add(Me.btnPrevious)
        Me.GroupBox4.Controls.Add(Me.txtPwd)
        Me.GroupBox4.Controls.Add(Me.txtDb)
        Me.GroupBox4.Controls.Add(Me.txtUid)
        Me.hpdbTool.SetHelpKeyword(Me.GroupBox4, "5")
        Me.hpdbTool.SetHelpNavigator(Me.GroupBox4, System.Windows.Forms.HelpNavigator.TopicId)
        Me.GroupBox4.Location = New System.Drawing.Point(15, 25)
        Me.GroupBox4.Name = "GroupBox4"
        Me.hpdbTool.SetShowHelp(Me.GroupBox4, True)
        Me.GroupBox4.Size = New System.Drawing.Size(379, 228)
        Me.GroupBox4.TabIndex = 19
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Connection String Maintenance"
        '
        'btnFirstConnectionStr
        '
        Me.btnFirstConnectionStr.Location = New System.Drawing.Point(254, 76)
        Me.btnFirstConnectionStr.Name = "btnFirstConnectionStr"
        Me.btnFirstConnectionStr.Size = New System.Drawing.Size(108, 23)
        Me.btnFirstConnectionStr.TabIndex = 13
        Me.btnFirstConnectionStr.Text = "&First"
        Me.btnFirstConnectionStr.UseVisualStyleBackColor = True
        '
        'btnLastConnectionStr
        '
        Me.btnLastConnectionStr.Location = New System.Drawing.Point(254, 105)
        Me.btnLastConnectionStr.Name = "btnLastConnectionStr"
        Me.btnLastConnectionStr.Size = New System.Drawing.Size(108, 23)
        Me.btnLastConnectionStr.TabIndex = 14
        Me.btnLastConnectionStr.Text = "&Last"
        Me.btnLastConnectionStr.UseVisualStyleBackColor = True
        '
        'rbSql
        '
        Me.rbSql.AutoSize = True
        Me.rbSql.Checked = True
        Me.rbSql.Location = New System.Drawing.Point(249, 164)
        Me.rbSql.Name = "rbSql"
        Me.rbSql.Size = New System.Drawing.Size(117, 17)
        Me.rbSql.TabIndex = 7
        Me.rbSql.TabStop = True
        Me.rbSql.Text = "SQL Authentication"
        Me.rbSql.UseVisualStyleBackColor = True
        '
        'rbWindow
        '
        Me.rbWindow.AutoSize = True
        Me.rbWindow.Location = New System.Drawing.Point(85, 164)
        Me.rbWindow.Name = "rbWindow"
        Me.rbWindow.Size = New System.Drawing.Size(143, 17)
        Me.rbWindow.TabIndex = 6
        Me.rbWindow.Text = "Windows  Authentication"
        Me.rbWindow.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hpdbTool.SetHelpKeyword(Me.txtName, "5")
        Me.hpdbTool.SetHelpNavigator(Me.txtName, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtName.Location = New System.Drawing.Point(85, 24)
        Me.txtName.Name = "txtName"
        Me.hpdbTool.SetShowHelp(Me.txtName, True)
        Me.txtName.Size = New System.Drawing.Size(158, 20)
        Me.txtName.TabIndex = 1
        '
        'btnAddElement
        '
        Me.btnAddElement.Location = New System.Drawing.Point(254, 196)
        Me.btnAddElement.Name = "btnAddElement"
        Me.btnAddElement.Size = New System.Drawing.Size(108, 23)
        Me.btnAddElement.TabIndex = 8
        Me.btnAddElement.Text = "&Save"
        Me.btnAddElement.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(140, 196)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(108, 23)
        Me.btnNew.TabIndex = 9
        Me.btnNew.Text = "&New"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnRemoveElement
        '
        Me.btnRemoveElement.Location = New System.Drawing.Point(21, 196)
        Me.btnRemoveElement.Name = "btnRemoveElement"
        Me.btnRemoveElement.Size = New System.Drawing.Size(108, 23)
        Me.btnRemoveElement.TabIndex = 10
        Me.btnRemoveElement.Text = "&Delete"
        Me.btnRemoveElement.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 131)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Password:"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(254, 22)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(108, 23)
        Me.btnNext.TabIndex = 11
        Me.btnNext.Text = "&Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "User name:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Database:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Server:"
        '
        'txtServer
        '
        Me.txtServer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hpdbTool.SetHelpKeyword(Me.txtServer, "5")
        Me.hpdbTool.SetHelpNavigator(Me.txtServer, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtServer.Location = New System.Drawing.Point(85, 50)
        Me.txtServer.Name = "txtServer"
        Me.hpdbTool.SetShowHelp(Me.txtServer, True)
        Me.txtServer.Size = New System.Drawing.Size(158, 20)
        Me.txtServer.TabIndex = 2
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(254, 50)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(108, 23)
        Me.btnPrevious.TabIndex = 12
        Me.btnPrevious.Text = "&Previous"
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'txtPwd
        '
        Me.txtPwd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hpdbTool.SetHelpKeyword(Me.txtPwd, "5")
        Me.hpdbTool.SetHelpNavigator(Me.txtPwd, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtPwd.Location = New System.Drawing.Point(85, 128)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.hpdbTool.SetShowHelp(Me.txtPwd, True)
        Me.txtPwd.Size = New System.Drawing.Size(158, 20)
        Me.txtPwd.TabIndex = 5
        '
        'txtDb
        '
        Me.txtDb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hpdbTool.SetHelpKeyword(Me.txtDb, "5")
        Me.hpdbTool.SetHelpNavigator(Me.txtDb, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtDb.Location = New System.Drawing.Point(85, 76)
        Me.txtDb.Name = "txtDb"
        Me.hpdbTool.SetShowHelp(Me.txtDb, True)
        Me.txtDb.Size = New System.Drawing.Size(158, 20)
        Me.txtDb.TabIndex = 3
        '
        'txtUid
        '
        Me.txtUid.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hpdbTool.SetHelpKeyword(Me.txtUid, "5")
        Me.hpdbTool.SetHelpNavigator(Me.txtUid, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtUid.Location = New System.Drawing.Point(85, 102)
        Me.txtUid.Name = "txtUid"
        Me.hpdbTool.SetShowHelp(Me.txtUid, True)
        Me.txtUid.Size = New System.Drawing.Size(158, 20)
        Me.txtUid.TabIndex = 4
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GroupBox3.Controls.Add(Me.btnCheckDbConnection)
        Me.GroupBox3.Controls.Add(Me.btndbDefault)
        Me.hpdbTool.SetHelpKeyword(Me.GroupBox3, "5")
        Me.hpdbTool.SetHelpNavigator(Me.GroupBox3, System.Windows.Forms.HelpNavigator.TopicId)
        Me.GroupBox3.Location = New System.Drawing.Point(423, 25)
        Me.GroupBox3.Name = "GroupBox3"
        Me.hpdbTool.SetShowHelp(Me.GroupBox3, True)
        Me.GroupBox3.Size = New System.Drawing.Size(200, 96)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Set or Check Connection"
        '
        'btnCheckDbConnection
        '
        Me.btnCheckDbConnection.Location = New System.Drawing.Point(32, 53)
        Me.btnCheckDbConnection.Name = "btnCheckDbConnection"
        Me.btnCheckDbConnection.Size = New System.Drawing.Size(133, 23)
        Me.btnCheckDbConnection.TabIndex = 16
        Me.btnCheckDbConnection.Text = "&Check db Connection"
        Me.btnCheckDbConnection.UseVisualStyleBackColor = True
        '
        'btndbDefault
        '
        Me.btndbDefault.Location = New System.Drawing.Point(32, 19)
        Me.btndbDefault.Name = "btndbDefault"
        Me.btndbDefault.Size = New System.Drawing.Size(133, 23)
        Me.btndbDefault.TabIndex = 15
        Me.btndbDefault.Text = "&Set db Connection"
        Me.ttMain.SetToolTip(Me.btndbDefault, "Set database connection to the current selection.")
        Me.btndbDefault.UseVisualStyleBackColor = True
        '
        'TabDictionary
        '
        Me.TabDictionary.Controls.Add(Me.btnExportDictionary)
        Me.TabDictionary.Controls.Add(Me.btnDictionaryPrint)
        Me.TabDictionary.Controls.Add(Me.txtDataDescription)
        Me.TabDictionary.Controls.Add(Me.btnDictionaryUpdate)
        Me.TabDictionary.Controls.Add(Me.btnAddTable)
        Me.TabDictionary.Controls.Add(Me.lvDictionary)
        Me.hpdbTool.SetHelpKeyword(Me.TabDictionary, "9")
        Me.hpdbTool.SetHelpNavigator(Me.TabDictionary, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabDictionary.Location = New System.Drawing.Point(4, 22)
        Me.TabDictionary.Name = "TabDictionary"
        Me.hpdbTool.SetShowHelp(Me.TabDictionary, True)
        Me.TabDictionary.Size = New System.Drawing.Size(642, 279)
        Me.TabDictionary.TabIndex = 5
        Me.TabDictionary.Text = "Data Dictionary"
        Me.TabDictionary.UseVisualStyleBackColor = True
        '
        'btnExportDictionary
        '
        Me.btnExportDictionary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportDictionary.Location = New System.Drawing.Point(488, 255)
        Me.btnExportDictionary.Name = "btnExportDictionary"
        Me.btnExportDictionary.Size = New System.Drawing.Size(50, 20)
        Me.btnExportDictionary.TabIndex = 11
        Me.btnExportDictionary.Text = "&Export"
        Me.ttMain.SetToolTip(Me.btnExportDictionary, "Export data to Excel")
        Me.btnExportDictionary.UseVisualStyleBackColor = True
        '
        'btnDictionaryPrint
        '
        Me.btnDictionaryPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDictionaryPrint.Location = New System.Drawing.Point(433, 255)
        Me.btnDictionaryPrint.Name = "btnDictionaryPrint"
        Me.btnDictionaryPrint.Size = New System.Drawing.Size(52, 20)
        Me.btnDictionaryPrint.TabIndex = 10
        Me.btnDictionaryPrint.Text = "&Print"
        Me.btnDictionaryPrint.UseVisualStyleBackColor = True
        '
        'txtDataDescription
        '
        Me.txtDataDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtDataDescription.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.hpdbTool.SetHelpKeyword(Me.txtDataDescription, "9")
        Me.hpdbTool.SetHelpNavigator(Me.txtDataDescription, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtDataDescription.Location = New System.Drawing.Point(12, 254)
        Me.txtDataDescription.Name = "txtDataDescription"
        Me.hpdbTool.SetShowHelp(Me.txtDataDescription, True)
        Me.txtDataDescription.Size = New System.Drawing.Size(358, 20)
        Me.txtDataDescription.TabIndex = 9
        '
        'btnDictionaryUpdate
        '
        Me.btnDictionaryUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDictionaryUpdate.Location = New System.Drawing.Point(377, 255)
        Me.btnDictionaryUpdate.Name = "btnDictionaryUpdate"
        Me.btnDictionaryUpdate.Size = New System.Drawing.Size(53, 20)
        Me.btnDictionaryUpdate.TabIndex = 8
        Me.btnDictionaryUpdate.Text = "&Update"
        Me.ttMain.SetToolTip(Me.btnDictionaryUpdate, "Add/Update Description.")
        Me.btnDictionaryUpdate.UseVisualStyleBackColor = True
        '
        'btnAddTable
        '
        Me.btnAddTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddTable.Location = New System.Drawing.Point(541, 255)
        Me.btnAddTable.Name = "btnAddTable"
        Me.btnAddTable.Size = New System.Drawing.Size(96, 20)
        Me.btnAddTable.TabIndex = 7
        Me.btnAddTable.Text = "&Add Descriptions"
        Me.ttMain.SetToolTip(Me.btnAddTable, "Create a Sql table to hold column descriptions.")
        Me.btnAddTable.UseVisualStyleBackColor = True
        '
        'lvDictionary
        '
        Me.lvDictionary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvDictionary.FullRowSelect = True
        Me.lvDictionary.GridLines = True
        Me.hpdbTool.SetHelpKeyword(Me.lvDictionary, "9")
        Me.hpdbTool.SetHelpNavigator(Me.lvDictionary, System.Windows.Forms.HelpNavigator.TopicId)
        Me.hpdbTool.SetHelpString(Me.lvDictionary, "")
        Me.lvDictionary.HideSelection = False
        Me.lvDictionary.Location = New System.Drawing.Point(1, 3)
        Me.lvDictionary.Name = "lvDictionary"
        Me.hpdbTool.SetShowHelp(Me.lvDictionary, True)
        Me.lvDictionary.Size = New System.Drawing.Size(636, 247)
        Me.lvDictionary.TabIndex = 6
        Me.lvDictionary.UseCompatibleStateImageBehavior = False
        Me.lvDictionary.View = System.Windows.Forms.View.Details
        '
        'TabQyResult
        '
        Me.TabQyResult.Controls.Add(Me.btnExcelExport)
        Me.TabQyResult.Controls.Add(Me.btnPrintResults)
        Me.TabQyResult.Controls.Add(Me.lvResults)
        Me.hpdbTool.SetHelpKeyword(Me.TabQyResult, "12")
        Me.hpdbTool.SetHelpNavigator(Me.TabQyResult, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabQyResult.Location = New System.Drawing.Point(4, 22)
        Me.TabQyResult.Name = "TabQyResult"
        Me.hpdbTool.SetShowHelp(Me.TabQyResult, True)
        Me.TabQyResult.Size = New System.Drawing.Size(642, 279)
        Me.TabQyResult.TabIndex = 3
        Me.TabQyResult.Text = "Query Results"
        Me.TabQyResult.UseVisualStyleBackColor = True
        '
        'btnExcelExport
        '
        Me.btnExcelExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExcelExport.Location = New System.Drawing.Point(472, 252)
        Me.btnExcelExport.Name = "btnExcelExport"
        Me.btnExcelExport.Size = New System.Drawing.Size(75, 23)
        Me.btnExcelExport.TabIndex = 7
        Me.btnExcelExport.Text = "&Export"
        Me.ttMain.SetToolTip(Me.btnExcelExport, "Export data to Excel")
        Me.btnExcelExport.UseVisualStyleBackColor = True
        '
        'btnPrintResults
        '
        Me.btnPrintResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintResults.Location = New System.Drawing.Point(560, 252)
        Me.btnPrintResults.Name = "btnPrintResults"
        Me.btnPrintResults.Size = New System.Drawing.Size(75, 23)
        Me.btnPrintResults.TabIndex = 6
        Me.btnPrintResults.Text = "&Print"
        Me.btnPrintResults.UseVisualStyleBackColor = True
        '
        'lvResults
        '
        Me.lvResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvResults.FullRowSelect = True
        Me.lvResults.GridLines = True
        Me.hpdbTool.SetHelpKeyword(Me.lvResults, "12")
        Me.hpdbTool.SetHelpNavigator(Me.lvResults, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lvResults.HideSelection = False
        Me.lvResults.Location = New System.Drawing.Point(3, 3)
        Me.lvResults.Name = "lvResults"
        Me.hpdbTool.SetShowHelp(Me.lvResults, True)
        Me.lvResults.Size = New System.Drawing.Size(636, 244)
        Me.lvResults.TabIndex = 5
        Me.lvResults.UseCompatibleStateImageBehavior = False
        Me.lvResults.View = System.Windows.Forms.View.Details
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.Name = "msMain"
        Me.msMain.Size = New System.Drawing.Size(661, 24)
        Me.msMain.TabIndex = 9
        Me.msMain.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.SaveToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        Me.OpenToolStripMenuItem.ToolTipText = "Open a query file."
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        Me.SaveToolStripMenuItem.ToolTipText = "Save the query file."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(116, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuyOnnLineToolStripMenuItem, Me.RegisterToolStripMenuItem, Me.EncryptToolStripMenuItem, Me.DefaultSizeToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'BuyOnnLineToolStripMenuItem
        '
        Me.BuyOnnLineToolStripMenuItem.Name = "BuyOnnLineToolStripMenuItem"
        Me.BuyOnnLineToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.BuyOnnLineToolStripMenuItem.Text = "Buy on line"
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.RegisterToolStripMenuItem.Text = "Register"
        '
        'EncryptToolStripMenuItem
        '
        Me.EncryptToolStripMenuItem.Name = "EncryptToolStripMenuItem"
        Me.EncryptToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.EncryptToolStripMenuItem.Text = "Encrypt"
        '
        'DefaultSizeToolStripMenuItem
        '
        Me.DefaultSizeToolStripMenuItem.Name = "DefaultSizeToolStripMenuItem"
        Me.DefaultSizeToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.DefaultSizeToolStripMenuItem.Text = "Default Size"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ContextToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SupportToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(45, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ContextToolStripMenuItem
        '
        Me.ContextToolStripMenuItem.Name = "ContextToolStripMenuItem"
        Me.ContextToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.ContextToolStripMenuItem.Text = "Context"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.IndexToolStripMenuItem.Text = "Search"
        '
        'SupportToolStripMenuItem
        '
        Me.SupportToolStripMenuItem.Name = "SupportToolStripMenuItem"
        Me.SupportToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.SupportToolStripMenuItem.Text = "Support"
        '
        'hpdbTool
        '
        Me.hpdbTool.HelpNamespace = ""
        '
        'frmDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 350)
        Me.Controls.Add(Me.txtStatusBar)
        Me.Controls.Add(Me.tabDb)
        Me.Controls.Add(Me.msMain)
        Me.hpdbTool.SetHelpKeyword(Me, "1")
        Me.hpdbTool.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msMain
        Me.Name = "frmDB"
        Me.hpdbTool.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "db Query Tool"
        Me.TabQueries.ResumeLayout(False)
        Me.TabQueries.PerformLayout()
        Me.TabTables.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.scTables.Panel1.ResumeLayout(False)
        Me.scTables.Panel2.ResumeLayout(False)
        Me.scTables.ResumeLayout(False)
        Me.TabSearch.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabDb.ResumeLayout(False)
        Me.TabConnection.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TabDictionary.ResumeLayout(False)
        Me.TabDictionary.PerformLayout()
        Me.TabQyResult.ResumeLayout(False)
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
