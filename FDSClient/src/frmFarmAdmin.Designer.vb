<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFarmAdmin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFarmAdmin))
        Me.split1 = New System.Windows.Forms.SplitContainer
        Me.frameGrowerTree = New System.Windows.Forms.GroupBox
        Me.flexGrowerList = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.split2 = New System.Windows.Forms.SplitContainer
        Me.btnDeleteFarm = New RentaRio.FlatButton
        Me.btnAddFarm = New RentaRio.FlatButton
        Me.btnSave = New RentaRio.FlatButton
        Me.btnExit = New RentaRio.FlatButton
        Me.frameFarmDetails = New System.Windows.Forms.GroupBox
        Me.flexFarmDetails = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.frameBlocks = New System.Windows.Forms.GroupBox
        Me.flexBlocks = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.split1.Panel1.SuspendLayout()
        Me.split1.Panel2.SuspendLayout()
        Me.split1.SuspendLayout()
        Me.frameGrowerTree.SuspendLayout()
        CType(Me.flexGrowerList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.split2.Panel1.SuspendLayout()
        Me.split2.Panel2.SuspendLayout()
        Me.split2.SuspendLayout()
        Me.frameFarmDetails.SuspendLayout()
        CType(Me.flexFarmDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameBlocks.SuspendLayout()
        CType(Me.flexBlocks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'split1
        '
        Me.split1.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.split1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.split1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.split1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.split1.Location = New System.Drawing.Point(0, 0)
        Me.split1.Name = "split1"
        '
        'split1.Panel1
        '
        Me.split1.Panel1.Controls.Add(Me.frameGrowerTree)
        '
        'split1.Panel2
        '
        Me.split1.Panel2.Controls.Add(Me.split2)
        Me.split1.Panel2MinSize = 100
        Me.split1.Size = New System.Drawing.Size(864, 588)
        Me.split1.SplitterDistance = 193
        Me.split1.TabIndex = 4
        '
        'frameGrowerTree
        '
        Me.frameGrowerTree.BackColor = System.Drawing.SystemColors.Control
        Me.frameGrowerTree.Controls.Add(Me.flexGrowerList)
        Me.frameGrowerTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameGrowerTree.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameGrowerTree.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.frameGrowerTree.Location = New System.Drawing.Point(0, 0)
        Me.frameGrowerTree.Name = "frameGrowerTree"
        Me.frameGrowerTree.Size = New System.Drawing.Size(191, 586)
        Me.frameGrowerTree.TabIndex = 5
        Me.frameGrowerTree.TabStop = False
        Me.frameGrowerTree.Text = "Available growers"
        '
        'flexGrowerList
        '
        Me.flexGrowerList.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexGrowerList.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexGrowerList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexGrowerList.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexGrowerList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexGrowerList.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexGrowerList.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexGrowerList.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexGrowerList.Location = New System.Drawing.Point(3, 27)
        Me.flexGrowerList.Name = "flexGrowerList"
        Me.flexGrowerList.Rows.Count = 0
        Me.flexGrowerList.Rows.DefaultSize = 27
        Me.flexGrowerList.Rows.Fixed = 0
        Me.flexGrowerList.Size = New System.Drawing.Size(185, 556)
        Me.flexGrowerList.StyleInfo = resources.GetString("flexGrowerList.StyleInfo")
        Me.flexGrowerList.TabIndex = 3
        '
        'split2
        '
        Me.split2.BackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.split2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.split2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.split2.ForeColor = System.Drawing.Color.Red
        Me.split2.Location = New System.Drawing.Point(0, 0)
        Me.split2.Name = "split2"
        Me.split2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'split2.Panel1
        '
        Me.split2.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.split2.Panel1.Controls.Add(Me.btnDeleteFarm)
        Me.split2.Panel1.Controls.Add(Me.btnAddFarm)
        Me.split2.Panel1.Controls.Add(Me.btnSave)
        Me.split2.Panel1.Controls.Add(Me.btnExit)
        Me.split2.Panel1.Controls.Add(Me.frameFarmDetails)
        Me.split2.Panel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.split2.Panel1MinSize = 250
        '
        'split2.Panel2
        '
        Me.split2.Panel2.Controls.Add(Me.frameBlocks)
        Me.split2.Size = New System.Drawing.Size(667, 588)
        Me.split2.SplitterDistance = 250
        Me.split2.TabIndex = 7
        '
        'btnDeleteFarm
        '
        Me.btnDeleteFarm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteFarm.BorderColor = System.Drawing.SystemColors.Control
        Me.btnDeleteFarm.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDeleteFarm.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteFarm.ForeColor = System.Drawing.Color.Maroon
        Me.btnDeleteFarm.Location = New System.Drawing.Point(496, 129)
        Me.btnDeleteFarm.Name = "btnDeleteFarm"
        Me.btnDeleteFarm.Size = New System.Drawing.Size(164, 40)
        Me.btnDeleteFarm.TabIndex = 9
        Me.btnDeleteFarm.TabStop = False
        Me.btnDeleteFarm.Text = "Delete Farm"
        Me.btnDeleteFarm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAddFarm
        '
        Me.btnAddFarm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddFarm.BorderColor = System.Drawing.SystemColors.Control
        Me.btnAddFarm.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAddFarm.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddFarm.ForeColor = System.Drawing.Color.DarkGreen
        Me.btnAddFarm.Image = CType(resources.GetObject("btnAddFarm.Image"), System.Drawing.Image)
        Me.btnAddFarm.Location = New System.Drawing.Point(496, 83)
        Me.btnAddFarm.Name = "btnAddFarm"
        Me.btnAddFarm.Size = New System.Drawing.Size(164, 40)
        Me.btnAddFarm.TabIndex = 8
        Me.btnAddFarm.TabStop = False
        Me.btnAddFarm.Text = "New Farm"
        Me.btnAddFarm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(496, 43)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(164, 40)
        Me.btnSave.TabIndex = 7
        Me.btnSave.TabStop = False
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BorderColor = System.Drawing.SystemColors.Control
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnExit.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.Red
        Me.btnExit.Location = New System.Drawing.Point(496, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(164, 40)
        Me.btnExit.TabIndex = 6
        Me.btnExit.TabStop = False
        Me.btnExit.Text = "Close"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frameFarmDetails
        '
        Me.frameFarmDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameFarmDetails.BackColor = System.Drawing.SystemColors.Control
        Me.frameFarmDetails.Controls.Add(Me.flexFarmDetails)
        Me.frameFarmDetails.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameFarmDetails.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.frameFarmDetails.Location = New System.Drawing.Point(3, 3)
        Me.frameFarmDetails.Name = "frameFarmDetails"
        Me.frameFarmDetails.Size = New System.Drawing.Size(487, 242)
        Me.frameFarmDetails.TabIndex = 5
        Me.frameFarmDetails.TabStop = False
        Me.frameFarmDetails.Text = "Farm details"
        '
        'flexFarmDetails
        '
        Me.flexFarmDetails.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFarmDetails.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFarmDetails.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFarmDetails.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFarmDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFarmDetails.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFarmDetails.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFarmDetails.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFarmDetails.Location = New System.Drawing.Point(3, 27)
        Me.flexFarmDetails.Name = "flexFarmDetails"
        Me.flexFarmDetails.Rows.Count = 0
        Me.flexFarmDetails.Rows.DefaultSize = 27
        Me.flexFarmDetails.Rows.Fixed = 0
        Me.flexFarmDetails.Size = New System.Drawing.Size(481, 212)
        Me.flexFarmDetails.StyleInfo = resources.GetString("flexFarmDetails.StyleInfo")
        Me.flexFarmDetails.TabIndex = 2
        '
        'frameBlocks
        '
        Me.frameBlocks.BackColor = System.Drawing.SystemColors.Control
        Me.frameBlocks.Controls.Add(Me.flexBlocks)
        Me.frameBlocks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameBlocks.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameBlocks.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.frameBlocks.Location = New System.Drawing.Point(0, 0)
        Me.frameBlocks.Name = "frameBlocks"
        Me.frameBlocks.Size = New System.Drawing.Size(665, 332)
        Me.frameBlocks.TabIndex = 7
        Me.frameBlocks.TabStop = False
        Me.frameBlocks.Text = "Field details"
        '
        'flexBlocks
        '
        Me.flexBlocks.AllowDelete = True
        Me.flexBlocks.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexBlocks.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexBlocks.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexBlocks.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexBlocks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexBlocks.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexBlocks.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexBlocks.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexBlocks.Location = New System.Drawing.Point(3, 27)
        Me.flexBlocks.Name = "flexBlocks"
        Me.flexBlocks.Rows.Count = 0
        Me.flexBlocks.Rows.DefaultSize = 27
        Me.flexBlocks.Rows.Fixed = 0
        Me.flexBlocks.Size = New System.Drawing.Size(659, 302)
        Me.flexBlocks.StyleInfo = resources.GetString("flexBlocks.StyleInfo")
        Me.flexBlocks.TabIndex = 2
        '
        'frmFarmAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 588)
        Me.Controls.Add(Me.split1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmFarmAdmin"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Farm administration"
        Me.split1.Panel1.ResumeLayout(False)
        Me.split1.Panel2.ResumeLayout(False)
        Me.split1.ResumeLayout(False)
        Me.frameGrowerTree.ResumeLayout(False)
        CType(Me.flexGrowerList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.split2.Panel1.ResumeLayout(False)
        Me.split2.Panel2.ResumeLayout(False)
        Me.split2.ResumeLayout(False)
        Me.frameFarmDetails.ResumeLayout(False)
        CType(Me.flexFarmDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameBlocks.ResumeLayout(False)
        CType(Me.flexBlocks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents split1 As System.Windows.Forms.SplitContainer
    Friend WithEvents frameGrowerTree As System.Windows.Forms.GroupBox
    Friend WithEvents split2 As System.Windows.Forms.SplitContainer
    Friend WithEvents frameFarmDetails As System.Windows.Forms.GroupBox
    Friend WithEvents flexFarmDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents frameBlocks As System.Windows.Forms.GroupBox
    Friend WithEvents flexBlocks As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnSave As RentaRio.FlatButton
    Friend WithEvents btnExit As RentaRio.FlatButton
    Friend WithEvents btnAddFarm As RentaRio.FlatButton
    Friend WithEvents flexGrowerList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnDeleteFarm As RentaRio.FlatButton
End Class
