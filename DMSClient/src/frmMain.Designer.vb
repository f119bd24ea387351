Imports RentaRio

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents splLeft As System.Windows.Forms.Splitter
    Friend WithEvents flexFarms As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents grpFilter As System.Windows.Forms.GroupBox
    Friend WithEvents radFilter As System.Windows.Forms.RadioButton
    Friend WithEvents radFind As System.Windows.Forms.RadioButton
    Friend WithEvents radNone As System.Windows.Forms.RadioButton
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents picBackground As System.Windows.Forms.PictureBox
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbFarmInfo As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsbAnalyser As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsbOptions As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tss1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmViewFarmInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmViewPlans As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSearchFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSearchDictionary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFormatCWData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAdminUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAdminDataGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAdminFarm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAdminCrop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAdminProduct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmViewApps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbFDS As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmFDSAdmin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFDSSheet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFDSLists As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAdminCaptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sBar As System.Windows.Forms.StatusBar
    Friend WithEvents sBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sBarPanelCulture As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents tsmCropWalkerUsers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFieldReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbProCheck As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmProCheckData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmViewHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnGo As FlatButton
    Friend WithEvents tsbDNS As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmDNSSheet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmViewDNS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmProCheckAudit As System.Windows.Forms.ToolStripMenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.grpFilter = New System.Windows.Forms.GroupBox
        Me.btnGo = New RentaRio.FlatButton
        Me.radNone = New System.Windows.Forms.RadioButton
        Me.radFind = New System.Windows.Forms.RadioButton
        Me.radFilter = New System.Windows.Forms.RadioButton
        Me.txtFind = New System.Windows.Forms.TextBox
        Me.flexFarms = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.splLeft = New System.Windows.Forms.Splitter
        Me.picBackground = New System.Windows.Forms.PictureBox
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.tsbFarmInfo = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmViewFarmInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmViewPlans = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmViewApps = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmFieldReports = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbFDS = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmFDSAdmin = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmFDSLists = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmFDSSheet = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbDNS = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmDNSSheet = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbProCheck = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmProCheckData = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmProCheckAudit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbAnalyser = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmSearch = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSearchFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSearchDictionary = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmFormatCWData = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbOptions = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmAdminUser = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmCropWalkerUsers = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAdminDataGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAdminFarm = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAdminCrop = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAdminProduct = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmAdminCaptions = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbHelp = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmViewHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.tss1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbExit = New System.Windows.Forms.ToolStripButton
        Me.sBar = New System.Windows.Forms.StatusBar
        Me.sBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.sBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.sBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.sBarPanelCulture = New System.Windows.Forms.StatusBarPanel
        Me.sBarPanel4 = New System.Windows.Forms.StatusBarPanel
        Me.tsmViewDNS = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlLeft.SuspendLayout()
        Me.grpFilter.SuspendLayout()
        CType(Me.flexFarms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsMain.SuspendLayout()
        CType(Me.sBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sBarPanelCulture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLeft.Controls.Add(Me.grpFilter)
        Me.pnlLeft.Controls.Add(Me.flexFarms)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 52)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(173, 393)
        Me.pnlLeft.TabIndex = 1
        Me.pnlLeft.Visible = False
        '
        'grpFilter
        '
        Me.grpFilter.Controls.Add(Me.btnGo)
        Me.grpFilter.Controls.Add(Me.radNone)
        Me.grpFilter.Controls.Add(Me.radFind)
        Me.grpFilter.Controls.Add(Me.radFilter)
        Me.grpFilter.Controls.Add(Me.txtFind)
        Me.grpFilter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpFilter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpFilter.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.grpFilter.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpFilter.Location = New System.Drawing.Point(0, 333)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(171, 58)
        Me.grpFilter.TabIndex = 1
        Me.grpFilter.TabStop = False
        '
        'btnGo
        '
        Me.btnGo.BorderColor = System.Drawing.SystemColors.Control
        Me.btnGo.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnGo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnGo.ForeColor = System.Drawing.Color.Indigo
        Me.btnGo.Location = New System.Drawing.Point(135, 33)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(33, 19)
        Me.btnGo.TabIndex = 4
        Me.btnGo.TabStop = False
        Me.btnGo.Text = "GO"
        Me.btnGo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radNone
        '
        Me.radNone.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radNone.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.radNone.Location = New System.Drawing.Point(115, 10)
        Me.radNone.Name = "radNone"
        Me.radNone.Size = New System.Drawing.Size(50, 17)
        Me.radNone.TabIndex = 2
        Me.radNone.Text = "None"
        '
        'radFind
        '
        Me.radFind.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radFind.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.radFind.Location = New System.Drawing.Point(59, 10)
        Me.radFind.Name = "radFind"
        Me.radFind.Size = New System.Drawing.Size(50, 17)
        Me.radFind.TabIndex = 1
        Me.radFind.Text = "Find"
        '
        'radFilter
        '
        Me.radFilter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radFilter.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.radFilter.Location = New System.Drawing.Point(3, 10)
        Me.radFilter.Name = "radFilter"
        Me.radFilter.Size = New System.Drawing.Size(50, 17)
        Me.radFilter.TabIndex = 0
        Me.radFilter.Text = "Filter"
        '
        'txtFind
        '
        Me.txtFind.Location = New System.Drawing.Point(3, 33)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(126, 19)
        Me.txtFind.TabIndex = 3
        '
        'flexFarms
        '
        Me.flexFarms.ColumnInfo = "0,0,0,0,0,80,Columns:"
        Me.flexFarms.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.flexFarms.Location = New System.Drawing.Point(3, 3)
        Me.flexFarms.Name = "flexFarms"
        Me.flexFarms.Rows.Count = 0
        Me.flexFarms.Rows.DefaultSize = 16
        Me.flexFarms.Rows.Fixed = 0
        Me.flexFarms.Size = New System.Drawing.Size(130, 128)
        Me.flexFarms.StyleInfo = resources.GetString("flexFarms.StyleInfo")
        Me.flexFarms.TabIndex = 0
        '
        'splLeft
        '
        Me.splLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.splLeft.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.splLeft.Location = New System.Drawing.Point(173, 52)
        Me.splLeft.Name = "splLeft"
        Me.splLeft.Size = New System.Drawing.Size(6, 393)
        Me.splLeft.TabIndex = 14
        Me.splLeft.TabStop = False
        Me.splLeft.Visible = False
        '
        'picBackground
        '
        Me.picBackground.Image = CType(resources.GetObject("picBackground.Image"), System.Drawing.Image)
        Me.picBackground.Location = New System.Drawing.Point(218, 170)
        Me.picBackground.Name = "picBackground"
        Me.picBackground.Size = New System.Drawing.Size(153, 115)
        Me.picBackground.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBackground.TabIndex = 16
        Me.picBackground.TabStop = False
        Me.picBackground.Visible = False
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbFarmInfo, Me.tsbFDS, Me.tsbDNS, Me.tsbProCheck, Me.tsbAnalyser, Me.tsbOptions, Me.tsbHelp, Me.tss1, Me.tsbExit})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.ShowItemToolTips = False
        Me.tsMain.Size = New System.Drawing.Size(706, 52)
        Me.tsMain.TabIndex = 20
        Me.tsMain.Text = "CropWalker DMS Menu"
        '
        'tsbFarmInfo
        '
        Me.tsbFarmInfo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmViewFarmInfo, Me.tsmViewPlans, Me.tsmViewApps, Me.tsmFieldReports})
        Me.tsbFarmInfo.Image = CType(resources.GetObject("tsbFarmInfo.Image"), System.Drawing.Image)
        Me.tsbFarmInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFarmInfo.Name = "tsbFarmInfo"
        Me.tsbFarmInfo.Size = New System.Drawing.Size(120, 49)
        Me.tsbFarmInfo.Tag = "FarmInfo"
        Me.tsbFarmInfo.Text = "Farm Information"
        Me.tsbFarmInfo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbFarmInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsmViewFarmInfo
        '
        Me.tsmViewFarmInfo.Name = "tsmViewFarmInfo"
        Me.tsmViewFarmInfo.Size = New System.Drawing.Size(205, 22)
        Me.tsmViewFarmInfo.Text = "View Farm Information"
        '
        'tsmViewPlans
        '
        Me.tsmViewPlans.Name = "tsmViewPlans"
        Me.tsmViewPlans.Size = New System.Drawing.Size(205, 22)
        Me.tsmViewPlans.Text = "View Plans"
        '
        'tsmViewApps
        '
        Me.tsmViewApps.Name = "tsmViewApps"
        Me.tsmViewApps.Size = New System.Drawing.Size(205, 22)
        Me.tsmViewApps.Text = "View Field History"
        '
        'tsmFieldReports
        '
        Me.tsmFieldReports.Name = "tsmFieldReports"
        Me.tsmFieldReports.Size = New System.Drawing.Size(205, 22)
        Me.tsmFieldReports.Text = "Field Reports"
        '
        'tsbFDS
        '
        Me.tsbFDS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFDSAdmin, Me.tsmFDSLists, Me.tsmFDSSheet})
        Me.tsbFDS.Image = CType(resources.GetObject("tsbFDS.Image"), System.Drawing.Image)
        Me.tsbFDS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFDS.Name = "tsbFDS"
        Me.tsbFDS.Size = New System.Drawing.Size(114, 49)
        Me.tsbFDS.Tag = "FDS"
        Me.tsbFDS.Text = "Field Data Sheet"
        Me.tsbFDS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbFDS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbFDS.Visible = False
        '
        'tsmFDSAdmin
        '
        Me.tsmFDSAdmin.Name = "tsmFDSAdmin"
        Me.tsmFDSAdmin.Size = New System.Drawing.Size(216, 22)
        Me.tsmFDSAdmin.Text = "FDS Farm Administration"
        '
        'tsmFDSLists
        '
        Me.tsmFDSLists.Name = "tsmFDSLists"
        Me.tsmFDSLists.Size = New System.Drawing.Size(216, 22)
        Me.tsmFDSLists.Text = "Manage FDS Lists"
        '
        'tsmFDSSheet
        '
        Me.tsmFDSSheet.Name = "tsmFDSSheet"
        Me.tsmFDSSheet.Size = New System.Drawing.Size(216, 22)
        Me.tsmFDSSheet.Text = "FDS Data Entry"
        '
        'tsbDNS
        '
        Me.tsbDNS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmDNSSheet, Me.tsmViewDNS})
        Me.tsbDNS.Image = CType(resources.GetObject("tsbDNS.Image"), System.Drawing.Image)
        Me.tsbDNS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDNS.Name = "tsbDNS"
        Me.tsbDNS.Size = New System.Drawing.Size(135, 49)
        Me.tsbDNS.Tag = "DNS"
        Me.tsbDNS.Text = "Delivery Note Sheet"
        Me.tsbDNS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDNS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDNS.Visible = False
        '
        'tsmDNSSheet
        '
        Me.tsmDNSSheet.Name = "tsmDNSSheet"
        Me.tsmDNSSheet.Size = New System.Drawing.Size(180, 22)
        Me.tsmDNSSheet.Text = "DNS Data Entry"
        '
        'tsbProCheck
        '
        Me.tsbProCheck.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmProCheckData, Me.tsmProCheckAudit})
        Me.tsbProCheck.Image = CType(resources.GetObject("tsbProCheck.Image"), System.Drawing.Image)
        Me.tsbProCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbProCheck.Name = "tsbProCheck"
        Me.tsbProCheck.Size = New System.Drawing.Size(75, 49)
        Me.tsbProCheck.Tag = "ProCheck"
        Me.tsbProCheck.Text = "ProCheck"
        Me.tsbProCheck.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbProCheck.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsmProCheckData
        '
        Me.tsmProCheckData.Name = "tsmProCheckData"
        Me.tsmProCheckData.Size = New System.Drawing.Size(191, 22)
        Me.tsmProCheckData.Text = "View ProCheck Data"
        '
        'tsmProCheckAudit
        '
        Me.tsmProCheckAudit.Name = "tsmProCheckAudit"
        Me.tsmProCheckAudit.Size = New System.Drawing.Size(191, 22)
        Me.tsmProCheckAudit.Text = "ProCheck Audit"
        '
        'tsbAnalyser
        '
        Me.tsbAnalyser.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSearch, Me.tsmSearchFilter, Me.tsmSearchDictionary, Me.tsmFormatCWData})
        Me.tsbAnalyser.Image = CType(resources.GetObject("tsbAnalyser.Image"), System.Drawing.Image)
        Me.tsbAnalyser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAnalyser.Name = "tsbAnalyser"
        Me.tsbAnalyser.Size = New System.Drawing.Size(101, 49)
        Me.tsbAnalyser.Tag = "DataAnalyser"
        Me.tsbAnalyser.Text = "Data Analyser"
        Me.tsbAnalyser.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbAnalyser.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsmSearch
        '
        Me.tsmSearch.Name = "tsmSearch"
        Me.tsmSearch.Size = New System.Drawing.Size(242, 22)
        Me.tsmSearch.Text = "Search Database"
        '
        'tsmSearchFilter
        '
        Me.tsmSearchFilter.Name = "tsmSearchFilter"
        Me.tsmSearchFilter.Size = New System.Drawing.Size(242, 22)
        Me.tsmSearchFilter.Text = "Filter Data"
        '
        'tsmSearchDictionary
        '
        Me.tsmSearchDictionary.Name = "tsmSearchDictionary"
        Me.tsmSearchDictionary.Size = New System.Drawing.Size(242, 22)
        Me.tsmSearchDictionary.Text = "Edit Search Dictionary"
        '
        'tsmFormatCWData
        '
        Me.tsmFormatCWData.Name = "tsmFormatCWData"
        Me.tsmFormatCWData.Size = New System.Drawing.Size(242, 22)
        Me.tsmFormatCWData.Text = "Summarise CropWalker Data"
        '
        'tsbOptions
        '
        Me.tsbOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAdminUser, Me.tsmCropWalkerUsers, Me.tsmAdminDataGroup, Me.tsmAdminFarm, Me.tsmAdminCrop, Me.tsmAdminProduct, Me.tsmAdminCaptions, Me.ToolStripSeparator1, Me.tsmSettings})
        Me.tsbOptions.Image = CType(resources.GetObject("tsbOptions.Image"), System.Drawing.Image)
        Me.tsbOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOptions.Name = "tsbOptions"
        Me.tsbOptions.Size = New System.Drawing.Size(102, 49)
        Me.tsbOptions.Tag = "Administration"
        Me.tsbOptions.Text = "Administration"
        Me.tsbOptions.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbOptions.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        Me.tsbOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsmAdminUser
        '
        Me.tsmAdminUser.Name = "tsmAdminUser"
        Me.tsmAdminUser.Size = New System.Drawing.Size(253, 22)
        Me.tsmAdminUser.Text = "User Administration"
        '
        'tsmCropWalkerUsers
        '
        Me.tsmCropWalkerUsers.Name = "tsmCropWalkerUsers"
        Me.tsmCropWalkerUsers.Size = New System.Drawing.Size(253, 22)
        Me.tsmCropWalkerUsers.Text = "CropWalker User Details"
        '
        'tsmAdminDataGroup
        '
        Me.tsmAdminDataGroup.Name = "tsmAdminDataGroup"
        Me.tsmAdminDataGroup.Size = New System.Drawing.Size(253, 22)
        Me.tsmAdminDataGroup.Text = "Data Groups Administration"
        '
        'tsmAdminFarm
        '
        Me.tsmAdminFarm.Name = "tsmAdminFarm"
        Me.tsmAdminFarm.Size = New System.Drawing.Size(253, 22)
        Me.tsmAdminFarm.Text = "Farm Administration"
        '
        'tsmAdminCrop
        '
        Me.tsmAdminCrop.Name = "tsmAdminCrop"
        Me.tsmAdminCrop.Size = New System.Drawing.Size(253, 22)
        Me.tsmAdminCrop.Text = "Crop Administration"
        '
        'tsmAdminProduct
        '
        Me.tsmAdminProduct.Name = "tsmAdminProduct"
        Me.tsmAdminProduct.Size = New System.Drawing.Size(253, 22)
        Me.tsmAdminProduct.Text = "Agchem Product Administration"
        '
        'tsmAdminCaptions
        '
        Me.tsmAdminCaptions.Name = "tsmAdminCaptions"
        Me.tsmAdminCaptions.Size = New System.Drawing.Size(253, 22)
        Me.tsmAdminCaptions.Text = "User Caption Administration"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(250, 6)
        '
        'tsmSettings
        '
        Me.tsmSettings.Name = "tsmSettings"
        Me.tsmSettings.Size = New System.Drawing.Size(253, 22)
        Me.tsmSettings.Text = "Application Settings"
        '
        'tsbHelp
        '
        Me.tsbHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAbout, Me.tsmViewHelp})
        Me.tsbHelp.Image = CType(resources.GetObject("tsbHelp.Image"), System.Drawing.Image)
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(45, 49)
        Me.tsbHelp.Tag = "Help"
        Me.tsbHelp.Text = "Help"
        Me.tsbHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsmAbout
        '
        Me.tsmAbout.Name = "tsmAbout"
        Me.tsmAbout.Size = New System.Drawing.Size(153, 22)
        Me.tsmAbout.Text = "About"
        '
        'tsmViewHelp
        '
        Me.tsmViewHelp.Name = "tsmViewHelp"
        Me.tsmViewHelp.Size = New System.Drawing.Size(153, 22)
        Me.tsmViewHelp.Text = "View Help File"
        '
        'tss1
        '
        Me.tss1.Name = "tss1"
        Me.tss1.Size = New System.Drawing.Size(6, 52)
        '
        'tsbExit
        '
        Me.tsbExit.Image = CType(resources.GetObject("tsbExit.Image"), System.Drawing.Image)
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Size = New System.Drawing.Size(36, 49)
        Me.tsbExit.Tag = "Close"
        Me.tsbExit.Text = "Exit"
        Me.tsbExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'sBar
        '
        Me.sBar.Location = New System.Drawing.Point(179, 423)
        Me.sBar.Name = "sBar"
        Me.sBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sBarPanel1, Me.sBarPanel2, Me.sBarPanel3, Me.sBarPanelCulture, Me.sBarPanel4})
        Me.sBar.ShowPanels = True
        Me.sBar.Size = New System.Drawing.Size(527, 22)
        Me.sBar.SizingGrip = False
        Me.sBar.TabIndex = 22
        '
        'sBarPanel1
        '
        Me.sBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sBarPanel1.Name = "sBarPanel1"
        Me.sBarPanel1.Width = 10
        '
        'sBarPanel2
        '
        Me.sBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sBarPanel2.Name = "sBarPanel2"
        Me.sBarPanel2.Width = 10
        '
        'sBarPanel3
        '
        Me.sBarPanel3.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sBarPanel3.Name = "sBarPanel3"
        Me.sBarPanel3.Width = 10
        '
        'sBarPanelCulture
        '
        Me.sBarPanelCulture.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sBarPanelCulture.Name = "sBarPanelCulture"
        Me.sBarPanelCulture.Width = 10
        '
        'sBarPanel4
        '
        Me.sBarPanel4.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.sBarPanel4.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sBarPanel4.Name = "sBarPanel4"
        Me.sBarPanel4.Width = 487
        '
        'tsmViewDNS
        '
        Me.tsmViewDNS.Name = "tsmViewDNS"
        Me.tsmViewDNS.Size = New System.Drawing.Size(180, 22)
        Me.tsmViewDNS.Text = "View DNS Records"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(706, 445)
        Me.Controls.Add(Me.sBar)
        Me.Controls.Add(Me.picBackground)
        Me.Controls.Add(Me.splLeft)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.tsMain)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmMain"
        Me.Text = "CropWalker DMS"
        Me.pnlLeft.ResumeLayout(False)
        Me.grpFilter.ResumeLayout(False)
        Me.grpFilter.PerformLayout()
        CType(Me.flexFarms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        CType(Me.sBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sBarPanelCulture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
