<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProCheckData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProCheckData))
        Me.splMain = New System.Windows.Forms.SplitContainer
        Me.flexProducts = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.splData = New System.Windows.Forms.SplitContainer
        Me.flexProductData = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flexApprovals = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.Panel2.SuspendLayout()
        Me.splMain.SuspendLayout()
        CType(Me.flexProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splData.Panel1.SuspendLayout()
        Me.splData.Panel2.SuspendLayout()
        Me.splData.SuspendLayout()
        CType(Me.flexProductData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexApprovals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'splMain
        '
        Me.splMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.splMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.splMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splMain.Location = New System.Drawing.Point(0, 0)
        Me.splMain.Name = "splMain"
        '
        'splMain.Panel1
        '
        Me.splMain.Panel1.Controls.Add(Me.flexProducts)
        '
        'splMain.Panel2
        '
        Me.splMain.Panel2.Controls.Add(Me.splData)
        Me.splMain.Size = New System.Drawing.Size(623, 496)
        Me.splMain.SplitterDistance = 165
        Me.splMain.SplitterWidth = 6
        Me.splMain.TabIndex = 0
        '
        'flexProducts
        '
        Me.flexProducts.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexProducts.Cursor = System.Windows.Forms.Cursors.Default
        Me.flexProducts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexProducts.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.flexProducts.Location = New System.Drawing.Point(0, 0)
        Me.flexProducts.Name = "flexProducts"
        Me.flexProducts.Rows.Count = 0
        Me.flexProducts.Rows.DefaultSize = 18
        Me.flexProducts.Rows.Fixed = 0
        Me.flexProducts.Size = New System.Drawing.Size(163, 494)
        Me.flexProducts.StyleInfo = resources.GetString("flexProducts.StyleInfo")
        Me.flexProducts.TabIndex = 6
        Me.flexProducts.Tag = "2"
        '
        'splData
        '
        Me.splData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.splData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splData.Location = New System.Drawing.Point(0, 0)
        Me.splData.Name = "splData"
        Me.splData.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splData.Panel1
        '
        Me.splData.Panel1.Controls.Add(Me.flexProductData)
        '
        'splData.Panel2
        '
        Me.splData.Panel2.Controls.Add(Me.flexApprovals)
        Me.splData.Size = New System.Drawing.Size(452, 496)
        Me.splData.SplitterDistance = 171
        Me.splData.TabIndex = 0
        '
        'flexProductData
        '
        Me.flexProductData.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexProductData.Cursor = System.Windows.Forms.Cursors.Default
        Me.flexProductData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexProductData.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.flexProductData.Location = New System.Drawing.Point(0, 0)
        Me.flexProductData.Name = "flexProductData"
        Me.flexProductData.Rows.Count = 0
        Me.flexProductData.Rows.DefaultSize = 18
        Me.flexProductData.Rows.Fixed = 0
        Me.flexProductData.Size = New System.Drawing.Size(450, 169)
        Me.flexProductData.StyleInfo = resources.GetString("flexProductData.StyleInfo")
        Me.flexProductData.TabIndex = 7
        Me.flexProductData.Tag = "2"
        '
        'flexApprovals
        '
        Me.flexApprovals.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexApprovals.Cursor = System.Windows.Forms.Cursors.Default
        Me.flexApprovals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexApprovals.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.flexApprovals.Location = New System.Drawing.Point(0, 0)
        Me.flexApprovals.Name = "flexApprovals"
        Me.flexApprovals.Rows.Count = 0
        Me.flexApprovals.Rows.DefaultSize = 18
        Me.flexApprovals.Rows.Fixed = 0
        Me.flexApprovals.Size = New System.Drawing.Size(450, 319)
        Me.flexApprovals.StyleInfo = resources.GetString("flexApprovals.StyleInfo")
        Me.flexApprovals.TabIndex = 7
        Me.flexApprovals.Tag = "2"
        '
        'frmProCheckData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 496)
        Me.Controls.Add(Me.splMain)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProCheckData"
        Me.ShowInTaskbar = False
        Me.Text = "View ProCheck Data"
        Me.splMain.Panel1.ResumeLayout(False)
        Me.splMain.Panel2.ResumeLayout(False)
        Me.splMain.ResumeLayout(False)
        CType(Me.flexProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splData.Panel1.ResumeLayout(False)
        Me.splData.Panel2.ResumeLayout(False)
        Me.splData.ResumeLayout(False)
        CType(Me.flexProductData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexApprovals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splMain As System.Windows.Forms.SplitContainer
    Friend WithEvents splData As System.Windows.Forms.SplitContainer
    Friend WithEvents flexProducts As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flexProductData As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flexApprovals As C1.Win.C1FlexGrid.C1FlexGrid
End Class
