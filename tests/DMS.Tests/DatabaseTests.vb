' Rules the database (database/*.sql) carries, on its sample data and through the program's own calls: which applications
' the ProCheck audits pass or warn about, the figures the summaries work out, product and unit auto-match, ISO weeks and
' the data-sync table version. (The screens' paths themselves are tested in DmsJobTests.) Sample login: admin/admin.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports PMClassLib

''' <summary>
''' xUnit calls Dispose after every test, so each test closes the screens it opened through
''' SystemGlobals.Forms.
''' </summary>
Public Class DatabaseTests
    Implements IDisposable
    ''' <summary>
    ''' The module is looked up by name in the DMSClient assembly. Its fields are read by reflection
    ''' because they are not reachable otherwise.
    ''' </summary>
    Private Shared ReadOnly Globals As Type = GetType(DMSClient.frmMain).Assembly.GetType("DMSClient.modGlobals")
    ''' <summary>
    ''' Unlike the flags in DataAnalyserTests, these omit Static and reach instance members only.
    ''' </summary>
    Private Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public Sub New()
        TestDatabase.Open()
        UserGlobals.gUserID = 1 : UserGlobals.gUserGroupID = 0 : UserGlobals.blnAdmin = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SystemGlobals.Forms.CloseAll()
    End Sub

    ' Opens a DMS screen as frmMain.MenuAction does, for the farm chosen in the farm list.
    Private Shared Function Show(name As String, Optional farm As Long = 0) As Form
        ' ChangeFarmer is called late-bound on the FarmerObj value. With farm 0 the current farm
        ' stays.
        If farm > 0 Then Globals.GetField("FarmerObj").GetValue(Nothing).ChangeFarmer(farm)
        SystemGlobals.Forms.Show(name, True, "", "DMSClient")
        ' Gives Nothing if no open form carries that name.
        Return Application.OpenForms(name)
    End Function

    Private Shared Function Cells(flex As C1FlexGrid, ParamArray cols() As Integer) As String()
        ' Each data row's chosen columns are joined with ": ", matching the expected strings in
        ' the tests. Header row 0 is skipped.
        Return Enumerable.Range(1, flex.Rows.Count - 1).Select(Function(r) String.Join(": ", cols.Select(Function(c) CStr(flex(r, c))))).ToArray()
    End Function

    Private Shared Sub LogIn(userName As String, password As String)
        Using f As New DMSClient.frmLogin
            f.Show()
            ' The Activated handler is invoked directly before the user list is read.
            f.GetType().GetMethod("frmLogin_Activated", Hidden).Invoke(f, {f, EventArgs.Empty})
            Dim cbo = Find(Of RentaRio.FlatComboBox)(f, "cboUser")
            cbo.SelectedItem = cbo.Items.Cast(Of RentaRio.FlatComboBoxItem)().Single(Function(i) i.Text = userName)
            Find(Of TextBox)(f, "txtPassword").Text = password
            Find(Of Button)(f, "btnLogin").PerformClick()
            ' OK means the name and password were accepted.
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
    End Sub

    ' Ticks this season's croppings of Manor Farm (Long Meadow wheat, Top Field barley) in the audit screen.
    Private Shared Function AuditScreen() As Form
        ' CropCode is reset so that no crop chosen in an earlier run is preselected in the screen.
        SystemGlobals.mySettings.OptionValue("CropCode") = "0" ' no crop chosen earlier
        Dim frm = Show("frmProCheckAudit", 1), crops = Find(Of C1FlexGrid)(frm, "flexCrops")
        Assert.Equal(2, crops.Rows.Count - 1)
        For r = 1 To crops.Rows.Count - 1 : crops(r, 0) = True : Next
        Return frm
    End Function

    <Fact>
    Public Sub AuditWarnsOfApplicationsOutsideTheirApprovalAndListsAcceptedWarningsApart()
        Dim frm = AuditScreen()
        Find(Of Button)(frm, "btnAudit").PerformClick()
        ' Atlantis on wheat and its one application within rate pass; Moddus' revoked approval was accepted before.
        Assert.Equal({"Long Meadow: Proline 275: Rate above the maximum individual dose", "Top Field: Atlantis WG: Product not approved on this crop"},
                     Cells(Find(Of C1FlexGrid)(frm, "flexResults"), 2, 4, 8))
        Assert.Equal({"Moddus: Approval revoked before the application"}, Cells(Find(Of C1FlexGrid)(frm, "flexPrevious"), 6, 7))
    End Sub

    <Fact>
    Public Sub ProtocolAuditPassesACroppingOnlyWhenTheProtocolAllowsEachProduct()
        Dim frm = AuditScreen(), tabs = Find(Of TabControl)(frm, "tbcAudit")
        tabs.SelectedTab = tabs.TabPages("tabProtocols")
        Dim list = Find(Of CheckedListBox)(frm, "clbProtocols")
        list.SetItemChecked(list.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = "Retailer A cereals protocol"), True)
        Find(Of Button)(frm, "btnProtocolAudit").PerformClick()
        Dim crops = Find(Of C1FlexGrid)(frm, "flexProtocolCrops")
        Assert.Equal({"Long Meadow: " & SystemGlobals.myCaptions.ReadCaption(99), "Top Field: " & SystemFunctions.QAScoreText(SystemFunctions.eQAScore.Red)}, Cells(crops, 3, 8)) ' fail
        crops.Row = 2
        frm.GetType().GetMethod("FillProtocolDetail", Hidden).Invoke(frm, Nothing)
        Assert.Equal({"Atlantis WG: Product not allowed by the protocol"}, Cells(Find(Of C1FlexGrid)(frm, "flexProtocolWarnings"), 1, 5))
    End Sub

    <Fact>
    Public Sub SummaryAddsEachChosenSummarysFiguresForTheDataAnalyser()
        LogIn("admin", "admin")
        Dim frm = Show("frmFormatCWData"), flex = Find(Of C1FlexGrid)(frm, "flexSelect")
        Find(Of DateTimePicker)(frm, "dtpFrom").Value = Today.AddYears(-2)
        Find(Of CheckBox)(frm, "chkLinked").Checked = True
        For r = 1 To flex.Rows.Count - 1 : flex(r, 3) = True : Next
        ' Unlike Answering, this timer keeps no record and answers every modal form OK each 100 ms
        ' until it is disposed after the click.
        Dim t As New Timer With {.Interval = 100} ' answers the closing message box
        AddHandler t.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList().ForEach(Sub(x) x.DialogResult = DialogResult.OK)
        t.Start()
        Find(Of Button)(frm, "btnSave").PerformClick()
        t.Dispose()
        ' Takes the latest-drilled row of the field. CONCAT_WS skips NULLs, so the expected
        ' strings can have fewer parts than the six columns.
        Dim row = Function(field As String) CStr(Scalar("SELECT CONCAT_WS('/', PrevCrop, PrevYieldHa, TotalN, TotalK, IrrigationTotal, HarvestTotal) " &
                                                        "FROM FNC_DA_FieldSummary WHERE Arg1 = 1 AND FieldName = '" & field & "' ORDER BY DrillDate DESC LIMIT 1"))
        Assert.Equal("Oilseed Rape/3.6/120.8/0", row("Long Meadow"))
        Assert.Equal("103.5/150/45/720", row("Church Piece"))
    End Sub

    <Fact>
    Public Sub AutoMatchLinksNewProductsByRegistrationNumberThenNameAndPackSizesToUnits()
        ' The rows of user 5 are cleared so that the three procedures rebuild them from scratch.
        Exec("DELETE FROM PM_SyncProducts WHERE UserID = 5")
        For Each proc In {"APP_NewProducts", "UP_AutoMatchProducts", "UP_AutoMatchUnits"} ' as frmMain and frmProductSync run them
            Call New SqlCommand(proc, SystemGlobals.PMdb.cnn).ExecuteNonQuery()
        Next
        ' Each entry is ProductCode:ProCheckID:UnitID, with '-' for NULL. Product 2 gets a unit
        ' but no ProCheck match.
        Assert.Equal("1:1002:1,2:-:1,4:1003:1,5:1004:1,6:1005:1",
                     Scalar("SELECT GROUP_CONCAT(ProductCode, ':', COALESCE(ProCheckID, '-'), ':', COALESCE(UnitID, '-') ORDER BY ProductCode) FROM PM_SyncProducts WHERE UserID = 5"))
    End Sub

    <Fact>
    Public Sub IsoWeeksStartOnTheMondayOfTheWeekWithTheYearsFirstThursday()
        ' 1 January 2026 is a Thursday, so 2026 has 53 ISO weeks. Thursday 31 December 2026 is in
        ' week 53, and Friday 1 January 2027 still belongs to ISO year 2026.
        Assert.Equal(53, SystemFunctions.GetWeekNo(#12/31/2026#))
        Assert.Equal(2026, SystemFunctions.GetISOYear(#1/1/2027#))
        ' The first Thursday of 2027 is 7 January, so week 1 starts on Monday 4 January.
        Assert.Equal(#1/4/2027#, SystemFunctions.GetWeekStart(1, 2027))
        Assert.Equal(#12/27/2021#, SystemFunctions.GetWeekStartDate(#1/1/2022#)) ' a Saturday in week 52 of 2021
    End Sub

    <Fact>
    Public Sub TableVersionComesBackInTheOutputParameterAndGrowsWhenRowsChange()
        Dim before = DataSyncFunctions.GetTableVersion("CW_FarmInfo")
        ' The version comes back as 8 bytes.
        Assert.Equal(8, before.Length)
        Exec("UPDATE CW_FarmInfo SET Updated = NOW() + INTERVAL 1 HOUR WHERE PMFarmerID = 4")
        ' An update time an hour ahead makes the row change. Hex strings of equal length compare
        ' in the same order as the bytes, most significant first.
        Assert.True(BitConverter.ToString(DataSyncFunctions.GetTableVersion("CW_FarmInfo")) > BitConverter.ToString(before))
    End Sub
End Class
