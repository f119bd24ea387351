<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDNS
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents flexSummary As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnSave As RentaRio.FlatButton
    Friend WithEvents frameDispatchDate As System.Windows.Forms.GroupBox
    Friend WithEvents dtpDispatchDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnExit As RentaRio.FlatButton
    Friend WithEvents frameDispatchNo As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectDispatchNo As RentaRio.FlatButton
    Friend WithEvents txtDispatchNo As System.Windows.Forms.TextBox
    Friend WithEvents flexDNS As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents frameGrower As System.Windows.Forms.GroupBox
    Friend WithEvents cboGrower As RentaRio.FlatComboBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDNS))
        Me.flexSummary = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btnSave = New RentaRio.FlatButton
        Me.frameDispatchDate = New System.Windows.Forms.GroupBox
        Me.dtpDispatchDate = New System.Windows.Forms.DateTimePicker
        Me.btnExit = New RentaRio.FlatButton
        Me.frameDispatchNo = New System.Windows.Forms.GroupBox
        Me.txtDispatchNo = New System.Windows.Forms.TextBox
        Me.btnSelectDispatchNo = New RentaRio.FlatButton
        Me.flexDNS = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.frameGrower = New System.Windows.Forms.GroupBox
        Me.cboGrower = New RentaRio.FlatComboBox
        CType(Me.flexSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameDispatchDate.SuspendLayout()
        Me.frameDispatchNo.SuspendLayout()
        CType(Me.flexDNS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameGrower.SuspendLayout()
        Me.SuspendLayout()
        '
        'flexSummary
        '
        Me.flexSummary.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexSummary.AllowEditing = False
        Me.flexSummary.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flexSummary.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexSummary.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flexSummary.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexSummary.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexSummary.Location = New System.Drawing.Point(711, 5)
        Me.flexSummary.Name = "flexSummary"
        Me.flexSummary.Rows.Count = 0
        Me.flexSummary.Rows.DefaultSize = 18
        Me.flexSummary.Rows.Fixed = 0
        Me.flexSummary.Size = New System.Drawing.Size(125, 80)
        Me.flexSummary.StyleInfo = resources.GetString("flexSummary.StyleInfo")
        Me.flexSummary.TabIndex = 14
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Enabled = False
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(842, 45)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(124, 40)
        Me.btnSave.TabIndex = 13
        Me.btnSave.TabStop = False
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frameDispatchDate
        '
        Me.frameDispatchDate.Controls.Add(Me.dtpDispatchDate)
        Me.frameDispatchDate.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameDispatchDate.Location = New System.Drawing.Point(472, 2)
        Me.frameDispatchDate.Name = "frameDispatchDate"
        Me.frameDispatchDate.Size = New System.Drawing.Size(233, 77)
        Me.frameDispatchDate.TabIndex = 11
        Me.frameDispatchDate.TabStop = False
        Me.frameDispatchDate.Tag = "11"
        Me.frameDispatchDate.Text = "Dispatch date1:"
        '
        'dtpDispatchDate
        '
        Me.dtpDispatchDate.CalendarFont = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDispatchDate.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDispatchDate.Location = New System.Drawing.Point(4, 31)
        Me.dtpDispatchDate.Margin = New System.Windows.Forms.Padding(1)
        Me.dtpDispatchDate.Name = "dtpDispatchDate"
        Me.dtpDispatchDate.Size = New System.Drawing.Size(225, 27)
        Me.dtpDispatchDate.TabIndex = 0
        Me.dtpDispatchDate.Value = New Date(2007, 2, 22, 0, 0, 0, 0)
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BorderColor = System.Drawing.SystemColors.Control
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnExit.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.Red
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.Location = New System.Drawing.Point(842, 5)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(124, 40)
        Me.btnExit.TabIndex = 12
        Me.btnExit.TabStop = False
        Me.btnExit.Text = "Close"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frameDispatchNo
        '
        Me.frameDispatchNo.Controls.Add(Me.txtDispatchNo)
        Me.frameDispatchNo.Controls.Add(Me.btnSelectDispatchNo)
        Me.frameDispatchNo.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameDispatchNo.Location = New System.Drawing.Point(2, 2)
        Me.frameDispatchNo.Name = "frameDispatchNo"
        Me.frameDispatchNo.Size = New System.Drawing.Size(249, 77)
        Me.frameDispatchNo.TabIndex = 12
        Me.frameDispatchNo.TabStop = False
        Me.frameDispatchNo.Tag = "11"
        Me.frameDispatchNo.Text = "Dispatch no1:"
        '
        'txtDispatchNo
        '
        Me.txtDispatchNo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDispatchNo.Location = New System.Drawing.Point(6, 29)
        Me.txtDispatchNo.Name = "txtDispatchNo"
        Me.txtDispatchNo.Size = New System.Drawing.Size(171, 30)
        Me.txtDispatchNo.TabIndex = 15
        '
        'btnSelectDispatchNo
        '
        Me.btnSelectDispatchNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectDispatchNo.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSelectDispatchNo.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSelectDispatchNo.Enabled = False
        Me.btnSelectDispatchNo.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectDispatchNo.ForeColor = System.Drawing.Color.Green
        Me.btnSelectDispatchNo.Location = New System.Drawing.Point(183, 29)
        Me.btnSelectDispatchNo.Name = "btnSelectDispatchNo"
        Me.btnSelectDispatchNo.Size = New System.Drawing.Size(60, 30)
        Me.btnSelectDispatchNo.TabIndex = 6
        Me.btnSelectDispatchNo.TabStop = False
        Me.btnSelectDispatchNo.Text = "GO"
        Me.btnSelectDispatchNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'flexDNS
        '
        Me.flexDNS.AllowAddNew = True
        Me.flexDNS.AllowDelete = True
        Me.flexDNS.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexDNS.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexDNS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexDNS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexDNS.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexDNS.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexDNS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexDNS.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexDNS.Location = New System.Drawing.Point(8, 91)
        Me.flexDNS.Name = "flexDNS"
        Me.flexDNS.Rows.Count = 0
        Me.flexDNS.Rows.DefaultSize = 27
        Me.flexDNS.Rows.Fixed = 0
        Me.flexDNS.Size = New System.Drawing.Size(958, 420)
        Me.flexDNS.StyleInfo = resources.GetString("flexDNS.StyleInfo")
        Me.flexDNS.TabIndex = 15
        '
        'frameGrower
        '
        Me.frameGrower.Controls.Add(Me.cboGrower)
        Me.frameGrower.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameGrower.Location = New System.Drawing.Point(257, 2)
        Me.frameGrower.Name = "frameGrower"
        Me.frameGrower.Size = New System.Drawing.Size(209, 77)
        Me.frameGrower.TabIndex = 16
        Me.frameGrower.TabStop = False
        Me.frameGrower.Tag = "2"
        Me.frameGrower.Text = "Grower ref1:"
        '
        'cboGrower
        '
        Me.cboGrower.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGrower.BorderStyle = RentaRio.FlatComboBox.BorderType.FixedSingle
        Me.cboGrower.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGrower.ColumnNum = 1
        Me.cboGrower.ColumnWidth = "121"
        Me.cboGrower.DisplayMember = "Text"
        Me.cboGrower.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboGrower.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboGrower.DropDownForeColor = System.Drawing.Color.Black
        Me.cboGrower.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDown
        Me.cboGrower.DropDownWidth = 141
        Me.cboGrower.GridLineColor = System.Drawing.Color.LightGray
        Me.cboGrower.GridLineHorizontal = False
        Me.cboGrower.GridLineVertical = False
        Me.cboGrower.LimitToList = True
        Me.cboGrower.LoadingType = RentaRio.FlatComboBox.ComboDataSource.StoredProcedure
        Me.cboGrower.Location = New System.Drawing.Point(3, 31)
        Me.cboGrower.ManagingFastMouseMoving = True
        Me.cboGrower.ManagingFastMouseMovingInterval = 30
        Me.cboGrower.Name = "cboGrower"
        Me.cboGrower.Size = New System.Drawing.Size(203, 31)
        Me.cboGrower.TabIndex = 0
        '
        'frmDNS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(978, 523)
        Me.Controls.Add(Me.frameGrower)
        Me.Controls.Add(Me.flexDNS)
        Me.Controls.Add(Me.frameDispatchNo)
        Me.Controls.Add(Me.flexSummary)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.frameDispatchDate)
        Me.Controls.Add(Me.btnExit)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDNS"
        Me.Text = "Delivery Note Sheet Entry"
        CType(Me.flexSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameDispatchDate.ResumeLayout(False)
        Me.frameDispatchNo.ResumeLayout(False)
        Me.frameDispatchNo.PerformLayout()
        CType(Me.flexDNS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameGrower.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
