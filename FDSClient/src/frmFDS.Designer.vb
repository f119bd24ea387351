<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFDS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFDS))
        Me.frameFilter = New System.Windows.Forms.GroupBox
        Me.cboFilter = New RentaRio.FlatComboBox
        Me.btnExit = New RentaRio.FlatButton
        Me.frameGrower = New System.Windows.Forms.GroupBox
        Me.cboGrower = New RentaRio.FlatComboBox
        Me.frameWeekNo = New System.Windows.Forms.GroupBox
        Me.btnSelectWeek = New RentaRio.FlatButton
        Me.dtpWeekStart = New System.Windows.Forms.DateTimePicker
        Me.Tabsheet = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.flexFDS1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.flexFDS2 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.flexFDS3 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.flexFDS4 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.flexFDS5 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.flexFDS6 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.flexFDS7 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.flexFDS8 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.StatusLabelApplication = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabelServer = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabelVersion = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusMachine = New System.Windows.Forms.ToolStripStatusLabel
        Me.btnSave = New RentaRio.FlatButton
        Me.flexSummary = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.frameCrop = New System.Windows.Forms.GroupBox
        Me.cboCrop = New RentaRio.FlatComboBox
        Me.frameFDSNo = New System.Windows.Forms.GroupBox
        Me.txtFDSNo = New System.Windows.Forms.TextBox
        Me.frameFilter.SuspendLayout()
        Me.frameGrower.SuspendLayout()
        Me.frameWeekNo.SuspendLayout()
        Me.Tabsheet.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.flexFDS1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.flexFDS2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.flexFDS3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.flexFDS4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.flexFDS5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.flexFDS6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        CType(Me.flexFDS7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        CType(Me.flexFDS8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameCrop.SuspendLayout()
        Me.frameFDSNo.SuspendLayout()
        Me.SuspendLayout()
        '
        'frameFilter
        '
        Me.frameFilter.Controls.Add(Me.cboFilter)
        Me.frameFilter.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameFilter.Location = New System.Drawing.Point(6, 0)
        Me.frameFilter.Name = "frameFilter"
        Me.frameFilter.Size = New System.Drawing.Size(167, 67)
        Me.frameFilter.TabIndex = 0
        Me.frameFilter.TabStop = False
        Me.frameFilter.Tag = "1"
        Me.frameFilter.Text = "Filter1:"
        '
        'cboFilter
        '
        Me.cboFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFilter.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat_3D
        Me.cboFilter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFilter.ColumnNum = 1
        Me.cboFilter.ColumnWidth = "121"
        Me.cboFilter.DisplayMember = "Text"
        Me.cboFilter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFilter.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboFilter.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboFilter.DropDownForeColor = System.Drawing.Color.Black
        Me.cboFilter.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.Simple
        Me.cboFilter.DropDownWidth = 141
        Me.cboFilter.GridLineColor = System.Drawing.Color.LightGray
        Me.cboFilter.GridLineHorizontal = False
        Me.cboFilter.GridLineVertical = False
        Me.cboFilter.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cboFilter.HighlightBorderOnMouseEvents = True
        Me.cboFilter.LimitToList = True
        Me.cboFilter.LoadingType = RentaRio.FlatComboBox.ComboDataSource.User
        Me.cboFilter.Location = New System.Drawing.Point(3, 31)
        Me.cboFilter.ManagingFastMouseMoving = True
        Me.cboFilter.ManagingFastMouseMovingInterval = 30
        Me.cboFilter.Name = "cboFilter"
        Me.cboFilter.NormalBorderColor = System.Drawing.Color.Black
        Me.cboFilter.Size = New System.Drawing.Size(161, 31)
        Me.cboFilter.TabIndex = 0
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BorderColor = System.Drawing.SystemColors.Control
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnExit.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.Red
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.Location = New System.Drawing.Point(880, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(124, 40)
        Me.btnExit.TabIndex = 4
        Me.btnExit.TabStop = False
        Me.btnExit.Text = "Close1"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frameGrower
        '
        Me.frameGrower.Controls.Add(Me.cboGrower)
        Me.frameGrower.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameGrower.Location = New System.Drawing.Point(179, 0)
        Me.frameGrower.Name = "frameGrower"
        Me.frameGrower.Size = New System.Drawing.Size(261, 67)
        Me.frameGrower.TabIndex = 1
        Me.frameGrower.TabStop = False
        Me.frameGrower.Tag = "2"
        Me.frameGrower.Text = "Grower ref1:"
        '
        'cboGrower
        '
        Me.cboGrower.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGrower.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat_3D
        Me.cboGrower.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGrower.ColumnNum = 1
        Me.cboGrower.ColumnWidth = "121"
        Me.cboGrower.DisplayMember = "Text"
        Me.cboGrower.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboGrower.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboGrower.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboGrower.DropDownForeColor = System.Drawing.Color.Black
        Me.cboGrower.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.Simple
        Me.cboGrower.DropDownWidth = 141
        Me.cboGrower.GridLineColor = System.Drawing.Color.LightGray
        Me.cboGrower.GridLineHorizontal = False
        Me.cboGrower.GridLineVertical = False
        Me.cboGrower.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cboGrower.HighlightBorderOnMouseEvents = True
        Me.cboGrower.LimitToList = True
        Me.cboGrower.LoadingType = RentaRio.FlatComboBox.ComboDataSource.User
        Me.cboGrower.Location = New System.Drawing.Point(3, 31)
        Me.cboGrower.ManagingFastMouseMoving = True
        Me.cboGrower.ManagingFastMouseMovingInterval = 30
        Me.cboGrower.Name = "cboGrower"
        Me.cboGrower.NormalBorderColor = System.Drawing.Color.Black
        Me.cboGrower.Size = New System.Drawing.Size(255, 31)
        Me.cboGrower.TabIndex = 0
        '
        'frameWeekNo
        '
        Me.frameWeekNo.Controls.Add(Me.btnSelectWeek)
        Me.frameWeekNo.Controls.Add(Me.dtpWeekStart)
        Me.frameWeekNo.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameWeekNo.Location = New System.Drawing.Point(6, 73)
        Me.frameWeekNo.Name = "frameWeekNo"
        Me.frameWeekNo.Size = New System.Drawing.Size(291, 65)
        Me.frameWeekNo.TabIndex = 2
        Me.frameWeekNo.TabStop = False
        Me.frameWeekNo.Tag = "11"
        Me.frameWeekNo.Text = "Week no1:"
        '
        'btnSelectWeek
        '
        Me.btnSelectWeek.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectWeek.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSelectWeek.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSelectWeek.Enabled = False
        Me.btnSelectWeek.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectWeek.ForeColor = System.Drawing.Color.Green
        Me.btnSelectWeek.Location = New System.Drawing.Point(225, 31)
        Me.btnSelectWeek.Name = "btnSelectWeek"
        Me.btnSelectWeek.Size = New System.Drawing.Size(60, 27)
        Me.btnSelectWeek.TabIndex = 6
        Me.btnSelectWeek.TabStop = False
        Me.btnSelectWeek.Text = "GO"
        Me.btnSelectWeek.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpWeekStart
        '
        Me.dtpWeekStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpWeekStart.CalendarFont = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpWeekStart.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpWeekStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpWeekStart.Location = New System.Drawing.Point(4, 31)
        Me.dtpWeekStart.Margin = New System.Windows.Forms.Padding(1)
        Me.dtpWeekStart.Name = "dtpWeekStart"
        Me.dtpWeekStart.Size = New System.Drawing.Size(217, 27)
        Me.dtpWeekStart.TabIndex = 0
        Me.dtpWeekStart.Value = New Date(2007, 2, 22, 0, 0, 0, 0)
        '
        'Tabsheet
        '
        Me.Tabsheet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tabsheet.Controls.Add(Me.TabPage1)
        Me.Tabsheet.Controls.Add(Me.TabPage2)
        Me.Tabsheet.Controls.Add(Me.TabPage3)
        Me.Tabsheet.Controls.Add(Me.TabPage4)
        Me.Tabsheet.Controls.Add(Me.TabPage5)
        Me.Tabsheet.Controls.Add(Me.TabPage6)
        Me.Tabsheet.Controls.Add(Me.TabPage7)
        Me.Tabsheet.Controls.Add(Me.TabPage8)
        Me.Tabsheet.Enabled = False
        Me.Tabsheet.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tabsheet.Location = New System.Drawing.Point(6, 144)
        Me.Tabsheet.Multiline = True
        Me.Tabsheet.Name = "Tabsheet"
        Me.Tabsheet.SelectedIndex = 0
        Me.Tabsheet.Size = New System.Drawing.Size(998, 440)
        Me.Tabsheet.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.flexFDS1)
        Me.TabPage1.ForeColor = System.Drawing.Color.Maroon
        Me.TabPage1.Location = New System.Drawing.Point(4, 32)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(990, 404)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "3"
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'flexFDS1
        '
        Me.flexFDS1.AllowAddNew = True
        Me.flexFDS1.AllowDelete = True
        Me.flexFDS1.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDS1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDS1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDS1.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDS1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDS1.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDS1.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS1.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS1.Location = New System.Drawing.Point(3, 3)
        Me.flexFDS1.Name = "flexFDS1"
        Me.flexFDS1.Rows.Count = 0
        Me.flexFDS1.Rows.DefaultSize = 27
        Me.flexFDS1.Rows.Fixed = 0
        Me.flexFDS1.Size = New System.Drawing.Size(984, 398)
        Me.flexFDS1.StyleInfo = resources.GetString("flexFDS1.StyleInfo")
        Me.flexFDS1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.flexFDS2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 32)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(990, 314)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "4"
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'flexFDS2
        '
        Me.flexFDS2.AllowAddNew = True
        Me.flexFDS2.AllowDelete = True
        Me.flexFDS2.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDS2.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDS2.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDS2.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDS2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDS2.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDS2.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS2.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS2.Location = New System.Drawing.Point(3, 3)
        Me.flexFDS2.Name = "flexFDS2"
        Me.flexFDS2.Rows.Count = 0
        Me.flexFDS2.Rows.DefaultSize = 27
        Me.flexFDS2.Rows.Fixed = 0
        Me.flexFDS2.Size = New System.Drawing.Size(984, 308)
        Me.flexFDS2.StyleInfo = resources.GetString("flexFDS2.StyleInfo")
        Me.flexFDS2.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.flexFDS3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 32)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(990, 314)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Tag = "5"
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'flexFDS3
        '
        Me.flexFDS3.AllowAddNew = True
        Me.flexFDS3.AllowDelete = True
        Me.flexFDS3.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDS3.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDS3.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDS3.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDS3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDS3.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDS3.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS3.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS3.Location = New System.Drawing.Point(3, 3)
        Me.flexFDS3.Name = "flexFDS3"
        Me.flexFDS3.Rows.Count = 0
        Me.flexFDS3.Rows.DefaultSize = 27
        Me.flexFDS3.Rows.Fixed = 0
        Me.flexFDS3.Size = New System.Drawing.Size(984, 308)
        Me.flexFDS3.StyleInfo = resources.GetString("flexFDS3.StyleInfo")
        Me.flexFDS3.TabIndex = 2
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.flexFDS4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 32)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(990, 314)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Tag = "6"
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'flexFDS4
        '
        Me.flexFDS4.AllowAddNew = True
        Me.flexFDS4.AllowDelete = True
        Me.flexFDS4.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDS4.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDS4.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDS4.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDS4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDS4.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDS4.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS4.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS4.Location = New System.Drawing.Point(3, 3)
        Me.flexFDS4.Name = "flexFDS4"
        Me.flexFDS4.Rows.Count = 0
        Me.flexFDS4.Rows.DefaultSize = 27
        Me.flexFDS4.Rows.Fixed = 0
        Me.flexFDS4.Size = New System.Drawing.Size(984, 308)
        Me.flexFDS4.StyleInfo = resources.GetString("flexFDS4.StyleInfo")
        Me.flexFDS4.TabIndex = 1
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.flexFDS5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 32)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(990, 314)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Tag = "7"
        Me.TabPage5.Text = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'flexFDS5
        '
        Me.flexFDS5.AllowAddNew = True
        Me.flexFDS5.AllowDelete = True
        Me.flexFDS5.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDS5.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDS5.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDS5.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDS5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDS5.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDS5.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS5.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS5.Location = New System.Drawing.Point(3, 3)
        Me.flexFDS5.Name = "flexFDS5"
        Me.flexFDS5.Rows.Count = 0
        Me.flexFDS5.Rows.DefaultSize = 27
        Me.flexFDS5.Rows.Fixed = 0
        Me.flexFDS5.Size = New System.Drawing.Size(984, 308)
        Me.flexFDS5.StyleInfo = resources.GetString("flexFDS5.StyleInfo")
        Me.flexFDS5.TabIndex = 1
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.flexFDS6)
        Me.TabPage6.Location = New System.Drawing.Point(4, 32)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(990, 314)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Tag = "8"
        Me.TabPage6.Text = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'flexFDS6
        '
        Me.flexFDS6.AllowAddNew = True
        Me.flexFDS6.AllowDelete = True
        Me.flexFDS6.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDS6.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDS6.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDS6.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDS6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDS6.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDS6.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS6.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS6.Location = New System.Drawing.Point(3, 3)
        Me.flexFDS6.Name = "flexFDS6"
        Me.flexFDS6.Rows.Count = 0
        Me.flexFDS6.Rows.DefaultSize = 27
        Me.flexFDS6.Rows.Fixed = 0
        Me.flexFDS6.Size = New System.Drawing.Size(984, 308)
        Me.flexFDS6.StyleInfo = resources.GetString("flexFDS6.StyleInfo")
        Me.flexFDS6.TabIndex = 1
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.flexFDS7)
        Me.TabPage7.Location = New System.Drawing.Point(4, 32)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(990, 314)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Tag = "9"
        Me.TabPage7.Text = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'flexFDS7
        '
        Me.flexFDS7.AllowAddNew = True
        Me.flexFDS7.AllowDelete = True
        Me.flexFDS7.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDS7.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDS7.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDS7.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDS7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDS7.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDS7.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS7.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS7.Location = New System.Drawing.Point(3, 3)
        Me.flexFDS7.Name = "flexFDS7"
        Me.flexFDS7.Rows.Count = 0
        Me.flexFDS7.Rows.DefaultSize = 27
        Me.flexFDS7.Rows.Fixed = 0
        Me.flexFDS7.Size = New System.Drawing.Size(984, 308)
        Me.flexFDS7.StyleInfo = resources.GetString("flexFDS7.StyleInfo")
        Me.flexFDS7.TabIndex = 1
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.flexFDS8)
        Me.TabPage8.Location = New System.Drawing.Point(4, 32)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(990, 314)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Tag = "10"
        Me.TabPage8.Text = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'flexFDS8
        '
        Me.flexFDS8.AllowAddNew = True
        Me.flexFDS8.AllowDelete = True
        Me.flexFDS8.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDS8.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDS8.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDS8.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDS8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDS8.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDS8.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS8.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDS8.Location = New System.Drawing.Point(3, 3)
        Me.flexFDS8.Name = "flexFDS8"
        Me.flexFDS8.Rows.Count = 0
        Me.flexFDS8.Rows.DefaultSize = 27
        Me.flexFDS8.Rows.Fixed = 0
        Me.flexFDS8.Size = New System.Drawing.Size(984, 308)
        Me.flexFDS8.StyleInfo = resources.GetString("flexFDS8.StyleInfo")
        Me.flexFDS8.TabIndex = 1
        '
        'StatusLabelApplication
        '
        Me.StatusLabelApplication.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusLabelApplication.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.StatusLabelApplication.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabelApplication.Name = "StatusLabelApplication"
        Me.StatusLabelApplication.Size = New System.Drawing.Size(592, 17)
        Me.StatusLabelApplication.Spring = True
        Me.StatusLabelApplication.Text = "Application:"
        Me.StatusLabelApplication.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'StatusLabelServer
        '
        Me.StatusLabelServer.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusLabelServer.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.StatusLabelServer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabelServer.Name = "StatusLabelServer"
        Me.StatusLabelServer.Size = New System.Drawing.Size(47, 17)
        Me.StatusLabelServer.Text = "Server:"
        Me.StatusLabelServer.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'StatusLabelVersion
        '
        Me.StatusLabelVersion.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusLabelVersion.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.StatusLabelVersion.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabelVersion.Name = "StatusLabelVersion"
        Me.StatusLabelVersion.Size = New System.Drawing.Size(46, 17)
        Me.StatusLabelVersion.Text = "Version"
        Me.StatusLabelVersion.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'StatusMachine
        '
        Me.StatusMachine.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusMachine.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.StatusMachine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusMachine.Name = "StatusMachine"
        Me.StatusMachine.Size = New System.Drawing.Size(54, 17)
        Me.StatusMachine.Text = "Machine:"
        Me.StatusMachine.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Enabled = False
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(880, 42)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(124, 96)
        Me.btnSave.TabIndex = 5
        Me.btnSave.TabStop = False
        Me.btnSave.Text = "Save1"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'flexSummary
        '
        Me.flexSummary.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexSummary.AllowEditing = False
        Me.flexSummary.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flexSummary.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexSummary.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flexSummary.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexSummary.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexSummary.Location = New System.Drawing.Point(645, 3)
        Me.flexSummary.Name = "flexSummary"
        Me.flexSummary.Rows.Count = 0
        Me.flexSummary.Rows.DefaultSize = 18
        Me.flexSummary.Rows.Fixed = 0
        Me.flexSummary.Size = New System.Drawing.Size(222, 135)
        Me.flexSummary.StyleInfo = resources.GetString("flexSummary.StyleInfo")
        Me.flexSummary.TabIndex = 10
        '
        'frameCrop
        '
        Me.frameCrop.Controls.Add(Me.cboCrop)
        Me.frameCrop.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameCrop.Location = New System.Drawing.Point(446, 0)
        Me.frameCrop.Name = "frameCrop"
        Me.frameCrop.Size = New System.Drawing.Size(193, 67)
        Me.frameCrop.TabIndex = 11
        Me.frameCrop.TabStop = False
        Me.frameCrop.Tag = "1"
        Me.frameCrop.Text = "Crop1:"
        '
        'cboCrop
        '
        Me.cboCrop.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCrop.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat_3D
        Me.cboCrop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCrop.ColumnNum = 1
        Me.cboCrop.ColumnWidth = "121"
        Me.cboCrop.DisplayMember = "Text"
        Me.cboCrop.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrop.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboCrop.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboCrop.DropDownForeColor = System.Drawing.Color.Black
        Me.cboCrop.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.Simple
        Me.cboCrop.DropDownWidth = 141
        Me.cboCrop.GridLineColor = System.Drawing.Color.LightGray
        Me.cboCrop.GridLineHorizontal = False
        Me.cboCrop.GridLineVertical = False
        Me.cboCrop.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cboCrop.HighlightBorderOnMouseEvents = True
        Me.cboCrop.LimitToList = True
        Me.cboCrop.LoadingType = RentaRio.FlatComboBox.ComboDataSource.User
        Me.cboCrop.Location = New System.Drawing.Point(3, 31)
        Me.cboCrop.ManagingFastMouseMoving = True
        Me.cboCrop.ManagingFastMouseMovingInterval = 30
        Me.cboCrop.Name = "cboCrop"
        Me.cboCrop.NormalBorderColor = System.Drawing.Color.Black
        Me.cboCrop.Size = New System.Drawing.Size(187, 31)
        Me.cboCrop.TabIndex = 0
        '
        'frameFDSNo
        '
        Me.frameFDSNo.Controls.Add(Me.txtFDSNo)
        Me.frameFDSNo.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameFDSNo.Location = New System.Drawing.Point(303, 73)
        Me.frameFDSNo.Name = "frameFDSNo"
        Me.frameFDSNo.Size = New System.Drawing.Size(336, 65)
        Me.frameFDSNo.TabIndex = 12
        Me.frameFDSNo.TabStop = False
        Me.frameFDSNo.Text = "FDS Number:"
        '
        'txtFDSNo
        '
        Me.txtFDSNo.Location = New System.Drawing.Point(6, 27)
        Me.txtFDSNo.Name = "txtFDSNo"
        Me.txtFDSNo.Size = New System.Drawing.Size(324, 31)
        Me.txtFDSNo.TabIndex = 8
        '
        'frmFDS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1007, 586)
        Me.ControlBox = False
        Me.Controls.Add(Me.frameFDSNo)
        Me.Controls.Add(Me.frameCrop)
        Me.Controls.Add(Me.flexSummary)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Tabsheet)
        Me.Controls.Add(Me.frameWeekNo)
        Me.Controls.Add(Me.frameGrower)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.frameFilter)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmFDS"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Field Data Sheet Entry"
        Me.frameFilter.ResumeLayout(False)
        Me.frameGrower.ResumeLayout(False)
        Me.frameWeekNo.ResumeLayout(False)
        Me.Tabsheet.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.flexFDS1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.flexFDS2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.flexFDS3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.flexFDS4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.flexFDS5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        CType(Me.flexFDS6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        CType(Me.flexFDS7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        CType(Me.flexFDS8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameCrop.ResumeLayout(False)
        Me.frameFDSNo.ResumeLayout(False)
        Me.frameFDSNo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents frameFilter As System.Windows.Forms.GroupBox
    Friend WithEvents cboFilter As RentaRio.FlatComboBox
    Friend WithEvents btnExit As RentaRio.FlatButton
    Friend WithEvents frameGrower As System.Windows.Forms.GroupBox
    Friend WithEvents cboGrower As RentaRio.FlatComboBox
    Friend WithEvents frameWeekNo As System.Windows.Forms.GroupBox
    Friend WithEvents Tabsheet As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDS1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDS4 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDS5 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDS6 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDS7 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDS8 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents StatusLabelApplication As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelServer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusMachine As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents flexFDS2 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flexFDS3 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnSave As RentaRio.FlatButton
    Friend WithEvents flexSummary As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents dtpWeekStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSelectWeek As RentaRio.FlatButton
    Friend WithEvents frameCrop As System.Windows.Forms.GroupBox
    Friend WithEvents cboCrop As RentaRio.FlatComboBox
    Friend WithEvents frameFDSNo As System.Windows.Forms.GroupBox
    Friend WithEvents txtFDSNo As System.Windows.Forms.TextBox
End Class
