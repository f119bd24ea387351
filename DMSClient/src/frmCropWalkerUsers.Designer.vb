<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCropWalkerUsers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCropWalkerUsers))
        Me.btnClose = New RentaRio.FlatButton
        Me.grpUsers = New System.Windows.Forms.GroupBox
        Me.flexUsers = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.grpUsers.SuspendLayout()
        CType(Me.flexUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BorderColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Maroon
        Me.btnClose.Location = New System.Drawing.Point(442, 1)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(92, 26)
        Me.btnClose.TabIndex = 1
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpUsers
        '
        Me.grpUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpUsers.Controls.Add(Me.flexUsers)
        Me.grpUsers.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpUsers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpUsers.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grpUsers.Location = New System.Drawing.Point(3, 1)
        Me.grpUsers.Name = "grpUsers"
        Me.grpUsers.Size = New System.Drawing.Size(433, 387)
        Me.grpUsers.TabIndex = 2
        Me.grpUsers.TabStop = False
        Me.grpUsers.Text = "CropWalker User Details"
        '
        'flexUsers
        '
        Me.flexUsers.ColumnInfo = "2,0,0,0,0,90,Columns:"
        Me.flexUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.flexUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexUsers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexUsers.Location = New System.Drawing.Point(3, 17)
        Me.flexUsers.Name = "flexUsers"
        Me.flexUsers.Rows.Count = 0
        Me.flexUsers.Rows.DefaultSize = 18
        Me.flexUsers.Rows.Fixed = 0
        Me.flexUsers.Size = New System.Drawing.Size(427, 367)
        Me.flexUsers.StyleInfo = resources.GetString("flexUsers.StyleInfo")
        Me.flexUsers.TabIndex = 0
        '
        'frmCropWalkerUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 392)
        Me.Controls.Add(Me.grpUsers)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCropWalkerUsers"
        Me.ShowInTaskbar = False
        Me.Text = "View CropWalker Users"
        Me.grpUsers.ResumeLayout(False)
        CType(Me.flexUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As RentaRio.FlatButton
    Friend WithEvents grpUsers As System.Windows.Forms.GroupBox
    Friend WithEvents flexUsers As C1.Win.C1FlexGrid.C1FlexGrid
End Class
