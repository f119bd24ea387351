<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserAdmin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkUserGroup As System.Windows.Forms.CheckBox
    Friend WithEvents cboUserGroup As RentaRio.FlatComboBox
    Friend WithEvents lblUserGroup As System.Windows.Forms.Label
    Friend WithEvents cboCropGroup As RentaRio.FlatComboBox
    Friend WithEvents lblCropGroup As System.Windows.Forms.Label
    Friend WithEvents chkDeleteFDS As System.Windows.Forms.CheckBox
    Friend WithEvents tbcUser As System.Windows.Forms.TabControl
    Friend WithEvents tabSetup As System.Windows.Forms.TabPage
    Friend WithEvents tabLog As System.Windows.Forms.TabPage
    Friend WithEvents flexLog As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents radLogRecent As System.Windows.Forms.RadioButton
    Friend WithEvents radLogActive As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserAdmin))
        Me.lblSelectUser = New System.Windows.Forms.Label
        Me.grpDetails = New System.Windows.Forms.GroupBox
        Me.cboUserGroup = New RentaRio.FlatComboBox
        Me.lblUserGroup = New System.Windows.Forms.Label
        Me.cboCropGroup = New RentaRio.FlatComboBox
        Me.lblCropGroup = New System.Windows.Forms.Label
        Me.chkDeleteFDS = New System.Windows.Forms.CheckBox
        Me.chkUserGroup = New System.Windows.Forms.CheckBox
        Me.cboDataGroup = New RentaRio.FlatComboBox
        Me.chkCWUser = New System.Windows.Forms.CheckBox
        Me.chkLeft = New System.Windows.Forms.CheckBox
        Me.chkAdmin = New System.Windows.Forms.CheckBox
        Me.lblDataGroup = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.txtPosition = New System.Windows.Forms.TextBox
        Me.lblPosition = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtFullName = New System.Windows.Forms.TextBox
        Me.lblFullName = New System.Windows.Forms.Label
        Me.grpPermissions = New System.Windows.Forms.GroupBox
        Me.tvPermissions = New System.Windows.Forms.TreeView
        Me.grpButtons = New System.Windows.Forms.GroupBox
        Me.btnSave = New RentaRio.FlatButton
        Me.btnClose = New RentaRio.FlatButton
        Me.cboUser = New RentaRio.FlatComboBox
        Me.tbcUser = New System.Windows.Forms.TabControl
        Me.tabSetup = New System.Windows.Forms.TabPage
        Me.tabLog = New System.Windows.Forms.TabPage
        Me.flexLog = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.radLogRecent = New System.Windows.Forms.RadioButton
        Me.radLogActive = New System.Windows.Forms.RadioButton
        Me.grpDetails.SuspendLayout()
        Me.grpPermissions.SuspendLayout()
        Me.grpButtons.SuspendLayout()
        Me.tbcUser.SuspendLayout()
        Me.tabSetup.SuspendLayout()
        Me.tabLog.SuspendLayout()
        CType(Me.flexLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSelectUser
        '
        Me.lblSelectUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectUser.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblSelectUser.Location = New System.Drawing.Point(6, 10)
        Me.lblSelectUser.Name = "lblSelectUser"
        Me.lblSelectUser.Size = New System.Drawing.Size(133, 14)
        Me.lblSelectUser.TabIndex = 0
        Me.lblSelectUser.Text = "Select user"
        Me.lblSelectUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.cboUserGroup)
        Me.grpDetails.Controls.Add(Me.lblUserGroup)
        Me.grpDetails.Controls.Add(Me.cboCropGroup)
        Me.grpDetails.Controls.Add(Me.lblCropGroup)
        Me.grpDetails.Controls.Add(Me.chkDeleteFDS)
        Me.grpDetails.Controls.Add(Me.chkUserGroup)
        Me.grpDetails.Controls.Add(Me.cboDataGroup)
        Me.grpDetails.Controls.Add(Me.chkCWUser)
        Me.grpDetails.Controls.Add(Me.chkLeft)
        Me.grpDetails.Controls.Add(Me.chkAdmin)
        Me.grpDetails.Controls.Add(Me.lblDataGroup)
        Me.grpDetails.Controls.Add(Me.txtEmail)
        Me.grpDetails.Controls.Add(Me.lblEmail)
        Me.grpDetails.Controls.Add(Me.txtPosition)
        Me.grpDetails.Controls.Add(Me.lblPosition)
        Me.grpDetails.Controls.Add(Me.txtPassword)
        Me.grpDetails.Controls.Add(Me.lblPassword)
        Me.grpDetails.Controls.Add(Me.txtUserName)
        Me.grpDetails.Controls.Add(Me.lblUserName)
        Me.grpDetails.Controls.Add(Me.txtFullName)
        Me.grpDetails.Controls.Add(Me.lblFullName)
        Me.grpDetails.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDetails.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDetails.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpDetails.Location = New System.Drawing.Point(3, 34)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(555, 243)
        Me.grpDetails.TabIndex = 2
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "User details"
        '
        'cboUserGroup
        '
        Me.cboUserGroup.BorderStyle = RentaRio.FlatComboBox.BorderType.InputBase
        Me.cboUserGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUserGroup.ColumnNum = 1
        Me.cboUserGroup.ColumnWidth = "121"
        Me.cboUserGroup.DisplayMember = "Text"
        Me.cboUserGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboUserGroup.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboUserGroup.DropDownForeColor = System.Drawing.Color.Black
        Me.cboUserGroup.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboUserGroup.DropDownWidth = 141
        Me.cboUserGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUserGroup.GridLineColor = System.Drawing.Color.LightGray
        Me.cboUserGroup.GridLineHorizontal = False
        Me.cboUserGroup.GridLineVertical = False
        Me.cboUserGroup.LimitToList = True
        Me.cboUserGroup.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Config
        Me.cboUserGroup.Location = New System.Drawing.Point(145, 156)
        Me.cboUserGroup.ManagingFastMouseMoving = True
        Me.cboUserGroup.ManagingFastMouseMovingInterval = 30
        Me.cboUserGroup.Name = "cboUserGroup"
        Me.cboUserGroup.Size = New System.Drawing.Size(263, 22)
        Me.cboUserGroup.TabIndex = 11
        Me.cboUserGroup.Tag = "ParentUserID"
        '
        'lblUserGroup
        '
        Me.lblUserGroup.AutoSize = True
        Me.lblUserGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserGroup.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUserGroup.Location = New System.Drawing.Point(72, 159)
        Me.lblUserGroup.Name = "lblUserGroup"
        Me.lblUserGroup.Size = New System.Drawing.Size(70, 13)
        Me.lblUserGroup.TabIndex = 10
        Me.lblUserGroup.Text = "User group"
        Me.lblUserGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboCropGroup
        '
        Me.cboCropGroup.BorderStyle = RentaRio.FlatComboBox.BorderType.InputBase
        Me.cboCropGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCropGroup.ColumnNum = 1
        Me.cboCropGroup.ColumnWidth = "121"
        Me.cboCropGroup.DisplayMember = "Text"
        Me.cboCropGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCropGroup.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboCropGroup.DropDownForeColor = System.Drawing.Color.Black
        Me.cboCropGroup.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboCropGroup.DropDownWidth = 141
        Me.cboCropGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCropGroup.GridLineColor = System.Drawing.Color.LightGray
        Me.cboCropGroup.GridLineHorizontal = False
        Me.cboCropGroup.GridLineVertical = False
        Me.cboCropGroup.LimitToList = True
        Me.cboCropGroup.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Config
        Me.cboCropGroup.Location = New System.Drawing.Point(146, 212)
        Me.cboCropGroup.ManagingFastMouseMoving = True
        Me.cboCropGroup.ManagingFastMouseMovingInterval = 30
        Me.cboCropGroup.Name = "cboCropGroup"
        Me.cboCropGroup.Size = New System.Drawing.Size(263, 22)
        Me.cboCropGroup.TabIndex = 15
        Me.cboCropGroup.Tag = "CropGroupID"
        '
        'lblCropGroup
        '
        Me.lblCropGroup.AutoSize = True
        Me.lblCropGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCropGroup.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCropGroup.Location = New System.Drawing.Point(73, 215)
        Me.lblCropGroup.Name = "lblCropGroup"
        Me.lblCropGroup.Size = New System.Drawing.Size(72, 13)
        Me.lblCropGroup.TabIndex = 14
        Me.lblCropGroup.Text = "Crop group"
        Me.lblCropGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkDeleteFDS
        '
        Me.chkDeleteFDS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDeleteFDS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeleteFDS.Location = New System.Drawing.Point(415, 102)
        Me.chkDeleteFDS.Name = "chkDeleteFDS"
        Me.chkDeleteFDS.Size = New System.Drawing.Size(128, 19)
        Me.chkDeleteFDS.TabIndex = 19
        Me.chkDeleteFDS.Tag = "FDSDeletePermission"
        Me.chkDeleteFDS.Text = "Delete permission"
        '
        'chkUserGroup
        '
        Me.chkUserGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkUserGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUserGroup.Location = New System.Drawing.Point(416, 22)
        Me.chkUserGroup.Name = "chkUserGroup"
        Me.chkUserGroup.Size = New System.Drawing.Size(115, 19)
        Me.chkUserGroup.TabIndex = 16
        Me.chkUserGroup.Tag = "IsUserGroup"
        Me.chkUserGroup.Text = "User group"
        '
        'cboDataGroup
        '
        Me.cboDataGroup.BorderStyle = RentaRio.FlatComboBox.BorderType.InputBase
        Me.cboDataGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDataGroup.ColumnNum = 1
        Me.cboDataGroup.ColumnWidth = "121"
        Me.cboDataGroup.DisplayMember = "Text"
        Me.cboDataGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDataGroup.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboDataGroup.DropDownForeColor = System.Drawing.Color.Black
        Me.cboDataGroup.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboDataGroup.DropDownWidth = 141
        Me.cboDataGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataGroup.GridLineColor = System.Drawing.Color.LightGray
        Me.cboDataGroup.GridLineHorizontal = False
        Me.cboDataGroup.GridLineVertical = False
        Me.cboDataGroup.LimitToList = True
        Me.cboDataGroup.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Config
        Me.cboDataGroup.Location = New System.Drawing.Point(145, 184)
        Me.cboDataGroup.ManagingFastMouseMoving = True
        Me.cboDataGroup.ManagingFastMouseMovingInterval = 30
        Me.cboDataGroup.Name = "cboDataGroup"
        Me.cboDataGroup.Size = New System.Drawing.Size(263, 22)
        Me.cboDataGroup.TabIndex = 13
        Me.cboDataGroup.Tag = "DataGroupID"
        '
        'chkCWUser
        '
        Me.chkCWUser.Enabled = False
        Me.chkCWUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCWUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCWUser.Location = New System.Drawing.Point(415, 130)
        Me.chkCWUser.Name = "chkCWUser"
        Me.chkCWUser.Size = New System.Drawing.Size(128, 19)
        Me.chkCWUser.TabIndex = 20
        Me.chkCWUser.Tag = "CWUser"
        Me.chkCWUser.Text = "CropWalker user"
        '
        'chkLeft
        '
        Me.chkLeft.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLeft.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLeft.Location = New System.Drawing.Point(416, 76)
        Me.chkLeft.Name = "chkLeft"
        Me.chkLeft.Size = New System.Drawing.Size(115, 19)
        Me.chkLeft.TabIndex = 18
        Me.chkLeft.Tag = "LeftCompany"
        Me.chkLeft.Text = "Left Company"
        '
        'chkAdmin
        '
        Me.chkAdmin.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAdmin.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdmin.Location = New System.Drawing.Point(416, 48)
        Me.chkAdmin.Name = "chkAdmin"
        Me.chkAdmin.Size = New System.Drawing.Size(115, 19)
        Me.chkAdmin.TabIndex = 17
        Me.chkAdmin.Tag = "Administrator"
        Me.chkAdmin.Text = "Administrator"
        '
        'lblDataGroup
        '
        Me.lblDataGroup.AutoSize = True
        Me.lblDataGroup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataGroup.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDataGroup.Location = New System.Drawing.Point(72, 187)
        Me.lblDataGroup.Name = "lblDataGroup"
        Me.lblDataGroup.Size = New System.Drawing.Size(71, 13)
        Me.lblDataGroup.TabIndex = 12
        Me.lblDataGroup.Text = "Data group"
        Me.lblDataGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmail
        '
        Me.txtEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(145, 129)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(264, 21)
        Me.txtEmail.TabIndex = 9
        Me.txtEmail.Tag = "EMail"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail.Location = New System.Drawing.Point(99, 131)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(43, 13)
        Me.lblEmail.TabIndex = 8
        Me.lblEmail.Text = "E-mail"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPosition
        '
        Me.txtPosition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPosition.Location = New System.Drawing.Point(145, 102)
        Me.txtPosition.Name = "txtPosition"
        Me.txtPosition.Size = New System.Drawing.Size(264, 21)
        Me.txtPosition.TabIndex = 7
        Me.txtPosition.Tag = "Position"
        '
        'lblPosition
        '
        Me.lblPosition.AutoSize = True
        Me.lblPosition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPosition.Location = New System.Drawing.Point(91, 104)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(51, 13)
        Me.lblPosition.TabIndex = 6
        Me.lblPosition.Text = "Position"
        Me.lblPosition.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPassword
        '
        Me.txtPassword.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(146, 75)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(264, 21)
        Me.txtPassword.TabIndex = 5
        Me.txtPassword.Tag = "Password"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(84, 77)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(61, 13)
        Me.lblPassword.TabIndex = 4
        Me.lblPassword.Text = "Password"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserName
        '
        Me.txtUserName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.Location = New System.Drawing.Point(146, 48)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(264, 21)
        Me.txtUserName.TabIndex = 3
        Me.txtUserName.Tag = "UserName"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(34, 50)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(110, 13)
        Me.lblUserName.TabIndex = 2
        Me.lblUserName.Text = "User (login) name"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFullName
        '
        Me.txtFullName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFullName.Location = New System.Drawing.Point(146, 21)
        Me.txtFullName.Name = "txtFullName"
        Me.txtFullName.Size = New System.Drawing.Size(264, 21)
        Me.txtFullName.TabIndex = 1
        Me.txtFullName.Tag = "FullName"
        '
        'lblFullName
        '
        Me.lblFullName.AutoSize = True
        Me.lblFullName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFullName.Location = New System.Drawing.Point(82, 23)
        Me.lblFullName.Name = "lblFullName"
        Me.lblFullName.Size = New System.Drawing.Size(62, 13)
        Me.lblFullName.TabIndex = 0
        Me.lblFullName.Text = "Full name"
        Me.lblFullName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpPermissions
        '
        Me.grpPermissions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpPermissions.Controls.Add(Me.tvPermissions)
        Me.grpPermissions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpPermissions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPermissions.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpPermissions.Location = New System.Drawing.Point(3, 283)
        Me.grpPermissions.Name = "grpPermissions"
        Me.grpPermissions.Size = New System.Drawing.Size(555, 116)
        Me.grpPermissions.TabIndex = 3
        Me.grpPermissions.TabStop = False
        Me.grpPermissions.Text = "Permissions"
        '
        'tvPermissions
        '
        Me.tvPermissions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tvPermissions.CheckBoxes = True
        Me.tvPermissions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvPermissions.Location = New System.Drawing.Point(4, 15)
        Me.tvPermissions.Name = "tvPermissions"
        Me.tvPermissions.Size = New System.Drawing.Size(545, 95)
        Me.tvPermissions.TabIndex = 0
        '
        'grpButtons
        '
        Me.grpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpButtons.Controls.Add(Me.btnSave)
        Me.grpButtons.Controls.Add(Me.btnClose)
        Me.grpButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpButtons.Location = New System.Drawing.Point(607, 34)
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.Size = New System.Drawing.Size(103, 95)
        Me.grpButtons.TabIndex = 4
        Me.grpButtons.TabStop = False
        '
        'btnSave
        '
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Location = New System.Drawing.Point(4, 8)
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
        Me.btnClose.Location = New System.Drawing.Point(4, 52)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(95, 37)
        Me.btnClose.TabIndex = 1
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboUser
        '
        Me.cboUser.BackColor = System.Drawing.SystemColors.Info
        Me.cboUser.BorderStyle = RentaRio.FlatComboBox.BorderType.InputBase
        Me.cboUser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUser.ColumnNum = 1
        Me.cboUser.ColumnWidth = "121"
        Me.cboUser.DisplayMember = "Text"
        Me.cboUser.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboUser.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboUser.DropDownForeColor = System.Drawing.Color.Black
        Me.cboUser.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboUser.DropDownWidth = 141
        Me.cboUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUser.GridLineColor = System.Drawing.Color.LightGray
        Me.cboUser.GridLineHorizontal = False
        Me.cboUser.GridLineVertical = False
        Me.cboUser.LimitToList = True
        Me.cboUser.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Config
        Me.cboUser.Location = New System.Drawing.Point(149, 6)
        Me.cboUser.ManagingFastMouseMoving = True
        Me.cboUser.ManagingFastMouseMovingInterval = 30
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(263, 22)
        Me.cboUser.TabIndex = 1
        '
        'tbcUser
        '
        Me.tbcUser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcUser.Controls.Add(Me.tabSetup)
        Me.tbcUser.Controls.Add(Me.tabLog)
        Me.tbcUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbcUser.Location = New System.Drawing.Point(8, 3)
        Me.tbcUser.Name = "tbcUser"
        Me.tbcUser.SelectedIndex = 0
        Me.tbcUser.Size = New System.Drawing.Size(724, 428)
        Me.tbcUser.TabIndex = 5
        '
        'tabSetup
        '
        Me.tabSetup.BackColor = System.Drawing.SystemColors.Control
        Me.tabSetup.Controls.Add(Me.lblSelectUser)
        Me.tabSetup.Controls.Add(Me.grpButtons)
        Me.tabSetup.Controls.Add(Me.cboUser)
        Me.tabSetup.Controls.Add(Me.grpPermissions)
        Me.tabSetup.Controls.Add(Me.grpDetails)
        Me.tabSetup.Location = New System.Drawing.Point(4, 22)
        Me.tabSetup.Name = "tabSetup"
        Me.tabSetup.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSetup.Size = New System.Drawing.Size(716, 402)
        Me.tabSetup.TabIndex = 0
        Me.tabSetup.Text = "User Setup"
        '
        'tabLog
        '
        Me.tabLog.BackColor = System.Drawing.SystemColors.Control
        Me.tabLog.Controls.Add(Me.flexLog)
        Me.tabLog.Controls.Add(Me.radLogRecent)
        Me.tabLog.Controls.Add(Me.radLogActive)
        Me.tabLog.Location = New System.Drawing.Point(4, 22)
        Me.tabLog.Name = "tabLog"
        Me.tabLog.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLog.Size = New System.Drawing.Size(716, 402)
        Me.tabLog.TabIndex = 1
        Me.tabLog.Text = "User Log"
        '
        'flexLog
        '
        Me.flexLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexLog.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexLog.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.flexLog.Location = New System.Drawing.Point(3, 29)
        Me.flexLog.Name = "flexLog"
        Me.flexLog.Rows.Count = 0
        Me.flexLog.Rows.DefaultSize = 18
        Me.flexLog.Rows.Fixed = 0
        Me.flexLog.Size = New System.Drawing.Size(707, 370)
        Me.flexLog.StyleInfo = resources.GetString("flexLog.StyleInfo")
        Me.flexLog.TabIndex = 10
        '
        'radLogRecent
        '
        Me.radLogRecent.AutoSize = True
        Me.radLogRecent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.radLogRecent.Location = New System.Drawing.Point(118, 6)
        Me.radLogRecent.Name = "radLogRecent"
        Me.radLogRecent.Size = New System.Drawing.Size(119, 17)
        Me.radLogRecent.TabIndex = 9
        Me.radLogRecent.Text = "Recent history"
        Me.radLogRecent.UseVisualStyleBackColor = True
        '
        'radLogActive
        '
        Me.radLogActive.AutoSize = True
        Me.radLogActive.Checked = True
        Me.radLogActive.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.radLogActive.Location = New System.Drawing.Point(6, 6)
        Me.radLogActive.Name = "radLogActive"
        Me.radLogActive.Size = New System.Drawing.Size(106, 17)
        Me.radLogActive.TabIndex = 8
        Me.radLogActive.TabStop = True
        Me.radLogActive.Text = "Active users"
        Me.radLogActive.UseVisualStyleBackColor = True
        '
        'frmUserAdmin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(744, 443)
        Me.Controls.Add(Me.tbcUser)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmUserAdmin"
        Me.ShowInTaskbar = False
        Me.Text = "User Administration"
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        Me.grpPermissions.ResumeLayout(False)
        Me.grpButtons.ResumeLayout(False)
        Me.tbcUser.ResumeLayout(False)
        Me.tabSetup.ResumeLayout(False)
        Me.tabLog.ResumeLayout(False)
        Me.tabLog.PerformLayout()
        CType(Me.flexLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSelectUser As System.Windows.Forms.Label
    Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblFullName As System.Windows.Forms.Label
    Friend WithEvents txtFullName As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPosition As System.Windows.Forms.TextBox
    Friend WithEvents lblPosition As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents grpPermissions As System.Windows.Forms.GroupBox
    Friend WithEvents lblDataGroup As System.Windows.Forms.Label
    Friend WithEvents tvPermissions As System.Windows.Forms.TreeView
    Friend WithEvents chkAdmin As System.Windows.Forms.CheckBox
    Friend WithEvents chkLeft As System.Windows.Forms.CheckBox
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents chkCWUser As System.Windows.Forms.CheckBox
    Friend WithEvents cboUser As RentaRio.FlatComboBox
    Friend WithEvents cboDataGroup As RentaRio.FlatComboBox
    Friend WithEvents btnSave As RentaRio.FlatButton
    Friend WithEvents btnClose As RentaRio.FlatButton
End Class
