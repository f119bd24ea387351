<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewApps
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewApps))
        Me.grpSelect = New System.Windows.Forms.GroupBox
        Me.cboSeason = New RentaRio.FlatComboBox
        Me.lblSeason = New System.Windows.Forms.Label
        Me.cboCrop = New RentaRio.FlatComboBox
        Me.lblCrop = New System.Windows.Forms.Label
        Me.btnClose = New RentaRio.FlatButton
        Me.cboField = New RentaRio.FlatComboBox
        Me.lblField = New System.Windows.Forms.Label
        Me.splApps = New System.Windows.Forms.SplitContainer
        Me.flexCrops = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tbcApps = New System.Windows.Forms.TabControl
        Me.tabPlanting = New System.Windows.Forms.TabPage
        Me.flexPlanting = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabAgchem = New System.Windows.Forms.TabPage
        Me.flexAgchem = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabFert = New System.Windows.Forms.TabPage
        Me.flexFert = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabFieldWork = New System.Windows.Forms.TabPage
        Me.flexFieldWork = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabIrrigation = New System.Windows.Forms.TabPage
        Me.flexIrrigation = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabMisc = New System.Windows.Forms.TabPage
        Me.flexMisc = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabInspections = New System.Windows.Forms.TabPage
        Me.flexInspections = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabHarvest = New System.Windows.Forms.TabPage
        Me.flexHarvest = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabAgchemPlans = New System.Windows.Forms.TabPage
        Me.flexAgchemPlans = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.grpSelect.SuspendLayout()
        Me.splApps.Panel1.SuspendLayout()
        Me.splApps.Panel2.SuspendLayout()
        Me.splApps.SuspendLayout()
        CType(Me.flexCrops, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbcApps.SuspendLayout()
        Me.tabPlanting.SuspendLayout()
        CType(Me.flexPlanting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAgchem.SuspendLayout()
        CType(Me.flexAgchem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFert.SuspendLayout()
        CType(Me.flexFert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFieldWork.SuspendLayout()
        CType(Me.flexFieldWork, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabIrrigation.SuspendLayout()
        CType(Me.flexIrrigation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMisc.SuspendLayout()
        CType(Me.flexMisc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabInspections.SuspendLayout()
        CType(Me.flexInspections, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHarvest.SuspendLayout()
        CType(Me.flexHarvest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAgchemPlans.SuspendLayout()
        CType(Me.flexAgchemPlans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpSelect
        '
        Me.grpSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSelect.Controls.Add(Me.cboSeason)
        Me.grpSelect.Controls.Add(Me.lblSeason)
        Me.grpSelect.Controls.Add(Me.cboCrop)
        Me.grpSelect.Controls.Add(Me.lblCrop)
        Me.grpSelect.Controls.Add(Me.btnClose)
        Me.grpSelect.Controls.Add(Me.cboField)
        Me.grpSelect.Controls.Add(Me.lblField)
        Me.grpSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSelect.Location = New System.Drawing.Point(3, 2)
        Me.grpSelect.Name = "grpSelect"
        Me.grpSelect.Size = New System.Drawing.Size(740, 95)
        Me.grpSelect.TabIndex = 1
        Me.grpSelect.TabStop = False
        '
        'cboSeason
        '
        Me.cboSeason.BackColor = System.Drawing.SystemColors.Info
        Me.cboSeason.BorderStyle = RentaRio.FlatComboBox.BorderType.Sunken
        Me.cboSeason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSeason.ColumnNum = 1
        Me.cboSeason.ColumnWidth = "121"
        Me.cboSeason.DisplayMember = "Text"
        Me.cboSeason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSeason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboSeason.DropDownForeColor = System.Drawing.Color.Black
        Me.cboSeason.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboSeason.DropDownWidth = 141
        Me.cboSeason.GridLineColor = System.Drawing.Color.LightGray
        Me.cboSeason.GridLineHorizontal = False
        Me.cboSeason.GridLineVertical = False
        Me.cboSeason.LimitToList = False
        Me.cboSeason.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Manual
        Me.cboSeason.Location = New System.Drawing.Point(90, 68)
        Me.cboSeason.ManagingFastMouseMoving = True
        Me.cboSeason.ManagingFastMouseMovingInterval = 30
        Me.cboSeason.Name = "cboSeason"
        Me.cboSeason.Size = New System.Drawing.Size(289, 22)
        Me.cboSeason.TabIndex = 10
        '
        'lblSeason
        '
        Me.lblSeason.AutoSize = True
        Me.lblSeason.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSeason.Location = New System.Drawing.Point(6, 73)
        Me.lblSeason.Name = "lblSeason"
        Me.lblSeason.Size = New System.Drawing.Size(86, 13)
        Me.lblSeason.TabIndex = 9
        Me.lblSeason.Text = "Select season"
        '
        'cboCrop
        '
        Me.cboCrop.BackColor = System.Drawing.SystemColors.Info
        Me.cboCrop.BorderStyle = RentaRio.FlatComboBox.BorderType.Sunken
        Me.cboCrop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCrop.ColumnNum = 1
        Me.cboCrop.ColumnWidth = "121"
        Me.cboCrop.DisplayMember = "Text"
        Me.cboCrop.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrop.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboCrop.DropDownForeColor = System.Drawing.Color.Black
        Me.cboCrop.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboCrop.DropDownWidth = 141
        Me.cboCrop.GridLineColor = System.Drawing.Color.LightGray
        Me.cboCrop.GridLineHorizontal = False
        Me.cboCrop.GridLineVertical = False
        Me.cboCrop.LimitToList = False
        Me.cboCrop.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Manual
        Me.cboCrop.Location = New System.Drawing.Point(90, 40)
        Me.cboCrop.ManagingFastMouseMoving = True
        Me.cboCrop.ManagingFastMouseMovingInterval = 30
        Me.cboCrop.Name = "cboCrop"
        Me.cboCrop.Size = New System.Drawing.Size(289, 22)
        Me.cboCrop.TabIndex = 8
        '
        'lblCrop
        '
        Me.lblCrop.AutoSize = True
        Me.lblCrop.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCrop.Location = New System.Drawing.Point(21, 44)
        Me.lblCrop.Name = "lblCrop"
        Me.lblCrop.Size = New System.Drawing.Size(71, 13)
        Me.lblCrop.TabIndex = 7
        Me.lblCrop.Text = "Select crop"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(613, 12)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(121, 32)
        Me.btnClose.TabIndex = 6
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboField
        '
        Me.cboField.BackColor = System.Drawing.SystemColors.Info
        Me.cboField.BorderStyle = RentaRio.FlatComboBox.BorderType.Sunken
        Me.cboField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboField.ColumnNum = 1
        Me.cboField.ColumnWidth = "121"
        Me.cboField.DisplayMember = "Text"
        Me.cboField.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboField.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboField.DropDownForeColor = System.Drawing.Color.Black
        Me.cboField.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboField.DropDownWidth = 141
        Me.cboField.GridLineColor = System.Drawing.Color.LightGray
        Me.cboField.GridLineHorizontal = False
        Me.cboField.GridLineVertical = False
        Me.cboField.LimitToList = False
        Me.cboField.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Manual
        Me.cboField.Location = New System.Drawing.Point(90, 12)
        Me.cboField.ManagingFastMouseMoving = True
        Me.cboField.ManagingFastMouseMovingInterval = 30
        Me.cboField.Name = "cboField"
        Me.cboField.Size = New System.Drawing.Size(289, 22)
        Me.cboField.TabIndex = 1
        '
        'lblField
        '
        Me.lblField.AutoSize = True
        Me.lblField.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblField.Location = New System.Drawing.Point(22, 16)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(70, 13)
        Me.lblField.TabIndex = 0
        Me.lblField.Text = "Select field"
        '
        'splApps
        '
        Me.splApps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splApps.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.splApps.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.splApps.Location = New System.Drawing.Point(3, 98)
        Me.splApps.Name = "splApps"
        Me.splApps.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splApps.Panel1
        '
        Me.splApps.Panel1.Controls.Add(Me.flexCrops)
        '
        'splApps.Panel2
        '
        Me.splApps.Panel2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.splApps.Panel2.Controls.Add(Me.tbcApps)
        Me.splApps.Size = New System.Drawing.Size(740, 391)
        Me.splApps.SplitterDistance = 140
        Me.splApps.SplitterWidth = 6
        Me.splApps.TabIndex = 2
        '
        'flexCrops
        '
        Me.flexCrops.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexCrops.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexCrops.Cursor = System.Windows.Forms.Cursors.Default
        Me.flexCrops.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexCrops.Location = New System.Drawing.Point(0, 0)
        Me.flexCrops.Name = "flexCrops"
        Me.flexCrops.Rows.Count = 0
        Me.flexCrops.Rows.DefaultSize = 18
        Me.flexCrops.Rows.Fixed = 0
        Me.flexCrops.Size = New System.Drawing.Size(738, 138)
        Me.flexCrops.StyleInfo = resources.GetString("flexCrops.StyleInfo")
        Me.flexCrops.TabIndex = 2
        '
        'tbcApps
        '
        Me.tbcApps.Controls.Add(Me.tabPlanting)
        Me.tbcApps.Controls.Add(Me.tabAgchem)
        Me.tbcApps.Controls.Add(Me.tabAgchemPlans)
        Me.tbcApps.Controls.Add(Me.tabFert)
        Me.tbcApps.Controls.Add(Me.tabFieldWork)
        Me.tbcApps.Controls.Add(Me.tabIrrigation)
        Me.tbcApps.Controls.Add(Me.tabMisc)
        Me.tbcApps.Controls.Add(Me.tabInspections)
        Me.tbcApps.Controls.Add(Me.tabHarvest)
        Me.tbcApps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcApps.Location = New System.Drawing.Point(0, 0)
        Me.tbcApps.Name = "tbcApps"
        Me.tbcApps.SelectedIndex = 0
        Me.tbcApps.Size = New System.Drawing.Size(738, 243)
        Me.tbcApps.TabIndex = 3
        '
        'tabPlanting
        '
        Me.tabPlanting.Controls.Add(Me.flexPlanting)
        Me.tabPlanting.Location = New System.Drawing.Point(4, 22)
        Me.tabPlanting.Name = "tabPlanting"
        Me.tabPlanting.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPlanting.Size = New System.Drawing.Size(730, 217)
        Me.tabPlanting.TabIndex = 2
        Me.tabPlanting.Text = "Planting"
        Me.tabPlanting.UseVisualStyleBackColor = True
        '
        'flexPlanting
        '
        Me.flexPlanting.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexPlanting.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexPlanting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexPlanting.Location = New System.Drawing.Point(3, 3)
        Me.flexPlanting.Name = "flexPlanting"
        Me.flexPlanting.Rows.Count = 0
        Me.flexPlanting.Rows.DefaultSize = 18
        Me.flexPlanting.Rows.Fixed = 0
        Me.flexPlanting.Size = New System.Drawing.Size(724, 211)
        Me.flexPlanting.StyleInfo = resources.GetString("flexPlanting.StyleInfo")
        Me.flexPlanting.TabIndex = 3
        '
        'tabAgchem
        '
        Me.tabAgchem.Controls.Add(Me.flexAgchem)
        Me.tabAgchem.Location = New System.Drawing.Point(4, 22)
        Me.tabAgchem.Name = "tabAgchem"
        Me.tabAgchem.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAgchem.Size = New System.Drawing.Size(730, 217)
        Me.tabAgchem.TabIndex = 0
        Me.tabAgchem.Text = "Agchem applications"
        Me.tabAgchem.UseVisualStyleBackColor = True
        '
        'flexAgchem
        '
        Me.flexAgchem.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexAgchem.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexAgchem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexAgchem.Location = New System.Drawing.Point(3, 3)
        Me.flexAgchem.Name = "flexAgchem"
        Me.flexAgchem.Rows.Count = 0
        Me.flexAgchem.Rows.DefaultSize = 18
        Me.flexAgchem.Rows.Fixed = 0
        Me.flexAgchem.Size = New System.Drawing.Size(724, 211)
        Me.flexAgchem.StyleInfo = resources.GetString("flexAgchem.StyleInfo")
        Me.flexAgchem.TabIndex = 2
        '
        'tabFert
        '
        Me.tabFert.Controls.Add(Me.flexFert)
        Me.tabFert.Location = New System.Drawing.Point(4, 22)
        Me.tabFert.Name = "tabFert"
        Me.tabFert.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFert.Size = New System.Drawing.Size(730, 217)
        Me.tabFert.TabIndex = 1
        Me.tabFert.Text = "Fertiliser applications"
        Me.tabFert.UseVisualStyleBackColor = True
        '
        'flexFert
        '
        Me.flexFert.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexFert.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexFert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFert.Location = New System.Drawing.Point(3, 3)
        Me.flexFert.Name = "flexFert"
        Me.flexFert.Rows.Count = 0
        Me.flexFert.Rows.DefaultSize = 18
        Me.flexFert.Rows.Fixed = 0
        Me.flexFert.Size = New System.Drawing.Size(724, 211)
        Me.flexFert.StyleInfo = resources.GetString("flexFert.StyleInfo")
        Me.flexFert.TabIndex = 3
        '
        'tabFieldWork
        '
        Me.tabFieldWork.Controls.Add(Me.flexFieldWork)
        Me.tabFieldWork.Location = New System.Drawing.Point(4, 22)
        Me.tabFieldWork.Name = "tabFieldWork"
        Me.tabFieldWork.Size = New System.Drawing.Size(730, 217)
        Me.tabFieldWork.TabIndex = 3
        Me.tabFieldWork.Text = "Field Work"
        Me.tabFieldWork.UseVisualStyleBackColor = True
        '
        'flexFieldWork
        '
        Me.flexFieldWork.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexFieldWork.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexFieldWork.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFieldWork.Location = New System.Drawing.Point(0, 0)
        Me.flexFieldWork.Name = "flexFieldWork"
        Me.flexFieldWork.Rows.Count = 0
        Me.flexFieldWork.Rows.DefaultSize = 18
        Me.flexFieldWork.Rows.Fixed = 0
        Me.flexFieldWork.Size = New System.Drawing.Size(730, 217)
        Me.flexFieldWork.StyleInfo = resources.GetString("flexFieldWork.StyleInfo")
        Me.flexFieldWork.TabIndex = 4
        '
        'tabIrrigation
        '
        Me.tabIrrigation.Controls.Add(Me.flexIrrigation)
        Me.tabIrrigation.Location = New System.Drawing.Point(4, 22)
        Me.tabIrrigation.Name = "tabIrrigation"
        Me.tabIrrigation.Size = New System.Drawing.Size(730, 217)
        Me.tabIrrigation.TabIndex = 6
        Me.tabIrrigation.Text = "Irrigation"
        Me.tabIrrigation.UseVisualStyleBackColor = True
        '
        'flexIrrigation
        '
        Me.flexIrrigation.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexIrrigation.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexIrrigation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexIrrigation.Location = New System.Drawing.Point(0, 0)
        Me.flexIrrigation.Name = "flexIrrigation"
        Me.flexIrrigation.Rows.Count = 0
        Me.flexIrrigation.Rows.DefaultSize = 18
        Me.flexIrrigation.Rows.Fixed = 0
        Me.flexIrrigation.Size = New System.Drawing.Size(730, 217)
        Me.flexIrrigation.StyleInfo = resources.GetString("flexIrrigation.StyleInfo")
        Me.flexIrrigation.TabIndex = 6
        '
        'tabMisc
        '
        Me.tabMisc.Controls.Add(Me.flexMisc)
        Me.tabMisc.Location = New System.Drawing.Point(4, 22)
        Me.tabMisc.Name = "tabMisc"
        Me.tabMisc.Size = New System.Drawing.Size(730, 217)
        Me.tabMisc.TabIndex = 4
        Me.tabMisc.Text = "Misc applications"
        Me.tabMisc.UseVisualStyleBackColor = True
        '
        'flexMisc
        '
        Me.flexMisc.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexMisc.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexMisc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexMisc.Location = New System.Drawing.Point(0, 0)
        Me.flexMisc.Name = "flexMisc"
        Me.flexMisc.Rows.Count = 0
        Me.flexMisc.Rows.DefaultSize = 18
        Me.flexMisc.Rows.Fixed = 0
        Me.flexMisc.Size = New System.Drawing.Size(730, 217)
        Me.flexMisc.StyleInfo = resources.GetString("flexMisc.StyleInfo")
        Me.flexMisc.TabIndex = 5
        '
        'tabInspections
        '
        Me.tabInspections.Controls.Add(Me.flexInspections)
        Me.tabInspections.Location = New System.Drawing.Point(4, 22)
        Me.tabInspections.Name = "tabInspections"
        Me.tabInspections.Padding = New System.Windows.Forms.Padding(3)
        Me.tabInspections.Size = New System.Drawing.Size(730, 217)
        Me.tabInspections.TabIndex = 7
        Me.tabInspections.Text = "Inspections"
        Me.tabInspections.UseVisualStyleBackColor = True
        '
        'flexInspections
        '
        Me.flexInspections.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexInspections.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexInspections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexInspections.Location = New System.Drawing.Point(3, 3)
        Me.flexInspections.Name = "flexInspections"
        Me.flexInspections.Rows.Count = 0
        Me.flexInspections.Rows.DefaultSize = 18
        Me.flexInspections.Rows.Fixed = 0
        Me.flexInspections.Size = New System.Drawing.Size(724, 211)
        Me.flexInspections.StyleInfo = resources.GetString("flexInspections.StyleInfo")
        Me.flexInspections.TabIndex = 6
        '
        'tabHarvest
        '
        Me.tabHarvest.Controls.Add(Me.flexHarvest)
        Me.tabHarvest.Location = New System.Drawing.Point(4, 22)
        Me.tabHarvest.Name = "tabHarvest"
        Me.tabHarvest.Size = New System.Drawing.Size(730, 217)
        Me.tabHarvest.TabIndex = 5
        Me.tabHarvest.Text = "Harvest"
        Me.tabHarvest.UseVisualStyleBackColor = True
        '
        'flexHarvest
        '
        Me.flexHarvest.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexHarvest.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexHarvest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexHarvest.Location = New System.Drawing.Point(0, 0)
        Me.flexHarvest.Name = "flexHarvest"
        Me.flexHarvest.Rows.Count = 0
        Me.flexHarvest.Rows.DefaultSize = 18
        Me.flexHarvest.Rows.Fixed = 0
        Me.flexHarvest.Size = New System.Drawing.Size(730, 217)
        Me.flexHarvest.StyleInfo = resources.GetString("flexHarvest.StyleInfo")
        Me.flexHarvest.TabIndex = 5
        '
        'tabAgchemPlans
        '
        Me.tabAgchemPlans.Controls.Add(Me.flexAgchemPlans)
        Me.tabAgchemPlans.Location = New System.Drawing.Point(4, 22)
        Me.tabAgchemPlans.Name = "tabAgchemPlans"
        Me.tabAgchemPlans.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAgchemPlans.Size = New System.Drawing.Size(730, 217)
        Me.tabAgchemPlans.TabIndex = 8
        Me.tabAgchemPlans.Text = "Agchem plans"
        Me.tabAgchemPlans.UseVisualStyleBackColor = True
        '
        'flexAgchemPlans
        '
        Me.flexAgchemPlans.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexAgchemPlans.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexAgchemPlans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexAgchemPlans.Location = New System.Drawing.Point(3, 3)
        Me.flexAgchemPlans.Name = "flexAgchemPlans"
        Me.flexAgchemPlans.Rows.Count = 0
        Me.flexAgchemPlans.Rows.DefaultSize = 18
        Me.flexAgchemPlans.Rows.Fixed = 0
        Me.flexAgchemPlans.Size = New System.Drawing.Size(724, 211)
        Me.flexAgchemPlans.StyleInfo = resources.GetString("flexAgchemPlans.StyleInfo")
        Me.flexAgchemPlans.TabIndex = 3
        '
        'frmViewApps
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(746, 491)
        Me.Controls.Add(Me.splApps)
        Me.Controls.Add(Me.grpSelect)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmViewApps"
        Me.Text = "View Field History"
        Me.grpSelect.ResumeLayout(False)
        Me.grpSelect.PerformLayout()
        Me.splApps.Panel1.ResumeLayout(False)
        Me.splApps.Panel2.ResumeLayout(False)
        Me.splApps.ResumeLayout(False)
        CType(Me.flexCrops, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbcApps.ResumeLayout(False)
        Me.tabPlanting.ResumeLayout(False)
        CType(Me.flexPlanting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAgchem.ResumeLayout(False)
        CType(Me.flexAgchem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFert.ResumeLayout(False)
        CType(Me.flexFert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFieldWork.ResumeLayout(False)
        CType(Me.flexFieldWork, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabIrrigation.ResumeLayout(False)
        CType(Me.flexIrrigation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMisc.ResumeLayout(False)
        CType(Me.flexMisc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabInspections.ResumeLayout(False)
        CType(Me.flexInspections, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHarvest.ResumeLayout(False)
        CType(Me.flexHarvest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAgchemPlans.ResumeLayout(False)
        CType(Me.flexAgchemPlans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpSelect As System.Windows.Forms.GroupBox
    Friend WithEvents btnClose As RentaRio.FlatButton
    Friend WithEvents cboField As RentaRio.FlatComboBox
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents splApps As System.Windows.Forms.SplitContainer
    Friend WithEvents flexCrops As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flexAgchem As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cboCrop As RentaRio.FlatComboBox
    Friend WithEvents lblCrop As System.Windows.Forms.Label
    Friend WithEvents cboSeason As RentaRio.FlatComboBox
    Friend WithEvents lblSeason As System.Windows.Forms.Label
    Friend WithEvents tbcApps As System.Windows.Forms.TabControl
    Friend WithEvents tabAgchem As System.Windows.Forms.TabPage
    Friend WithEvents tabFert As System.Windows.Forms.TabPage
    Friend WithEvents tabPlanting As System.Windows.Forms.TabPage
    Friend WithEvents flexPlanting As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flexFert As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabFieldWork As System.Windows.Forms.TabPage
    Friend WithEvents flexFieldWork As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabMisc As System.Windows.Forms.TabPage
    Friend WithEvents flexMisc As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabHarvest As System.Windows.Forms.TabPage
    Friend WithEvents flexHarvest As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabIrrigation As System.Windows.Forms.TabPage
    Friend WithEvents flexIrrigation As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabInspections As System.Windows.Forms.TabPage
    Friend WithEvents flexInspections As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabAgchemPlans As System.Windows.Forms.TabPage
    Friend WithEvents flexAgchemPlans As C1.Win.C1FlexGrid.C1FlexGrid
End Class
