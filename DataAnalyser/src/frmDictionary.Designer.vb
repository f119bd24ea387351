<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDictionary
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpSelect As System.Windows.Forms.GroupBox
    Friend WithEvents cboSource As MuddyBoots.FlatComboBox
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents flexSelect As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents grpButtons As System.Windows.Forms.GroupBox
    Friend WithEvents btnClose As MuddyBoots.FlatButton
    Friend WithEvents btnSave As MuddyBoots.FlatButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpSelect = New System.Windows.Forms.GroupBox
        Me.cboSource = New MuddyBoots.FlatComboBox
        Me.lblSource = New System.Windows.Forms.Label
        Me.flexSelect = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.grpButtons = New System.Windows.Forms.GroupBox
        Me.btnClose = New MuddyBoots.FlatButton
        Me.btnSave = New MuddyBoots.FlatButton
        Me.grpSelect.SuspendLayout()
        CType(Me.flexSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSelect
        '
        Me.grpSelect.Controls.Add(Me.cboSource)
        Me.grpSelect.Controls.Add(Me.lblSource)
        Me.grpSelect.Controls.Add(Me.flexSelect)
        Me.grpSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSelect.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelect.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpSelect.Location = New System.Drawing.Point(6, 7)
        Me.grpSelect.Name = "grpSelect"
        Me.grpSelect.Size = New System.Drawing.Size(302, 164)
        Me.grpSelect.TabIndex = 1
        Me.grpSelect.TabStop = False
        Me.grpSelect.Text = "Edit search dictionary"
        '
        'cboSource
        '
        Me.cboSource.BackColor = System.Drawing.SystemColors.Info
        Me.cboSource.BorderStyle = MuddyBoots.FlatComboBox.BorderType.[Flat]
        Me.cboSource.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSource.ColumnNum = 1
        Me.cboSource.ColumnWidth = "121"
        Me.cboSource.DisplayMember = "Text"
        Me.cboSource.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSource.DropDownArrowBackColor = System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cboSource.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboSource.DropDownForeColor = System.Drawing.Color.Black
        Me.cboSource.DropDownStyle = MuddyBoots.FlatComboBox.CustomDropDownStyle.ComboList
        Me.cboSource.DropDownWidth = 141
        Me.cboSource.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cboSource.GridLineColor = System.Drawing.Color.LightGray
        Me.cboSource.GridLineHorizontal = False
        Me.cboSource.GridLineVertical = False
        Me.cboSource.HighlightBorderColor = System.Drawing.Color.Blue
        Me.cboSource.HighlightBorderOnMouseEvents = True
        Me.cboSource.LimitToList = True
        Me.cboSource.LoadingType = MuddyBoots.FlatComboBox.ComboDataSource.Regular
        Me.cboSource.Location = New System.Drawing.Point(104, 17)
        Me.cboSource.ManagingFastMouseMoving = True
        Me.cboSource.ManagingFastMouseMovingInterval = 30
        Me.cboSource.Name = "cboSource"
        Me.cboSource.NormalBorderColor = System.Drawing.Color.Black
        Me.cboSource.Size = New System.Drawing.Size(95, 22)
        Me.cboSource.TabIndex = 1
        '
        'lblSource
        '
        Me.lblSource.Location = New System.Drawing.Point(6, 22)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(91, 13)
        Me.lblSource.TabIndex = 0
        Me.lblSource.Text = "Data source"
        Me.lblSource.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'flexSelect
        '
        Me.flexSelect.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexSelect.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexSelect.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.flexSelect.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexSelect.Location = New System.Drawing.Point(3, 47)
        Me.flexSelect.Name = "flexSelect"
        Me.flexSelect.Rows.Count = 0
        Me.flexSelect.Rows.DefaultSize = 18
        Me.flexSelect.Rows.Fixed = 0
        Me.flexSelect.Size = New System.Drawing.Size(296, 114)
        Me.flexSelect.TabIndex = 2
        '
        'grpButtons
        '
        Me.grpButtons.Controls.Add(Me.btnClose)
        Me.grpButtons.Controls.Add(Me.btnSave)
        Me.grpButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpButtons.Location = New System.Drawing.Point(311, 7)
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.Size = New System.Drawing.Size(103, 82)
        Me.grpButtons.TabIndex = 2
        Me.grpButtons.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(3, 46)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(97, 32)
        Me.btnClose.TabIndex = 1
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSave
        '
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Location = New System.Drawing.Point(3, 8)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(97, 32)
        Me.btnSave.TabIndex = 0
        Me.btnSave.TabStop = False
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmDictionary
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(417, 234)
        Me.Controls.Add(Me.grpButtons)
        Me.Controls.Add(Me.grpSelect)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDictionary"
        Me.Text = "Edit Search Dictionary"
        Me.grpSelect.ResumeLayout(False)
        CType(Me.flexSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
