<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDNSView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDNSView))
        Me.frameSelect = New System.Windows.Forms.GroupBox
        Me.cboSelect = New RentaRio.FlatComboBox
        Me.flexViewDNS = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flexSummary = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btnExit = New RentaRio.FlatButton
        Me.frameSelect.SuspendLayout()
        CType(Me.flexViewDNS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frameSelect
        '
        Me.frameSelect.Controls.Add(Me.cboSelect)
        Me.frameSelect.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameSelect.Location = New System.Drawing.Point(12, 3)
        Me.frameSelect.Name = "frameSelect"
        Me.frameSelect.Size = New System.Drawing.Size(459, 77)
        Me.frameSelect.TabIndex = 20
        Me.frameSelect.TabStop = False
        Me.frameSelect.Tag = "2"
        Me.frameSelect.Text = "DNS no1:"
        '
        'cboSelect
        '
        Me.cboSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.cboSelect.BorderStyle = RentaRio.FlatComboBox.BorderType.Flat3D
        Me.cboSelect.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSelect.ColumnNum = 1
        Me.cboSelect.ColumnWidth = "121"
        Me.cboSelect.DisplayMember = "Text"
        Me.cboSelect.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboSelect.DropDownBackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cboSelect.DropDownForeColor = System.Drawing.Color.Black
        Me.cboSelect.DropDownStyle = RentaRio.FlatComboBox.CustomDropDownStyle.List
        Me.cboSelect.DropDownWidth = 141
        Me.cboSelect.GridLineColor = System.Drawing.Color.LightGray
        Me.cboSelect.GridLineHorizontal = False
        Me.cboSelect.GridLineVertical = False
        Me.cboSelect.LimitToList = True
        Me.cboSelect.LoadingType = RentaRio.FlatComboBox.ComboDataSource.ManualAdd
        Me.cboSelect.Location = New System.Drawing.Point(3, 31)
        Me.cboSelect.ManagingFastMouseMoving = True
        Me.cboSelect.ManagingFastMouseMovingInterval = 30
        Me.cboSelect.Name = "cboSelect"
        Me.cboSelect.Size = New System.Drawing.Size(453, 31)
        Me.cboSelect.TabIndex = 0
        '
        'flexViewDNS
        '
        Me.flexViewDNS.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.MultiColumn
        Me.flexViewDNS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.flexViewDNS.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexViewDNS.ColumnInfo = "0,0,0,0,0,90,Columns:"
        Me.flexViewDNS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexViewDNS.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexViewDNS.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexViewDNS.Location = New System.Drawing.Point(12, 89)
        Me.flexViewDNS.Name = "flexViewDNS"
        Me.flexViewDNS.Rows.Count = 0
        Me.flexViewDNS.Rows.DefaultSize = 18
        Me.flexViewDNS.Rows.Fixed = 0
        Me.flexViewDNS.Size = New System.Drawing.Size(851, 407)
        Me.flexViewDNS.StyleInfo = resources.GetString("flexViewDNS.StyleInfo")
        Me.flexViewDNS.TabIndex = 19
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
        Me.flexSummary.Location = New System.Drawing.Point(477, 3)
        Me.flexSummary.Name = "flexSummary"
        Me.flexSummary.Rows.Count = 0
        Me.flexSummary.Rows.DefaultSize = 18
        Me.flexSummary.Rows.Fixed = 0
        Me.flexSummary.Size = New System.Drawing.Size(256, 80)
        Me.flexSummary.StyleInfo = resources.GetString("flexSummary.StyleInfo")
        Me.flexSummary.TabIndex = 18
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BorderColor = System.Drawing.SystemColors.Control
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnExit.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.Red
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.Location = New System.Drawing.Point(739, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(124, 40)
        Me.btnExit.TabIndex = 17
        Me.btnExit.TabStop = False
        Me.btnExit.Text = "Close"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmDNSView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(866, 508)
        Me.Controls.Add(Me.frameSelect)
        Me.Controls.Add(Me.flexViewDNS)
        Me.Controls.Add(Me.flexSummary)
        Me.Controls.Add(Me.btnExit)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDNSView"
        Me.Text = "View DNS Records"
        Me.frameSelect.ResumeLayout(False)
        CType(Me.flexViewDNS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents frameSelect As System.Windows.Forms.GroupBox
    Friend WithEvents cboSelect As RentaRio.FlatComboBox
    Friend WithEvents flexViewDNS As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flexSummary As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnExit As RentaRio.FlatButton
End Class
