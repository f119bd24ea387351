Partial Class frmCropSync
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents flexCrops As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabCrops As System.Windows.Forms.TabControl
    Friend WithEvents tabSync As System.Windows.Forms.TabPage
    Friend WithEvents tabGroups As System.Windows.Forms.TabPage
    Friend WithEvents flexCropGroup As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblGroupName As System.Windows.Forms.Label
    Friend WithEvents txtGroupName As System.Windows.Forms.TextBox
    Friend WithEvents cboGroup As RentaRio.FlatComboBox
    Friend WithEvents lblSelectGroup As System.Windows.Forms.Label
    Friend WithEvents btnSave As RentaRio.FlatButton
    Friend WithEvents tabAlias As System.Windows.Forms.TabPage
    Friend WithEvents flexCropAlias As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnClose As RentaRio.FlatButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCropSync))
        Me.flexCrops = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tabCrops = New System.Windows.Forms.TabControl()
        Me.tabSync = New System.Windows.Forms.TabPage()
        Me.tabGroups = New System.Windows.Forms.TabPage()
        Me.btnSave = New RentaRio.FlatButton()
        Me.lblGroupName = New System.Windows.Forms.Label()
        Me.txtGroupName = New System.Windows.Forms.TextBox()
        Me.cboGroup = New RentaRio.FlatComboBox()
        Me.lblSelectGroup = New System.Windows.Forms.Label()
        Me.flexCropGroup = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnClose = New RentaRio.FlatButton()
        Me.tabAlias = New System.Windows.Forms.TabPage()
        Me.flexCropAlias = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.flexCrops, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCrops.SuspendLayout()
        Me.tabSync.SuspendLayout()
        Me.tabGroups.SuspendLayout()
        CType(Me.flexCropGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAlias.SuspendLayout()
        CType(Me.flexCropAlias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flexCrops
        '
        Me.flexCrops.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexCrops.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexCrops.Location = New System.Drawing.Point(0, 0)
        Me.flexCrops.Name = "flexCrops"
        Me.flexCrops.Rows.Count = 0
        Me.flexCrops.Rows.DefaultSize = 18
        Me.flexCrops.Rows.Fixed = 0
        Me.flexCrops.Size = New System.Drawing.Size(517, 319)
        Me.flexCrops.StyleInfo = resources.GetString("flexCrops.StyleInfo")
        Me.flexCrops.TabIndex = 0
        '
        'tabCrops
        '
        Me.tabCrops.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabCrops.Controls.Add(Me.tabSync)
        Me.tabCrops.Controls.Add(Me.tabAlias)
        Me.tabCrops.Controls.Add(Me.tabGroups)
        Me.tabCrops.Location = New System.Drawing.Point(7, 18)
        Me.tabCrops.Name = "tabCrops"
        Me.tabCrops.SelectedIndex = 0
        Me.tabCrops.Size = New System.Drawing.Size(525, 345)
        Me.tabCrops.TabIndex = 0
        '
        'tabSync
        '
        Me.tabSync.Controls.Add(Me.flexCrops)
        Me.tabSync.Location = New System.Drawing.Point(4, 22)
        Me.tabSync.Name = "tabSync"
        Me.tabSync.Size = New System.Drawing.Size(517, 319)
        Me.tabSync.TabIndex = 0
        Me.tabSync.Text = "Crop Synchronisation"
        Me.tabSync.UseVisualStyleBackColor = True
        '
        'tabGroups
        '
        Me.tabGroups.BackColor = System.Drawing.SystemColors.Control
        Me.tabGroups.Controls.Add(Me.btnSave)
        Me.tabGroups.Controls.Add(Me.lblGroupName)
        Me.tabGroups.Controls.Add(Me.txtGroupName)
        Me.tabGroups.Controls.Add(Me.cboGroup)
        Me.tabGroups.Controls.Add(Me.lblSelectGroup)
        Me.tabGroups.Controls.Add(Me.flexCropGroup)
        Me.tabGroups.Location = New System.Drawing.Point(4, 22)
        Me.tabGroups.Name = "tabGroups"
        Me.tabGroups.Size = New System.Drawing.Size(517, 319)
        Me.tabGroups.TabIndex = 1
        Me.tabGroups.Text = "Crop Groups"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Location = New System.Drawing.Point(420, 15)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(94, 37)
        Me.btnSave.TabIndex = 6
        Me.btnSave.TabStop = False
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGroupName
        '
        Me.lblGroupName.AutoSize = True
        Me.lblGroupName.Location = New System.Drawing.Point(59, 34)
        Me.lblGroupName.Name = "lblGroupName"
        Me.lblGroupName.Size = New System.Drawing.Size(79, 13)
        Me.lblGroupName.TabIndex = 5
        Me.lblGroupName.Text = "Group Name"
        '
        'txtGroupName
        '
        Me.txtGroupName.Location = New System.Drawing.Point(145, 31)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(260, 21)
        Me.txtGroupName.TabIndex = 4
        '
        'cboGroup
        '
        Me.cboGroup.BackColor = System.Drawing.SystemColors.Info
        Me.cboGroup.BorderStyle = RentaRio.FlatComboBox.BorderType.FixedSingle
        Me.cboGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroup.ColumnNum = 1
        Me.cboGroup.ColumnWidth = "121"
        Me.cboGroup.DisplayMember = "Text"
        Me.cboGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboGroup.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboGroup.DropDownForeColor = System.Drawing.Color.Black
        Me.cboGroup.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboGroup.DropDownWidth = 141
        Me.cboGroup.GridLineColor = System.Drawing.Color.LightGray
        Me.cboGroup.GridLineHorizontal = False
        Me.cboGroup.GridLineVertical = False
        Me.cboGroup.LimitToList = True
        Me.cboGroup.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Database
        Me.cboGroup.Location = New System.Drawing.Point(145, 3)
        Me.cboGroup.ManagingFastMouseMoving = True
        Me.cboGroup.ManagingFastMouseMovingInterval = 30
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.Size = New System.Drawing.Size(260, 22)
        Me.cboGroup.TabIndex = 3
        '
        'lblSelectGroup
        '
        Me.lblSelectGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSelectGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectGroup.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSelectGroup.Location = New System.Drawing.Point(5, 7)
        Me.lblSelectGroup.Name = "lblSelectGroup"
        Me.lblSelectGroup.Size = New System.Drawing.Size(133, 14)
        Me.lblSelectGroup.TabIndex = 2
        Me.lblSelectGroup.Text = "Select group"
        Me.lblSelectGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'flexCropGroup
        '
        Me.flexCropGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexCropGroup.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexCropGroup.Location = New System.Drawing.Point(0, 58)
        Me.flexCropGroup.Name = "flexCropGroup"
        Me.flexCropGroup.Rows.Count = 0
        Me.flexCropGroup.Rows.DefaultSize = 18
        Me.flexCropGroup.Rows.Fixed = 0
        Me.flexCropGroup.Size = New System.Drawing.Size(405, 258)
        Me.flexCropGroup.StyleInfo = resources.GetString("flexCropGroup.StyleInfo")
        Me.flexCropGroup.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(448, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(94, 28)
        Me.btnClose.TabIndex = 1
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabAlias
        '
        Me.tabAlias.Controls.Add(Me.flexCropAlias)
        Me.tabAlias.Location = New System.Drawing.Point(4, 22)
        Me.tabAlias.Name = "tabAlias"
        Me.tabAlias.Size = New System.Drawing.Size(517, 319)
        Me.tabAlias.TabIndex = 2
        Me.tabAlias.Text = "Crop Alias"
        Me.tabAlias.UseVisualStyleBackColor = True
        '
        'flexCropAlias
        '
        Me.flexCropAlias.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexCropAlias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexCropAlias.Location = New System.Drawing.Point(0, 0)
        Me.flexCropAlias.Name = "flexCropAlias"
        Me.flexCropAlias.Rows.Count = 0
        Me.flexCropAlias.Rows.DefaultSize = 18
        Me.flexCropAlias.Rows.Fixed = 0
        Me.flexCropAlias.Size = New System.Drawing.Size(517, 319)
        Me.flexCropAlias.StyleInfo = resources.GetString("flexCropAlias.StyleInfo")
        Me.flexCropAlias.TabIndex = 1
        '
        'frmCropSync
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(544, 375)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.tabCrops)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCropSync"
        Me.Text = "Crop Maintenance"
        CType(Me.flexCrops, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCrops.ResumeLayout(False)
        Me.tabSync.ResumeLayout(False)
        Me.tabGroups.ResumeLayout(False)
        Me.tabGroups.PerformLayout()
        CType(Me.flexCropGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAlias.ResumeLayout(False)
        CType(Me.flexCropAlias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
