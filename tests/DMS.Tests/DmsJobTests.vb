' DMSClient (003) jobs on the sample database, run through the program's own code as frmMain joins it: the login
' through 003 frmLogin, the farm list through modGlobals (FillLeftGrid, FarmerObj), the screens through
' Forms.Show(name, True, "", "DMSClient"). Modal boxes are answered by a timer and their texts kept.
Imports PMClassLib
Imports C1.Win.C1FlexGrid

Public Class DmsJobTests
    Implements IDisposable

    Private Shared ReadOnly Globals As Type = GetType(DMSClient.frmMain).Assembly.GetType("DMSClient.modGlobals")
    Private Shared ReadOnly Farmer As Object = Globals.GetField("FarmerObj").GetValue(Nothing)
    Private ReadOnly Main As DMSClient.frmMain

    Public Sub New()
        TestDatabase.Open()
        Main = New DMSClient.frmMain ' not shown: its toolbar takes the rights and its grid the farm list
        SystemGlobals.Forms.AppToolStrip = Find(Of ToolStrip)(Main, "tsMain")
        Globals.GetField("LeftGrid").SetValue(Nothing, Find(Of C1FlexGrid)(Main, "flexFarms"))
        Assert.Empty(LogIn("admin", "admin"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SystemGlobals.Forms.CloseAll()
        For Each f In Application.OpenForms.Cast(Of Form).ToList() : f.Dispose() : Next
        Main.Dispose()
    End Sub

    ' Under Xvfb with no window manager Mono raises no Activated, where these screens do their first fill.
    Private Shared Sub Activate(frm As Form)
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {EventArgs.Empty})
    End Sub

    ''' <summary>Logs in through 003 frmLogin as a user does; returns the boxes it showed.</summary>
    Private Shared Function LogIn(user As String, password As String) As List(Of String)
        Using f As New DMSClient.frmLogin
            f.Show()
            Activate(f)
            Dim cbo = Find(Of ComboBox)(f, "cboUser")
            cbo.SelectedIndex = cbo.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString() = user)
            Find(Of TextBox)(f, "txtPassword").Text = password
            Return Answering(Sub() Find(Of Button)(f, "btnLogin").PerformClick())
        End Using
    End Function

    Private Shared Function Show(name As String, Optional farm As Integer = 1) As Form
        Farmer.ChangeFarmer(farm)
        SystemGlobals.Forms.Show(name, True, "", "DMSClient")
        Return Application.OpenForms(name)
    End Function

    Private Shared Function Column(flex As C1FlexGrid, col As Object) As List(Of String)
        Return Enumerable.Range(flex.Rows.Fixed, flex.Rows.Count - flex.Rows.Fixed).Select(Function(r) CStr(flex.GetData(r, col))).ToList()
    End Function

    Private Shared Sub Tick(flex As C1FlexGrid, croppingCol As Integer, ParamArray croppings() As Integer)
        For r = flex.Rows.Fixed To flex.Rows.Count - 1
            flex(r, 0) = croppings.Contains(CInt(flex(r, croppingCol)))
        Next
    End Sub

    ' D2 and its rule: a user in a group logs in with the group's rights and the group's farms.
    <Fact>
    Public Sub UserInAGroupLogsInWithTheGroupsRightsAndFarms()
        TestDatabase.Exec("INSERT INTO PM_DataGroupDetails (DataGroupID, UserID, PMFarmerID) VALUES (1, NULL, 1)") ' Manor Farm also listed by itself
        Try
            Assert.Empty(LogIn("user", "user"))
        Finally
            TestDatabase.Exec("DELETE FROM PM_DataGroupDetails WHERE DataGroupID = 1 AND PMFarmerID = 1")
        End Try
        Assert.Equal(3, UserGlobals.gUserID)
        Assert.False(UserGlobals.blnAdmin)
        Dim items = SystemGlobals.Forms.AppToolStrip.Items.OfType(Of ToolStripDropDownButton)().ToDictionary(Function(b) b.Text)
        Assert.True(items("Farm Information").Enabled)
        Assert.False(items("Administration").Enabled)
        Assert.False(items("Data Analyser").DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Edit Search Dictionary").Enabled)
        Assert.Equal("1,2", String.Join(",", Column(Fill(), "PMFarmerID").OrderBy(Function(s) s)))
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM TEMP_Farms WHERE UserID = 3"))) ' each farm once
        Assert.Equal(3, CInt(Scalar("SELECT UserID FROM PM_UserLog WHERE Active = 1 AND UserLogID = " & SystemGlobals.SessionID)))
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefusedAndStartsNoSession()
        Dim sessions = CInt(Scalar("SELECT COUNT(*) FROM PM_UserLog"))
        Dim boxes = LogIn("user", "admin")
        Assert.Equal({myCaptions.ReadCaption(3)}, boxes)
        Assert.Equal(1, UserGlobals.gUserID)
        Assert.Equal(sessions, CInt(Scalar("SELECT COUNT(*) FROM PM_UserLog")))
    End Sub

    Private Shared Function Fill() As C1FlexGrid
        Globals.GetMethod("FillLeftGrid").Invoke(Nothing, Nothing)
        Return CType(Globals.GetField("LeftGrid").GetValue(Nothing), C1FlexGrid)
    End Function

    ' D4: the farm list shows the farms the login selected (hidden ones left out) and picks the first.
    <Fact>
    Public Sub FarmListShowsTheSelectedFarmsAndPicksTheFirst()
        Dim flex = Fill()
        Dim farms = Column(flex, "FarmerName")
        Assert.Equal(farms.OrderBy(Function(s) s), farms)
        Assert.Contains("Manor Farm", farms)
        Assert.DoesNotContain("Old Mill Farm", farms)
        Assert.Equal(CLng(flex(1, "PMFarmerID")), Farmer.FarmerID)
        Assert.Equal(CLng(Scalar("SELECT FarmerID FROM CW_FarmInfo WHERE PMFarmerID = " & Farmer.FarmerID)), Farmer.CWFarmerID)
    End Sub

    ' D4: Find goes to the next farm whose code or name holds the text.
    <Fact>
    Public Sub FarmListFindGoesToTheFarmOfTheCode()
        Dim flex = Fill(), inst = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Main.GetType().GetField("gFarmer", inst).SetValue(Main, Farmer) ' as frmMain's Load does
        Find(Of RadioButton)(Main, "radFind").Checked = True
        Find(Of TextBox)(Main, "txtFind").Text = "vc01"
        Main.GetType().GetMethod("btnGo_Click", inst).Invoke(Main, {Main, EventArgs.Empty})
        Assert.Equal("Riverside Farm", flex(flex.Row, "FarmerName"))
    End Sub

    ' The farm list's GO button shows its caption in its own colour.
    <Fact>
    Public Sub FarmListGoButtonShowsItsCaption()
        Dim go = Find(Of Button)(Main, "btnGo")
        Using bmp As New Drawing.Bitmap(go.Width, go.Height)
            go.DrawToBitmap(bmp, go.ClientRectangle)
            Dim near = Function(c As Drawing.Color) Math.Abs(CInt(c.R) - go.ForeColor.R) + Math.Abs(CInt(c.G) - go.ForeColor.G) + Math.Abs(CInt(c.B) - go.ForeColor.B) < 90
            Assert.True(Enumerable.Range(0, go.Width * go.Height).Count(Function(i) near(bmp.GetPixel(i Mod go.Width, i \ go.Width))) > 20)
        End Using
    End Sub

    ' D5
    <Fact>
    Public Sub FarmInformationShowsTheFarmAndItsFields()
        Dim frm = Show("frmFarmInfo")
        Assert.Contains("Manor Farm", Column(Find(Of C1FlexGrid)(frm, "flexFarmInfo"), 1))
        Assert.Equal({"Long Meadow", "Top Field"}, Column(Find(Of C1FlexGrid)(frm, "flexFields"), 1))
    End Sub

    ' D6
    <Fact>
    Public Sub ViewPlansListsTheFarmsPlansOfTheLastMonth()
        Dim frm = Show("frmViewRecs")
        Activate(frm)
        Dim flex = Find(Of C1FlexGrid)(frm, "flexPlans")
        Assert.Equal(2, flex.Rows.Count - flex.Rows.Fixed)
        Assert.Contains("R-103", String.Join("|", Enumerable.Range(0, flex.Cols.Count).SelectMany(Function(c) Column(flex, c))))
    End Sub

    ' D7: the fertiliser tab of a cropping ends with the N/P/K total row.
    <Fact>
    Public Sub FieldHistoryTotalsTheFertiliserOfTheCropping()
        Dim frm = Show("frmViewApps")
        Dim crops = Find(Of C1FlexGrid)(frm, "flexCrops")
        crops.Row = Column(crops, "PMFieldCroppingID").IndexOf("1") + crops.Rows.Fixed
        Find(Of TabControl)(frm, "tbcApps").SelectedTab = Find(Of TabPage)(frm, "tabFert")
        Dim fert = Find(Of C1FlexGrid)(frm, "flexFert")
        Assert.Equal(3, fert.Rows.Count - fert.Rows.Fixed)
        Assert.Equal(myCaptions.ReadCaption("63"), CStr(fert(fert.Rows.Count - 1, "Fertiliser")))
        Assert.Equal(CDbl(Scalar("SELECT SUM(NPerHa) FROM QRY_FertAps_Detail WHERE PMFieldCroppingID = 1")), CDbl(fert(fert.Rows.Count - 1, "NPerHa")), 2)
    End Sub

    ' D10 and the audit levels: the rate warning on cropping 1, the earlier accepted warning under previous warnings.
    <Fact>
    Public Sub ApplicationAuditWarnsAndListsPreviousWarnings()
        Dim frm = Show("frmProCheckAudit")
        Tick(Find(Of C1FlexGrid)(frm, "flexCrops"), 1, 1)
        Assert.Empty(Answering(Sub() Find(Of Button)(frm, "btnAudit").PerformClick()))
        Dim results = Find(Of C1FlexGrid)(frm, "flexResults")
        Assert.True(results.Rows.Count > 1)
        Assert.Equal((results.Rows.Count - 1) & " ProCheck Warnings!", Find(Of Label)(frm, "lblWarnings").Text)
        Assert.Equal(1, Find(Of C1FlexGrid)(frm, "flexPrevious").Rows.Count - 1)
    End Sub

    ' D11: each audited cropping and protocol gets its level: pass (green) or fail (red), in the level's colour.
    <Fact>
    Public Sub ProtocolAuditColoursPassAndFailLevels()
        Dim frm = Show("frmProCheckAudit")
        Tick(Find(Of C1FlexGrid)(frm, "flexCrops"), 1, 1, 3)
        Dim tabs = Find(Of TabControl)(frm, "tbcAudit")
        tabs.SelectedTab = Find(Of TabPage)(frm, "tabProtocols")
        Dim clb = Find(Of CheckedListBox)(frm, "clbProtocols")
        For i = 0 To clb.Items.Count - 1 : clb.SetItemChecked(i, True) : Next
        Assert.Empty(Answering(Sub() Find(Of Button)(frm, "btnProtocolAudit").PerformClick()))
        Dim flex = Find(Of C1FlexGrid)(frm, "flexProtocolCrops")
        Dim levels = Column(flex, "MinLevel")
        Assert.Contains(myCaptions.ReadCaption(99), levels) ' pass
        Assert.Contains(QAScoreText(eQAScore.Red), levels) ' failed
        For Each score In {eQAScore.Green, eQAScore.Amber, eQAScore.Red}
            Assert.Equal(QAScoreColour(score), flex.Styles(QAScoreText(score)).BackColor)
        Next
    End Sub

    <Fact>
    Public Sub AuditWithNoCroppingTickedStops()
        Dim frm = Show("frmProCheckAudit")
        Assert.Equal({myCaptions.ReadCaption(30)}, Answering(Sub() Find(Of Button)(frm, "btnAudit").PerformClick()))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM TEMP_ReportSelection WHERE UserID = 1")))
    End Sub

    ' D12: a farm unticked in Filter Data leaves TEMP_Farms' selection and the farm list.
    <Fact>
    Public Sub FilterDataUntickedFarmLeavesTheFarmList()
        Dim frm = Show("frmFilterData")
        Dim tv = Find(Of TreeView)(frm, "tvData")
        tv.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Single(Function(n) n.Text = "Church Farm").Checked = False
        Assert.Equal({myCaptions.ReadCaption(12)}, Answering(Sub() Find(Of Button)(frm, "btnSave").PerformClick()))
        Dim farms = Column(CType(Globals.GetField("LeftGrid").GetValue(Nothing), C1FlexGrid), "FarmerName")
        Assert.DoesNotContain("Church Farm", farms)
        Assert.Contains("Manor Farm", farms)
    End Sub

    ' D13: the ticked summaries run for the selected farms; a cropping that a Required summary drops leaves the product summary too.
    <Fact>
    Public Sub SummariseRunsTheTickedSummaries()
        Dim frm = Show("frmFormatCWData")
        Dim flex = Find(Of C1FlexGrid)(frm, "flexSelect")
        For r = 1 To flex.Rows.Count - 1 : flex(r, 3) = True : flex(r, 4) = CStr(flex(r, 2)) = "SP_Summary_Harvest" : Next
        Exec("DELETE FROM TEMP_FieldCroppingExtra WHERE UserID = 1")
        Assert.Equal({myCaptions.ReadCaption(68)}, Answering(Sub() Find(Of Button)(frm, "btnSave").PerformClick()))
        Assert.True(CInt(Scalar("SELECT COUNT(*) FROM TEMP_FieldCroppingExtra WHERE UserID = 1")) > 0)
        Assert.True(CInt(Scalar("SELECT COUNT(*) FROM TEMP_FieldProductSummary WHERE UserID = 1")) > 0)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM TEMP_FieldProductSummary s WHERE s.UserID = 1 AND s.PMFieldCroppingID NOT IN " &
                                    "(SELECT x.PMFieldCroppingID FROM TEMP_FieldCroppingExtra x WHERE x.UserID = 1)")))
    End Sub

    ' D8: the ticked croppings' report is rendered into the preview.
    <Fact>
    Public Sub FieldReportPreviewsTheTickedCroppings()
        Dim frm = Show("frmFieldReports")
        Tick(Find(Of C1FlexGrid)(frm, "flexCrops"), 1, 1, 3)
        Assert.Empty(Answering(Sub() Find(Of Button)(frm, "btnPreview").PerformClick()))
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM TEMP_ReportSelection WHERE UserID = 1")))
        Dim preview = Application.OpenForms("frmReports")
        Assert.NotNull(preview)
        Assert.NotEqual("of 0", Find(Of ToolStrip)(preview, "toolStripReports").Items("lblPageCount").Text)
        ' a screen opened after the preview still sees the picked farm (the same DMSClient globals)
        Assert.Equal(2, Find(Of C1FlexGrid)(Show("frmFarmInfo"), "flexFields").Rows.Count - 1)
    End Sub

    ' D9: the chosen product's data and its crop approvals.
    <Fact>
    Public Sub ProCheckDataShowsTheChosenProductsApprovals()
        Dim frm = Show("frmProCheckData")
        Dim products = Find(Of C1FlexGrid)(frm, "flexProducts")
        products.Row = Column(products, 0).IndexOf("1002") + products.Rows.Fixed
        Assert.Contains("prothioconazole", Column(Find(Of C1FlexGrid)(frm, "flexProductData"), 1))
        Assert.Equal(2, Find(Of C1FlexGrid)(frm, "flexApprovals").Rows.Count - 1)
    End Sub

    ' D25: the server dialog saves the connection it could open; one it cannot open is refused and not saved.
    <Fact>
    Public Sub ServerDialogSavesOnlyAConnectionThatOpens()
        Dim file = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(clsSettings).Assembly.Location), "AppSettings.xml")
        Dim saved = IO.File.ReadAllText(file)
        Dim f As New frmServer With {.myDb = New clsDatabase(False)}
        Try
            f.Show()
            Find(Of TextBox)(f, "txtServerName").Text = TestDatabase.Server
            Find(Of TextBox)(f, "txtUsername").Text = User
            Find(Of TextBox)(f, "txtPassword").Text = Password
            Find(Of TextBox)(f, "txtDatabaseName").Text = "NoSuchDatabase"
            Find(Of TextBox)(f, "txtTimeout").Text = "17"
            Assert.StartsWith("Unable to connect", Answering(Sub() Find(Of Button)(f, "btnSave").PerformClick()).Single())
            Assert.NotEqual("17", New clsSettings().OptionValue("ConnectionTimeout"))
            Find(Of TextBox)(f, "txtDatabaseName").Text = TestDatabase.Database
            Answering(Sub() Find(Of Button)(f, "btnSave").PerformClick())
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal("17", New clsSettings().OptionValue("ConnectionTimeout"))
        Finally
            If f.DialogResult <> DialogResult.OK Then f.DialogResult = DialogResult.Cancel ' closing with None is Quit: the end of the program
            f.Dispose()
            IO.File.WriteAllText(file, saved)
        End Try
    End Sub

End Class
