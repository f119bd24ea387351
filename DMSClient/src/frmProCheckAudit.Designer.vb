<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProCheckAudit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProCheckAudit))
        Me.flexCrops = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.grpSelect = New System.Windows.Forms.GroupBox
        Me.btnAudit = New RentaRio.FlatButton
        Me.cboSeason = New RentaRio.FlatComboBox
        Me.lblSeason = New System.Windows.Forms.Label
        Me.cboCrop = New RentaRio.FlatComboBox
        Me.lblCrop = New System.Windows.Forms.Label
        Me.btnClose = New RentaRio.FlatButton
        Me.cboField = New RentaRio.FlatComboBox
        Me.lblField = New System.Windows.Forms.Label
        Me.tbcAudit = New System.Windows.Forms.TabControl
        Me.tabCrops = New System.Windows.Forms.TabPage
        Me.grpCrops = New System.Windows.Forms.GroupBox
        Me.btnClearAll = New RentaRio.FlatButton
        Me.btnSelectAll = New RentaRio.FlatButton
        Me.tabResults = New System.Windows.Forms.TabPage
        Me.lblWarnings = New System.Windows.Forms.Label
        Me.flexResults = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabPrevious = New System.Windows.Forms.TabPage
        Me.flexPrevious = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabProtocols = New System.Windows.Forms.TabPage
        Me.splProtocols = New System.Windows.Forms.SplitContainer
        Me.flexProtocolCrops = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flexProtocolWarnings = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.drpProtocols = New System.Windows.Forms.GroupBox
        Me.btnProtocolAudit = New RentaRio.FlatButton
        Me.btnClearProtocols = New RentaRio.FlatButton
        Me.btnSelectProtocols = New RentaRio.FlatButton
        Me.clbProtocols = New System.Windows.Forms.CheckedListBox
        CType(Me.flexCrops, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelect.SuspendLayout()
        Me.tbcAudit.SuspendLayout()
        Me.tabCrops.SuspendLayout()
        Me.grpCrops.SuspendLayout()
        Me.tabResults.SuspendLayout()
        CType(Me.flexResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPrevious.SuspendLayout()
        CType(Me.flexPrevious, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProtocols.SuspendLayout()
        Me.splProtocols.Panel1.SuspendLayout()
        Me.splProtocols.Panel2.SuspendLayout()
        Me.splProtocols.SuspendLayout()
        CType(Me.flexProtocolCrops, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexProtocolWarnings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.drpProtocols.SuspendLayout()
        Me.SuspendLayout()
        '
        'flexCrops
        '
        Me.flexCrops.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexCrops.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.flexCrops.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexCrops.Location = New System.Drawing.Point(3, 17)
        Me.flexCrops.Name = "flexCrops"
        Me.flexCrops.Rows.Count = 0
        Me.flexCrops.Rows.DefaultSize = 18
        Me.flexCrops.Rows.Fixed = 0
        Me.flexCrops.Size = New System.Drawing.Size(553, 271)
        Me.flexCrops.StyleInfo = resources.GetString("flexCrops.StyleInfo")
        Me.flexCrops.TabIndex = 3
        '
        'grpSelect
        '
        Me.grpSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSelect.Controls.Add(Me.btnAudit)
        Me.grpSelect.Controls.Add(Me.cboSeason)
        Me.grpSelect.Controls.Add(Me.lblSeason)
        Me.grpSelect.Controls.Add(Me.cboCrop)
        Me.grpSelect.Controls.Add(Me.lblCrop)
        Me.grpSelect.Controls.Add(Me.btnClose)
        Me.grpSelect.Controls.Add(Me.cboField)
        Me.grpSelect.Controls.Add(Me.lblField)
        Me.grpSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSelect.Location = New System.Drawing.Point(6, 6)
        Me.grpSelect.Name = "grpSelect"
        Me.grpSelect.Size = New System.Drawing.Size(666, 98)
        Me.grpSelect.TabIndex = 4
        Me.grpSelect.TabStop = False
        '
        'btnAudit
        '
        Me.btnAudit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAudit.BorderColor = System.Drawing.SystemColors.Control
        Me.btnAudit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAudit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAudit.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnAudit.Location = New System.Drawing.Point(519, 49)
        Me.btnAudit.Name = "btnAudit"
        Me.btnAudit.Size = New System.Drawing.Size(143, 32)
        Me.btnAudit.TabIndex = 11
        Me.btnAudit.TabStop = False
        Me.btnAudit.Text = "Audit crops"
        Me.btnAudit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSeason
        '
        Me.cboSeason.BackColor = System.Drawing.SystemColors.Info
        Me.cboSeason.BorderStyle = RentaRio.FlatComboBox.BorderType.FixedSingle
        Me.cboSeason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSeason.ColumnNum = 1
        Me.cboSeason.ColumnWidth = "121"
        Me.cboSeason.DisplayMember = "Text"
        Me.cboSeason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSeason.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboSeason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboSeason.DropDownForeColor = System.Drawing.Color.Black
        Me.cboSeason.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.ComboList
        Me.cboSeason.DropDownWidth = 141
        Me.cboSeason.GridLineColor = System.Drawing.Color.LightGray
        Me.cboSeason.GridLineHorizontal = False
        Me.cboSeason.GridLineVertical = False
        Me.cboSeason.HighlightBorderColor = System.Drawing.Color.MidnightBlue
        Me.cboSeason.HighlightBorderOnMouseEvents = True
        Me.cboSeason.LimitToList = False
        Me.cboSeason.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Standard
        Me.cboSeason.Location = New System.Drawing.Point(108, 69)
        Me.cboSeason.ManagingFastMouseMoving = True
        Me.cboSeason.ManagingFastMouseMovingInterval = 30
        Me.cboSeason.Name = "cboSeason"
        Me.cboSeason.NormalBorderColor = System.Drawing.Color.Black
        Me.cboSeason.Size = New System.Drawing.Size(387, 22)
        Me.cboSeason.TabIndex = 10
        '
        'lblSeason
        '
        Me.lblSeason.AutoSize = True
        Me.lblSeason.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSeason.Location = New System.Drawing.Point(16, 74)
        Me.lblSeason.Name = "lblSeason"
        Me.lblSeason.Size = New System.Drawing.Size(86, 13)
        Me.lblSeason.TabIndex = 9
        Me.lblSeason.Text = "Select season"
        Me.lblSeason.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboCrop
        '
        Me.cboCrop.BackColor = System.Drawing.SystemColors.Info
        Me.cboCrop.BorderStyle = RentaRio.FlatComboBox.BorderType.FixedSingle
        Me.cboCrop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCrop.ColumnNum = 1
        Me.cboCrop.ColumnWidth = "121"
        Me.cboCrop.DisplayMember = "Text"
        Me.cboCrop.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrop.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboCrop.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboCrop.DropDownForeColor = System.Drawing.Color.Black
        Me.cboCrop.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.ComboList
        Me.cboCrop.DropDownWidth = 141
        Me.cboCrop.GridLineColor = System.Drawing.Color.LightGray
        Me.cboCrop.GridLineHorizontal = False
        Me.cboCrop.GridLineVertical = False
        Me.cboCrop.HighlightBorderColor = System.Drawing.Color.MidnightBlue
        Me.cboCrop.HighlightBorderOnMouseEvents = True
        Me.cboCrop.LimitToList = False
        Me.cboCrop.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Standard
        Me.cboCrop.Location = New System.Drawing.Point(108, 41)
        Me.cboCrop.ManagingFastMouseMoving = True
        Me.cboCrop.ManagingFastMouseMovingInterval = 30
        Me.cboCrop.Name = "cboCrop"
        Me.cboCrop.NormalBorderColor = System.Drawing.Color.Black
        Me.cboCrop.Size = New System.Drawing.Size(387, 22)
        Me.cboCrop.TabIndex = 8
        '
        'lblCrop
        '
        Me.lblCrop.AutoSize = True
        Me.lblCrop.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCrop.Location = New System.Drawing.Point(31, 46)
        Me.lblCrop.Name = "lblCrop"
        Me.lblCrop.Size = New System.Drawing.Size(71, 13)
        Me.lblCrop.TabIndex = 7
        Me.lblCrop.Text = "Select crop"
        Me.lblCrop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(519, 11)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(143, 32)
        Me.btnClose.TabIndex = 6
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboField
        '
        Me.cboField.BackColor = System.Drawing.SystemColors.Info
        Me.cboField.BorderStyle = RentaRio.FlatComboBox.BorderType.FixedSingle
        Me.cboField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboField.ColumnNum = 1
        Me.cboField.ColumnWidth = "121"
        Me.cboField.DisplayMember = "Text"
        Me.cboField.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboField.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboField.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboField.DropDownForeColor = System.Drawing.Color.Black
        Me.cboField.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.ComboList
        Me.cboField.DropDownWidth = 141
        Me.cboField.GridLineColor = System.Drawing.Color.LightGray
        Me.cboField.GridLineHorizontal = False
        Me.cboField.GridLineVertical = False
        Me.cboField.HighlightBorderColor = System.Drawing.Color.MidnightBlue
        Me.cboField.HighlightBorderOnMouseEvents = True
        Me.cboField.LimitToList = False
        Me.cboField.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Standard
        Me.cboField.Location = New System.Drawing.Point(108, 13)
        Me.cboField.ManagingFastMouseMoving = True
        Me.cboField.ManagingFastMouseMovingInterval = 30
        Me.cboField.Name = "cboField"
        Me.cboField.NormalBorderColor = System.Drawing.Color.Black
        Me.cboField.Size = New System.Drawing.Size(387, 22)
        Me.cboField.TabIndex = 1
        '
        'lblField
        '
        Me.lblField.AutoSize = True
        Me.lblField.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblField.Location = New System.Drawing.Point(32, 18)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(70, 13)
        Me.lblField.TabIndex = 0
        Me.lblField.Text = "Select field"
        Me.lblField.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbcAudit
        '
        Me.tbcAudit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcAudit.Controls.Add(Me.tabCrops)
        Me.tbcAudit.Controls.Add(Me.tabResults)
        Me.tbcAudit.Controls.Add(Me.tabPrevious)
        Me.tbcAudit.Controls.Add(Me.tabProtocols)
        Me.tbcAudit.Location = New System.Drawing.Point(2, -1)
        Me.tbcAudit.Name = "tbcAudit"
        Me.tbcAudit.SelectedIndex = 0
        Me.tbcAudit.Size = New System.Drawing.Size(683, 430)
        Me.tbcAudit.TabIndex = 6
        '
        'tabCrops
        '
        Me.tabCrops.BackColor = System.Drawing.Color.Transparent
        Me.tabCrops.Controls.Add(Me.grpSelect)
        Me.tabCrops.Controls.Add(Me.grpCrops)
        Me.tabCrops.Location = New System.Drawing.Point(4, 22)
        Me.tabCrops.Name = "tabCrops"
        Me.tabCrops.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCrops.Size = New System.Drawing.Size(675, 404)
        Me.tabCrops.TabIndex = 0
        Me.tabCrops.Text = "Select crops"
        Me.tabCrops.UseVisualStyleBackColor = True
        '
        'grpCrops
        '
        Me.grpCrops.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCrops.Controls.Add(Me.btnClearAll)
        Me.grpCrops.Controls.Add(Me.btnSelectAll)
        Me.grpCrops.Controls.Add(Me.flexCrops)
        Me.grpCrops.Location = New System.Drawing.Point(6, 110)
        Me.grpCrops.Name = "grpCrops"
        Me.grpCrops.Size = New System.Drawing.Size(666, 291)
        Me.grpCrops.TabIndex = 5
        Me.grpCrops.TabStop = False
        Me.grpCrops.Text = "Select crops"
        '
        'btnClearAll
        '
        Me.btnClearAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearAll.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClearAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClearAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearAll.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnClearAll.Location = New System.Drawing.Point(562, 55)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(98, 32)
        Me.btnClearAll.TabIndex = 13
        Me.btnClearAll.TabStop = False
        Me.btnClearAll.Text = "Clear all"
        Me.btnClearAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSelectAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSelectAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectAll.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnSelectAll.Location = New System.Drawing.Point(562, 17)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(98, 32)
        Me.btnSelectAll.TabIndex = 12
        Me.btnSelectAll.TabStop = False
        Me.btnSelectAll.Text = "Select all"
        Me.btnSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabResults
        '
        Me.tabResults.BackColor = System.Drawing.Color.Transparent
        Me.tabResults.Controls.Add(Me.lblWarnings)
        Me.tabResults.Controls.Add(Me.flexResults)
        Me.tabResults.Location = New System.Drawing.Point(4, 22)
        Me.tabResults.Name = "tabResults"
        Me.tabResults.Padding = New System.Windows.Forms.Padding(3)
        Me.tabResults.Size = New System.Drawing.Size(675, 404)
        Me.tabResults.TabIndex = 1
        Me.tabResults.Text = "ProCheck audit results"
        Me.tabResults.UseVisualStyleBackColor = True
        '
        'lblWarnings
        '
        Me.lblWarnings.AutoSize = True
        Me.lblWarnings.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarnings.ForeColor = System.Drawing.Color.Red
        Me.lblWarnings.Location = New System.Drawing.Point(3, 3)
        Me.lblWarnings.Name = "lblWarnings"
        Me.lblWarnings.Size = New System.Drawing.Size(221, 23)
        Me.lblWarnings.TabIndex = 5
        Me.lblWarnings.Text = "0 ProCheck Warnings!"
        '
        'flexResults
        '
        Me.flexResults.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.flexResults.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexResults.Location = New System.Drawing.Point(0, 32)
        Me.flexResults.Name = "flexResults"
        Me.flexResults.Rows.Count = 0
        Me.flexResults.Rows.DefaultSize = 18
        Me.flexResults.Rows.Fixed = 0
        Me.flexResults.Size = New System.Drawing.Size(675, 372)
        Me.flexResults.StyleInfo = resources.GetString("flexResults.StyleInfo")
        Me.flexResults.TabIndex = 4
        '
        'tabPrevious
        '
        Me.tabPrevious.BackColor = System.Drawing.Color.Transparent
        Me.tabPrevious.Controls.Add(Me.flexPrevious)
        Me.tabPrevious.Location = New System.Drawing.Point(4, 22)
        Me.tabPrevious.Name = "tabPrevious"
        Me.tabPrevious.Size = New System.Drawing.Size(675, 404)
        Me.tabPrevious.TabIndex = 2
        Me.tabPrevious.Text = "Previous audit warnings"
        Me.tabPrevious.UseVisualStyleBackColor = True
        '
        'flexPrevious
        '
        Me.flexPrevious.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexPrevious.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.flexPrevious.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexPrevious.Location = New System.Drawing.Point(0, 0)
        Me.flexPrevious.Name = "flexPrevious"
        Me.flexPrevious.Rows.Count = 0
        Me.flexPrevious.Rows.DefaultSize = 18
        Me.flexPrevious.Rows.Fixed = 0
        Me.flexPrevious.Size = New System.Drawing.Size(675, 404)
        Me.flexPrevious.StyleInfo = resources.GetString("flexPrevious.StyleInfo")
        Me.flexPrevious.TabIndex = 5
        '
        'tabProtocols
        '
        Me.tabProtocols.Controls.Add(Me.splProtocols)
        Me.tabProtocols.Controls.Add(Me.drpProtocols)
        Me.tabProtocols.Location = New System.Drawing.Point(4, 22)
        Me.tabProtocols.Name = "tabProtocols"
        Me.tabProtocols.Size = New System.Drawing.Size(675, 404)
        Me.tabProtocols.TabIndex = 3
        Me.tabProtocols.Text = "Protocol audit"
        Me.tabProtocols.UseVisualStyleBackColor = True
        '
        'splProtocols
        '
        Me.splProtocols.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splProtocols.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.splProtocols.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.splProtocols.Location = New System.Drawing.Point(6, 135)
        Me.splProtocols.Name = "splProtocols"
        Me.splProtocols.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splProtocols.Panel1
        '
        Me.splProtocols.Panel1.Controls.Add(Me.flexProtocolCrops)
        '
        'splProtocols.Panel2
        '
        Me.splProtocols.Panel2.Controls.Add(Me.flexProtocolWarnings)
        Me.splProtocols.Size = New System.Drawing.Size(664, 264)
        Me.splProtocols.SplitterDistance = 185
        Me.splProtocols.SplitterWidth = 6
        Me.splProtocols.TabIndex = 2
        '
        'flexProtocolCrops
        '
        Me.flexProtocolCrops.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexProtocolCrops.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexProtocolCrops.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexProtocolCrops.Location = New System.Drawing.Point(0, 0)
        Me.flexProtocolCrops.Name = "flexProtocolCrops"
        Me.flexProtocolCrops.Rows.Count = 0
        Me.flexProtocolCrops.Rows.DefaultSize = 18
        Me.flexProtocolCrops.Rows.Fixed = 0
        Me.flexProtocolCrops.Size = New System.Drawing.Size(662, 183)
        Me.flexProtocolCrops.StyleInfo = resources.GetString("flexProtocolCrops.StyleInfo")
        Me.flexProtocolCrops.TabIndex = 5
        '
        'flexProtocolWarnings
        '
        Me.flexProtocolWarnings.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexProtocolWarnings.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexProtocolWarnings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexProtocolWarnings.Location = New System.Drawing.Point(0, 0)
        Me.flexProtocolWarnings.Name = "flexProtocolWarnings"
        Me.flexProtocolWarnings.Rows.Count = 0
        Me.flexProtocolWarnings.Rows.DefaultSize = 18
        Me.flexProtocolWarnings.Rows.Fixed = 0
        Me.flexProtocolWarnings.Size = New System.Drawing.Size(662, 71)
        Me.flexProtocolWarnings.StyleInfo = resources.GetString("flexProtocolWarnings.StyleInfo")
        Me.flexProtocolWarnings.TabIndex = 6
        '
        'drpProtocols
        '
        Me.drpProtocols.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.drpProtocols.Controls.Add(Me.btnProtocolAudit)
        Me.drpProtocols.Controls.Add(Me.btnClearProtocols)
        Me.drpProtocols.Controls.Add(Me.btnSelectProtocols)
        Me.drpProtocols.Controls.Add(Me.clbProtocols)
        Me.drpProtocols.Location = New System.Drawing.Point(6, 3)
        Me.drpProtocols.Name = "drpProtocols"
        Me.drpProtocols.Size = New System.Drawing.Size(664, 126)
        Me.drpProtocols.TabIndex = 1
        Me.drpProtocols.TabStop = False
        Me.drpProtocols.Text = "Select protocols"
        '
        'btnProtocolAudit
        '
        Me.btnProtocolAudit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProtocolAudit.BorderColor = System.Drawing.SystemColors.Control
        Me.btnProtocolAudit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnProtocolAudit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProtocolAudit.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnProtocolAudit.Location = New System.Drawing.Point(548, 20)
        Me.btnProtocolAudit.Name = "btnProtocolAudit"
        Me.btnProtocolAudit.Size = New System.Drawing.Size(110, 50)
        Me.btnProtocolAudit.TabIndex = 16
        Me.btnProtocolAudit.TabStop = False
        Me.btnProtocolAudit.Text = "Audit crops"
        Me.btnProtocolAudit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClearProtocols
        '
        Me.btnClearProtocols.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearProtocols.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClearProtocols.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClearProtocols.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearProtocols.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnClearProtocols.Location = New System.Drawing.Point(459, 48)
        Me.btnClearProtocols.Name = "btnClearProtocols"
        Me.btnClearProtocols.Size = New System.Drawing.Size(83, 22)
        Me.btnClearProtocols.TabIndex = 15
        Me.btnClearProtocols.TabStop = False
        Me.btnClearProtocols.Text = "Clear all"
        Me.btnClearProtocols.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSelectProtocols
        '
        Me.btnSelectProtocols.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectProtocols.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSelectProtocols.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSelectProtocols.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectProtocols.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnSelectProtocols.Location = New System.Drawing.Point(459, 20)
        Me.btnSelectProtocols.Name = "btnSelectProtocols"
        Me.btnSelectProtocols.Size = New System.Drawing.Size(83, 22)
        Me.btnSelectProtocols.TabIndex = 14
        Me.btnSelectProtocols.TabStop = False
        Me.btnSelectProtocols.Text = "Select all"
        Me.btnSelectProtocols.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'clbProtocols
        '
        Me.clbProtocols.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbProtocols.FormattingEnabled = True
        Me.clbProtocols.Location = New System.Drawing.Point(6, 20)
        Me.clbProtocols.Name = "clbProtocols"
        Me.clbProtocols.Size = New System.Drawing.Size(447, 100)
        Me.clbProtocols.TabIndex = 0
        '
        'frmProCheckAudit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 432)
        Me.Controls.Add(Me.tbcAudit)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProCheckAudit"
        Me.Text = "ProCheck Audit"
        CType(Me.flexCrops, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelect.ResumeLayout(False)
        Me.grpSelect.PerformLayout()
        Me.tbcAudit.ResumeLayout(False)
        Me.tabCrops.ResumeLayout(False)
        Me.grpCrops.ResumeLayout(False)
        Me.tabResults.ResumeLayout(False)
        Me.tabResults.PerformLayout()
        CType(Me.flexResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPrevious.ResumeLayout(False)
        CType(Me.flexPrevious, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProtocols.ResumeLayout(False)
        Me.splProtocols.Panel1.ResumeLayout(False)
        Me.splProtocols.Panel2.ResumeLayout(False)
        Me.splProtocols.ResumeLayout(False)
        CType(Me.flexProtocolCrops, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexProtocolWarnings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.drpProtocols.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flexCrops As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents grpSelect As System.Windows.Forms.GroupBox
    Friend WithEvents btnAudit As RentaRio.FlatButton
    Friend WithEvents cboSeason As RentaRio.FlatComboBox
    Friend WithEvents lblSeason As System.Windows.Forms.Label
    Friend WithEvents cboCrop As RentaRio.FlatComboBox
    Friend WithEvents lblCrop As System.Windows.Forms.Label
    Friend WithEvents btnClose As RentaRio.FlatButton
    Friend WithEvents cboField As RentaRio.FlatComboBox
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents tbcAudit As System.Windows.Forms.TabControl
    Friend WithEvents tabCrops As System.Windows.Forms.TabPage
    Friend WithEvents tabResults As System.Windows.Forms.TabPage
    Friend WithEvents grpCrops As System.Windows.Forms.GroupBox
    Friend WithEvents lblWarnings As System.Windows.Forms.Label
    Friend WithEvents flexResults As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabPrevious As System.Windows.Forms.TabPage
    Friend WithEvents flexPrevious As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnClearAll As RentaRio.FlatButton
    Friend WithEvents btnSelectAll As RentaRio.FlatButton
    Friend WithEvents tabProtocols As System.Windows.Forms.TabPage
    Friend WithEvents drpProtocols As System.Windows.Forms.GroupBox
    Friend WithEvents btnProtocolAudit As RentaRio.FlatButton
    Friend WithEvents btnClearProtocols As RentaRio.FlatButton
    Friend WithEvents btnSelectProtocols As RentaRio.FlatButton
    Friend WithEvents clbProtocols As System.Windows.Forms.CheckedListBox
    Friend WithEvents splProtocols As System.Windows.Forms.SplitContainer
    Friend WithEvents flexProtocolCrops As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flexProtocolWarnings As C1.Win.C1FlexGrid.C1FlexGrid
End Class
