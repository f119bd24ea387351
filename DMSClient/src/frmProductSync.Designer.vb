<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductSync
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

    Friend WithEvents tabProducts As System.Windows.Forms.TabControl
    Friend WithEvents tpgSync As System.Windows.Forms.TabPage
    Friend WithEvents tpgUnits As System.Windows.Forms.TabPage
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents flexProducts As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tpgMissingUnits As System.Windows.Forms.TabPage
    Friend WithEvents flexProductUnits As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents grpUnitButtons As System.Windows.Forms.GroupBox
    Friend WithEvents flexUnits As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tpgHide As System.Windows.Forms.TabPage
    Friend WithEvents grpHideButtons As System.Windows.Forms.GroupBox
    Friend WithEvents flexHide As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnClose As RentaRio.FlatButton
    Friend WithEvents btnAutoMatch As RentaRio.FlatButton
    Friend WithEvents btnShowUnsync As RentaRio.FlatButton
    Friend WithEvents btnShowAll As RentaRio.FlatButton
    Friend WithEvents btnShowDifferent As RentaRio.FlatButton
    Friend WithEvents btnHiddenShowAll As RentaRio.FlatButton
    Friend WithEvents btnHiddenShowVisible As RentaRio.FlatButton
    Friend WithEvents btnHiddenShowHidden As RentaRio.FlatButton
    Friend WithEvents btnHiddenHideUnused As RentaRio.FlatButton
    Friend WithEvents btnUnitAutoMatch As RentaRio.FlatButton
    Friend WithEvents btnUnitShowUnsync As RentaRio.FlatButton
    Friend WithEvents btnUnitsShowAll As RentaRio.FlatButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tabProducts = New System.Windows.Forms.TabControl()
        Me.tpgSync = New System.Windows.Forms.TabPage()
        Me.flexProducts = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.grpButtons = New System.Windows.Forms.GroupBox()
        Me.btnShowDifferent = New RentaRio.FlatButton()
        Me.btnShowAll = New RentaRio.FlatButton()
        Me.btnShowUnsync = New RentaRio.FlatButton()
        Me.btnAutoMatch = New RentaRio.FlatButton()
        Me.tpgHide = New System.Windows.Forms.TabPage()
        Me.flexHide = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.grpHideButtons = New System.Windows.Forms.GroupBox()
        Me.btnHiddenHideUnused = New RentaRio.FlatButton()
        Me.btnHiddenShowHidden = New RentaRio.FlatButton()
        Me.btnHiddenShowVisible = New RentaRio.FlatButton()
        Me.btnHiddenShowAll = New RentaRio.FlatButton()
        Me.tpgMissingUnits = New System.Windows.Forms.TabPage()
        Me.flexProductUnits = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tpgUnits = New System.Windows.Forms.TabPage()
        Me.flexUnits = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.grpUnitButtons = New System.Windows.Forms.GroupBox()
        Me.btnUnitsShowAll = New RentaRio.FlatButton()
        Me.btnUnitShowUnsync = New RentaRio.FlatButton()
        Me.btnUnitAutoMatch = New RentaRio.FlatButton()
        Me.btnClose = New RentaRio.FlatButton()
        Me.tabProducts.SuspendLayout()
        Me.tpgSync.SuspendLayout()
        CType(Me.flexProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpButtons.SuspendLayout()
        Me.tpgHide.SuspendLayout()
        CType(Me.flexHide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHideButtons.SuspendLayout()
        Me.tpgMissingUnits.SuspendLayout()
        CType(Me.flexProductUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgUnits.SuspendLayout()
        CType(Me.flexUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUnitButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabProducts
        '
        Me.tabProducts.Controls.Add(Me.tpgSync)
        Me.tabProducts.Controls.Add(Me.tpgHide)
        Me.tabProducts.Controls.Add(Me.tpgMissingUnits)
        Me.tabProducts.Controls.Add(Me.tpgUnits)
        Me.tabProducts.Location = New System.Drawing.Point(7, 27)
        Me.tabProducts.Name = "tabProducts"
        Me.tabProducts.SelectedIndex = 0
        Me.tabProducts.Size = New System.Drawing.Size(508, 289)
        Me.tabProducts.TabIndex = 0
        '
        'tpgSync
        '
        Me.tpgSync.Controls.Add(Me.flexProducts)
        Me.tpgSync.Controls.Add(Me.grpButtons)
        Me.tpgSync.ForeColor = System.Drawing.Color.MidnightBlue
        Me.tpgSync.Location = New System.Drawing.Point(4, 22)
        Me.tpgSync.Name = "tpgSync"
        Me.tpgSync.Size = New System.Drawing.Size(500, 263)
        Me.tpgSync.TabIndex = 0
        Me.tpgSync.Text = "Product Synchronisation"
        '
        'flexProducts
        '
        Me.flexProducts.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flexProducts.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexProducts.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcrossOut
        Me.flexProducts.Location = New System.Drawing.Point(8, 49)
        Me.flexProducts.Name = "flexProducts"
        Me.flexProducts.Rows.Count = 0
        Me.flexProducts.Rows.DefaultSize = 18
        Me.flexProducts.Rows.Fixed = 0
        Me.flexProducts.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.flexProducts.Size = New System.Drawing.Size(209, 164)
        Me.flexProducts.TabIndex = 15
        '
        'grpButtons
        '
        Me.grpButtons.Controls.Add(Me.btnShowDifferent)
        Me.grpButtons.Controls.Add(Me.btnShowAll)
        Me.grpButtons.Controls.Add(Me.btnShowUnsync)
        Me.grpButtons.Controls.Add(Me.btnAutoMatch)
        Me.grpButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpButtons.Location = New System.Drawing.Point(5, -4)
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.Size = New System.Drawing.Size(483, 51)
        Me.grpButtons.TabIndex = 14
        Me.grpButtons.TabStop = False
        '
        'btnShowDifferent
        '
        Me.btnShowDifferent.BorderColor = System.Drawing.SystemColors.Control
        Me.btnShowDifferent.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnShowDifferent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowDifferent.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnShowDifferent.Location = New System.Drawing.Point(343, 10)
        Me.btnShowDifferent.Name = "btnShowDifferent"
        Me.btnShowDifferent.Size = New System.Drawing.Size(109, 38)
        Me.btnShowDifferent.TabIndex = 17
        Me.btnShowDifferent.TabStop = False
        Me.btnShowDifferent.Text = "Show products linked with a different name"
        Me.btnShowDifferent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShowAll
        '
        Me.btnShowAll.BorderColor = System.Drawing.SystemColors.Control
        Me.btnShowAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnShowAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowAll.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnShowAll.Location = New System.Drawing.Point(232, 10)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(103, 38)
        Me.btnShowAll.TabIndex = 16
        Me.btnShowAll.TabStop = False
        Me.btnShowAll.Text = "Show all products"
        Me.btnShowAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShowUnsync
        '
        Me.btnShowUnsync.BorderColor = System.Drawing.SystemColors.Control
        Me.btnShowUnsync.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnShowUnsync.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowUnsync.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnShowUnsync.Location = New System.Drawing.Point(115, 10)
        Me.btnShowUnsync.Name = "btnShowUnsync"
        Me.btnShowUnsync.Size = New System.Drawing.Size(109, 38)
        Me.btnShowUnsync.TabIndex = 15
        Me.btnShowUnsync.TabStop = False
        Me.btnShowUnsync.Text = "Show unsynchronised products"
        Me.btnShowUnsync.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAutoMatch
        '
        Me.btnAutoMatch.BorderColor = System.Drawing.SystemColors.Control
        Me.btnAutoMatch.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAutoMatch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutoMatch.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnAutoMatch.Location = New System.Drawing.Point(4, 10)
        Me.btnAutoMatch.Name = "btnAutoMatch"
        Me.btnAutoMatch.Size = New System.Drawing.Size(103, 38)
        Me.btnAutoMatch.TabIndex = 14
        Me.btnAutoMatch.TabStop = False
        Me.btnAutoMatch.Text = "Automatic match"
        Me.btnAutoMatch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpgHide
        '
        Me.tpgHide.Controls.Add(Me.flexHide)
        Me.tpgHide.Controls.Add(Me.grpHideButtons)
        Me.tpgHide.Location = New System.Drawing.Point(4, 22)
        Me.tpgHide.Name = "tpgHide"
        Me.tpgHide.Size = New System.Drawing.Size(500, 263)
        Me.tpgHide.TabIndex = 3
        Me.tpgHide.Text = "Hide Products"
        '
        'flexHide
        '
        Me.flexHide.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexHide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexHide.Location = New System.Drawing.Point(0, 49)
        Me.flexHide.Name = "flexHide"
        Me.flexHide.Rows.Count = 0
        Me.flexHide.Rows.DefaultSize = 18
        Me.flexHide.Rows.Fixed = 0
        Me.flexHide.Size = New System.Drawing.Size(500, 214)
        Me.flexHide.TabIndex = 1
        '
        'grpHideButtons
        '
        Me.grpHideButtons.Controls.Add(Me.btnHiddenHideUnused)
        Me.grpHideButtons.Controls.Add(Me.btnHiddenShowHidden)
        Me.grpHideButtons.Controls.Add(Me.btnHiddenShowVisible)
        Me.grpHideButtons.Controls.Add(Me.btnHiddenShowAll)
        Me.grpHideButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHideButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpHideButtons.Location = New System.Drawing.Point(0, 0)
        Me.grpHideButtons.Name = "grpHideButtons"
        Me.grpHideButtons.Size = New System.Drawing.Size(500, 49)
        Me.grpHideButtons.TabIndex = 0
        Me.grpHideButtons.TabStop = False
        '
        'btnHiddenHideUnused
        '
        Me.btnHiddenHideUnused.BorderColor = System.Drawing.SystemColors.Control
        Me.btnHiddenHideUnused.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnHiddenHideUnused.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHiddenHideUnused.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnHiddenHideUnused.Location = New System.Drawing.Point(334, 8)
        Me.btnHiddenHideUnused.Name = "btnHiddenHideUnused"
        Me.btnHiddenHideUnused.Size = New System.Drawing.Size(103, 38)
        Me.btnHiddenHideUnused.TabIndex = 20
        Me.btnHiddenHideUnused.TabStop = False
        Me.btnHiddenHideUnused.Text = "Hide unused products"
        Me.btnHiddenHideUnused.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHiddenShowHidden
        '
        Me.btnHiddenShowHidden.BorderColor = System.Drawing.SystemColors.Control
        Me.btnHiddenShowHidden.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnHiddenShowHidden.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHiddenShowHidden.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnHiddenShowHidden.Location = New System.Drawing.Point(224, 8)
        Me.btnHiddenShowHidden.Name = "btnHiddenShowHidden"
        Me.btnHiddenShowHidden.Size = New System.Drawing.Size(103, 38)
        Me.btnHiddenShowHidden.TabIndex = 19
        Me.btnHiddenShowHidden.TabStop = False
        Me.btnHiddenShowHidden.Text = "Show hidden products only"
        Me.btnHiddenShowHidden.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHiddenShowVisible
        '
        Me.btnHiddenShowVisible.BorderColor = System.Drawing.SystemColors.Control
        Me.btnHiddenShowVisible.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnHiddenShowVisible.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHiddenShowVisible.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnHiddenShowVisible.Location = New System.Drawing.Point(114, 8)
        Me.btnHiddenShowVisible.Name = "btnHiddenShowVisible"
        Me.btnHiddenShowVisible.Size = New System.Drawing.Size(103, 38)
        Me.btnHiddenShowVisible.TabIndex = 18
        Me.btnHiddenShowVisible.TabStop = False
        Me.btnHiddenShowVisible.Text = "Show visible products only"
        Me.btnHiddenShowVisible.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHiddenShowAll
        '
        Me.btnHiddenShowAll.BorderColor = System.Drawing.SystemColors.Control
        Me.btnHiddenShowAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnHiddenShowAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHiddenShowAll.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnHiddenShowAll.Location = New System.Drawing.Point(4, 8)
        Me.btnHiddenShowAll.Name = "btnHiddenShowAll"
        Me.btnHiddenShowAll.Size = New System.Drawing.Size(103, 38)
        Me.btnHiddenShowAll.TabIndex = 17
        Me.btnHiddenShowAll.TabStop = False
        Me.btnHiddenShowAll.Text = "Show all products"
        Me.btnHiddenShowAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpgMissingUnits
        '
        Me.tpgMissingUnits.Controls.Add(Me.flexProductUnits)
        Me.tpgMissingUnits.Location = New System.Drawing.Point(4, 22)
        Me.tpgMissingUnits.Name = "tpgMissingUnits"
        Me.tpgMissingUnits.Size = New System.Drawing.Size(500, 263)
        Me.tpgMissingUnits.TabIndex = 2
        Me.tpgMissingUnits.Text = "Missing Units"
        '
        'flexProductUnits
        '
        Me.flexProductUnits.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexProductUnits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexProductUnits.Location = New System.Drawing.Point(0, 0)
        Me.flexProductUnits.Name = "flexProductUnits"
        Me.flexProductUnits.Rows.Count = 0
        Me.flexProductUnits.Rows.DefaultSize = 18
        Me.flexProductUnits.Rows.Fixed = 0
        Me.flexProductUnits.Size = New System.Drawing.Size(500, 263)
        Me.flexProductUnits.TabIndex = 0
        '
        'tpgUnits
        '
        Me.tpgUnits.Controls.Add(Me.flexUnits)
        Me.tpgUnits.Controls.Add(Me.grpUnitButtons)
        Me.tpgUnits.ForeColor = System.Drawing.Color.MidnightBlue
        Me.tpgUnits.Location = New System.Drawing.Point(4, 22)
        Me.tpgUnits.Name = "tpgUnits"
        Me.tpgUnits.Size = New System.Drawing.Size(500, 263)
        Me.tpgUnits.TabIndex = 1
        Me.tpgUnits.Text = "Unit Synchronisation"
        '
        'flexUnits
        '
        Me.flexUnits.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexUnits.Location = New System.Drawing.Point(6, 49)
        Me.flexUnits.Name = "flexUnits"
        Me.flexUnits.Rows.Count = 0
        Me.flexUnits.Rows.DefaultSize = 18
        Me.flexUnits.Rows.Fixed = 0
        Me.flexUnits.Size = New System.Drawing.Size(245, 143)
        Me.flexUnits.TabIndex = 1
        '
        'grpUnitButtons
        '
        Me.grpUnitButtons.Controls.Add(Me.btnUnitsShowAll)
        Me.grpUnitButtons.Controls.Add(Me.btnUnitShowUnsync)
        Me.grpUnitButtons.Controls.Add(Me.btnUnitAutoMatch)
        Me.grpUnitButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpUnitButtons.Location = New System.Drawing.Point(5, -4)
        Me.grpUnitButtons.Name = "grpUnitButtons"
        Me.grpUnitButtons.Size = New System.Drawing.Size(365, 51)
        Me.grpUnitButtons.TabIndex = 0
        Me.grpUnitButtons.TabStop = False
        '
        'btnUnitsShowAll
        '
        Me.btnUnitsShowAll.BorderColor = System.Drawing.SystemColors.Control
        Me.btnUnitsShowAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnUnitsShowAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnitsShowAll.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnUnitsShowAll.Location = New System.Drawing.Point(239, 10)
        Me.btnUnitsShowAll.Name = "btnUnitsShowAll"
        Me.btnUnitsShowAll.Size = New System.Drawing.Size(103, 38)
        Me.btnUnitsShowAll.TabIndex = 17
        Me.btnUnitsShowAll.TabStop = False
        Me.btnUnitsShowAll.Text = "Show all units"
        Me.btnUnitsShowAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnUnitShowUnsync
        '
        Me.btnUnitShowUnsync.BorderColor = System.Drawing.SystemColors.Control
        Me.btnUnitShowUnsync.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnUnitShowUnsync.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnitShowUnsync.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnUnitShowUnsync.Location = New System.Drawing.Point(114, 10)
        Me.btnUnitShowUnsync.Name = "btnUnitShowUnsync"
        Me.btnUnitShowUnsync.Size = New System.Drawing.Size(118, 38)
        Me.btnUnitShowUnsync.TabIndex = 16
        Me.btnUnitShowUnsync.TabStop = False
        Me.btnUnitShowUnsync.Text = "Show unsynchronised units"
        Me.btnUnitShowUnsync.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnUnitAutoMatch
        '
        Me.btnUnitAutoMatch.BorderColor = System.Drawing.SystemColors.Control
        Me.btnUnitAutoMatch.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnUnitAutoMatch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnitAutoMatch.ForeColor = System.Drawing.Color.DarkMagenta
        Me.btnUnitAutoMatch.Location = New System.Drawing.Point(4, 10)
        Me.btnUnitAutoMatch.Name = "btnUnitAutoMatch"
        Me.btnUnitAutoMatch.Size = New System.Drawing.Size(103, 38)
        Me.btnUnitAutoMatch.TabIndex = 15
        Me.btnUnitAutoMatch.TabStop = False
        Me.btnUnitAutoMatch.Text = "Automatic match"
        Me.btnUnitAutoMatch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClose
        '
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(383, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(92, 41)
        Me.btnClose.TabIndex = 1
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmProductSync
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(522, 331)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.tabProducts)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProductSync"
        Me.Text = "Product Maintenance"
        Me.tabProducts.ResumeLayout(False)
        Me.tpgSync.ResumeLayout(False)
        CType(Me.flexProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpButtons.ResumeLayout(False)
        Me.tpgHide.ResumeLayout(False)
        CType(Me.flexHide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHideButtons.ResumeLayout(False)
        Me.tpgMissingUnits.ResumeLayout(False)
        CType(Me.flexProductUnits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgUnits.ResumeLayout(False)
        CType(Me.flexUnits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUnitButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
