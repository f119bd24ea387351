Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents picPM As System.Windows.Forms.PictureBox
    Friend WithEvents picMuddy As System.Windows.Forms.PictureBox
    Friend WithEvents lblApp As System.Windows.Forms.Label
    Friend WithEvents lblCopyrite As System.Windows.Forms.Label
    Friend WithEvents lblMachine As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblOSVersion As System.Windows.Forms.Label
    Friend WithEvents flexModules As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblModules As System.Windows.Forms.Label
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents btnClose As RentaRio.FlatButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.picPM = New System.Windows.Forms.PictureBox
        Me.picMuddy = New System.Windows.Forms.PictureBox
        Me.lblApp = New System.Windows.Forms.Label
        Me.lblCopyrite = New System.Windows.Forms.Label
        Me.lblMachine = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblOSVersion = New System.Windows.Forms.Label
        Me.flexModules = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblModules = New System.Windows.Forms.Label
        Me.grpButtons = New System.Windows.Forms.GroupBox
        Me.btnClose = New RentaRio.FlatButton
        CType(Me.picPM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMuddy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexModules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'picPM
        '
        Me.picPM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.picPM, "picPM")
        Me.picPM.Name = "picPM"
        Me.picPM.TabStop = False
        '
        'picMuddy
        '
        resources.ApplyResources(Me.picMuddy, "picMuddy")
        Me.picMuddy.Name = "picMuddy"
        Me.picMuddy.TabStop = False
        '
        'lblApp
        '
        resources.ApplyResources(Me.lblApp, "lblApp")
        Me.lblApp.Name = "lblApp"
        '
        'lblCopyrite
        '
        resources.ApplyResources(Me.lblCopyrite, "lblCopyrite")
        Me.lblCopyrite.Name = "lblCopyrite"
        '
        'lblMachine
        '
        resources.ApplyResources(Me.lblMachine, "lblMachine")
        Me.lblMachine.Name = "lblMachine"
        '
        'lblVersion
        '
        resources.ApplyResources(Me.lblVersion, "lblVersion")
        Me.lblVersion.Name = "lblVersion"
        '
        'lblOSVersion
        '
        resources.ApplyResources(Me.lblOSVersion, "lblOSVersion")
        Me.lblOSVersion.Name = "lblOSVersion"
        '
        'flexModules
        '
        resources.ApplyResources(Me.flexModules, "flexModules")
        Me.flexModules.Name = "flexModules"
        Me.flexModules.Rows.Count = 0
        Me.flexModules.Rows.DefaultSize = 18
        Me.flexModules.Rows.Fixed = 0
        Me.flexModules.StyleInfo = resources.GetString("flexModules.StyleInfo")
        '
        'lblModules
        '
        resources.ApplyResources(Me.lblModules, "lblModules")
        Me.lblModules.Name = "lblModules"
        '
        'grpButtons
        '
        Me.grpButtons.Controls.Add(Me.btnClose)
        Me.grpButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpButtons, "grpButtons")
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.TabStop = False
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
        'frmAbout
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.lblModules)
        Me.Controls.Add(Me.flexModules)
        Me.Controls.Add(Me.lblOSVersion)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblMachine)
        Me.Controls.Add(Me.lblCopyrite)
        Me.Controls.Add(Me.lblApp)
        Me.Controls.Add(Me.picMuddy)
        Me.Controls.Add(Me.picPM)
        Me.Controls.Add(Me.grpButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        CType(Me.picPM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMuddy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexModules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
