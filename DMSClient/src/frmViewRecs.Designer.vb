Partial Class frmViewRecs
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form Designer support
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpSelect = New System.Windows.Forms.GroupBox
        Me.btnClose = New RentaRio.FlatButton
        Me.cboPlanType = New RentaRio.FlatComboBox
        Me.dtpTo = New System.Windows.Forms.DateTimePicker
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker
        Me.lblTo = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.flexPlans = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.grpSelect.SuspendLayout()
        CType(Me.flexPlans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpSelect
        '
        Me.grpSelect.Controls.Add(Me.btnClose)
        Me.grpSelect.Controls.Add(Me.cboPlanType)
        Me.grpSelect.Controls.Add(Me.dtpTo)
        Me.grpSelect.Controls.Add(Me.dtpFrom)
        Me.grpSelect.Controls.Add(Me.lblTo)
        Me.grpSelect.Controls.Add(Me.lblFrom)
        Me.grpSelect.Controls.Add(Me.lblType)
        Me.grpSelect.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSelect.Location = New System.Drawing.Point(0, 0)
        Me.grpSelect.Name = "grpSelect"
        Me.grpSelect.Size = New System.Drawing.Size(691, 43)
        Me.grpSelect.TabIndex = 0
        Me.grpSelect.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(611, 9)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 32)
        Me.btnClose.TabIndex = 6
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPlanType
        '
        Me.cboPlanType.BackColor = System.Drawing.SystemColors.Info
        Me.cboPlanType.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat3D
        Me.cboPlanType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboPlanType.ColumnNum = 1
        Me.cboPlanType.ColumnWidth = "121"
        Me.cboPlanType.DisplayMember = "Text"
        Me.cboPlanType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPlanType.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboPlanType.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboPlanType.DropDownForeColor = System.Drawing.Color.Black
        Me.cboPlanType.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.CustomDropDownList
        Me.cboPlanType.DropDownWidth = 141
        Me.cboPlanType.GridLineColor = System.Drawing.Color.LightGray
        Me.cboPlanType.GridLineHorizontal = False
        Me.cboPlanType.GridLineVertical = False
        Me.cboPlanType.HighlightBorderColor = System.Drawing.Color.MidnightBlue
        Me.cboPlanType.HighlightBorderOnMouseEvents = True
        Me.cboPlanType.LimitToList = False
        Me.cboPlanType.LoadingType = RentaRio.FlatComboBox.ComboDataSource.[ManuallyAdded]
        Me.cboPlanType.Location = New System.Drawing.Point(116, 13)
        Me.cboPlanType.ManagingFastMouseMoving = True
        Me.cboPlanType.ManagingFastMouseMovingInterval = 30
        Me.cboPlanType.Name = "cboPlanType"
        Me.cboPlanType.NormalBorderColor = System.Drawing.Color.Black
        Me.cboPlanType.Size = New System.Drawing.Size(165, 22)
        Me.cboPlanType.TabIndex = 1
        '
        'dtpTo
        '
        Me.dtpTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTo.Location = New System.Drawing.Point(508, 12)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(98, 21)
        Me.dtpTo.TabIndex = 5
        Me.dtpTo.Value = New Date(2004, 12, 15, 0, 0, 0, 0)
        '
        'dtpFrom
        '
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFrom.Location = New System.Drawing.Point(350, 12)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(98, 21)
        Me.dtpFrom.TabIndex = 3
        Me.dtpFrom.Value = New Date(2004, 12, 15, 0, 0, 0, 0)
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblTo.Location = New System.Drawing.Point(462, 16)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(46, 17)
        Me.lblTo.TabIndex = 4
        Me.lblTo.Text = "Date to"
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblFrom.Location = New System.Drawing.Point(288, 16)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(62, 17)
        Me.lblFrom.TabIndex = 2
        Me.lblFrom.Text = "Date from"
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblType.Location = New System.Drawing.Point(14, 16)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(96, 17)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "Select plan type"
        '
        'flexPlans
        '
        Me.flexPlans.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.RestrictAll
        Me.flexPlans.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexPlans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexPlans.Location = New System.Drawing.Point(0, 43)
        Me.flexPlans.Name = "flexPlans"
        Me.flexPlans.Rows.Count = 0
        Me.flexPlans.Rows.DefaultSize = 18
        Me.flexPlans.Rows.Fixed = 0
        Me.flexPlans.Size = New System.Drawing.Size(691, 270)
        Me.flexPlans.TabIndex = 1
        '
        'frmViewRecs
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(691, 313)
        Me.Controls.Add(Me.flexPlans)
        Me.Controls.Add(Me.grpSelect)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmViewRecs"
        Me.Text = "View Plans"
        Me.grpSelect.ResumeLayout(False)
        CType(Me.flexPlans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpSelect As System.Windows.Forms.GroupBox
    Friend WithEvents flexPlans As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboPlanType As RentaRio.FlatComboBox
    Friend WithEvents btnClose As RentaRio.FlatButton
End Class
