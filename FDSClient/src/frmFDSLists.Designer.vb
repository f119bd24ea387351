<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFDSLists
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFDSLists))
        Me.Tabsheet = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.flexFDSList1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.flexFDSList2 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.flexFDSList3 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.flexFDSList4 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.flexFDSList5 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.flexFDSList6 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.flexFDSList7 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.flexFDSList8 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.flexFDSList9 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btnSave = New RentaRio.FlatButton
        Me.btnExit = New RentaRio.FlatButton
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.TabPage11 = New System.Windows.Forms.TabPage
        Me.TabPage12 = New System.Windows.Forms.TabPage
        Me.TabPage13 = New System.Windows.Forms.TabPage
        Me.flexFDSList10 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flexFDSList11 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flexFDSList12 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flexFDSList13 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Tabsheet.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.flexFDSList1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.flexFDSList2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.flexFDSList3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.flexFDSList4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.flexFDSList5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.flexFDSList6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        CType(Me.flexFDSList7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        CType(Me.flexFDSList8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        CType(Me.flexFDSList9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        CType(Me.flexFDSList10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexFDSList11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexFDSList12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexFDSList13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Tabsheet
        '
        Me.Tabsheet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tabsheet.Controls.Add(Me.TabPage1)
        Me.Tabsheet.Controls.Add(Me.TabPage2)
        Me.Tabsheet.Controls.Add(Me.TabPage3)
        Me.Tabsheet.Controls.Add(Me.TabPage4)
        Me.Tabsheet.Controls.Add(Me.TabPage5)
        Me.Tabsheet.Controls.Add(Me.TabPage6)
        Me.Tabsheet.Controls.Add(Me.TabPage7)
        Me.Tabsheet.Controls.Add(Me.TabPage8)
        Me.Tabsheet.Controls.Add(Me.TabPage9)
        Me.Tabsheet.Controls.Add(Me.TabPage10)
        Me.Tabsheet.Controls.Add(Me.TabPage11)
        Me.Tabsheet.Controls.Add(Me.TabPage12)
        Me.Tabsheet.Controls.Add(Me.TabPage13)
        Me.Tabsheet.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tabsheet.Location = New System.Drawing.Point(0, 48)
        Me.Tabsheet.Multiline = True
        Me.Tabsheet.Name = "Tabsheet"
        Me.Tabsheet.SelectedIndex = 0
        Me.Tabsheet.Size = New System.Drawing.Size(737, 383)
        Me.Tabsheet.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.flexFDSList1)
        Me.TabPage1.ForeColor = System.Drawing.Color.Maroon
        Me.TabPage1.Location = New System.Drawing.Point(4, 60)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(729, 319)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "3"
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'flexFDSList1
        '
        Me.flexFDSList1.AllowAddNew = True
        Me.flexFDSList1.AllowDelete = True
        Me.flexFDSList1.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList1.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList1.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList1.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList1.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList1.Location = New System.Drawing.Point(3, 3)
        Me.flexFDSList1.Name = "flexFDSList1"
        Me.flexFDSList1.Rows.Count = 0
        Me.flexFDSList1.Rows.DefaultSize = 27
        Me.flexFDSList1.Rows.Fixed = 0
        Me.flexFDSList1.Size = New System.Drawing.Size(723, 313)
        Me.flexFDSList1.StyleInfo = resources.GetString("flexFDSList1.StyleInfo")
        Me.flexFDSList1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.flexFDSList2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 32)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(729, 347)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "4"
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'flexFDSList2
        '
        Me.flexFDSList2.AllowAddNew = True
        Me.flexFDSList2.AllowDelete = True
        Me.flexFDSList2.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList2.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList2.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList2.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList2.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList2.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList2.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList2.Location = New System.Drawing.Point(3, 3)
        Me.flexFDSList2.Name = "flexFDSList2"
        Me.flexFDSList2.Rows.Count = 0
        Me.flexFDSList2.Rows.DefaultSize = 27
        Me.flexFDSList2.Rows.Fixed = 0
        Me.flexFDSList2.Size = New System.Drawing.Size(723, 341)
        Me.flexFDSList2.StyleInfo = resources.GetString("flexFDSList2.StyleInfo")
        Me.flexFDSList2.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.flexFDSList3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 32)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(729, 347)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Tag = "5"
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'flexFDSList3
        '
        Me.flexFDSList3.AllowAddNew = True
        Me.flexFDSList3.AllowDelete = True
        Me.flexFDSList3.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList3.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList3.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList3.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList3.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList3.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList3.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList3.Location = New System.Drawing.Point(3, 3)
        Me.flexFDSList3.Name = "flexFDSList3"
        Me.flexFDSList3.Rows.Count = 0
        Me.flexFDSList3.Rows.DefaultSize = 27
        Me.flexFDSList3.Rows.Fixed = 0
        Me.flexFDSList3.Size = New System.Drawing.Size(723, 341)
        Me.flexFDSList3.StyleInfo = resources.GetString("flexFDSList3.StyleInfo")
        Me.flexFDSList3.TabIndex = 2
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.flexFDSList4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 32)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(729, 347)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Tag = "6"
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'flexFDSList4
        '
        Me.flexFDSList4.AllowAddNew = True
        Me.flexFDSList4.AllowDelete = True
        Me.flexFDSList4.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList4.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList4.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList4.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList4.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList4.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList4.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList4.Location = New System.Drawing.Point(3, 3)
        Me.flexFDSList4.Name = "flexFDSList4"
        Me.flexFDSList4.Rows.Count = 0
        Me.flexFDSList4.Rows.DefaultSize = 27
        Me.flexFDSList4.Rows.Fixed = 0
        Me.flexFDSList4.Size = New System.Drawing.Size(723, 341)
        Me.flexFDSList4.StyleInfo = resources.GetString("flexFDSList4.StyleInfo")
        Me.flexFDSList4.TabIndex = 1
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.flexFDSList5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 32)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(729, 347)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Tag = "7"
        Me.TabPage5.Text = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'flexFDSList5
        '
        Me.flexFDSList5.AllowAddNew = True
        Me.flexFDSList5.AllowDelete = True
        Me.flexFDSList5.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList5.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList5.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList5.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList5.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList5.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList5.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList5.Location = New System.Drawing.Point(3, 3)
        Me.flexFDSList5.Name = "flexFDSList5"
        Me.flexFDSList5.Rows.Count = 0
        Me.flexFDSList5.Rows.DefaultSize = 27
        Me.flexFDSList5.Rows.Fixed = 0
        Me.flexFDSList5.Size = New System.Drawing.Size(723, 341)
        Me.flexFDSList5.StyleInfo = resources.GetString("flexFDSList5.StyleInfo")
        Me.flexFDSList5.TabIndex = 1
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.flexFDSList6)
        Me.TabPage6.Location = New System.Drawing.Point(4, 32)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(729, 347)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Tag = "8"
        Me.TabPage6.Text = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'flexFDSList6
        '
        Me.flexFDSList6.AllowAddNew = True
        Me.flexFDSList6.AllowDelete = True
        Me.flexFDSList6.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList6.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList6.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList6.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList6.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList6.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList6.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList6.Location = New System.Drawing.Point(3, 3)
        Me.flexFDSList6.Name = "flexFDSList6"
        Me.flexFDSList6.Rows.Count = 0
        Me.flexFDSList6.Rows.DefaultSize = 27
        Me.flexFDSList6.Rows.Fixed = 0
        Me.flexFDSList6.Size = New System.Drawing.Size(723, 341)
        Me.flexFDSList6.StyleInfo = resources.GetString("flexFDSList6.StyleInfo")
        Me.flexFDSList6.TabIndex = 1
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.flexFDSList7)
        Me.TabPage7.Location = New System.Drawing.Point(4, 32)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(729, 347)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Tag = "9"
        Me.TabPage7.Text = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'flexFDSList7
        '
        Me.flexFDSList7.AllowAddNew = True
        Me.flexFDSList7.AllowDelete = True
        Me.flexFDSList7.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList7.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList7.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList7.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList7.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList7.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList7.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList7.Location = New System.Drawing.Point(3, 3)
        Me.flexFDSList7.Name = "flexFDSList7"
        Me.flexFDSList7.Rows.Count = 0
        Me.flexFDSList7.Rows.DefaultSize = 27
        Me.flexFDSList7.Rows.Fixed = 0
        Me.flexFDSList7.Size = New System.Drawing.Size(723, 341)
        Me.flexFDSList7.StyleInfo = resources.GetString("flexFDSList7.StyleInfo")
        Me.flexFDSList7.TabIndex = 1
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.flexFDSList8)
        Me.TabPage8.Location = New System.Drawing.Point(4, 60)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(729, 319)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Tag = "10"
        Me.TabPage8.Text = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'flexFDSList8
        '
        Me.flexFDSList8.AllowAddNew = True
        Me.flexFDSList8.AllowDelete = True
        Me.flexFDSList8.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList8.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList8.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList8.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList8.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList8.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList8.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList8.Location = New System.Drawing.Point(3, 3)
        Me.flexFDSList8.Name = "flexFDSList8"
        Me.flexFDSList8.Rows.Count = 0
        Me.flexFDSList8.Rows.DefaultSize = 27
        Me.flexFDSList8.Rows.Fixed = 0
        Me.flexFDSList8.Size = New System.Drawing.Size(723, 313)
        Me.flexFDSList8.StyleInfo = resources.GetString("flexFDSList8.StyleInfo")
        Me.flexFDSList8.TabIndex = 1
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.flexFDSList9)
        Me.TabPage9.Location = New System.Drawing.Point(4, 60)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(729, 319)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Tag = "11"
        Me.TabPage9.Text = "TabPage9"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'flexFDSList9
        '
        Me.flexFDSList9.AllowAddNew = True
        Me.flexFDSList9.AllowDelete = True
        Me.flexFDSList9.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList9.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList9.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList9.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList9.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList9.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList9.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList9.Location = New System.Drawing.Point(3, 3)
        Me.flexFDSList9.Name = "flexFDSList9"
        Me.flexFDSList9.Rows.Count = 0
        Me.flexFDSList9.Rows.DefaultSize = 27
        Me.flexFDSList9.Rows.Fixed = 0
        Me.flexFDSList9.Size = New System.Drawing.Size(723, 313)
        Me.flexFDSList9.StyleInfo = resources.GetString("flexFDSList9.StyleInfo")
        Me.flexFDSList9.TabIndex = 2
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BorderColor = System.Drawing.SystemColors.Control
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(483, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(124, 40)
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
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.Location = New System.Drawing.Point(613, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(124, 40)
        Me.btnExit.TabIndex = 6
        Me.btnExit.TabStop = False
        Me.btnExit.Text = "Close"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.flexFDSList10)
        Me.TabPage10.Location = New System.Drawing.Point(4, 60)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(729, 319)
        Me.TabPage10.TabIndex = 9
        Me.TabPage10.Text = "TabPage10"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.flexFDSList11)
        Me.TabPage11.Location = New System.Drawing.Point(4, 60)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(729, 319)
        Me.TabPage11.TabIndex = 10
        Me.TabPage11.Text = "TabPage11"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.flexFDSList12)
        Me.TabPage12.Location = New System.Drawing.Point(4, 60)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(729, 319)
        Me.TabPage12.TabIndex = 11
        Me.TabPage12.Text = "TabPage12"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.flexFDSList13)
        Me.TabPage13.Location = New System.Drawing.Point(4, 60)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(729, 319)
        Me.TabPage13.TabIndex = 12
        Me.TabPage13.Text = "TabPage13"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'flexFDSList10
        '
        Me.flexFDSList10.AllowAddNew = True
        Me.flexFDSList10.AllowDelete = True
        Me.flexFDSList10.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList10.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList10.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList10.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList10.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList10.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList10.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList10.Location = New System.Drawing.Point(3, 3)
        Me.flexFDSList10.Name = "flexFDSList10"
        Me.flexFDSList10.Rows.Count = 0
        Me.flexFDSList10.Rows.DefaultSize = 27
        Me.flexFDSList10.Rows.Fixed = 0
        Me.flexFDSList10.Size = New System.Drawing.Size(723, 313)
        Me.flexFDSList10.StyleInfo = resources.GetString("flexFDSList10.StyleInfo")
        Me.flexFDSList10.TabIndex = 3
        '
        'flexFDSList11
        '
        Me.flexFDSList11.AllowAddNew = True
        Me.flexFDSList11.AllowDelete = True
        Me.flexFDSList11.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList11.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList11.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList11.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList11.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList11.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList11.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList11.Location = New System.Drawing.Point(0, 0)
        Me.flexFDSList11.Name = "flexFDSList11"
        Me.flexFDSList11.Rows.Count = 0
        Me.flexFDSList11.Rows.DefaultSize = 27
        Me.flexFDSList11.Rows.Fixed = 0
        Me.flexFDSList11.Size = New System.Drawing.Size(729, 319)
        Me.flexFDSList11.StyleInfo = resources.GetString("flexFDSList11.StyleInfo")
        Me.flexFDSList11.TabIndex = 3
        '
        'flexFDSList12
        '
        Me.flexFDSList12.AllowAddNew = True
        Me.flexFDSList12.AllowDelete = True
        Me.flexFDSList12.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList12.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList12.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList12.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList12.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList12.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList12.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList12.Location = New System.Drawing.Point(0, 0)
        Me.flexFDSList12.Name = "flexFDSList12"
        Me.flexFDSList12.Rows.Count = 0
        Me.flexFDSList12.Rows.DefaultSize = 27
        Me.flexFDSList12.Rows.Fixed = 0
        Me.flexFDSList12.Size = New System.Drawing.Size(729, 319)
        Me.flexFDSList12.StyleInfo = resources.GetString("flexFDSList12.StyleInfo")
        Me.flexFDSList12.TabIndex = 3
        '
        'flexFDSList13
        '
        Me.flexFDSList13.AllowAddNew = True
        Me.flexFDSList13.AllowDelete = True
        Me.flexFDSList13.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexFDSList13.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexFDSList13.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.flexFDSList13.ColumnInfo = "0,0,0,0,0,135,Columns:"
        Me.flexFDSList13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexFDSList13.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flexFDSList13.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList13.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.flexFDSList13.Location = New System.Drawing.Point(0, 0)
        Me.flexFDSList13.Name = "flexFDSList13"
        Me.flexFDSList13.Rows.Count = 0
        Me.flexFDSList13.Rows.DefaultSize = 27
        Me.flexFDSList13.Rows.Fixed = 0
        Me.flexFDSList13.Size = New System.Drawing.Size(729, 319)
        Me.flexFDSList13.StyleInfo = resources.GetString("flexFDSList13.StyleInfo")
        Me.flexFDSList13.TabIndex = 3
        '
        'frmFDSLists
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(740, 434)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.Tabsheet)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmFDSLists"
        Me.ShowInTaskbar = False
        Me.Text = "frmFDSLists"
        Me.Tabsheet.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.flexFDSList1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.flexFDSList2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.flexFDSList3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.flexFDSList4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.flexFDSList5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        CType(Me.flexFDSList6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        CType(Me.flexFDSList7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        CType(Me.flexFDSList8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        CType(Me.flexFDSList9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage13.ResumeLayout(False)
        CType(Me.flexFDSList10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexFDSList11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexFDSList12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexFDSList13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tabsheet As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList2 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList3 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList4 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList5 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList6 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList7 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList8 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnSave As RentaRio.FlatButton
    Friend WithEvents btnExit As RentaRio.FlatButton
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList9 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList10 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList11 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList12 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPage13 As System.Windows.Forms.TabPage
    Friend WithEvents flexFDSList13 As C1.Win.C1FlexGrid.C1FlexGrid
End Class
