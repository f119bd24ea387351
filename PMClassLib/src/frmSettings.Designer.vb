<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.grpButtons = New System.Windows.Forms.GroupBox()
        Me.btnSave = New RentaRio.FlatButton()
        Me.btnClose = New RentaRio.FlatButton()
        Me.grpGeneral = New System.Windows.Forms.GroupBox()
        Me.chkBackground = New System.Windows.Forms.CheckBox()
        Me.chkShowStatus = New System.Windows.Forms.CheckBox()
        Me.grpErrorLog = New System.Windows.Forms.GroupBox()
        Me.cboErrorLevel = New RentaRio.FlatComboBox()
        Me.lblErrorLevel = New System.Windows.Forms.Label()
        Me.chkClearErrorLog = New System.Windows.Forms.CheckBox()
        Me.btnErrorLogView = New RentaRio.FlatButton()
        Me.btnErrorLogClear = New RentaRio.FlatButton()
        Me.tbcSettings = New System.Windows.Forms.TabControl()
        Me.tpgGeneral = New System.Windows.Forms.TabPage()
        Me.tpgConnection = New System.Windows.Forms.TabPage()
        Me.btnSmtpTest = New RentaRio.FlatButton()
        Me.grpSMTPAdv = New System.Windows.Forms.GroupBox()
        Me.txtSmtpPwd = New System.Windows.Forms.TextBox()
        Me.lblSmtpPwd = New System.Windows.Forms.Label()
        Me.txtSmtpUser = New System.Windows.Forms.TextBox()
        Me.lblSmtpUser = New System.Windows.Forms.Label()
        Me.chkSmtpAuth = New System.Windows.Forms.CheckBox()
        Me.grpSMTP = New System.Windows.Forms.GroupBox()
        Me.chkSmtpDefaultCredentials = New System.Windows.Forms.CheckBox()
        Me.txtSmtpServer = New System.Windows.Forms.TextBox()
        Me.lblSmtpServer = New System.Windows.Forms.Label()
        Me.grpButtons.SuspendLayout()
        Me.grpGeneral.SuspendLayout()
        Me.grpErrorLog.SuspendLayout()
        Me.tbcSettings.SuspendLayout()
        Me.tpgGeneral.SuspendLayout()
        Me.tpgConnection.SuspendLayout()
        Me.grpSMTPAdv.SuspendLayout()
        Me.grpSMTP.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpButtons
        '
        Me.grpButtons.Controls.Add(Me.btnSave)
        Me.grpButtons.Controls.Add(Me.btnClose)
        Me.grpButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpButtons, "grpButtons")
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.TabStop = False
        '
        'btnSave
        '
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabStop = False
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClose
        '
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabStop = False
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpGeneral
        '
        Me.grpGeneral.Controls.Add(Me.chkBackground)
        Me.grpGeneral.Controls.Add(Me.chkShowStatus)
        Me.grpGeneral.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpGeneral, "grpGeneral")
        Me.grpGeneral.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.TabStop = False
        '
        'chkBackground
        '
        resources.ApplyResources(Me.chkBackground, "chkBackground")
        Me.chkBackground.Name = "chkBackground"
        '
        'chkShowStatus
        '
        resources.ApplyResources(Me.chkShowStatus, "chkShowStatus")
        Me.chkShowStatus.Name = "chkShowStatus"
        '
        'grpErrorLog
        '
        Me.grpErrorLog.Controls.Add(Me.cboErrorLevel)
        Me.grpErrorLog.Controls.Add(Me.lblErrorLevel)
        Me.grpErrorLog.Controls.Add(Me.chkClearErrorLog)
        Me.grpErrorLog.Controls.Add(Me.btnErrorLogView)
        Me.grpErrorLog.Controls.Add(Me.btnErrorLogClear)
        Me.grpErrorLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpErrorLog, "grpErrorLog")
        Me.grpErrorLog.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpErrorLog.Name = "grpErrorLog"
        Me.grpErrorLog.TabStop = False
        '
        'cboErrorLevel
        '
        Me.cboErrorLevel.BorderStyle = RentaRio.FlatComboBox.BorderType.FixedSingle
        Me.cboErrorLevel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboErrorLevel.ColumnNum = 1
        Me.cboErrorLevel.ColumnWidth = "121"
        Me.cboErrorLevel.DisplayMember = "Text"
        Me.cboErrorLevel.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboErrorLevel.DropDownArrowBackColor = System.Drawing.Color.FromArgb(136, 169, 223)
        Me.cboErrorLevel.DropDownBackColor = System.Drawing.Color.FromArgb(193, 210, 238)
        Me.cboErrorLevel.DropDownForeColor = System.Drawing.Color.Black
        Me.cboErrorLevel.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDown
        Me.cboErrorLevel.DropDownWidth = 141
        resources.ApplyResources(Me.cboErrorLevel, "cboErrorLevel")
        Me.cboErrorLevel.GridLineColor = System.Drawing.Color.LightGray
        Me.cboErrorLevel.GridLineHorizontal = False
        Me.cboErrorLevel.GridLineVertical = False
        Me.cboErrorLevel.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cboErrorLevel.HighlightBorderOnMouseEvents = True
        Me.cboErrorLevel.LimitToList = True
        Me.cboErrorLevel.LoadingType = RentaRio.FlatComboBox.ComboDataSource.Items
        Me.cboErrorLevel.ManagingFastMouseMoving = True
        Me.cboErrorLevel.ManagingFastMouseMovingInterval = 30
        Me.cboErrorLevel.Name = "cboErrorLevel"
        Me.cboErrorLevel.NormalBorderColor = System.Drawing.Color.Black
        '
        'lblErrorLevel
        '
        Me.lblErrorLevel.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lblErrorLevel, "lblErrorLevel")
        Me.lblErrorLevel.Name = "lblErrorLevel"
        '
        'chkClearErrorLog
        '
        resources.ApplyResources(Me.chkClearErrorLog, "chkClearErrorLog")
        Me.chkClearErrorLog.Name = "chkClearErrorLog"
        '
        'btnErrorLogView
        '
        Me.btnErrorLogView.BorderColor = System.Drawing.SystemColors.Control
        Me.btnErrorLogView.DialogResult = System.Windows.Forms.DialogResult.None
        resources.ApplyResources(Me.btnErrorLogView, "btnErrorLogView")
        Me.btnErrorLogView.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnErrorLogView.Name = "btnErrorLogView"
        Me.btnErrorLogView.TabStop = False
        Me.btnErrorLogView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnErrorLogClear
        '
        Me.btnErrorLogClear.BorderColor = System.Drawing.SystemColors.Control
        Me.btnErrorLogClear.DialogResult = System.Windows.Forms.DialogResult.None
        resources.ApplyResources(Me.btnErrorLogClear, "btnErrorLogClear")
        Me.btnErrorLogClear.ForeColor = System.Drawing.Color.Red
        Me.btnErrorLogClear.Name = "btnErrorLogClear"
        Me.btnErrorLogClear.TabStop = False
        Me.btnErrorLogClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbcSettings
        '
        Me.tbcSettings.Controls.Add(Me.tpgGeneral)
        Me.tbcSettings.Controls.Add(Me.tpgConnection)
        resources.ApplyResources(Me.tbcSettings, "tbcSettings")
        Me.tbcSettings.Name = "tbcSettings"
        Me.tbcSettings.SelectedIndex = 0
        '
        'tpgGeneral
        '
        Me.tpgGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.tpgGeneral.Controls.Add(Me.grpErrorLog)
        Me.tpgGeneral.Controls.Add(Me.grpGeneral)
        resources.ApplyResources(Me.tpgGeneral, "tpgGeneral")
        Me.tpgGeneral.Name = "tpgGeneral"
        '
        'tpgConnection
        '
        Me.tpgConnection.BackColor = System.Drawing.SystemColors.Control
        Me.tpgConnection.Controls.Add(Me.btnSmtpTest)
        Me.tpgConnection.Controls.Add(Me.grpSMTPAdv)
        Me.tpgConnection.Controls.Add(Me.grpSMTP)
        resources.ApplyResources(Me.tpgConnection, "tpgConnection")
        Me.tpgConnection.Name = "tpgConnection"
        '
        'btnSmtpTest
        '
        Me.btnSmtpTest.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSmtpTest.DialogResult = System.Windows.Forms.DialogResult.None
        resources.ApplyResources(Me.btnSmtpTest, "btnSmtpTest")
        Me.btnSmtpTest.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnSmtpTest.Name = "btnSmtpTest"
        Me.btnSmtpTest.TabStop = False
        Me.btnSmtpTest.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpSMTPAdv
        '
        Me.grpSMTPAdv.Controls.Add(Me.txtSmtpPwd)
        Me.grpSMTPAdv.Controls.Add(Me.lblSmtpPwd)
        Me.grpSMTPAdv.Controls.Add(Me.txtSmtpUser)
        Me.grpSMTPAdv.Controls.Add(Me.lblSmtpUser)
        Me.grpSMTPAdv.Controls.Add(Me.chkSmtpAuth)
        resources.ApplyResources(Me.grpSMTPAdv, "grpSMTPAdv")
        Me.grpSMTPAdv.Name = "grpSMTPAdv"
        Me.grpSMTPAdv.TabStop = False
        '
        'txtSmtpPwd
        '
        resources.ApplyResources(Me.txtSmtpPwd, "txtSmtpPwd")
        Me.txtSmtpPwd.Name = "txtSmtpPwd"
        '
        'lblSmtpPwd
        '
        resources.ApplyResources(Me.lblSmtpPwd, "lblSmtpPwd")
        Me.lblSmtpPwd.Name = "lblSmtpPwd"
        '
        'txtSmtpUser
        '
        resources.ApplyResources(Me.txtSmtpUser, "txtSmtpUser")
        Me.txtSmtpUser.Name = "txtSmtpUser"
        '
        'lblSmtpUser
        '
        resources.ApplyResources(Me.lblSmtpUser, "lblSmtpUser")
        Me.lblSmtpUser.Name = "lblSmtpUser"
        '
        'chkSmtpAuth
        '
        resources.ApplyResources(Me.chkSmtpAuth, "chkSmtpAuth")
        Me.chkSmtpAuth.Checked = True
        Me.chkSmtpAuth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSmtpAuth.Name = "chkSmtpAuth"
        Me.chkSmtpAuth.UseVisualStyleBackColor = True
        '
        'grpSMTP
        '
        Me.grpSMTP.Controls.Add(Me.chkSmtpDefaultCredentials)
        Me.grpSMTP.Controls.Add(Me.txtSmtpServer)
        Me.grpSMTP.Controls.Add(Me.lblSmtpServer)
        resources.ApplyResources(Me.grpSMTP, "grpSMTP")
        Me.grpSMTP.Name = "grpSMTP"
        Me.grpSMTP.TabStop = False
        '
        'chkSmtpDefaultCredentials
        '
        resources.ApplyResources(Me.chkSmtpDefaultCredentials, "chkSmtpDefaultCredentials")
        Me.chkSmtpDefaultCredentials.Checked = True
        Me.chkSmtpDefaultCredentials.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSmtpDefaultCredentials.Name = "chkSmtpDefaultCredentials"
        Me.chkSmtpDefaultCredentials.UseVisualStyleBackColor = True
        '
        'txtSmtpServer
        '
        resources.ApplyResources(Me.txtSmtpServer, "txtSmtpServer")
        Me.txtSmtpServer.Name = "txtSmtpServer"
        '
        'lblSmtpServer
        '
        resources.ApplyResources(Me.lblSmtpServer, "lblSmtpServer")
        Me.lblSmtpServer.Name = "lblSmtpServer"
        '
        'frmSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tbcSettings)
        Me.Controls.Add(Me.grpButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.grpButtons.ResumeLayout(False)
        Me.grpGeneral.ResumeLayout(False)
        Me.grpErrorLog.ResumeLayout(False)
        Me.tbcSettings.ResumeLayout(False)
        Me.tpgGeneral.ResumeLayout(False)
        Me.tpgConnection.ResumeLayout(False)
        Me.grpSMTPAdv.ResumeLayout(False)
        Me.grpSMTPAdv.PerformLayout()
        Me.grpSMTP.ResumeLayout(False)
        Me.grpSMTP.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents btnSave As RentaRio.FlatButton
    Friend WithEvents btnClose As RentaRio.FlatButton
    Friend WithEvents grpGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowStatus As System.Windows.Forms.CheckBox
    Friend WithEvents chkBackground As System.Windows.Forms.CheckBox
    Friend WithEvents grpErrorLog As System.Windows.Forms.GroupBox
    Friend WithEvents btnErrorLogView As RentaRio.FlatButton
    Friend WithEvents btnErrorLogClear As RentaRio.FlatButton
    Friend WithEvents chkClearErrorLog As System.Windows.Forms.CheckBox
    Friend WithEvents cboErrorLevel As RentaRio.FlatComboBox
    Friend WithEvents tbcSettings As System.Windows.Forms.TabControl
    Friend WithEvents tpgGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tpgConnection As System.Windows.Forms.TabPage
    Friend WithEvents grpSMTP As System.Windows.Forms.GroupBox
    Friend WithEvents grpSMTPAdv As System.Windows.Forms.GroupBox
    Friend WithEvents chkSmtpDefaultCredentials As System.Windows.Forms.CheckBox
    Friend WithEvents txtSmtpServer As System.Windows.Forms.TextBox
    Friend WithEvents lblSmtpServer As System.Windows.Forms.Label
    Friend WithEvents btnSmtpTest As RentaRio.FlatButton
    Friend WithEvents txtSmtpPwd As System.Windows.Forms.TextBox
    Friend WithEvents lblSmtpPwd As System.Windows.Forms.Label
    Friend WithEvents txtSmtpUser As System.Windows.Forms.TextBox
    Friend WithEvents lblSmtpUser As System.Windows.Forms.Label
    Friend WithEvents chkSmtpAuth As System.Windows.Forms.CheckBox
    Friend WithEvents lblErrorLevel As System.Windows.Forms.Label
End Class
