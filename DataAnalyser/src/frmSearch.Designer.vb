Partial Class frmSearch
    Inherits System.Windows.Forms.Form

    Private tabHeight As Single
    Private iSource As Integer
    Private GridSQL As String
    Private sFrom As String
    Private StartTime As DateTime
    Private iRecords As Long
    Private SearchID As Long
    Private bIsChart As Boolean
    Friend WithEvents splSelect As System.Windows.Forms.SplitContainer
    Friend WithEvents tsSearch As System.Windows.Forms.ToolStrip
    Friend WithEvents tbtnGetData As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbtnClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbtnLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblTime As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lblCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblLoad As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tcboLoad As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbtnClose As System.Windows.Forms.ToolStripButton
    Private GridDataTypes As New Collection
    Private dtSort As DataTable
    Friend WithEvents radSaveUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents radSaveNew As System.Windows.Forms.RadioButton
    Friend WithEvents grpPrint As System.Windows.Forms.GroupBox
    Friend WithEvents cboPrintMode As RentaRio.FlatComboBox
    Friend WithEvents btnPreviewGrid As RentaRio.FlatButton
    Friend WithEvents chkCollapseSummary As System.Windows.Forms.CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents tpgChart As System.Windows.Forms.TabPage
    Friend WithEvents flexSelect As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents grpChart As System.Windows.Forms.GroupBox
    Friend WithEvents lblCaptions As System.Windows.Forms.Label
    Friend WithEvents lblValues As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents chartResults As C1.Win.C1Chart.C1Chart
    Friend WithEvents sfdExport As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cboSource As RentaRio.FlatComboBox
    Friend WithEvents cboChartCaptions As RentaRio.FlatComboBox
    Friend WithEvents cboChartValues As RentaRio.FlatComboBox
    Friend WithEvents cboChartType As RentaRio.FlatComboBox
    Friend WithEvents btnRefreshChart As RentaRio.FlatButton
    Friend WithEvents btnPrintChart As RentaRio.FlatButton
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpgSelect As System.Windows.Forms.TabPage
    Friend WithEvents tabSearch As System.Windows.Forms.TabControl
    Friend WithEvents tpgResults As System.Windows.Forms.TabPage
    Friend WithEvents flexResults As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tpgSave As System.Windows.Forms.TabPage
    Friend WithEvents grpExport As System.Windows.Forms.GroupBox
    Friend WithEvents radExportExcelFile As System.Windows.Forms.RadioButton
    Friend WithEvents btnExportToFile As RentaRio.FlatButton
    Friend WithEvents radExportImage As System.Windows.Forms.RadioButton
    Friend WithEvents radExportExcel As System.Windows.Forms.RadioButton
    Friend WithEvents radExportText As System.Windows.Forms.RadioButton
    Friend WithEvents grpSave As System.Windows.Forms.GroupBox
    Friend WithEvents chkGlobalSearch As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveSearch As RentaRio.FlatButton
    Friend WithEvents lblSearchName As System.Windows.Forms.Label
    Friend WithEvents txtSaveName As System.Windows.Forms.TextBox
    Friend WithEvents tpgOptions As System.Windows.Forms.TabPage
    Friend WithEvents txtTimeout As System.Windows.Forms.TextBox
    Friend WithEvents lblTimeout As System.Windows.Forms.Label
    Friend WithEvents grpGroupData As System.Windows.Forms.GroupBox
    Friend WithEvents btnGroupGrid As RentaRio.FlatButton
    Friend WithEvents cboGroupChange As RentaRio.FlatComboBox
    Friend WithEvents cboGroupType As RentaRio.FlatComboBox
    Friend WithEvents cboGroupField As RentaRio.FlatComboBox
    Friend WithEvents lblGroupChange As System.Windows.Forms.Label
    Friend WithEvents lblOf As System.Windows.Forms.Label
    Friend WithEvents lblGroupShow As System.Windows.Forms.Label
    Friend WithEvents chkGroupData As System.Windows.Forms.CheckBox
    Friend WithEvents chkMerge As System.Windows.Forms.CheckBox
    Friend WithEvents chkFreeze As System.Windows.Forms.CheckBox
    Friend WithEvents cboChartValues2 As RentaRio.FlatComboBox
    Friend WithEvents lblValues2 As System.Windows.Forms.Label
    Friend WithEvents cboChartType2 As RentaRio.FlatComboBox
    Friend WithEvents lblType2 As System.Windows.Forms.Label

End Class
