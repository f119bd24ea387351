' FDSClient (004) screens on the sample database, opened as frmMain.MenuAction opens them once its licence
' check has passed: InitialiseFDS, then Forms.Show(name, True, "FDSClient"). Modal boxes are answered
' by a timer and their text kept.
Imports PMClassLib
Imports C1.Win.C1FlexGrid

''' <summary>
''' Drives FDSClient screens on the sample database and checks both what the grids show and the rows
''' written. Each test opens a screen through Show, then acts on it by invoking the form's private
''' handlers by reflection (Click, KeyUp, grid_ValidateEdit, the grid's StartEdit and EndEdit)
''' instead of sending real input, and wraps any step that may raise a box in Answering to collect
''' its texts. Rows are added with NewRow, and results are read back with Scalar queries. The state
''' shared between tests is UserGlobals and FDSClient.AppGlobals.gFarmerID, which picks the grower
''' that frmFarmAdmin opens on, so tests that depend on it set it before Show.
''' </summary>
Public Class FdsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor restores the administrator
    ''' identity after a test such as SavedRecordsAreNotDeletedWithoutTheDeletePermission has
    ''' switched to a non-admin user.
    ''' </summary>
    Public Sub New()
        TestDatabase.Open()
        ' MIN picks one administrator deterministically when the sample database holds several.
        UserGlobals.gUserID = CInt(Scalar("SELECT MIN(UserID) FROM PM_Users WHERE Administrator = 1"))
        UserGlobals.gUserGroupID = 0 : UserGlobals.blnAdmin = True
    End Sub

    ''' <summary>
    ''' Closes the screens opened through SystemGlobals.Forms.Show, so the next test's Show opens a
    ''' new form instead of finding this one in Application.OpenForms.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SystemGlobals.Forms.CloseAll()
    End Sub

    ''' <summary>
    ''' InitialiseFDS runs before every open, not once, and the open itself sits inside Answering
    ''' because a screen can raise boxes while it loads. The form is then looked up by name, so name
    ''' must equal the form's Name; if it is not open, OpenForms returns Nothing.
    ''' </summary>
    Private Function Show(name As String) As Form
        FDSClient.AppGlobals.InitialiseFDS()
        Answering(Sub() SystemGlobals.Forms.Show(name, True, "FDSClient"))
        Return Application.OpenForms(name)
    End Function

    ' A button's Click handler, as a click on it runs it.
    Private Shared Sub Click(frm As Form, button As String)
        ' Invokes the private handler button & "_Click" with the form as sender, so it runs
        ' whether or not the button is visible or enabled. A name with no matching handler makes
        ' GetMethod return Nothing, and Invoke then fails.
        frm.GetType().GetMethod(button & "_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {frm, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex raises the combo's change events, which load the screen's data, so
    ''' callers wrap Choose in Answering. Text that matches no item gives FindIndex -1, which clears
    ''' the selection instead of failing.
    ''' </summary>
    Private Shared Sub Choose(cbo As ComboBox, text As String)
        cbo.SelectedIndex = cbo.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString() = text)
    End Sub

    ''' <summary>
    ''' values alternates a column key and a cell value: ("ApRate", 250, "Unit", "kg/ha") appends
    ''' one row and sets two cells. An odd count runs past the array on its last pair. The Row is
    ''' returned so a test can change cells later or remove the row by its Index.
    ''' </summary>
    Private Shared Function NewRow(flex As C1FlexGrid, ParamArray values() As Object) As Row
        Dim r = flex.Rows.Add()
        For i = 0 To values.Length - 1 Step 2 : flex.SetData(r.Index, values(i), values(i + 1)) : Next
        Return r
    End Function

    ''' <summary>
    ''' Saves one fertiliser row on Brook Farm's sheet, then checks it in CW_FertAps under sheet
    ''' 1004 and again in the grid after the save.
    ''' </summary>
    <Fact>
    Public Sub FdsSheetSavesAWeeksRowUnderItsHeaderAndReloadsIt()
        Dim frm = Show("frmFDS")
        Answering(Sub() Choose(Find(Of ComboBox)(frm, "cboGrower"), "Brook Farm"))
        Dim tabs = Find(Of TabControl)(frm, "Tabsheet")
        Assert.True(tabs.Visible)
        Assert.Equal(6, tabs.TabPages.Count) ' tabs 7 and 8 are hidden by FDS_ControlCaptions
        Assert.Equal("1004", Find(Of TextBox)(frm, "txtFDSNo").Text)
        tabs.SelectedTab = tabs.TabPages("TabPage2")
        Dim flex = Find(Of C1FlexGrid)(frm, "flexFDS2")
        ' The grid must already have its columns, with Fertiliser given a DataMap, before NewRow
        ' writes the value 5 into it.
        Assert.True(flex.Cols.Count > 1 AndAlso flex.Cols("Fertiliser").DataMap IsNot Nothing)
        Dim week = CDate(Scalar("SELECT RecordDate FROM CW_FDS WHERE FDSNo = '1004'"))
        Dim cropping = CInt(Scalar("SELECT PMFieldCroppingID FROM FDS_Croppings WHERE FieldName = 'Top Piece'"))
        ' Next(800) gives 0 to 799, so the rate is 100 to 899. This makes rows from earlier runs
        ' unlikely to match the COUNT below or the Single lookup.
        Dim rate = 100 + New Random().Next(800)
        ' ApDate is two days after the sheet's RecordDate, which places the row in that week.
        NewRow(flex, "FieldName", cropping, "ApDate", week.AddDays(2), "ApArea", 15.0, "Fertiliser", 5, "ApRate", rate, "Unit", "kg/ha", "Operator", "R. Evans")

        Dim boxes = Answering(Sub() Click(frm, "btnSave"))

        Assert.Contains("Fertiliser (F2) Saved!", boxes)
        ' The row is a fertiliser application of the cropping (shown in the DMS field history), under this week's sheet.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM CW_FertAps a INNER JOIN CW_FDS s ON s.RecordID = a.RecordID " &
            "INNER JOIN FDS_Croppings c ON c.UserID = a.UserID AND c.FieldCroppingID = a.FieldCroppingID " &
            "WHERE s.FDSNo = '1004' AND c.PMFieldCroppingID = " & cropping & " AND a.ApRate = " & rate)))
        ' The grid holds ApRate as a Double, and Object Equals also compares types, so the rate
        ' must be passed through CDbl. An Integer 250 would not match 250.0. Single then requires
        ' exactly one reloaded row, and a numeric PMFertApID shows it came back from the database.
        Dim reloaded = Enumerable.Range(flex.Rows.Fixed, flex.Rows.Count - flex.Rows.Fixed).Where(Function(i) Equals(flex.GetData(i, "ApRate"), CDbl(rate)))
        Assert.True(IsNumeric(flex.GetData(reloaded.Single(), "PMFertApID")))
    End Sub

    <Fact>
    Public Sub FdsSaveRefusesRowsWithoutTheRequiredColumns()
        Dim frm = Show("frmFDS")
        Answering(Sub() Choose(Find(Of ComboBox)(frm, "cboGrower"), "Hill Top Farm"))
        Dim flex = Find(Of C1FlexGrid)(frm, "flexFDS1")
        ' The count is taken before the save so that a refused save can be shown to have written
        ' nothing.
        Dim before = CInt(Scalar("SELECT COUNT(*) FROM CW_RecAps"))
        ' The row has a field and a date but no product, and Save must name the missing column.
        NewRow(flex, "FieldName", CInt(Scalar("SELECT PMFieldCroppingID FROM FDS_Croppings WHERE FieldName = 'Barn Field'")), "ApDate", Date.Today)
        Dim boxes = Answering(Sub() Click(frm, "btnSave"))
        Assert.Contains(boxes, Function(b) b.Contains("Product {row"))
        Assert.Equal(before, CInt(Scalar("SELECT COUNT(*) FROM CW_RecAps")))
    End Sub

    <Fact>
    Public Sub FdsSpraySaveRunsTheAuditAndSetsTheStatus()
        Dim frm = Show("frmFDS")
        Answering(Sub() Choose(Find(Of ComboBox)(frm, "cboGrower"), "Brook Farm"))
        Dim flex = Find(Of C1FlexGrid)(frm, "flexFDS1")
        Dim lettuce = CInt(Scalar("SELECT PMFieldCroppingID FROM FDS_Croppings WHERE FieldName = 'River Meadow'"))
        NewRow(flex, "FieldName", lettuce, "ApDate", Date.Today, "ApArea", 8.2, "Product", 2, "ApRate", 0.5, "RateUnit", "l/ha", "WaterVolume", 200.0,
               "Operator", "J. Smith", "Notes", "Test")
        Dim boxes = Answering(Sub() Click(frm, "btnSave")) ' Continue in the audit
        Assert.Contains(boxes, Function(b) b.StartsWith("ProCheck Audit (") AndAlso b.EndsWith(" Warnings!)"))
        Assert.Contains("Sprays (F1) Saved!", boxes)
        ' MAX takes the newest application as this save's row, which holds only while nothing else
        ' writes to CW_RecAps.
        Dim id = CInt(Scalar("SELECT MAX(PMApplicationID) FROM CW_RecAps"))
        Assert.Equal(2, CInt(Scalar("SELECT RecordStatus FROM CW_RecAps WHERE PMApplicationID = " & id)))
        Assert.Equal("Off-label use (SOLA)", Scalar("SELECT Warning FROM PM_AuditWarnings WHERE AppName = 'FDS Client' AND WarningID = 8 AND PMApplicationID = " & id))
    End Sub

    <Fact>
    Public Sub FdsListsSaveANewItemAndDeleteIt()
        Dim frm = Show("frmFDSLists")
        Dim flex = Find(Of C1FlexGrid)(frm, "flexFDSList1")
        ' An eight-character random suffix keeps the name unique across runs, so the Single lookup
        ' and the ItemName filters match only this item.
        Dim name = "Operator " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewRow(flex, "Operator", name, "Code", "OP")
        Assert.Contains("Operators Saved!", Answering(Sub() Click(frm, "btnSave")))
        ' Starting the range at 1 assumes the list grid has one fixed row.
        Dim row = Enumerable.Range(1, flex.Rows.Count - 1).Single(Function(i) Equals(flex.GetData(i, "Operator"), name))
        Assert.Equal(0, CInt(Scalar("SELECT RecordStatus FROM FDS_ListItems WHERE ListID = 1 AND ItemName = '" & name & "'")))
        flex.Rows(row).Visible = False ' as Delete leaves a saved row until the save
        Answering(Sub() Click(frm, "btnSave"))
        ' The row is kept with status 201. Other tests count only RecordStatus < 201 as live
        ' records, so this shows the item was deleted without its row being removed.
        Assert.Equal(201, CInt(Scalar("SELECT RecordStatus FROM FDS_ListItems WHERE ListID = 1 AND ItemName = '" & name & "'")))
    End Sub

    <Fact>
    Public Sub DnsSavesADeliveryNoteAndReportsItsTotals()
        Dim frm = Show("frmDNS")
        ' "T" followed by up to eight digits of the clock ticks gives each run its own note
        ' number.
        Dim dns = "T" & Date.Now.Ticks Mod 100000000
        Find(Of TextBox)(frm, "txtDispatchNo").Text = dns
        Answering(Sub() Click(frm, "btnSelectDispatchNo"))
        ' Looking up a number that has no note yet shows "New delivery note" in the summary.
        Assert.Equal("New delivery note", CStr(Find(Of C1FlexGrid)(frm, "flexSummary").GetData(1, 1)))
        Answering(Sub() Choose(Find(Of ComboBox)(frm, "cboGrower"), "Brook Farm"))
        Dim flex = Find(Of C1FlexGrid)(frm, "flexDNS")
        NewRow(flex, "FieldName", CInt(Scalar("SELECT PMFieldCroppingID FROM FDS_Croppings WHERE FieldName = 'River Meadow'")), "Grade", Scalar("SELECT MIN(ItemID) FROM FDS_ListItems WHERE ListID = 9"),
               "Destination", Scalar("SELECT MIN(ItemID) FROM FDS_ListItems WHERE ListID = 10"), "Quantity", 120,
               "Pallets", 2, "LoadTime", Date.Today.AddHours(7), "Notes", "Test")
        Dim bad = NewRow(flex, "FieldName", flex(flex.Rows.Fixed, "FieldName"), "Quantity", 5, "Notes", New String("n"c, 300)) ' longer than a note holds
        Answering(Sub() Click(frm, "btnSave")) ' an error: neither the note nor its first line is kept
        ' Both counts are added, so 0 proves that neither the note header nor any line was
        ' written.
        Assert.Equal(0, CInt(Scalar("SELECT (SELECT COUNT(*) FROM FDS_DNS WHERE DNSNo = '" & dns & "') + (SELECT COUNT(*) FROM FDS_DNSLines WHERE DNSNo = '" & dns & "')")))
        ' Only the valid line is left, which gives the totals checked next: 1 line, 120 units and
        ' 2 pallets.
        flex.Rows.Remove(bad.Index)
        Dim boxes = Answering(Sub() Click(frm, "btnSave"))
        Assert.Contains(boxes, Function(b) b.StartsWith("DNS " & dns & " Saved!") AndAlso b.Contains("1 line(s), 120 unit(s) on 2 pallet(s) from 1 grower(s)."))
        Assert.Equal(120, CInt(Scalar("SELECT SUM(l.Quantity) FROM FDS_DNSLines l INNER JOIN FDS_DNS d ON d.RecordID = l.RecordID WHERE d.DNSNo = '" & dns & "'")))
        Assert.True(IsNumeric(flex.GetData(flex.Rows.Fixed, "LineID"))) ' reloaded from the database
    End Sub

    <Fact>
    Public Sub DnsViewShowsTheChosenNote()
        Dim frm = Show("frmDNSView")
        Choose(Find(Of ComboBox)(frm, "cboSelect"), "D1001")
        ' The chosen note's number appears in the summary's header row, row 0 and column 1.
        Assert.Equal("D1001", CStr(Find(Of C1FlexGrid)(frm, "flexSummary").GetData(0, 1)))
        Dim flex = Find(Of C1FlexGrid)(frm, "flexViewDNS")
        ' The grid has one fixed row, so Count - 1 is the number of lines: 2.
        Assert.Equal(2, flex.Rows.Count - 1)
        Assert.Equal("River Meadow", flex.GetData(1, "FieldName"))
    End Sub

    <Fact>
    Public Sub FarmAdminSavesANewFarmWithItsFieldAndCropping()
        Dim frm = Show("frmFarmAdmin")
        ' AddFarm has already saved the farm, and its code is also used as the new field's
        ' reference.
        Dim growers = Find(Of C1FlexGrid)(frm, "flexGrowerList"), code = AddFarm(frm)
        Dim id = CInt(Scalar("SELECT PMFarmerID FROM CW_FarmInfo WHERE FarmerCode = '" & code & "'"))
        ' Selecting the new grower's row makes flexBlocks show that grower's fields, so the added
        ' field is saved under it.
        growers.Row = Enumerable.Range(1, growers.Rows.Count - 1).Single(Function(i) Equals(growers.GetData(i, "PMFarmerID"), id))
        Dim fields = Find(Of C1FlexGrid)(frm, "flexBlocks")
        NewRow(fields, "FieldName", "New Ground", "RefNo", code, "FieldBlock", "A", "Area", 4.5, "Crop", 4)
        Click(frm, "btnSave")
        ' The cropping made by the save has the CropCode given as Crop (4) in the field row.
        Assert.Equal(4, CInt(Scalar("SELECT CropCode FROM FDS_Croppings WHERE PMFarmerID = " & id & " AND FieldName = 'New Ground'")))
    End Sub

    <Fact>
    Public Sub FarmAdminRefusesTwoFieldsOfTheSameNameOrReference()
        ' frmFarmAdmin opens on the grower in gFarmerID, so it is set before Show.
        FDSClient.AppGlobals.gFarmerID = CInt(Scalar("SELECT PMFarmerID FROM CW_FarmInfo WHERE FarmerCode = 'FDS03'"))
        Dim frm = Show("frmFarmAdmin"), fields = Find(Of C1FlexGrid)(frm, "flexBlocks") ' opened on the grower chosen last: its fields show
        Assert.Contains("Orchard Plot", Enumerable.Range(1, fields.Rows.Count - 1).Select(Function(r) CStr(fields(r, "FieldName"))))
        ' This adds a second field with a name that already exists.
        Dim row = NewRow(fields, "FieldName", "Orchard Plot", "Area", 1)
        Dim boxes = Answering(Sub() Click(frm, "btnSave"))
        ' The refusal box ends with the clashing name, and the count below shows only the original
        ' field is still live.
        Assert.Contains(boxes, Function(b) b.EndsWith("Orchard Plot"))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM CW_Field WHERE FieldName = 'Orchard Plot' AND RecordStatus < 201")))
        row("FieldName") = "Orchard Plot 2" : row("RefNo") = "GL-01" ' the reference of Orchard Plot
        boxes = Answering(Sub() Click(frm, "btnSave"))
        Assert.Contains(boxes, Function(b) b.EndsWith("GL-01"))
        ' Neither attempt may write the field once its reference clashes.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM CW_Field WHERE FieldName = 'Orchard Plot 2'")))
    End Sub

    ' A user without FDSDeletePermission may not delete saved rows, fields or growers (MSG_0016).
    <Fact>
    Public Sub SavedRecordsAreNotDeletedWithoutTheDeletePermission()
        ' The switch lasts for this test only, because the next test's constructor restores the
        ' administrator.
        UserGlobals.gUserID = CInt(Scalar("SELECT UserID FROM PM_Users WHERE UserName = 'user'")) : UserGlobals.blnAdmin = False
        FDSClient.AppGlobals.gFarmerID = 0 ' a first visit: the first grower's fields show
        Dim farm = Show("frmFarmAdmin"), denied = "You may not delete saved records."
        Assert.False(Find(Of Control)(farm, "btnDeleteFarm").Visible)
        Dim growers = Find(Of C1FlexGrid)(farm, "flexGrowerList"), fields = Find(Of C1FlexGrid)(farm, "flexBlocks")
        ' Selecting the first grower and its first field makes Delete act on saved records.
        growers.Row = 1 : fields.Row = 1
        ' Counts are taken before the Delete key is pressed, to show afterwards that nothing was
        ' deleted.
        Dim liveFields = CInt(Scalar("SELECT COUNT(*) FROM CW_Field WHERE RecordStatus < 201")), farms = CInt(Scalar("SELECT COUNT(*) FROM CW_FarmInfo"))
        ' Each handler gets a KeyEventArgs for Delete, as a key press on that grid would give it.
        Assert.Equal({denied}, Answering(Sub() KeyUp(farm, "flexBlocks_KeyUp", fields, Keys.Delete)))
        Assert.Equal({denied}, Answering(Sub() KeyUp(farm, "flexGrowerList_KeyUp", growers, Keys.Delete)))
        Assert.Equal(liveFields, CInt(Scalar("SELECT COUNT(*) FROM CW_Field WHERE RecordStatus < 201")))
        Assert.Equal(farms, CInt(Scalar("SELECT COUNT(*) FROM CW_FarmInfo")))
        ' Opens frmDNS on the saved note D1001 so that its lines are saved rows.
        Dim dns = DnsNote("D1001"), flex = Find(Of C1FlexGrid)(dns, "flexDNS")
        flex.Focus() : flex.Row = 1 ' as a click on the row
        ' Contains allows other boxes around the refusal.
        Assert.Contains(denied, Answering(Sub() KeyUp(dns, "flexDNS_KeyUp", flex, Keys.Delete)))
        ' Delete hides a row until the save, so a row that is still visible was not deleted.
        Assert.True(flex.Rows(1).Visible)
    End Sub

    ' The Delete key on a grower asks about it by name, then deletes it.
    <Fact>
    Public Sub DeleteKeyOnAGrowerNamesItAndDeletesIt()
        ' Inserts a scratch grower directly so the test deletes none of the sample farms.
        Exec("INSERT INTO CW_FarmInfo (UserID, FarmerID, FarmerCode, FarmerName) VALUES (5, 99, 'DEL01', 'Scratch Farm')")
        Dim id = CInt(Scalar("SELECT PMFarmerID FROM CW_FarmInfo WHERE FarmerCode = 'DEL01'"))
        Dim frm = Show("frmFarmAdmin"), growers = Find(Of C1FlexGrid)(frm, "flexGrowerList")
        growers.Row = Enumerable.Range(1, growers.Rows.Count - 1).Single(Function(i) Equals(growers.GetData(i, "PMFarmerID"), id))
        ' Single requires exactly one box: the question that ends with the grower's name.
        Assert.EndsWith("Selected item: Scratch Farm", Answering(Sub() KeyUp(frm, "flexGrowerList_KeyUp", growers, Keys.Delete)).Single())
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM CW_FarmInfo WHERE PMFarmerID = " & id)))
        FDSClient.AppGlobals.gFarmerID = 0 ' the next screen opens on the first grower, not the deleted one
    End Sub

    ' A date cell edited to empty is refused (MSG_0014) and stays in edit.
    <Fact>
    Public Sub AnEmptyDateIsRefused()
        Dim frm = Show("frmFDS")
        Answering(Sub() Choose(Find(Of ComboBox)(frm, "cboGrower"), "Brook Farm"))
        Dim flex = Find(Of C1FlexGrid)(frm, "flexFDS1")
        ' This selects the ApDate cell of the last row before editing.
        flex.Row = flex.Rows.Count - 1 : flex.Col = flex.Cols("ApDate").Index
        ' Lets pending window messages run so the grid has settled before editing starts.
        Application.DoEvents()
        flex.GetType().GetMethod("StartEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(flex, {Nothing}) ' as a double-click
        flex.Editor.Text = ""
        ' The event args are built by hand and passed to the form's own handler, so e.Cancel shows
        ' what the handler decided: True keeps the cell in edit.
        Dim e As New ValidateEditEventArgs(flex.Row, flex.Col)
        Assert.Equal({"A date is required."}, Answering(Sub() frm.GetType().GetMethod("grid_ValidateEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {flex, e})))
        Assert.True(e.Cancel)
    End Sub

    ' A product that the row's list labels "(not approved on this crop)" is kept as its product code (grid_ValidateEdit).
    <Fact>
    Public Sub AProductNotApprovedOnTheCropIsKeptAsItsCode()
        Dim frm = Show("frmFDS")
        Answering(Sub() Choose(Find(Of ComboBox)(frm, "cboGrower"), "Brook Farm"))
        Dim flex = Find(Of C1FlexGrid)(frm, "flexFDS1"), grid = GetType(C1FlexGrid)
        ' The new row has only a field, so the product list is built for that cropping.
        Dim row = NewRow(flex, "FieldName", CInt(Scalar("SELECT PMFieldCroppingID FROM FDS_Croppings WHERE FieldName = 'River Meadow'")))
        flex.Row = row.Index : flex.Col = flex.Cols("Product").Index
        Application.DoEvents()
        grid.GetMethod("StartEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(flex, {Nothing}) ' as a double-click
        Dim list = CType(flex.Editor, ComboBox)
        ' First throws if no item carries the label, so the test needs River Meadow's crop to have
        ' at least one unapproved product.
        list.SelectedItem = list.Items.Cast(Of SystemClasses.ComboBoxItem).First(Function(i) i.Text.EndsWith(" (not approved on this crop)"))
        grid.GetMethod("EndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(flex, {True}) ' as Enter
        ' The cell must hold the item's ID, not its labelled text.
        Assert.Equal(CType(list.SelectedItem, SystemClasses.ComboBoxItem).ID, row("Product"))
    End Sub

    ' After Delete Farm no grower is chosen, so Save leaves the other farms' records as they were.
    <Fact>
    Public Sub DeletingAFarmLeavesNoOtherFarmToSaveOver()
        Dim frm = Show("frmFarmAdmin")
        Dim growers = Find(Of C1FlexGrid)(frm, "flexGrowerList"), code = AddFarm(frm)
        ' Saves the names of all the other farms in PMFarmerID order, as one string, to compare
        ' after the save.
        Dim names = Scalar("SELECT GROUP_CONCAT(FarmerName ORDER BY PMFarmerID) FROM CW_FarmInfo WHERE FarmerCode <> '" & code & "'")
        Answering(Sub() Click(frm, "btnDeleteFarm"))
        ' Row -1 means no grower is selected after the delete.
        Assert.Equal(-1, growers.Row)
        Answering(Sub() Click(frm, "btnSave"))
        ' Equal strings show that Save changed no other farm's name.
        Assert.Equal(names, Scalar("SELECT GROUP_CONCAT(FarmerName ORDER BY PMFarmerID) FROM CW_FarmInfo WHERE FarmerCode <> '" & code & "'"))
    End Sub

    ' Add Farm shows the empty farm details across the grid, and they stay the new farm's while its group is chosen from its list.
    <Fact>
    Public Sub NewFarmDetailsShowAcrossTheGridWhileTheGroupIsChosen()
        Dim frm = Show("frmFarmAdmin")
        Dim farm = Find(Of C1FlexGrid)(frm, "flexFarmDetails")
        ' Lets layout finish so that widths read below are real, both before and after Add Farm.
        Application.DoEvents()
        Click(frm, "btnAddFarm")
        Application.DoEvents()
        ' The farm details grid holds a DataGridView, and its value column must take more than
        ' half the grid's width.
        Assert.True(farm.Controls.OfType(Of DataGridView).Single().Columns(1).Width > farm.Width \ 2)
        ' Rows are found by their UserData key rather than by position.
        farm.Row = Enumerable.Range(0, farm.Rows.Count).First(Function(r) CStr(farm.Rows(r).UserData) = "FarmGroup") : farm.Col = 1
        farm.GetType().GetMethod("StartEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(farm, {Nothing}) ' as a double-click
        Assert.IsType(Of ComboBox)(farm.Editor)
        ' Opening the group list must leave the grower list with no selection, so the details stay
        ' the new farm's.
        Assert.Equal(-1, Find(Of C1FlexGrid)(frm, "flexGrowerList").Row)
    End Sub

    ' Adds a farm through Add Farm and Save; returns its code.
    Private Shared Function AddFarm(frm As Form) As String
        ' The code is "T" followed by up to five digits of the clock ticks.
        Dim farm = Find(Of C1FlexGrid)(frm, "flexFarmDetails"), code = "T" & Date.Now.Ticks Mod 100000
        Click(frm, "btnAddFarm")
        For i = 0 To farm.Rows.Count - 1
            ' Cells are filled by the row's UserData key, so the order of the detail rows does not
            ' matter.
            If CStr(farm.Rows(i).UserData) = "FarmerCode" Then farm.SetData(i, 1, code)
            If CStr(farm.Rows(i).UserData) = "FarmerName" Then farm.SetData(i, 1, "Test Farm " & code)
            If CStr(farm.Rows(i).UserData) = "FarmGroup" Or CStr(farm.Rows(i).UserData) = "Advisor" Then farm.SetData(i, 1, 1)
        Next
        ' Save writes the farm, and callers then find it in CW_FarmInfo by the returned code.
        Click(frm, "btnSave")
        Return code
    End Function

    ''' <summary>
    ''' Calls the named private KeyUp handler with the grid as sender, as a key released on that
    ''' grid would.
    ''' </summary>
    Private Shared Sub KeyUp(frm As Form, handler As String, flex As C1FlexGrid, key As Keys)
        frm.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {flex, New KeyEventArgs(key)})
    End Sub

    ' frmDNS with the note looked up and its lines for Brook Farm loaded.
    Private Function DnsNote(dns As String) As Form
        ' Looking up the number first and then choosing the grower loads the note's lines into
        ' flexDNS.
        Dim frm = Show("frmDNS")
        Find(Of TextBox)(frm, "txtDispatchNo").Text = dns
        Answering(Sub() Click(frm, "btnSelectDispatchNo"))
        Answering(Sub() Choose(Find(Of ComboBox)(frm, "cboGrower"), "Brook Farm"))
        Return frm
    End Function

End Class
