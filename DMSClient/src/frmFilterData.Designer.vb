Partial Class frmFilterData
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents tvData As System.Windows.Forms.TreeView
    Friend WithEvents grpFilter As System.Windows.Forms.GroupBox
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents btnSave As RentaRio.FlatButton
    Friend WithEvents btnClose As RentaRio.FlatButton
    Friend WithEvents cboGroup As RentaRio.FlatComboBox
    Friend WithEvents lblSelectGroup As System.Windows.Forms.Label
    Friend WithEvents btnSelectAll As RentaRio.FlatButton
    Friend WithEvents btnDeselectAll As RentaRio.FlatButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpFilter = New System.Windows.Forms.GroupBox()
        Me.tvData = New System.Windows.Forms.TreeView()
        Me.grpButtons = New System.Windows.Forms.GroupBox()
        Me.btnDeselectAll = New RentaRio.FlatButton()
        Me.btnSelectAll = New RentaRio.FlatButton()
        Me.btnSave = New RentaRio.FlatButton()
        Me.btnClose = New RentaRio.FlatButton()
        Me.cboGroup = New RentaRio.FlatComboBox()
        Me.lblSelectGroup = New System.Windows.Forms.Label()
        Me.grpFilter.SuspendLayout()
        Me.grpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFilter
        '
        Me.grpFilter.Controls.Add(Me.tvData)
        Me.grpFilter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpFilter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFilter.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpFilter.Location = New System.Drawing.Point(5, 38)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(438, 174)
        Me.grpFilter.TabIndex = 0
        Me.grpFilter.TabStop = False
        Me.grpFilter.Text = "Select farms to show"
        '
        'tvData
        '
        Me.tvData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvData.CheckBoxes = True
        Me.tvData.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvData.ImageIndex = -1
        Me.tvData.Location = New System.Drawing.Point(6, 16)
        Me.tvData.Name = "tvData"
        Me.tvData.SelectedImageIndex = -1
        Me.tvData.Size = New System.Drawing.Size(113, 64)
        Me.tvData.TabIndex = 0
        '
        'grpButtons
        '
        Me.grpButtons.Controls.Add(Me.btnDeselectAll)
        Me.grpButtons.Controls.Add(Me.btnSelectAll)
        Me.grpButtons.Controls.Add(Me.btnSave)
        Me.grpButtons.Controls.Add(Me.btnClose)
        Me.grpButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpButtons.Location = New System.Drawing.Point(564, 6)
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.Size = New System.Drawing.Size(103, 164)
        Me.grpButtons.TabIndex = 1
        Me.grpButtons.TabStop = False
        '
        'btnDeselectAll
        '
        Me.btnDeselectAll.BorderColor = System.Drawing.SystemColors.Control
        Me.btnDeselectAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDeselectAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeselectAll.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnDeselectAll.Location = New System.Drawing.Point(4, 121)
        Me.btnDeselectAll.Name = "btnDeselectAll"
        Me.btnDeselectAll.Size = New System.Drawing.Size(95, 37)
        Me.btnDeselectAll.TabIndex = 3
        Me.btnDeselectAll.TabStop = False
        Me.btnDeselectAll.Text = "Clear all"
        Me.btnDeselectAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSelectAll
        '
        Me.btnSelectAll.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSelectAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSelectAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectAll.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnSelectAll.Location = New System.Drawing.Point(4, 84)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(95, 37)
        Me.btnSelectAll.TabIndex = 2
        Me.btnSelectAll.TabStop = False
        Me.btnSelectAll.Text = "Select all"
        Me.btnSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSave
        '
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Location = New System.Drawing.Point(4, 10)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(94, 37)
        Me.btnSave.TabIndex = 0
        Me.btnSave.TabStop = False
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClose
        '
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(4, 47)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(95, 37)
        Me.btnClose.TabIndex = 1
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboGroup
        '
        Me.cboGroup.BackColor = System.Drawing.SystemColors.Info
        Me.cboGroup.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat
        Me.cboGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroup.ColumnNum = 1
        Me.cboGroup.ColumnWidth = "121"
        Me.cboGroup.DisplayMember = "Text"
        Me.cboGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboGroup.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboGroup.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboGroup.DropDownForeColor = System.Drawing.Color.Black
        Me.cboGroup.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.Standard
        Me.cboGroup.DropDownWidth = 141
        Me.cboGroup.GridLineColor = System.Drawing.Color.LightGray
        Me.cboGroup.GridLineHorizontal = False
        Me.cboGroup.GridLineVertical = False
        Me.cboGroup.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cboGroup.HighlightBorderOnMouseEvents = True
        Me.cboGroup.LimitToList = True
        Me.cboGroup.LoadingType = RentaRio.FlatComboBox.ComboDataSource.DataBase
        Me.cboGroup.Location = New System.Drawing.Point(181, 8)
        Me.cboGroup.ManagingFastMouseMoving = True
        Me.cboGroup.ManagingFastMouseMovingInterval = 30
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.NormalBorderColor = System.Drawing.Color.Black
        Me.cboGroup.Size = New System.Drawing.Size(260, 22)
        Me.cboGroup.TabIndex = 3
        Me.cboGroup.Visible = False
        '
        'lblSelectGroup
        '
        Me.lblSelectGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectGroup.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSelectGroup.Location = New System.Drawing.Point(32, 12)
        Me.lblSelectGroup.Name = "lblSelectGroup"
        Me.lblSelectGroup.Size = New System.Drawing.Size(142, 14)
        Me.lblSelectGroup.TabIndex = 2
        Me.lblSelectGroup.Text = "Select group to filter"
        Me.lblSelectGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSelectGroup.Visible = False
        '
        'frmFilterData
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(677, 249)
        Me.Controls.Add(Me.grpButtons)
        Me.Controls.Add(Me.grpFilter)
        Me.Controls.Add(Me.lblSelectGroup)
        Me.Controls.Add(Me.cboGroup)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmFilterData"
        Me.ShowInTaskbar = False
        Me.Text = "User Administration"
        Me.grpFilter.ResumeLayout(False)
        Me.grpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
