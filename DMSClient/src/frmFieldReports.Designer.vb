<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFieldReports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFieldReports))
        Me.grpSelect = New System.Windows.Forms.GroupBox()
        Me.cboReport = New RentaRio.FlatComboBox()
        Me.lblReport = New System.Windows.Forms.Label()
        Me.btnPreview = New RentaRio.FlatButton()
        Me.cboSeason = New RentaRio.FlatComboBox()
        Me.lblSeason = New System.Windows.Forms.Label()
        Me.cboCrop = New RentaRio.FlatComboBox()
        Me.lblCrop = New System.Windows.Forms.Label()
        Me.btnClose = New RentaRio.FlatButton()
        Me.cboField = New RentaRio.FlatComboBox()
        Me.lblField = New System.Windows.Forms.Label()
        Me.grpCrops = New System.Windows.Forms.GroupBox()
        Me.flexCrops = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnClearAll = New RentaRio.FlatButton()
        Me.btnSelectAll = New RentaRio.FlatButton()
        Me.grpSelect.SuspendLayout()
        Me.grpCrops.SuspendLayout()
        CType(Me.flexCrops, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpSelect
        '
        Me.grpSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSelect.Controls.Add(Me.cboReport)
        Me.grpSelect.Controls.Add(Me.lblReport)
        Me.grpSelect.Controls.Add(Me.btnPreview)
        Me.grpSelect.Controls.Add(Me.cboSeason)
        Me.grpSelect.Controls.Add(Me.lblSeason)
        Me.grpSelect.Controls.Add(Me.cboCrop)
        Me.grpSelect.Controls.Add(Me.lblCrop)
        Me.grpSelect.Controls.Add(Me.btnClose)
        Me.grpSelect.Controls.Add(Me.cboField)
        Me.grpSelect.Controls.Add(Me.lblField)
        Me.grpSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSelect.Location = New System.Drawing.Point(3, 1)
        Me.grpSelect.Name = "grpSelect"
        Me.grpSelect.Size = New System.Drawing.Size(659, 128)
        Me.grpSelect.TabIndex = 2
        Me.grpSelect.TabStop = False
        '
        'cboReport
        '
        Me.cboReport.BackColor = System.Drawing.SystemColors.Info
        Me.cboReport.BorderStyle = RentaRio.FlatComboBox.BorderType.System
        Me.cboReport.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboReport.ColumnNum = 1
        Me.cboReport.ColumnWidth = "121"
        Me.cboReport.DisplayMember = "Text"
        Me.cboReport.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboReport.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboReport.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboReport.DropDownForeColor = System.Drawing.Color.Black
        Me.cboReport.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle._DropDownList
        Me.cboReport.DropDownWidth = 141
        Me.cboReport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboReport.GridLineColor = System.Drawing.Color.LightGray
        Me.cboReport.GridLineHorizontal = False
        Me.cboReport.GridLineVertical = False
        Me.cboReport.HighlightBorderColor = System.Drawing.Color.MidnightBlue
        Me.cboReport.HighlightBorderOnMouseEvents = True
        Me.cboReport.LimitToList = False
        Me.cboReport.LoadingType = RentaRio.FlatComboBox.ComboDataSource.KeepOriginalDataSource
        Me.cboReport.Location = New System.Drawing.Point(105, 12)
        Me.cboReport.ManagingFastMouseMoving = True
        Me.cboReport.ManagingFastMouseMovingInterval = 30
        Me.cboReport.Name = "cboReport"
        Me.cboReport.NormalBorderColor = System.Drawing.Color.Black
        Me.cboReport.Size = New System.Drawing.Size(349, 22)
        Me.cboReport.TabIndex = 13
        '
        'lblReport
        '
        Me.lblReport.AutoSize = True
        Me.lblReport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReport.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblReport.Location = New System.Drawing.Point(7, 17)
        Me.lblReport.Name = "lblReport"
        Me.lblReport.Size = New System.Drawing.Size(92, 13)
        Me.lblReport.TabIndex = 12
        Me.lblReport.Text = "Select report"
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.BorderColor = System.Drawing.SystemColors.Control
        Me.btnPreview.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnPreview.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreview.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnPreview.Location = New System.Drawing.Point(533, 49)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(123, 32)
        Me.btnPreview.TabIndex = 11
        Me.btnPreview.TabStop = False
        Me.btnPreview.Text = "Preview report"
        Me.btnPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSeason
        '
        Me.cboSeason.BackColor = System.Drawing.SystemColors.Info
        Me.cboSeason.BorderStyle = RentaRio.FlatComboBox.BorderType.System
        Me.cboSeason.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSeason.ColumnNum = 1
        Me.cboSeason.ColumnWidth = "121"
        Me.cboSeason.DisplayMember = "Text"
        Me.cboSeason.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSeason.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboSeason.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboSeason.DropDownForeColor = System.Drawing.Color.Black
        Me.cboSeason.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle._DropDownList
        Me.cboSeason.DropDownWidth = 141
        Me.cboSeason.GridLineColor = System.Drawing.Color.LightGray
        Me.cboSeason.GridLineHorizontal = False
        Me.cboSeason.GridLineVertical = False
        Me.cboSeason.HighlightBorderColor = System.Drawing.Color.MidnightBlue
        Me.cboSeason.HighlightBorderOnMouseEvents = True
        Me.cboSeason.LimitToList = False
        Me.cboSeason.LoadingType = RentaRio.FlatComboBox.ComboDataSource.KeepOriginalDataSource
        Me.cboSeason.Location = New System.Drawing.Point(105, 96)
        Me.cboSeason.ManagingFastMouseMoving = True
        Me.cboSeason.ManagingFastMouseMovingInterval = 30
        Me.cboSeason.Name = "cboSeason"
        Me.cboSeason.NormalBorderColor = System.Drawing.Color.Black
        Me.cboSeason.Size = New System.Drawing.Size(349, 22)
        Me.cboSeason.TabIndex = 10
        '
        'lblSeason
        '
        Me.lblSeason.AutoSize = True
        Me.lblSeason.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSeason.Location = New System.Drawing.Point(13, 101)
        Me.lblSeason.Name = "lblSeason"
        Me.lblSeason.Size = New System.Drawing.Size(86, 13)
        Me.lblSeason.TabIndex = 9
        Me.lblSeason.Text = "Select season"
        '
        'cboCrop
        '
        Me.cboCrop.BackColor = System.Drawing.SystemColors.Info
        Me.cboCrop.BorderStyle = RentaRio.FlatComboBox.BorderType.System
        Me.cboCrop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCrop.ColumnNum = 1
        Me.cboCrop.ColumnWidth = "121"
        Me.cboCrop.DisplayMember = "Text"
        Me.cboCrop.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCrop.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboCrop.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboCrop.DropDownForeColor = System.Drawing.Color.Black
        Me.cboCrop.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle._DropDownList
        Me.cboCrop.DropDownWidth = 141
        Me.cboCrop.GridLineColor = System.Drawing.Color.LightGray
        Me.cboCrop.GridLineHorizontal = False
        Me.cboCrop.GridLineVertical = False
        Me.cboCrop.HighlightBorderColor = System.Drawing.Color.MidnightBlue
        Me.cboCrop.HighlightBorderOnMouseEvents = True
        Me.cboCrop.LimitToList = False
        Me.cboCrop.LoadingType = RentaRio.FlatComboBox.ComboDataSource.KeepOriginalDataSource
        Me.cboCrop.Location = New System.Drawing.Point(105, 68)
        Me.cboCrop.ManagingFastMouseMoving = True
        Me.cboCrop.ManagingFastMouseMovingInterval = 30
        Me.cboCrop.Name = "cboCrop"
        Me.cboCrop.NormalBorderColor = System.Drawing.Color.Black
        Me.cboCrop.Size = New System.Drawing.Size(349, 22)
        Me.cboCrop.TabIndex = 8
        '
        'lblCrop
        '
        Me.lblCrop.AutoSize = True
        Me.lblCrop.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCrop.Location = New System.Drawing.Point(28, 73)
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
        Me.btnClose.Location = New System.Drawing.Point(533, 11)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(123, 32)
        Me.btnClose.TabIndex = 6
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboField
        '
        Me.cboField.BackColor = System.Drawing.SystemColors.Info
        Me.cboField.BorderStyle = RentaRio.FlatComboBox.BorderType.System
        Me.cboField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboField.ColumnNum = 1
        Me.cboField.ColumnWidth = "121"
        Me.cboField.DisplayMember = "Text"
        Me.cboField.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboField.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboField.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboField.DropDownForeColor = System.Drawing.Color.Black
        Me.cboField.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle._DropDownList
        Me.cboField.DropDownWidth = 141
        Me.cboField.GridLineColor = System.Drawing.Color.LightGray
        Me.cboField.GridLineHorizontal = False
        Me.cboField.GridLineVertical = False
        Me.cboField.HighlightBorderColor = System.Drawing.Color.MidnightBlue
        Me.cboField.HighlightBorderOnMouseEvents = True
        Me.cboField.LimitToList = False
        Me.cboField.LoadingType = RentaRio.FlatComboBox.ComboDataSource.KeepOriginalDataSource
        Me.cboField.Location = New System.Drawing.Point(105, 40)
        Me.cboField.ManagingFastMouseMoving = True
        Me.cboField.ManagingFastMouseMovingInterval = 30
        Me.cboField.Name = "cboField"
        Me.cboField.NormalBorderColor = System.Drawing.Color.Black
        Me.cboField.Size = New System.Drawing.Size(349, 22)
        Me.cboField.TabIndex = 1
        '
        'lblField
        '
        Me.lblField.AutoSize = True
        Me.lblField.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblField.Location = New System.Drawing.Point(29, 45)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(70, 13)
        Me.lblField.TabIndex = 0
        Me.lblField.Text = "Select field"
        '
        'grpCrops
        '
        Me.grpCrops.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCrops.Controls.Add(Me.btnClearAll)
        Me.grpCrops.Controls.Add(Me.btnSelectAll)
        Me.grpCrops.Controls.Add(Me.flexCrops)
        Me.grpCrops.Location = New System.Drawing.Point(3, 135)
        Me.grpCrops.Name = "grpCrops"
        Me.grpCrops.Size = New System.Drawing.Size(659, 204)
        Me.grpCrops.TabIndex = 3
        Me.grpCrops.TabStop = False
        Me.grpCrops.Text = "Select crops"
        '
        'flexCrops
        '
        Me.flexCrops.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexCrops.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexCrops.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexCrops.Location = New System.Drawing.Point(3, 17)
        Me.flexCrops.Name = "flexCrops"
        Me.flexCrops.Rows.Count = 0
        Me.flexCrops.Rows.DefaultSize = 18
        Me.flexCrops.Rows.Fixed = 0
        Me.flexCrops.Size = New System.Drawing.Size(546, 184)
        Me.flexCrops.StyleInfo = resources.GetString("flexCrops.StyleInfo")
        Me.flexCrops.TabIndex = 3
        '
        'btnClearAll
        '
        Me.btnClearAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearAll.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClearAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClearAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearAll.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnClearAll.Location = New System.Drawing.Point(555, 55)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(98, 32)
        Me.btnClearAll.TabIndex = 15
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
        Me.btnSelectAll.Location = New System.Drawing.Point(555, 17)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(98, 32)
        Me.btnSelectAll.TabIndex = 14
        Me.btnSelectAll.TabStop = False
        Me.btnSelectAll.Text = "Select all"
        Me.btnSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmFieldReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(664, 342)
        Me.Controls.Add(Me.grpCrops)
        Me.Controls.Add(Me.grpSelect)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmFieldReports"
        Me.ShowInTaskbar = False
        Me.Text = "Field Reports"
        Me.grpSelect.ResumeLayout(False)
        Me.grpSelect.PerformLayout()
        Me.grpCrops.ResumeLayout(False)
        CType(Me.flexCrops, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpSelect As System.Windows.Forms.GroupBox
    Friend WithEvents btnPreview As RentaRio.FlatButton
    Friend WithEvents cboSeason As RentaRio.FlatComboBox
    Friend WithEvents lblSeason As System.Windows.Forms.Label
    Friend WithEvents cboCrop As RentaRio.FlatComboBox
    Friend WithEvents lblCrop As System.Windows.Forms.Label
    Friend WithEvents btnClose As RentaRio.FlatButton
    Friend WithEvents cboField As RentaRio.FlatComboBox
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents grpCrops As System.Windows.Forms.GroupBox
    Friend WithEvents flexCrops As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cboReport As RentaRio.FlatComboBox
    Friend WithEvents lblReport As System.Windows.Forms.Label
    Friend WithEvents btnClearAll As RentaRio.FlatButton
    Friend WithEvents btnSelectAll As RentaRio.FlatButton
End Class
