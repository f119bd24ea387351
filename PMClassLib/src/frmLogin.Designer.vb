Partial Class frmLogin
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlLogin As System.Windows.Forms.Panel
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents cboUser As RentaRio.FlatComboBox
    Friend WithEvents picMuddy As System.Windows.Forms.PictureBox
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents chkRememberUser As System.Windows.Forms.CheckBox
    Friend WithEvents picPM As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.picPM = New System.Windows.Forms.PictureBox
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.pnlLogin = New System.Windows.Forms.Panel
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnLogin = New System.Windows.Forms.Button
        Me.cboUser = New RentaRio.FlatComboBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.picMuddy = New System.Windows.Forms.PictureBox
        Me.chkRememberUser = New System.Windows.Forms.CheckBox
        Me.pnlTop.SuspendLayout()
        CType(Me.picPM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLogin.SuspendLayout()
        CType(Me.picMuddy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.picPM)
        resources.ApplyResources(Me.pnlTop, "pnlTop")
        Me.pnlTop.Name = "pnlTop"
        '
        'picPM
        '
        resources.ApplyResources(Me.picPM, "picPM")
        Me.picPM.Name = "picPM"
        Me.picPM.TabStop = False
        '
        'lblCopyright
        '
        resources.ApplyResources(Me.lblCopyright, "lblCopyright")
        Me.lblCopyright.Name = "lblCopyright"
        '
        'pnlLogin
        '
        Me.pnlLogin.Controls.Add(Me.chkRememberUser)
        Me.pnlLogin.Controls.Add(Me.btnClose)
        Me.pnlLogin.Controls.Add(Me.btnLogin)
        Me.pnlLogin.Controls.Add(Me.cboUser)
        Me.pnlLogin.Controls.Add(Me.lblPassword)
        Me.pnlLogin.Controls.Add(Me.lblUserName)
        Me.pnlLogin.Controls.Add(Me.txtPassword)
        Me.pnlLogin.Controls.Add(Me.picMuddy)
        Me.pnlLogin.Controls.Add(Me.lblCopyright)
        resources.ApplyResources(Me.pnlLogin, "pnlLogin")
        Me.pnlLogin.Name = "pnlLogin"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnLogin
        '
        resources.ApplyResources(Me.btnLogin, "btnLogin")
        Me.btnLogin.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.UseVisualStyleBackColor = True
        '
        'cboUser
        '
        Me.cboUser.BorderStyle = RentaRio.FlatComboBox.BorderType.[Single]
        Me.cboUser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUser.ColumnNum = 1
        Me.cboUser.ColumnWidth = "121"
        Me.cboUser.DisplayMember = "Text"
        Me.cboUser.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboUser.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboUser.DropDownForeColor = System.Drawing.Color.Black
        Me.cboUser.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.ColumnSelect
        Me.cboUser.DropDownWidth = 141
        Me.cboUser.GridLineColor = System.Drawing.Color.LightGray
        Me.cboUser.GridLineHorizontal = False
        Me.cboUser.GridLineVertical = False
        Me.cboUser.LimitToList = True
        Me.cboUser.LoadingType = RentaRio.FlatComboBox.ComboDataSource.SQL
        resources.ApplyResources(Me.cboUser, "cboUser")
        Me.cboUser.ManagingFastMouseMoving = True
        Me.cboUser.ManagingFastMouseMovingInterval = 30
        Me.cboUser.Name = "cboUser"
        '
        'lblPassword
        '
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblPassword.Name = "lblPassword"
        '
        'lblUserName
        '
        resources.ApplyResources(Me.lblUserName, "lblUserName")
        Me.lblUserName.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblUserName.Name = "lblUserName"
        '
        'txtPassword
        '
        Me.txtPassword.ForeColor = System.Drawing.Color.MidnightBlue
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.Name = "txtPassword"
        '
        'picMuddy
        '
        resources.ApplyResources(Me.picMuddy, "picMuddy")
        Me.picMuddy.Name = "picMuddy"
        Me.picMuddy.TabStop = False
        '
        'chkRememberUser
        '
        resources.ApplyResources(Me.chkRememberUser, "chkRememberUser")
        Me.chkRememberUser.Checked = True
        Me.chkRememberUser.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRememberUser.Name = "chkRememberUser"
        Me.chkRememberUser.UseVisualStyleBackColor = True
        '
        'frmLogin
        '
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlLogin)
        Me.Controls.Add(Me.pnlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.TopMost = True
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.picPM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLogin.ResumeLayout(False)
        Me.pnlLogin.PerformLayout()
        CType(Me.picMuddy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
