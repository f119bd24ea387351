<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFarmOptions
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

    Friend WithEvents tabFarms As System.Windows.Forms.TabControl
    Friend WithEvents grpHideButtons As System.Windows.Forms.GroupBox
    Friend WithEvents tpgHide As System.Windows.Forms.TabPage
    Friend WithEvents flexHideFarms As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnClose As RentaRio.FlatButton
    Friend WithEvents btnShowAll As RentaRio.FlatButton
    Friend WithEvents btnShowVisible As RentaRio.FlatButton
    Friend WithEvents btnShowHidden As RentaRio.FlatButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabFarms = New System.Windows.Forms.TabControl
        Me.tpgHide = New System.Windows.Forms.TabPage
        Me.flexHideFarms = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.grpHideButtons = New System.Windows.Forms.GroupBox
        Me.btnShowHidden = New RentaRio.FlatButton
        Me.btnShowVisible = New RentaRio.FlatButton
        Me.btnShowAll = New RentaRio.FlatButton
        Me.btnClose = New RentaRio.FlatButton
        Me.tabFarms.SuspendLayout()
        Me.tpgHide.SuspendLayout()
        CType(Me.flexHideFarms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHideButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabFarms
        '
        Me.tabFarms.Controls.Add(Me.tpgHide)
        Me.tabFarms.Location = New System.Drawing.Point(7, 16)
        Me.tabFarms.Name = "tabFarms"
        Me.tabFarms.SelectedIndex = 0
        Me.tabFarms.Size = New System.Drawing.Size(409, 240)
        Me.tabFarms.TabIndex = 0
        '
        'tpgHide
        '
        Me.tpgHide.Controls.Add(Me.flexHideFarms)
        Me.tpgHide.Controls.Add(Me.grpHideButtons)
        Me.tpgHide.Location = New System.Drawing.Point(4, 22)
        Me.tpgHide.Name = "tpgHide"
        Me.tpgHide.Size = New System.Drawing.Size(401, 214)
        Me.tpgHide.TabIndex = 0
        Me.tpgHide.Text = "Hide farms"
        '
        'flexHideFarms
        '
        Me.flexHideFarms.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexHideFarms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexHideFarms.Location = New System.Drawing.Point(0, 46)
        Me.flexHideFarms.Name = "flexHideFarms"
        Me.flexHideFarms.Rows.Count = 0
        Me.flexHideFarms.Rows.DefaultSize = 18
        Me.flexHideFarms.Rows.Fixed = 0
        Me.flexHideFarms.Size = New System.Drawing.Size(401, 168)
        Me.flexHideFarms.TabIndex = 1
        '
        'grpHideButtons
        '
        Me.grpHideButtons.Controls.Add(Me.btnShowHidden)
        Me.grpHideButtons.Controls.Add(Me.btnShowVisible)
        Me.grpHideButtons.Controls.Add(Me.btnShowAll)
        Me.grpHideButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHideButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpHideButtons.Location = New System.Drawing.Point(0, 0)
        Me.grpHideButtons.Name = "grpHideButtons"
        Me.grpHideButtons.Size = New System.Drawing.Size(401, 46)
        Me.grpHideButtons.TabIndex = 0
        Me.grpHideButtons.TabStop = False
        '
        'btnShowHidden
        '
        Me.btnShowHidden.BorderColor = System.Drawing.SystemColors.Control
        Me.btnShowHidden.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnShowHidden.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowHidden.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnShowHidden.Location = New System.Drawing.Point(200, 9)
        Me.btnShowHidden.Name = "btnShowHidden"
        Me.btnShowHidden.Size = New System.Drawing.Size(94, 34)
        Me.btnShowHidden.TabIndex = 2
        Me.btnShowHidden.TabStop = False
        Me.btnShowHidden.Text = "Show hidden farms only"
        Me.btnShowHidden.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShowVisible
        '
        Me.btnShowVisible.BorderColor = System.Drawing.SystemColors.Control
        Me.btnShowVisible.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnShowVisible.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowVisible.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnShowVisible.Location = New System.Drawing.Point(103, 9)
        Me.btnShowVisible.Name = "btnShowVisible"
        Me.btnShowVisible.Size = New System.Drawing.Size(94, 34)
        Me.btnShowVisible.TabIndex = 1
        Me.btnShowVisible.TabStop = False
        Me.btnShowVisible.Text = "Show visible farms only"
        Me.btnShowVisible.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShowAll
        '
        Me.btnShowAll.BorderColor = System.Drawing.SystemColors.Control
        Me.btnShowAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnShowAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowAll.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnShowAll.Location = New System.Drawing.Point(6, 9)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(94, 34)
        Me.btnShowAll.TabIndex = 0
        Me.btnShowAll.TabStop = False
        Me.btnShowAll.Text = "Show all farms"
        Me.btnShowAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClose
        '
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(276, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(83, 28)
        Me.btnClose.TabIndex = 1
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmFarmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(585, 344)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.tabFarms)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmFarmOptions"
        Me.Text = "Farm Maintenance"
        Me.tabFarms.ResumeLayout(False)
        Me.tpgHide.ResumeLayout(False)
        CType(Me.flexHideFarms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHideButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
