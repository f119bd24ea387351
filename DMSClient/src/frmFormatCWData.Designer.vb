<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormatCWData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpFilter As System.Windows.Forms.GroupBox
    Friend WithEvents grpSum As System.Windows.Forms.GroupBox
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents btnClose As RentaRio.FlatButton
    Friend WithEvents btnSave As RentaRio.FlatButton
    Friend WithEvents cboCrop As RentaRio.FlatComboBox
    Friend WithEvents lblCrop As System.Windows.Forms.Label
    Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents chkLinked As System.Windows.Forms.CheckBox
    Friend WithEvents flexSelect As C1.Win.C1FlexGrid.C1FlexGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFormatCWData))
        Me.grpFilter = New System.Windows.Forms.GroupBox
        Me.dtpTo = New System.Windows.Forms.DateTimePicker
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker
        Me.lblTo = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.cboCrop = New RentaRio.FlatComboBox
        Me.lblCrop = New System.Windows.Forms.Label
        Me.grpSum = New System.Windows.Forms.GroupBox
        Me.flexSelect = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.pBar = New System.Windows.Forms.ProgressBar
        Me.grpButtons = New System.Windows.Forms.GroupBox
        Me.btnClose = New RentaRio.FlatButton
        Me.btnSave = New RentaRio.FlatButton
        Me.chkLinked = New System.Windows.Forms.CheckBox
        Me.grpFilter.SuspendLayout()
        Me.grpSum.SuspendLayout()
        CType(Me.flexSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFilter
        '
        Me.grpFilter.Controls.Add(Me.chkLinked)
        Me.grpFilter.Controls.Add(Me.dtpTo)
        Me.grpFilter.Controls.Add(Me.dtpFrom)
        Me.grpFilter.Controls.Add(Me.lblTo)
        Me.grpFilter.Controls.Add(Me.lblFrom)
        Me.grpFilter.Controls.Add(Me.cboCrop)
        Me.grpFilter.Controls.Add(Me.lblCrop)
        Me.grpFilter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpFilter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFilter.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpFilter.Location = New System.Drawing.Point(11, 8)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(394, 99)
        Me.grpFilter.TabIndex = 0
        Me.grpFilter.TabStop = False
        Me.grpFilter.Text = "Filter data"
        '
        'dtpTo
        '
        Me.dtpTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTo.Location = New System.Drawing.Point(240, 48)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(98, 21)
        Me.dtpTo.TabIndex = 9
        Me.dtpTo.Value = New Date(2004, 12, 15, 0, 0, 0, 0)
        '
        'dtpFrom
        '
        Me.dtpFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFrom.Location = New System.Drawing.Point(112, 48)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(98, 21)
        Me.dtpFrom.TabIndex = 7
        Me.dtpFrom.Value = New Date(2004, 12, 15, 0, 0, 0, 0)
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTo.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblTo.Location = New System.Drawing.Point(212, 52)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(28, 13)
        Me.lblTo.TabIndex = 8
        Me.lblTo.Text = "and"
        Me.lblTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrom.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblFrom.Location = New System.Drawing.Point(10, 52)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(101, 13)
        Me.lblFrom.TabIndex = 6
        Me.lblFrom.Text = "Planted between"
        Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.cboCrop.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboCrop.DropDownWidth = 141
        Me.cboCrop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCrop.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cboCrop.GridLineColor = System.Drawing.Color.LightGray
        Me.cboCrop.GridLineHorizontal = False
        Me.cboCrop.GridLineVertical = False
        Me.cboCrop.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cboCrop.HighlightBorderOnMouseEvents = True
        Me.cboCrop.LimitToList = True
        Me.cboCrop.LoadingType = RentaRio.FlatComboBox.ComboDataSource.DataSource
        Me.cboCrop.Location = New System.Drawing.Point(112, 20)
        Me.cboCrop.ManagingFastMouseMoving = True
        Me.cboCrop.ManagingFastMouseMovingInterval = 30
        Me.cboCrop.Name = "cboCrop"
        Me.cboCrop.NormalBorderColor = System.Drawing.Color.Black
        Me.cboCrop.Size = New System.Drawing.Size(214, 22)
        Me.cboCrop.TabIndex = 3
        '
        'lblCrop
        '
        Me.lblCrop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCrop.Location = New System.Drawing.Point(18, 25)
        Me.lblCrop.Name = "lblCrop"
        Me.lblCrop.Size = New System.Drawing.Size(91, 13)
        Me.lblCrop.TabIndex = 2
        Me.lblCrop.Text = "Crop"
        Me.lblCrop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpSum
        '
        Me.grpSum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpSum.Controls.Add(Me.flexSelect)
        Me.grpSum.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSum.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSum.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpSum.Location = New System.Drawing.Point(11, 113)
        Me.grpSum.Name = "grpSum"
        Me.grpSum.Size = New System.Drawing.Size(501, 301)
        Me.grpSum.TabIndex = 1
        Me.grpSum.TabStop = False
        Me.grpSum.Text = "Data to summarise"
        '
        'flexSelect
        '
        Me.flexSelect.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexSelect.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexSelect.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexSelect.Location = New System.Drawing.Point(3, 17)
        Me.flexSelect.Name = "flexSelect"
        Me.flexSelect.Rows.Count = 0
        Me.flexSelect.Rows.DefaultSize = 18
        Me.flexSelect.Rows.Fixed = 0
        Me.flexSelect.Size = New System.Drawing.Size(495, 281)
        Me.flexSelect.StyleInfo = resources.GetString("flexSelect.StyleInfo")
        Me.flexSelect.TabIndex = 3
        '
        'pBar
        '
        Me.pBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pBar.Location = New System.Drawing.Point(0, 428)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(520, 16)
        Me.pBar.TabIndex = 2
        '
        'grpButtons
        '
        Me.grpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpButtons.Controls.Add(Me.btnClose)
        Me.grpButtons.Controls.Add(Me.btnSave)
        Me.grpButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpButtons.Location = New System.Drawing.Point(409, 8)
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.Size = New System.Drawing.Size(103, 82)
        Me.grpButtons.TabIndex = 3
        Me.grpButtons.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(3, 46)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(97, 32)
        Me.btnClose.TabIndex = 1
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSave
        '
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Location = New System.Drawing.Point(3, 8)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(97, 32)
        Me.btnSave.TabIndex = 0
        Me.btnSave.TabStop = False
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkLinked
        '
        Me.chkLinked.AutoSize = True
        Me.chkLinked.Checked = True
        Me.chkLinked.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLinked.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLinked.Location = New System.Drawing.Point(112, 75)
        Me.chkLinked.Name = "chkLinked"
        Me.chkLinked.Size = New System.Drawing.Size(190, 17)
        Me.chkLinked.TabIndex = 10
        Me.chkLinked.Text = "Include data for linked crops"
        Me.chkLinked.UseVisualStyleBackColor = True
        '
        'frmFormatCWData
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(520, 444)
        Me.Controls.Add(Me.grpButtons)
        Me.Controls.Add(Me.pBar)
        Me.Controls.Add(Me.grpSum)
        Me.Controls.Add(Me.grpFilter)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmFormatCWData"
        Me.Text = "Format CropWalker Data"
        Me.grpFilter.ResumeLayout(False)
        Me.grpFilter.PerformLayout()
        Me.grpSum.ResumeLayout(False)
        CType(Me.flexSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
