<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFarmInfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.flexFarmInfo = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.grpFarmInfo = New System.Windows.Forms.GroupBox()
        Me.grpFields = New System.Windows.Forms.GroupBox()
        Me.flexFields = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.grpCropping = New System.Windows.Forms.GroupBox()
        Me.cboCropping = New RentaRio.FlatComboBox()
        Me.lblCropping = New System.Windows.Forms.Label()
        Me.flexCropping = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnClose = New RentaRio.FlatButton()
        CType(Me.flexFarmInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFarmInfo.SuspendLayout()
        Me.grpFields.SuspendLayout()
        CType(Me.flexFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCropping.SuspendLayout()
        CType(Me.flexCropping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flexFarmInfo
        '
        Me.flexFarmInfo.ColumnInfo = "2,0,0,0,0,90,Columns:"
        Me.flexFarmInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFarmInfo.ExtendLastCol = True
        Me.flexFarmInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFarmInfo.Location = New System.Drawing.Point(3, 17)
        Me.flexFarmInfo.Name = "flexFarmInfo"
        Me.flexFarmInfo.Rows.Count = 0
        Me.flexFarmInfo.Rows.DefaultSize = 18
        Me.flexFarmInfo.Rows.Fixed = 0
        Me.flexFarmInfo.Size = New System.Drawing.Size(450, 189)
        Me.flexFarmInfo.TabIndex = 0
        '
        'grpFarmInfo
        '
        Me.grpFarmInfo.Controls.Add(Me.flexFarmInfo)
        Me.grpFarmInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpFarmInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFarmInfo.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpFarmInfo.Location = New System.Drawing.Point(5, 5)
        Me.grpFarmInfo.Name = "grpFarmInfo"
        Me.grpFarmInfo.Size = New System.Drawing.Size(456, 209)
        Me.grpFarmInfo.TabIndex = 0
        Me.grpFarmInfo.TabStop = False
        Me.grpFarmInfo.Text = "Farm Details"
        '
        'grpFields
        '
        Me.grpFields.Controls.Add(Me.flexFields)
        Me.grpFields.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpFields.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFields.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpFields.Location = New System.Drawing.Point(7, 222)
        Me.grpFields.Name = "grpFields"
        Me.grpFields.Size = New System.Drawing.Size(241, 209)
        Me.grpFields.TabIndex = 1
        Me.grpFields.TabStop = False
        Me.grpFields.Text = "Field Details"
        '
        'flexFields
        '
        Me.flexFields.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFields.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFields.Location = New System.Drawing.Point(3, 17)
        Me.flexFields.Name = "flexFields"
        Me.flexFields.Rows.Count = 0
        Me.flexFields.Rows.DefaultSize = 18
        Me.flexFields.Rows.Fixed = 0
        Me.flexFields.Size = New System.Drawing.Size(235, 189)
        Me.flexFields.TabIndex = 0
        '
        'grpCropping
        '
        Me.grpCropping.Controls.Add(Me.cboCropping)
        Me.grpCropping.Controls.Add(Me.lblCropping)
        Me.grpCropping.Controls.Add(Me.flexCropping)
        Me.grpCropping.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCropping.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCropping.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpCropping.Location = New System.Drawing.Point(264, 222)
        Me.grpCropping.Name = "grpCropping"
        Me.grpCropping.Size = New System.Drawing.Size(309, 209)
        Me.grpCropping.TabIndex = 2
        Me.grpCropping.TabStop = False
        Me.grpCropping.Text = "Cropping"
        '
        'cboCropping
        '
        Me.cboCropping.BackColor = System.Drawing.SystemColors.Info
        Me.cboCropping.BorderStyle = RentaRio.FlatComboBox.BorderType.[Single]
        Me.cboCropping.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCropping.ColumnNum = 1
        Me.cboCropping.ColumnWidth = "121"
        Me.cboCropping.DisplayMember = "Text"
        Me.cboCropping.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCropping.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboCropping.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboCropping.DropDownForeColor = System.Drawing.Color.Black
        Me.cboCropping.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.DropDownList
        Me.cboCropping.DropDownWidth = 141
        Me.cboCropping.GridLineColor = System.Drawing.Color.LightGray
        Me.cboCropping.GridLineHorizontal = False
        Me.cboCropping.GridLineVertical = False
        Me.cboCropping.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cboCropping.HighlightBorderOnMouseEvents = True
        Me.cboCropping.LimitToList = False
        Me.cboCropping.LoadingType = RentaRio.FlatComboBox.ComboDataSource.None
        Me.cboCropping.Location = New System.Drawing.Point(145, 15)
        Me.cboCropping.ManagingFastMouseMoving = True
        Me.cboCropping.ManagingFastMouseMovingInterval = 30
        Me.cboCropping.Name = "cboCropping"
        Me.cboCropping.NormalBorderColor = System.Drawing.Color.Black
        Me.cboCropping.Size = New System.Drawing.Size(151, 22)
        Me.cboCropping.TabIndex = 1
        '
        'lblCropping
        '
        Me.lblCropping.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblCropping.Location = New System.Drawing.Point(13, 20)
        Me.lblCropping.Name = "lblCropping"
        Me.lblCropping.Size = New System.Drawing.Size(128, 13)
        Me.lblCropping.TabIndex = 0
        Me.lblCropping.Text = "Show cropping"
        Me.lblCropping.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'flexCropping
        '
        Me.flexCropping.ColumnInfo = "2,0,0,0,0,90,Columns:"
        Me.flexCropping.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.flexCropping.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexCropping.Location = New System.Drawing.Point(3, 44)
        Me.flexCropping.Name = "flexCropping"
        Me.flexCropping.Rows.Count = 0
        Me.flexCropping.Rows.DefaultSize = 18
        Me.flexCropping.Rows.Fixed = 0
        Me.flexCropping.Size = New System.Drawing.Size(303, 162)
        Me.flexCropping.TabIndex = 2
        '
        'btnClose
        '
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(463, 12)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(83, 43)
        Me.btnClose.TabIndex = 3
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmFarmInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(580, 443)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpCropping)
        Me.Controls.Add(Me.grpFields)
        Me.Controls.Add(Me.grpFarmInfo)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmFarmInfo"
        Me.Text = "Farm Information"
        CType(Me.flexFarmInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFarmInfo.ResumeLayout(False)
        Me.grpFields.ResumeLayout(False)
        CType(Me.flexFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCropping.ResumeLayout(False)
        CType(Me.flexCropping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flexFarmInfo As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents grpFarmInfo As System.Windows.Forms.GroupBox
    Friend WithEvents grpFields As System.Windows.Forms.GroupBox
    Friend WithEvents grpCropping As System.Windows.Forms.GroupBox
    Friend WithEvents flexCropping As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblCropping As System.Windows.Forms.Label
    Friend WithEvents flexFields As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cboCropping As RentaRio.FlatComboBox
    Friend WithEvents btnClose As RentaRio.FlatButton
End Class
