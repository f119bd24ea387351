<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataGroups
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents lblSelectGroup As System.Windows.Forms.Label
    Friend WithEvents lblGroupName As System.Windows.Forms.Label
    Friend WithEvents tvData As System.Windows.Forms.TreeView
    Friend WithEvents txtGroupName As System.Windows.Forms.TextBox
    Friend WithEvents cboGroup As RentaRio.FlatComboBox
    Friend WithEvents btnClose As RentaRio.FlatButton
    Friend WithEvents btnSave As RentaRio.FlatButton
    Friend WithEvents btnDelete As RentaRio.FlatButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSelectGroup = New System.Windows.Forms.Label
        Me.grpDetails = New System.Windows.Forms.GroupBox
        Me.tvData = New System.Windows.Forms.TreeView
        Me.txtGroupName = New System.Windows.Forms.TextBox
        Me.lblGroupName = New System.Windows.Forms.Label
        Me.grpButtons = New System.Windows.Forms.GroupBox
        Me.btnDelete = New RentaRio.FlatButton
        Me.btnSave = New RentaRio.FlatButton
        Me.btnClose = New RentaRio.FlatButton
        Me.cboGroup = New RentaRio.FlatComboBox
        Me.grpDetails.SuspendLayout()
        Me.grpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSelectGroup
        '
        Me.lblSelectGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSelectGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectGroup.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSelectGroup.Location = New System.Drawing.Point(11, 14)
        Me.lblSelectGroup.Name = "lblSelectGroup"
        Me.lblSelectGroup.Size = New System.Drawing.Size(133, 14)
        Me.lblSelectGroup.TabIndex = 0
        Me.lblSelectGroup.Text = "Select group"
        Me.lblSelectGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.tvData)
        Me.grpDetails.Controls.Add(Me.txtGroupName)
        Me.grpDetails.Controls.Add(Me.lblGroupName)
        Me.grpDetails.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDetails.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDetails.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpDetails.Location = New System.Drawing.Point(8, 38)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(555, 178)
        Me.grpDetails.TabIndex = 2
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Group details"
        '
        'tvData
        '
        Me.tvData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvData.CheckBoxes = True
        Me.tvData.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvData.ImageIndex = -1
        Me.tvData.Location = New System.Drawing.Point(6, 51)
        Me.tvData.Name = "tvData"
        Me.tvData.SelectedImageIndex = -1
        Me.tvData.Size = New System.Drawing.Size(113, 64)
        Me.tvData.TabIndex = 2
        '
        'txtGroupName
        '
        Me.txtGroupName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGroupName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGroupName.Location = New System.Drawing.Point(146, 21)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(264, 21)
        Me.txtGroupName.TabIndex = 1
        Me.txtGroupName.Tag = "GroupName"
        Me.txtGroupName.Text = ""
        '
        'lblGroupName
        '
        Me.lblGroupName.AutoSize = True
        Me.lblGroupName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblGroupName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroupName.Location = New System.Drawing.Point(66, 23)
        Me.lblGroupName.Name = "lblGroupName"
        Me.lblGroupName.Size = New System.Drawing.Size(75, 17)
        Me.lblGroupName.TabIndex = 0
        Me.lblGroupName.Text = "Group name"
        Me.lblGroupName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpButtons
        '
        Me.grpButtons.Controls.Add(Me.btnDelete)
        Me.grpButtons.Controls.Add(Me.btnSave)
        Me.grpButtons.Controls.Add(Me.btnClose)
        Me.grpButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpButtons.Location = New System.Drawing.Point(565, 38)
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.Size = New System.Drawing.Size(103, 125)
        Me.grpButtons.TabIndex = 3
        Me.grpButtons.TabStop = False
        '
        'btnDelete
        '
        Me.btnDelete.BorderColor = System.Drawing.SystemColors.Control
        Me.btnDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDelete.Enabled = False
        Me.btnDelete.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.Color.Red
        Me.btnDelete.Location = New System.Drawing.Point(4, 85)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(95, 37)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.TabStop = False
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSave
        '
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Location = New System.Drawing.Point(4, 11)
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
        Me.btnClose.Location = New System.Drawing.Point(4, 48)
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
        Me.cboGroup.BorderStyle = RentaRio.FlatComboBox.BorderType.[Single]
        Me.cboGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroup.ColumnNum = 1
        Me.cboGroup.ColumnWidth = "121"
        Me.cboGroup.DisplayMember = "Text"
        Me.cboGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboGroup.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboGroup.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboGroup.DropDownForeColor = System.Drawing.Color.Black
        Me.cboGroup.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDown
        Me.cboGroup.DropDownWidth = 141
        Me.cboGroup.GridLineColor = System.Drawing.Color.LightGray
        Me.cboGroup.GridLineHorizontal = False
        Me.cboGroup.GridLineVertical = False
        Me.cboGroup.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cboGroup.HighlightBorderOnMouseEvents = True
        Me.cboGroup.LimitToList = True
        Me.cboGroup.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Manual
        Me.cboGroup.Location = New System.Drawing.Point(151, 10)
        Me.cboGroup.ManagingFastMouseMoving = True
        Me.cboGroup.ManagingFastMouseMovingInterval = 30
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.NormalBorderColor = System.Drawing.Color.Black
        Me.cboGroup.Size = New System.Drawing.Size(260, 22)
        Me.cboGroup.TabIndex = 1
        '
        'frmDataGroups
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(677, 383)
        Me.Controls.Add(Me.cboGroup)
        Me.Controls.Add(Me.grpButtons)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.lblSelectGroup)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDataGroups"
        Me.ShowInTaskbar = False
        Me.Text = "User Administration"
        Me.grpDetails.ResumeLayout(False)
        Me.grpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
