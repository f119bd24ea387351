Partial Class frmSearch
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.tpgChart = New System.Windows.Forms.TabPage()
        Me.chartResults = New C1.Win.C1Chart.C1Chart()
        Me.grpChart = New System.Windows.Forms.GroupBox()
        Me.cboChartType2 = New RentaRio.FlatComboBox()
        Me.lblType2 = New System.Windows.Forms.Label()
        Me.cboChartValues2 = New RentaRio.FlatComboBox()
        Me.lblValues2 = New System.Windows.Forms.Label()
        Me.btnPrintChart = New RentaRio.FlatButton()
        Me.btnRefreshChart = New RentaRio.FlatButton()
        Me.cboChartType = New RentaRio.FlatComboBox()
        Me.cboChartValues = New RentaRio.FlatComboBox()
        Me.cboChartCaptions = New RentaRio.FlatComboBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblValues = New System.Windows.Forms.Label()
        Me.lblCaptions = New System.Windows.Forms.Label()
        Me.cboSource = New RentaRio.FlatComboBox()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.flexSelect = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.sfdExport = New System.Windows.Forms.SaveFileDialog()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpgSelect = New System.Windows.Forms.TabPage()
        Me.splSelect = New System.Windows.Forms.SplitContainer()
        Me.tsSearch = New System.Windows.Forms.ToolStrip()
        Me.tbtnGetData = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbtnClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.lblTime = New System.Windows.Forms.ToolStripLabel()
        Me.lblCount = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.lblLoad = New System.Windows.Forms.ToolStripLabel()
        Me.tcboLoad = New System.Windows.Forms.ToolStripComboBox()
        Me.tbtnLoad = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbtnClose = New System.Windows.Forms.ToolStripButton()
        Me.tabSearch = New System.Windows.Forms.TabControl()
        Me.tpgResults = New System.Windows.Forms.TabPage()
        Me.flexResults = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tpgSave = New System.Windows.Forms.TabPage()
        Me.grpPrint = New System.Windows.Forms.GroupBox()
        Me.btnPreviewGrid = New RentaRio.FlatButton()
        Me.cboPrintMode = New RentaRio.FlatComboBox()
        Me.grpExport = New System.Windows.Forms.GroupBox()
        Me.radExportExcelFile = New System.Windows.Forms.RadioButton()
        Me.btnExportToFile = New RentaRio.FlatButton()
        Me.radExportImage = New System.Windows.Forms.RadioButton()
        Me.radExportExcel = New System.Windows.Forms.RadioButton()
        Me.radExportText = New System.Windows.Forms.RadioButton()
        Me.grpSave = New System.Windows.Forms.GroupBox()
        Me.radSaveUpdate = New System.Windows.Forms.RadioButton()
        Me.radSaveNew = New System.Windows.Forms.RadioButton()
        Me.chkGlobalSearch = New System.Windows.Forms.CheckBox()
        Me.btnSaveSearch = New RentaRio.FlatButton()
        Me.lblSearchName = New System.Windows.Forms.Label()
        Me.txtSaveName = New System.Windows.Forms.TextBox()
        Me.tpgOptions = New System.Windows.Forms.TabPage()
        Me.txtTimeout = New System.Windows.Forms.TextBox()
        Me.lblTimeout = New System.Windows.Forms.Label()
        Me.grpGroupData = New System.Windows.Forms.GroupBox()
        Me.chkCollapseSummary = New System.Windows.Forms.CheckBox()
        Me.btnGroupGrid = New RentaRio.FlatButton()
        Me.cboGroupChange = New RentaRio.FlatComboBox()
        Me.cboGroupType = New RentaRio.FlatComboBox()
        Me.cboGroupField = New RentaRio.FlatComboBox()
        Me.lblGroupChange = New System.Windows.Forms.Label()
        Me.lblOf = New System.Windows.Forms.Label()
        Me.lblGroupShow = New System.Windows.Forms.Label()
        Me.chkGroupData = New System.Windows.Forms.CheckBox()
        Me.chkMerge = New System.Windows.Forms.CheckBox()
        Me.chkFreeze = New System.Windows.Forms.CheckBox()
        Me.tpgChart.SuspendLayout()
        CType(Me.chartResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpChart.SuspendLayout()
        CType(Me.flexSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpgSelect.SuspendLayout()
        Me.splSelect.Panel1.SuspendLayout()
        Me.splSelect.Panel2.SuspendLayout()
        Me.splSelect.SuspendLayout()
        Me.tsSearch.SuspendLayout()
        Me.tabSearch.SuspendLayout()
        Me.tpgResults.SuspendLayout()
        CType(Me.flexResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgSave.SuspendLayout()
        Me.grpPrint.SuspendLayout()
        Me.grpExport.SuspendLayout()
        Me.grpSave.SuspendLayout()
        Me.tpgOptions.SuspendLayout()
        Me.grpGroupData.SuspendLayout()
        Me.SuspendLayout()
        '
        'tpgChart
        '
        Me.tpgChart.Controls.Add(Me.chartResults)
        Me.tpgChart.Controls.Add(Me.grpChart)
        Me.tpgChart.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpgChart.Location = New System.Drawing.Point(4, 22)
        Me.tpgChart.Name = "tpgChart"
        Me.tpgChart.Size = New System.Drawing.Size(708, 454)
        Me.tpgChart.TabIndex = 1
        Me.tpgChart.Text = "Chart"
        '
        'chartResults
        '
        Me.chartResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chartResults.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.chartResults.Interaction.Enabled = True
        Me.chartResults.Location = New System.Drawing.Point(-4, 59)
        Me.chartResults.Name = "chartResults"
        Me.chartResults.PropBag = resources.GetString("chartResults.PropBag")
        Me.chartResults.Size = New System.Drawing.Size(712, 397)
        Me.chartResults.TabIndex = 1
        '
        'grpChart
        '
        Me.grpChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpChart.Controls.Add(Me.cboChartType2)
        Me.grpChart.Controls.Add(Me.lblType2)
        Me.grpChart.Controls.Add(Me.cboChartValues2)
        Me.grpChart.Controls.Add(Me.lblValues2)
        Me.grpChart.Controls.Add(Me.btnPrintChart)
        Me.grpChart.Controls.Add(Me.btnRefreshChart)
        Me.grpChart.Controls.Add(Me.cboChartType)
        Me.grpChart.Controls.Add(Me.cboChartValues)
        Me.grpChart.Controls.Add(Me.cboChartCaptions)
        Me.grpChart.Controls.Add(Me.lblType)
        Me.grpChart.Controls.Add(Me.lblValues)
        Me.grpChart.Controls.Add(Me.lblCaptions)
        Me.grpChart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpChart.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpChart.Location = New System.Drawing.Point(0, 0)
        Me.grpChart.Name = "grpChart"
        Me.grpChart.Size = New System.Drawing.Size(708, 59)
        Me.grpChart.TabIndex = 0
        Me.grpChart.TabStop = False
        '
        'cboChartType2
        '
        Me.cboChartType2.BackColor = System.Drawing.SystemColors.Window
        Me.cboChartType2.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboChartType2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboChartType2.ColumnNum = 1
        Me.cboChartType2.ColumnWidth = "121"
        Me.cboChartType2.DisplayMember = "Text"
        Me.cboChartType2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboChartType2.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboChartType2.DropDownForeColor = System.Drawing.Color.Black
        Me.cboChartType2.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboChartType2.DropDownWidth = 141
        Me.cboChartType2.GridLineColor = System.Drawing.Color.LightGray
        Me.cboChartType2.GridLineHorizontal = False
        Me.cboChartType2.GridLineVertical = False
        Me.cboChartType2.LimitToList = True
        Me.cboChartType2.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Normal
        Me.cboChartType2.Location = New System.Drawing.Point(416, 34)
        Me.cboChartType2.ManagingFastMouseMoving = True
        Me.cboChartType2.ManagingFastMouseMovingInterval = 30
        Me.cboChartType2.Name = "cboChartType2"
        Me.cboChartType2.Size = New System.Drawing.Size(115, 22)
        Me.cboChartType2.TabIndex = 11
        '
        'lblType2
        '
        Me.lblType2.AutoSize = True
        Me.lblType2.Location = New System.Drawing.Point(357, 36)
        Me.lblType2.Name = "lblType2"
        Me.lblType2.Size = New System.Drawing.Size(59, 13)
        Me.lblType2.TabIndex = 10
        Me.lblType2.Text = "2nd style"
        '
        'cboChartValues2
        '
        Me.cboChartValues2.BackColor = System.Drawing.SystemColors.Window
        Me.cboChartValues2.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboChartValues2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboChartValues2.ColumnNum = 1
        Me.cboChartValues2.ColumnWidth = "121"
        Me.cboChartValues2.DisplayMember = "Text"
        Me.cboChartValues2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboChartValues2.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboChartValues2.DropDownForeColor = System.Drawing.Color.Black
        Me.cboChartValues2.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboChartValues2.DropDownWidth = 141
        Me.cboChartValues2.GridLineColor = System.Drawing.Color.LightGray
        Me.cboChartValues2.GridLineHorizontal = False
        Me.cboChartValues2.GridLineVertical = False
        Me.cboChartValues2.LimitToList = True
        Me.cboChartValues2.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Normal
        Me.cboChartValues2.Location = New System.Drawing.Point(229, 34)
        Me.cboChartValues2.ManagingFastMouseMoving = True
        Me.cboChartValues2.ManagingFastMouseMovingInterval = 30
        Me.cboChartValues2.Name = "cboChartValues2"
        Me.cboChartValues2.Size = New System.Drawing.Size(115, 22)
        Me.cboChartValues2.TabIndex = 9
        '
        'lblValues2
        '
        Me.lblValues2.AutoSize = True
        Me.lblValues2.Location = New System.Drawing.Point(159, 36)
        Me.lblValues2.Name = "lblValues2"
        Me.lblValues2.Size = New System.Drawing.Size(70, 13)
        Me.lblValues2.TabIndex = 8
        Me.lblValues2.Text = "2nd Values"
        '
        'btnPrintChart
        '
        Me.btnPrintChart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintChart.BorderColor = System.Drawing.SystemColors.Control
        Me.btnPrintChart.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnPrintChart.Location = New System.Drawing.Point(642, 10)
        Me.btnPrintChart.Name = "btnPrintChart"
        Me.btnPrintChart.Size = New System.Drawing.Size(58, 43)
        Me.btnPrintChart.TabIndex = 7
        Me.btnPrintChart.TabStop = False
        Me.btnPrintChart.Text = "Print chart"
        Me.btnPrintChart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnRefreshChart
        '
        Me.btnRefreshChart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefreshChart.BorderColor = System.Drawing.SystemColors.Control
        Me.btnRefreshChart.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnRefreshChart.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefreshChart.Location = New System.Drawing.Point(576, 10)
        Me.btnRefreshChart.Name = "btnRefreshChart"
        Me.btnRefreshChart.Size = New System.Drawing.Size(60, 43)
        Me.btnRefreshChart.TabIndex = 6
        Me.btnRefreshChart.TabStop = False
        Me.btnRefreshChart.Text = "Refresh chart"
        Me.btnRefreshChart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboChartType
        '
        Me.cboChartType.BackColor = System.Drawing.SystemColors.Window
        Me.cboChartType.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboChartType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboChartType.ColumnNum = 1
        Me.cboChartType.ColumnWidth = "121"
        Me.cboChartType.DisplayMember = "Text"
        Me.cboChartType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboChartType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboChartType.DropDownForeColor = System.Drawing.Color.Black
        Me.cboChartType.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboChartType.DropDownWidth = 141
        Me.cboChartType.GridLineColor = System.Drawing.Color.LightGray
        Me.cboChartType.GridLineHorizontal = False
        Me.cboChartType.GridLineVertical = False
        Me.cboChartType.LimitToList = True
        Me.cboChartType.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Normal
        Me.cboChartType.Location = New System.Drawing.Point(416, 10)
        Me.cboChartType.ManagingFastMouseMoving = True
        Me.cboChartType.ManagingFastMouseMovingInterval = 30
        Me.cboChartType.Name = "cboChartType"
        Me.cboChartType.Size = New System.Drawing.Size(115, 22)
        Me.cboChartType.TabIndex = 5
        '
        'cboChartValues
        '
        Me.cboChartValues.BackColor = System.Drawing.SystemColors.Window
        Me.cboChartValues.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboChartValues.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboChartValues.ColumnNum = 1
        Me.cboChartValues.ColumnWidth = "121"
        Me.cboChartValues.DisplayMember = "Text"
        Me.cboChartValues.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboChartValues.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboChartValues.DropDownForeColor = System.Drawing.Color.Black
        Me.cboChartValues.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboChartValues.DropDownWidth = 141
        Me.cboChartValues.GridLineColor = System.Drawing.Color.LightGray
        Me.cboChartValues.GridLineHorizontal = False
        Me.cboChartValues.GridLineVertical = False
        Me.cboChartValues.LimitToList = True
        Me.cboChartValues.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Normal
        Me.cboChartValues.Location = New System.Drawing.Point(229, 10)
        Me.cboChartValues.ManagingFastMouseMoving = True
        Me.cboChartValues.ManagingFastMouseMovingInterval = 30
        Me.cboChartValues.Name = "cboChartValues"
        Me.cboChartValues.Size = New System.Drawing.Size(115, 22)
        Me.cboChartValues.TabIndex = 3
        '
        'cboChartCaptions
        '
        Me.cboChartCaptions.BackColor = System.Drawing.SystemColors.Window
        Me.cboChartCaptions.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboChartCaptions.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboChartCaptions.ColumnNum = 1
        Me.cboChartCaptions.ColumnWidth = "121"
        Me.cboChartCaptions.DisplayMember = "Text"
        Me.cboChartCaptions.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboChartCaptions.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboChartCaptions.DropDownForeColor = System.Drawing.Color.Black
        Me.cboChartCaptions.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboChartCaptions.DropDownWidth = 141
        Me.cboChartCaptions.GridLineColor = System.Drawing.Color.LightGray
        Me.cboChartCaptions.GridLineHorizontal = False
        Me.cboChartCaptions.GridLineVertical = False
        Me.cboChartCaptions.LimitToList = True
        Me.cboChartCaptions.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Normal
        Me.cboChartCaptions.Location = New System.Drawing.Point(65, 10)
        Me.cboChartCaptions.ManagingFastMouseMoving = True
        Me.cboChartCaptions.ManagingFastMouseMovingInterval = 30
        Me.cboChartCaptions.Name = "cboChartCaptions"
        Me.cboChartCaptions.Size = New System.Drawing.Size(116, 22)
        Me.cboChartCaptions.TabIndex = 1
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(348, 12)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(70, 13)
        Me.lblType.TabIndex = 4
        Me.lblType.Text = "Chart style"
        '
        'lblValues
        '
        Me.lblValues.AutoSize = True
        Me.lblValues.Location = New System.Drawing.Point(184, 12)
        Me.lblValues.Name = "lblValues"
        Me.lblValues.Size = New System.Drawing.Size(45, 13)
        Me.lblValues.TabIndex = 2
        Me.lblValues.Text = "Values"
        '
        'lblCaptions
        '
        Me.lblCaptions.AutoSize = True
        Me.lblCaptions.Location = New System.Drawing.Point(8, 12)
        Me.lblCaptions.Name = "lblCaptions"
        Me.lblCaptions.Size = New System.Drawing.Size(57, 13)
        Me.lblCaptions.TabIndex = 0
        Me.lblCaptions.Text = "Captions"
        '
        'cboSource
        '
        Me.cboSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSource.BackColor = System.Drawing.SystemColors.Info
        Me.cboSource.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboSource.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSource.ColumnNum = 1
        Me.cboSource.ColumnWidth = "121"
        Me.cboSource.DisplayMember = "Text"
        Me.cboSource.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSource.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboSource.DropDownForeColor = System.Drawing.Color.Black
        Me.cboSource.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboSource.DropDownWidth = 141
        Me.cboSource.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cboSource.GridLineColor = System.Drawing.Color.LightGray
        Me.cboSource.GridLineHorizontal = False
        Me.cboSource.GridLineVertical = False
        Me.cboSource.LimitToList = True
        Me.cboSource.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Normal
        Me.cboSource.Location = New System.Drawing.Point(110, 3)
        Me.cboSource.ManagingFastMouseMoving = True
        Me.cboSource.ManagingFastMouseMovingInterval = 30
        Me.cboSource.MaxDropDownItems = 10
        Me.cboSource.Name = "cboSource"
        Me.cboSource.Size = New System.Drawing.Size(588, 22)
        Me.cboSource.TabIndex = 1
        '
        'lblSource
        '
        Me.lblSource.Location = New System.Drawing.Point(13, 8)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(91, 13)
        Me.lblSource.TabIndex = 0
        Me.lblSource.Text = "Data source"
        Me.lblSource.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'flexSelect
        '
        Me.flexSelect.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexSelect.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexSelect.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexSelect.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexSelect.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexSelect.Location = New System.Drawing.Point(3, 31)
        Me.flexSelect.Name = "flexSelect"
        Me.flexSelect.Rows.Count = 0
        Me.flexSelect.Rows.DefaultSize = 18
        Me.flexSelect.Rows.Fixed = 0
        Me.flexSelect.Size = New System.Drawing.Size(704, 147)
        Me.flexSelect.StyleInfo = resources.GetString("flexSelect.StyleInfo")
        Me.flexSelect.TabIndex = 2
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ' Sized before its pages are added, so the pages keep the size their anchored controls were laid out for.
        Me.tabMain.Size = New System.Drawing.Size(716, 480)
        Me.tabMain.Controls.Add(Me.tpgSelect)
        Me.tabMain.Controls.Add(Me.tpgChart)
        Me.tabMain.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabMain.Location = New System.Drawing.Point(1, 3)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.TabIndex = 2
        '
        'tpgSelect
        '
        Me.tpgSelect.Controls.Add(Me.splSelect)
        Me.tpgSelect.Location = New System.Drawing.Point(4, 22)
        Me.tpgSelect.Name = "tpgSelect"
        Me.tpgSelect.Size = New System.Drawing.Size(708, 454)
        Me.tpgSelect.TabIndex = 0
        Me.tpgSelect.Text = "Select Data & Results"
        '
        'splSelect
        '
        Me.splSelect.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.splSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.splSelect.Location = New System.Drawing.Point(0, 3)
        Me.splSelect.Name = "splSelect"
        Me.splSelect.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splSelect.Panel1
        '
        Me.splSelect.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.splSelect.Panel1.Controls.Add(Me.flexSelect)
        Me.splSelect.Panel1.Controls.Add(Me.cboSource)
        Me.splSelect.Panel1.Controls.Add(Me.tsSearch)
        Me.splSelect.Panel1.Controls.Add(Me.lblSource)
        '
        'splSelect.Panel2
        '
        Me.splSelect.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.splSelect.Panel2.Controls.Add(Me.tabSearch)
        Me.splSelect.Size = New System.Drawing.Size(708, 451)
        Me.splSelect.SplitterDistance = 208
        Me.splSelect.SplitterWidth = 6
        Me.splSelect.TabIndex = 5
        '
        'tsSearch
        '
        Me.tsSearch.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsSearch.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbtnGetData, Me.ToolStripSeparator1, Me.tbtnClear, Me.ToolStripSeparator2, Me.lblTime, Me.lblCount, Me.ToolStripSeparator3, Me.lblLoad, Me.tcboLoad, Me.tbtnLoad, Me.ToolStripSeparator4, Me.tbtnClose})
        Me.tsSearch.Location = New System.Drawing.Point(0, 181)
        Me.tsSearch.Name = "tsSearch"
        Me.tsSearch.Size = New System.Drawing.Size(706, 25)
        Me.tsSearch.TabIndex = 4
        Me.tsSearch.Text = "ToolStrip1"
        '
        'tbtnGetData
        '
        Me.tbtnGetData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbtnGetData.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbtnGetData.ForeColor = System.Drawing.Color.DarkMagenta
        Me.tbtnGetData.Image = CType(resources.GetObject("tbtnGetData.Image"), System.Drawing.Image)
        Me.tbtnGetData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtnGetData.Name = "tbtnGetData"
        Me.tbtnGetData.Size = New System.Drawing.Size(67, 22)
        Me.tbtnGetData.Text = "Get Data"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tbtnClear
        '
        Me.tbtnClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbtnClear.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbtnClear.ForeColor = System.Drawing.Color.MidnightBlue
        Me.tbtnClear.Image = CType(resources.GetObject("tbtnClear.Image"), System.Drawing.Image)
        Me.tbtnClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtnClear.Name = "tbtnClear"
        Me.tbtnClear.Size = New System.Drawing.Size(109, 22)
        Me.tbtnClear.Text = "Clear Selection"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'lblTime
        '
        Me.lblTime.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(32, 22)
        Me.lblTime.Text = "time"
        Me.lblTime.Visible = False
        '
        'lblCount
        '
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(38, 22)
        Me.lblCount.Text = "count"
        Me.lblCount.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator3.Visible = False
        '
        'lblLoad
        '
        Me.lblLoad.Name = "lblLoad"
        Me.lblLoad.Size = New System.Drawing.Size(76, 22)
        Me.lblLoad.Text = "Load search"
        '
        'tcboLoad
        '
        Me.tcboLoad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tcboLoad.DropDownWidth = 750
        Me.tcboLoad.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.tcboLoad.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcboLoad.Name = "tcboLoad"
        Me.tcboLoad.Size = New System.Drawing.Size(250, 25)
        '
        'tbtnLoad
        '
        Me.tbtnLoad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbtnLoad.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbtnLoad.ForeColor = System.Drawing.Color.DarkGreen
        Me.tbtnLoad.Image = CType(resources.GetObject("tbtnLoad.Image"), System.Drawing.Image)
        Me.tbtnLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtnLoad.Name = "tbtnLoad"
        Me.tbtnLoad.Size = New System.Drawing.Size(42, 22)
        Me.tbtnLoad.Text = "Load"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tbtnClose
        '
        Me.tbtnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbtnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbtnClose.ForeColor = System.Drawing.Color.Maroon
        Me.tbtnClose.Image = CType(resources.GetObject("tbtnClose.Image"), System.Drawing.Image)
        Me.tbtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbtnClose.Name = "tbtnClose"
        Me.tbtnClose.Size = New System.Drawing.Size(46, 22)
        Me.tbtnClose.Text = "Close"
        '
        'tabSearch
        '
        Me.tabSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabSearch.Controls.Add(Me.tpgResults)
        Me.tabSearch.Controls.Add(Me.tpgSave)
        Me.tabSearch.Controls.Add(Me.tpgOptions)
        Me.tabSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabSearch.Location = New System.Drawing.Point(2, 3)
        Me.tabSearch.Name = "tabSearch"
        Me.tabSearch.SelectedIndex = 0
        Me.tabSearch.Size = New System.Drawing.Size(704, 229)
        Me.tabSearch.TabIndex = 3
        '
        'tpgResults
        '
        Me.tpgResults.Controls.Add(Me.flexResults)
        Me.tpgResults.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpgResults.ForeColor = System.Drawing.Color.MidnightBlue
        Me.tpgResults.Location = New System.Drawing.Point(4, 22)
        Me.tpgResults.Name = "tpgResults"
        Me.tpgResults.Size = New System.Drawing.Size(696, 203)
        Me.tpgResults.TabIndex = 0
        Me.tpgResults.Text = "Results"
        Me.tpgResults.UseVisualStyleBackColor = True
        '
        'flexResults
        '
        Me.flexResults.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexResults.Location = New System.Drawing.Point(0, 0)
        Me.flexResults.Name = "flexResults"
        Me.flexResults.Rows.Count = 0
        Me.flexResults.Rows.DefaultSize = 18
        Me.flexResults.Rows.Fixed = 0
        Me.flexResults.Size = New System.Drawing.Size(696, 203)
        Me.flexResults.StyleInfo = resources.GetString("flexResults.StyleInfo")
        Me.flexResults.TabIndex = 0
        '
        'tpgSave
        '
        Me.tpgSave.BackColor = System.Drawing.SystemColors.Control
        Me.tpgSave.Controls.Add(Me.grpPrint)
        Me.tpgSave.Controls.Add(Me.grpExport)
        Me.tpgSave.Controls.Add(Me.grpSave)
        Me.tpgSave.Location = New System.Drawing.Point(4, 22)
        Me.tpgSave.Name = "tpgSave"
        Me.tpgSave.Size = New System.Drawing.Size(696, 203)
        Me.tpgSave.TabIndex = 3
        Me.tpgSave.Text = "Save search"
        Me.tpgSave.Visible = False
        '
        'grpPrint
        '
        Me.grpPrint.Controls.Add(Me.btnPreviewGrid)
        Me.grpPrint.Controls.Add(Me.cboPrintMode)
        Me.grpPrint.Location = New System.Drawing.Point(3, 118)
        Me.grpPrint.Name = "grpPrint"
        Me.grpPrint.Size = New System.Drawing.Size(397, 51)
        Me.grpPrint.TabIndex = 2
        Me.grpPrint.TabStop = False
        Me.grpPrint.Text = "Print results"
        '
        'btnPreviewGrid
        '
        Me.btnPreviewGrid.BorderColor = System.Drawing.SystemColors.Control
        Me.btnPreviewGrid.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnPreviewGrid.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreviewGrid.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnPreviewGrid.Location = New System.Drawing.Point(303, 20)
        Me.btnPreviewGrid.Name = "btnPreviewGrid"
        Me.btnPreviewGrid.Size = New System.Drawing.Size(88, 25)
        Me.btnPreviewGrid.TabIndex = 4
        Me.btnPreviewGrid.TabStop = False
        Me.btnPreviewGrid.Text = "Preview"
        Me.btnPreviewGrid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrintMode
        '
        Me.cboPrintMode.BackColor = System.Drawing.SystemColors.Window
        Me.cboPrintMode.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboPrintMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboPrintMode.ColumnNum = 1
        Me.cboPrintMode.ColumnWidth = "121"
        Me.cboPrintMode.DisplayMember = "Text"
        Me.cboPrintMode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPrintMode.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboPrintMode.DropDownForeColor = System.Drawing.Color.Black
        Me.cboPrintMode.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboPrintMode.DropDownWidth = 141
        Me.cboPrintMode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPrintMode.GridLineColor = System.Drawing.Color.LightGray
        Me.cboPrintMode.GridLineHorizontal = False
        Me.cboPrintMode.GridLineVertical = False
        Me.cboPrintMode.LimitToList = True
        Me.cboPrintMode.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Normal
        Me.cboPrintMode.Location = New System.Drawing.Point(6, 23)
        Me.cboPrintMode.ManagingFastMouseMoving = True
        Me.cboPrintMode.ManagingFastMouseMovingInterval = 30
        Me.cboPrintMode.Name = "cboPrintMode"
        Me.cboPrintMode.Size = New System.Drawing.Size(291, 22)
        Me.cboPrintMode.TabIndex = 2
        '
        'grpExport
        '
        Me.grpExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpExport.Controls.Add(Me.radExportExcelFile)
        Me.grpExport.Controls.Add(Me.btnExportToFile)
        Me.grpExport.Controls.Add(Me.radExportImage)
        Me.grpExport.Controls.Add(Me.radExportExcel)
        Me.grpExport.Controls.Add(Me.radExportText)
        Me.grpExport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpExport.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpExport.Location = New System.Drawing.Point(410, 8)
        Me.grpExport.Name = "grpExport"
        Me.grpExport.Size = New System.Drawing.Size(282, 104)
        Me.grpExport.TabIndex = 1
        Me.grpExport.TabStop = False
        Me.grpExport.Text = "Export results to file"
        '
        'radExportExcelFile
        '
        Me.radExportExcelFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radExportExcelFile.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radExportExcelFile.Location = New System.Drawing.Point(11, 38)
        Me.radExportExcelFile.Name = "radExportExcelFile"
        Me.radExportExcelFile.Size = New System.Drawing.Size(190, 14)
        Me.radExportExcelFile.TabIndex = 4
        Me.radExportExcelFile.Text = "Excel sheet"
        '
        'btnExportToFile
        '
        Me.btnExportToFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportToFile.BorderColor = System.Drawing.SystemColors.Control
        Me.btnExportToFile.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnExportToFile.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportToFile.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnExportToFile.Location = New System.Drawing.Point(188, 9)
        Me.btnExportToFile.Name = "btnExportToFile"
        Me.btnExportToFile.Size = New System.Drawing.Size(88, 89)
        Me.btnExportToFile.TabIndex = 3
        Me.btnExportToFile.TabStop = False
        Me.btnExportToFile.Text = "Create export file"
        Me.btnExportToFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radExportImage
        '
        Me.radExportImage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radExportImage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radExportImage.Location = New System.Drawing.Point(11, 76)
        Me.radExportImage.Name = "radExportImage"
        Me.radExportImage.Size = New System.Drawing.Size(177, 16)
        Me.radExportImage.TabIndex = 2
        Me.radExportImage.Text = "Export chart as jpeg"
        '
        'radExportExcel
        '
        Me.radExportExcel.Checked = True
        Me.radExportExcel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radExportExcel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radExportExcel.Location = New System.Drawing.Point(11, 20)
        Me.radExportExcel.Name = "radExportExcel"
        Me.radExportExcel.Size = New System.Drawing.Size(190, 14)
        Me.radExportExcel.TabIndex = 0
        Me.radExportExcel.TabStop = True
        Me.radExportExcel.Text = "Excel workbook"
        '
        'radExportText
        '
        Me.radExportText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radExportText.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radExportText.Location = New System.Drawing.Point(11, 56)
        Me.radExportText.Name = "radExportText"
        Me.radExportText.Size = New System.Drawing.Size(158, 16)
        Me.radExportText.TabIndex = 1
        Me.radExportText.Text = "Text (csv) file"
        '
        'grpSave
        '
        Me.grpSave.Controls.Add(Me.radSaveUpdate)
        Me.grpSave.Controls.Add(Me.radSaveNew)
        Me.grpSave.Controls.Add(Me.chkGlobalSearch)
        Me.grpSave.Controls.Add(Me.btnSaveSearch)
        Me.grpSave.Controls.Add(Me.lblSearchName)
        Me.grpSave.Controls.Add(Me.txtSaveName)
        Me.grpSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpSave.Location = New System.Drawing.Point(3, 8)
        Me.grpSave.Name = "grpSave"
        Me.grpSave.Size = New System.Drawing.Size(397, 104)
        Me.grpSave.TabIndex = 0
        Me.grpSave.TabStop = False
        Me.grpSave.Text = "Save search selection"
        '
        'radSaveUpdate
        '
        Me.radSaveUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radSaveUpdate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radSaveUpdate.Location = New System.Drawing.Point(170, 19)
        Me.radSaveUpdate.Name = "radSaveUpdate"
        Me.radSaveUpdate.Size = New System.Drawing.Size(127, 15)
        Me.radSaveUpdate.TabIndex = 5
        Me.radSaveUpdate.Text = "Update search"
        '
        'radSaveNew
        '
        Me.radSaveNew.Checked = True
        Me.radSaveNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radSaveNew.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radSaveNew.Location = New System.Drawing.Point(6, 19)
        Me.radSaveNew.Name = "radSaveNew"
        Me.radSaveNew.Size = New System.Drawing.Size(127, 15)
        Me.radSaveNew.TabIndex = 4
        Me.radSaveNew.TabStop = True
        Me.radSaveNew.Text = "New search"
        '
        'chkGlobalSearch
        '
        Me.chkGlobalSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGlobalSearch.Location = New System.Drawing.Point(6, 82)
        Me.chkGlobalSearch.Name = "chkGlobalSearch"
        Me.chkGlobalSearch.Size = New System.Drawing.Size(127, 16)
        Me.chkGlobalSearch.TabIndex = 3
        Me.chkGlobalSearch.Text = "Global search"
        '
        'btnSaveSearch
        '
        Me.btnSaveSearch.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSaveSearch.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSaveSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveSearch.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSaveSearch.Location = New System.Drawing.Point(303, 10)
        Me.btnSaveSearch.Name = "btnSaveSearch"
        Me.btnSaveSearch.Size = New System.Drawing.Size(88, 88)
        Me.btnSaveSearch.TabIndex = 2
        Me.btnSaveSearch.TabStop = False
        Me.btnSaveSearch.Text = "Save search"
        Me.btnSaveSearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSearchName
        '
        Me.lblSearchName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchName.Location = New System.Drawing.Point(3, 39)
        Me.lblSearchName.Name = "lblSearchName"
        Me.lblSearchName.Size = New System.Drawing.Size(83, 13)
        Me.lblSearchName.TabIndex = 0
        Me.lblSearchName.Text = "Search name"
        '
        'txtSaveName
        '
        Me.txtSaveName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaveName.Location = New System.Drawing.Point(6, 55)
        Me.txtSaveName.Name = "txtSaveName"
        Me.txtSaveName.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtSaveName.Size = New System.Drawing.Size(291, 21)
        Me.txtSaveName.TabIndex = 1
        '
        'tpgOptions
        '
        Me.tpgOptions.BackColor = System.Drawing.SystemColors.Control
        Me.tpgOptions.Controls.Add(Me.txtTimeout)
        Me.tpgOptions.Controls.Add(Me.lblTimeout)
        Me.tpgOptions.Controls.Add(Me.grpGroupData)
        Me.tpgOptions.Controls.Add(Me.chkGroupData)
        Me.tpgOptions.Controls.Add(Me.chkMerge)
        Me.tpgOptions.Controls.Add(Me.chkFreeze)
        Me.tpgOptions.Location = New System.Drawing.Point(4, 22)
        Me.tpgOptions.Name = "tpgOptions"
        Me.tpgOptions.Size = New System.Drawing.Size(696, 203)
        Me.tpgOptions.TabIndex = 5
        Me.tpgOptions.Text = "Advanced options"
        Me.tpgOptions.Visible = False
        '
        'txtTimeout
        '
        Me.txtTimeout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTimeout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTimeout.Location = New System.Drawing.Point(439, 15)
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.Size = New System.Drawing.Size(68, 21)
        Me.txtTimeout.TabIndex = 5
        '
        'lblTimeout
        '
        Me.lblTimeout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeout.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblTimeout.Location = New System.Drawing.Point(249, 17)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.Size = New System.Drawing.Size(189, 17)
        Me.lblTimeout.TabIndex = 4
        Me.lblTimeout.Text = "Timeout search after (seconds)"
        '
        'grpGroupData
        '
        Me.grpGroupData.Controls.Add(Me.chkCollapseSummary)
        Me.grpGroupData.Controls.Add(Me.btnGroupGrid)
        Me.grpGroupData.Controls.Add(Me.cboGroupChange)
        Me.grpGroupData.Controls.Add(Me.cboGroupType)
        Me.grpGroupData.Controls.Add(Me.cboGroupField)
        Me.grpGroupData.Controls.Add(Me.lblGroupChange)
        Me.grpGroupData.Controls.Add(Me.lblOf)
        Me.grpGroupData.Controls.Add(Me.lblGroupShow)
        Me.grpGroupData.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpGroupData.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpGroupData.Location = New System.Drawing.Point(14, 99)
        Me.grpGroupData.Name = "grpGroupData"
        Me.grpGroupData.Size = New System.Drawing.Size(423, 101)
        Me.grpGroupData.TabIndex = 3
        Me.grpGroupData.TabStop = False
        Me.grpGroupData.Text = "Summarise results"
        Me.grpGroupData.Visible = False
        '
        'chkCollapseSummary
        '
        Me.chkCollapseSummary.AutoSize = True
        Me.chkCollapseSummary.Checked = True
        Me.chkCollapseSummary.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCollapseSummary.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCollapseSummary.Location = New System.Drawing.Point(65, 72)
        Me.chkCollapseSummary.Name = "chkCollapseSummary"
        Me.chkCollapseSummary.Size = New System.Drawing.Size(148, 17)
        Me.chkCollapseSummary.TabIndex = 7
        Me.chkCollapseSummary.Text = "Summaries collapsed"
        Me.chkCollapseSummary.UseVisualStyleBackColor = True
        '
        'btnGroupGrid
        '
        Me.btnGroupGrid.BorderColor = System.Drawing.SystemColors.Control
        Me.btnGroupGrid.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnGroupGrid.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGroupGrid.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnGroupGrid.Location = New System.Drawing.Point(323, 10)
        Me.btnGroupGrid.Name = "btnGroupGrid"
        Me.btnGroupGrid.Size = New System.Drawing.Size(95, 58)
        Me.btnGroupGrid.TabIndex = 6
        Me.btnGroupGrid.TabStop = False
        Me.btnGroupGrid.Text = "Refresh results"
        Me.btnGroupGrid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboGroupChange
        '
        Me.cboGroupChange.BackColor = System.Drawing.SystemColors.Window
        Me.cboGroupChange.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboGroupChange.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroupChange.ColumnNum = 1
        Me.cboGroupChange.ColumnWidth = "121"
        Me.cboGroupChange.DisplayMember = "Text"
        Me.cboGroupChange.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboGroupChange.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboGroupChange.DropDownForeColor = System.Drawing.Color.Black
        Me.cboGroupChange.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboGroupChange.DropDownWidth = 141
        Me.cboGroupChange.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGroupChange.GridLineColor = System.Drawing.Color.LightGray
        Me.cboGroupChange.GridLineHorizontal = False
        Me.cboGroupChange.GridLineVertical = False
        Me.cboGroupChange.LimitToList = True
        Me.cboGroupChange.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Normal
        Me.cboGroupChange.Location = New System.Drawing.Point(89, 44)
        Me.cboGroupChange.ManagingFastMouseMoving = True
        Me.cboGroupChange.ManagingFastMouseMovingInterval = 30
        Me.cboGroupChange.Name = "cboGroupChange"
        Me.cboGroupChange.Size = New System.Drawing.Size(155, 22)
        Me.cboGroupChange.TabIndex = 5
        '
        'cboGroupType
        '
        Me.cboGroupType.BackColor = System.Drawing.SystemColors.Window
        Me.cboGroupType.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboGroupType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroupType.ColumnNum = 1
        Me.cboGroupType.ColumnWidth = "121"
        Me.cboGroupType.DisplayMember = "Text"
        Me.cboGroupType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboGroupType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboGroupType.DropDownForeColor = System.Drawing.Color.Black
        Me.cboGroupType.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboGroupType.DropDownWidth = 141
        Me.cboGroupType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGroupType.GridLineColor = System.Drawing.Color.LightGray
        Me.cboGroupType.GridLineHorizontal = False
        Me.cboGroupType.GridLineVertical = False
        Me.cboGroupType.LimitToList = True
        Me.cboGroupType.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Normal
        Me.cboGroupType.Location = New System.Drawing.Point(65, 17)
        Me.cboGroupType.ManagingFastMouseMoving = True
        Me.cboGroupType.ManagingFastMouseMovingInterval = 30
        Me.cboGroupType.Name = "cboGroupType"
        Me.cboGroupType.Size = New System.Drawing.Size(104, 22)
        Me.cboGroupType.TabIndex = 1
        '
        'cboGroupField
        '
        Me.cboGroupField.BackColor = System.Drawing.SystemColors.Window
        Me.cboGroupField.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboGroupField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroupField.ColumnNum = 1
        Me.cboGroupField.ColumnWidth = "121"
        Me.cboGroupField.DisplayMember = "Text"
        Me.cboGroupField.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboGroupField.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboGroupField.DropDownForeColor = System.Drawing.Color.Black
        Me.cboGroupField.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboGroupField.DropDownWidth = 141
        Me.cboGroupField.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGroupField.GridLineColor = System.Drawing.Color.LightGray
        Me.cboGroupField.GridLineHorizontal = False
        Me.cboGroupField.GridLineVertical = False
        Me.cboGroupField.LimitToList = True
        Me.cboGroupField.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Normal
        Me.cboGroupField.Location = New System.Drawing.Point(190, 17)
        Me.cboGroupField.ManagingFastMouseMoving = True
        Me.cboGroupField.ManagingFastMouseMovingInterval = 30
        Me.cboGroupField.Name = "cboGroupField"
        Me.cboGroupField.Size = New System.Drawing.Size(121, 22)
        Me.cboGroupField.TabIndex = 3
        '
        'lblGroupChange
        '
        Me.lblGroupChange.AutoSize = True
        Me.lblGroupChange.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroupChange.Location = New System.Drawing.Point(4, 47)
        Me.lblGroupChange.Name = "lblGroupChange"
        Me.lblGroupChange.Size = New System.Drawing.Size(83, 13)
        Me.lblGroupChange.TabIndex = 4
        Me.lblGroupChange.Text = "On change of"
        '
        'lblOf
        '
        Me.lblOf.AutoSize = True
        Me.lblOf.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOf.Location = New System.Drawing.Point(170, 23)
        Me.lblOf.Name = "lblOf"
        Me.lblOf.Size = New System.Drawing.Size(18, 13)
        Me.lblOf.TabIndex = 2
        Me.lblOf.Text = "of"
        '
        'lblGroupShow
        '
        Me.lblGroupShow.AutoSize = True
        Me.lblGroupShow.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroupShow.Location = New System.Drawing.Point(5, 22)
        Me.lblGroupShow.Name = "lblGroupShow"
        Me.lblGroupShow.Size = New System.Drawing.Size(60, 13)
        Me.lblGroupShow.TabIndex = 0
        Me.lblGroupShow.Text = "Show the"
        '
        'chkGroupData
        '
        Me.chkGroupData.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkGroupData.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGroupData.ForeColor = System.Drawing.Color.MidnightBlue
        Me.chkGroupData.Location = New System.Drawing.Point(16, 72)
        Me.chkGroupData.Name = "chkGroupData"
        Me.chkGroupData.Size = New System.Drawing.Size(132, 17)
        Me.chkGroupData.TabIndex = 2
        Me.chkGroupData.Text = "Summarize results"
        '
        'chkMerge
        '
        Me.chkMerge.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMerge.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMerge.ForeColor = System.Drawing.Color.MidnightBlue
        Me.chkMerge.Location = New System.Drawing.Point(16, 42)
        Me.chkMerge.Name = "chkMerge"
        Me.chkMerge.Size = New System.Drawing.Size(180, 23)
        Me.chkMerge.TabIndex = 1
        Me.chkMerge.Text = "Merge cells"
        '
        'chkFreeze
        '
        Me.chkFreeze.BackColor = System.Drawing.SystemColors.Control
        Me.chkFreeze.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeze.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFreeze.ForeColor = System.Drawing.Color.MidnightBlue
        Me.chkFreeze.Location = New System.Drawing.Point(16, 12)
        Me.chkFreeze.Name = "chkFreeze"
        Me.chkFreeze.Size = New System.Drawing.Size(222, 26)
        Me.chkFreeze.TabIndex = 0
        Me.chkFreeze.Text = "Freeze results"
        Me.chkFreeze.UseVisualStyleBackColor = False
        '
        'frmSearch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(716, 482)
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSearch"
        Me.Text = "Search database"
        Me.tpgChart.ResumeLayout(False)
        CType(Me.chartResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpChart.ResumeLayout(False)
        Me.grpChart.PerformLayout()
        CType(Me.flexSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpgSelect.ResumeLayout(False)
        Me.splSelect.Panel1.ResumeLayout(False)
        Me.splSelect.Panel1.PerformLayout()
        Me.splSelect.Panel2.ResumeLayout(False)
        Me.splSelect.ResumeLayout(False)
        Me.tsSearch.ResumeLayout(False)
        Me.tsSearch.PerformLayout()
        Me.tabSearch.ResumeLayout(False)
        Me.tpgResults.ResumeLayout(False)
        CType(Me.flexResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgSave.ResumeLayout(False)
        Me.grpPrint.ResumeLayout(False)
        Me.grpExport.ResumeLayout(False)
        Me.grpSave.ResumeLayout(False)
        Me.grpSave.PerformLayout()
        Me.tpgOptions.ResumeLayout(False)
        Me.tpgOptions.PerformLayout()
        Me.grpGroupData.ResumeLayout(False)
        Me.grpGroupData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
