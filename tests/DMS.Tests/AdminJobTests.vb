' Administration jobs (frmMain › Administration) on the sample database: each screen is opened as frmMain.MenuAction
' opens it (Forms.Show) and driven through its controls; a grid edit stores the cell and runs the form's AfterEdit
' handler, as the grid does. Modal boxes are answered by a timer and their text kept.
Imports C1.Win.C1FlexGrid
Imports PMClassLib
Imports RentaRio

''' <summary>
''' xUnit builds a new instance for each test and disposes it afterwards, so the constructor and
''' Dispose frame every test; only the main form outlives a test, kept in a Shared field.
''' </summary>
Public Class AdminJobTests
    Implements IDisposable
    ''' <summary>
    ''' Created by the first test to run and reused by every later one, so its toolbar and status
    ''' bar are the same objects each time they are handed to SystemGlobals.
    ''' </summary>
    Private Shared Main As DMSClient.frmMain

    Public Sub New()
        TestDatabase.Open()
        If Main Is Nothing Then Main = New DMSClient.frmMain
        ' The log-in tests read button rights from SystemGlobals.Forms.AppToolStrip, so the main
        ' form's toolbar must be registered before any screen is shown.
        SystemGlobals.Forms.AppToolStrip = Find(Of ToolStrip)(Main, "tsMain") ' as frmMain_Load hands them over
        SystemGlobals.Forms.AppStatusBar = Find(Of StatusBar)(Main, "sBar")
        ' Each test starts as the lowest-numbered administrator in the sample database, with admin
        ' rights set on the globals as well.
        UserGlobals.gUserID = CInt(Scalar("SELECT MIN(UserID) FROM PM_Users WHERE Administrator = 1"))
        UserGlobals.blnAdmin = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes the screens a test opened through SystemGlobals.Forms so none stays open into the
        ' next test.
        SystemGlobals.Forms.CloseAll()
        UserGlobals.gUserID = 1 : UserGlobals.gUserGroupID = 0 : UserGlobals.blnAdmin = True ' after a test's own log-in
    End Sub

    ''' <summary>
    ''' With no dll the screen comes from DMSClient and the fourth argument carries that name; for a
    ''' library form such as those in PMClassLib it is empty. The form is then looked up by name in
    ''' Application.OpenForms, which gives Nothing when no open form has that Name.
    ''' </summary>
    Private Shared Function Show(name As String, Optional dll As String = "") As Form
        SystemGlobals.Forms.Show(name, True, dll, If(dll = "", "DMSClient", ""))
        Return Application.OpenForms(name)
    End Function

    ''' <summary>
    ''' Single throws when no entry, or more than one, has the id, so a wrong id fails here rather
    ''' than at a later assertion.
    ''' </summary>
    Private Shared Sub Pick(cbo As FlatComboBox, id As Integer)
        cbo.SelectedItem = cbo.Items.Cast(Of FlatComboBoxItem)().Single(Function(i) i.ID = id)
    End Sub

    ''' <summary>
    ''' The click runs inside Answering, so any modal box the handler raises is answered; the
    ''' returned list holds the texts of those boxes, which some tests count.
    ''' </summary>
    Private Shared Function Click(frm As Form, button As String) As List(Of String)
        Return Answering(Sub() Find(Of Button)(frm, button).PerformClick())
    End Function

    ' An edit of one cell: the value is stored, then the form's AfterEdit handler runs.
    Private Shared Sub Edit(frm As Form, flex As C1FlexGrid, row As Integer, col As Object, value As Object, Optional handler As String = Nothing)
        flex.SetData(row, col, value)
        ' The event arguments need a column index, so a column given by name is turned into its
        ' index first.
        Dim c = If(TypeOf col Is String, flex.Cols(CStr(col)).Index, CInt(col))
        frm.GetType().GetMethod(If(handler, flex.Name & "_AfterEdit"), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(frm, {flex, New RowColEventArgs(row, c)})
    End Sub

    ' Runs the action, then puts the tables' rows back as they were.
    Private Shared Sub Keeping(tables As String(), action As Action)
        ' Each table is copied to keep_<table> before the action; the Finally block empties the
        ' table and refills it from the copy even when an assertion fails, so rows the action
        ' added disappear and changed rows revert.
        For Each t In tables : Exec("CREATE TABLE keep_" & t & " AS SELECT * FROM " & t) : Next
        Try
            action()
        Finally
            For Each t In tables
                Exec("DELETE FROM " & t) : Exec("INSERT INTO " & t & " SELECT * FROM keep_" & t) : Exec("DROP TABLE keep_" & t)
            Next
        End Try
    End Sub

    Private Shared Function RowOf(flex As C1FlexGrid, col As Integer, value As Object) As Integer
        ' Only data rows are searched, starting below the fixed rows. Both sides are compared as
        ' strings, so an integer id matches a cell holding the same number, and First throws when
        ' no row matches.
        Return Enumerable.Range(flex.Rows.Fixed, flex.Rows.Count - flex.Rows.Fixed).First(Function(r) Equals(CStr(flex(r, col)), CStr(value)))
    End Function

    ' Fills the user form as a new user (the first entry) with a password and one ticked toolbar button, and saves.
    Private Shared Function AddUser(frm As Form, userName As String, password As String, button As String) As List(Of String)
        Find(Of FlatComboBox)(frm, "cboUser").SelectedIndex = 0
        Find(Of TextBox)(frm, "txtFullName").Text = "Test " & userName
        Find(Of TextBox)(frm, "txtUserName").Text = userName
        Find(Of TextBox)(frm, "txtPassword").Text = password
        ' Only top-level nodes are searched, so the button text must match exactly one root node
        ' of the permissions tree.
        Find(Of TreeView)(frm, "tvPermissions").Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = button).Checked = True
        Return Click(frm, "btnSave")
    End Function

    ' Logs in through the program's login window; True when it closes with OK.
    Private Shared Function LogIn(userName As String, password As String) As Boolean
        ' Using disposes the login window even when the log-in throws.
        Using f As New DMSClient.frmLogin
            f.Show()
            ' The non-public Activated handler is invoked directly, with the form as sender,
            ' before the user combo is read.
            f.GetType().GetMethod("frmLogin_Activated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
            Dim cbo = Find(Of FlatComboBox)(f, "cboUser")
            cbo.SelectedItem = cbo.Items.Cast(Of FlatComboBoxItem)().Single(Function(i) i.Text = userName)
            Find(Of TextBox)(f, "txtPassword").Text = password
            ' The click's box texts are not needed here; a failed log-in's message is still
            ' answered, and the result is read from DialogResult.
            Click(f, "btnLogin")
            Return f.DialogResult = DialogResult.OK
        End Using
    End Function

    <Fact>
    Public Sub UserAdministrationAddsAUserThatLogsInEditsItAndListsItsSession()
        Keeping({"PM_Users", "PM_UserLog"},
            Sub()
                ' Keeps the last seven digits of the tick count so a rerun gets a new name: ticks
                ' ending in ...12345678 give "u2345678". Leading zeros are dropped, so names can
                ' be shorter.
                Dim name = "u" & (Now.Ticks Mod 10000000)
                Dim frm = Show("frmUserAdmin")
                AddUser(frm, name, "Pass-" & name, "Farm Information")
                Dim id = CInt(Scalar("SELECT UserID FROM PM_Users WHERE UserName = '" & name & "'"))
                ' Button rights are stored as names, each followed by a semicolon.
                Assert.Equal("Farm Information;", Scalar("SELECT ButtonPermissions FROM PM_Users WHERE UserID = " & id))

                Pick(Find(Of FlatComboBox)(frm, "cboUser"), id) ' bound again: password decrypted, button and its menus ticked
                Assert.Equal("Pass-" & name, Find(Of TextBox)(frm, "txtPassword").Text)
                Dim node = Find(Of TreeView)(frm, "tvPermissions").Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Farm Information")
                ' The button node and every one of its menu nodes must be ticked.
                Assert.True(node.Checked AndAlso node.Nodes.Cast(Of TreeNode)().All(Function(n) n.Checked))
                Find(Of TextBox)(frm, "txtPosition").Text = "Agronomist"
                ' Gives the user the data group with the lowest id.
                Pick(Find(Of FlatComboBox)(frm, "cboDataGroup"), CInt(Scalar("SELECT MIN(DataGroupID) FROM PM_DataGroup")))
                Click(frm, "btnSave")
                Assert.Equal("Agronomist", Scalar("SELECT Position FROM PM_Users WHERE UserID = " & id))
                Assert.Equal(Scalar("SELECT MIN(DataGroupID) FROM PM_DataGroup"), Scalar("SELECT DataGroupID FROM PM_Users WHERE UserID = " & id))

                Assert.True(LogIn(name, "Pass-" & name))
                ' A successful log-in switches the global user to the new one.
                Assert.Equal(id, UserGlobals.gUserID)
                ' The second tab shows the log; grid row 0 is the header, so the search starts at
                ' row 1 and looks for the full name AddUser gave.
                Find(Of TabControl)(frm, "tbcUser").SelectedIndex = 1
                Find(Of RadioButton)(frm, "radLogRecent").Checked = True
                Dim log = Find(Of C1FlexGrid)(frm, "flexLog")
                Assert.Contains("Test " & name, Enumerable.Range(1, log.Rows.Count - 1).Select(Function(r) CStr(log(r, 0))))
            End Sub)
    End Sub

    <Fact>
    Public Sub OrdinaryUserGetsOnlyItsButtonsAndNoSecondUserOfTheSameNameOrWrongPassword()
        Keeping({"PM_Users", "PM_UserLog"},
            Sub()
                Dim name = "o" & (Now.Ticks Mod 10000000)
                Dim frm = Show("frmUserAdmin")
                AddUser(frm, name, "pw", "ProCheck")
                AddUser(frm, name, "other", "ProCheck") ' the same user name again is refused
                Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM PM_Users WHERE UserName = '" & name & "'")))
                ' Closes the user screen before logging in.
                SystemGlobals.Forms.CloseAll()

                ' The wrong password is tried first and must be refused before the right one
                ' succeeds.
                Assert.False(LogIn(name, "wrong"))
                Assert.True(LogIn(name, "pw"))
                ' The toolbar now reflects the rights of the user just logged in.
                Dim bar = SystemGlobals.Forms.AppToolStrip.Items
                Assert.False(bar("tsbOptions").Enabled) ' Administration stays closed to an ordinary user
                Assert.True(bar("tsbProCheck").Enabled)
                Assert.False(bar("tsbFarmInfo").Enabled)
                ' The main form is shared by all tests, so every toolbar item is enabled again
                ' before the next test.
                For Each b As ToolStripItem In bar : b.Enabled = True : Next
            End Sub)
    End Sub

    ' Rights are whole names: "FDS Farm Administration" grants no "Farm Administration", in the tree or at log-in,
    ' and the new-user entry shows no tick left from the user bound before it.
    <Fact>
    Public Sub RightsMatchWholeNamesAndANewUserStartsWithNoneTicked()
        Keeping({"PM_Users", "PM_UserLog"},
            Sub()
                Dim name = "r" & (Now.Ticks Mod 10000000)
                AddUser(Show("frmUserAdmin"), name, "pw", "Help")
                ' Writes the rights straight into the table: two buttons, plus one menu right
                ' whose name ends in another menu's name.
                Exec("UPDATE PM_Users SET ButtonPermissions = 'Field Data Sheet;Administration;', ButtonMenuPermissions = 'FDS Farm Administration;' WHERE UserName = '" & name & "'")
                SystemGlobals.Forms.CloseAll()
                ' The screen is reopened so it reads the updated row.
                Dim frm = Show("frmUserAdmin"), tree = Find(Of TreeView)(frm, "tvPermissions")
                ' Lists ticked texts in tree order, each root before its own children, so a ticked
                ' menu follows its button.
                Dim ticked = Function() tree.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)().Prepend(n)).Where(Function(n) n.Checked).Select(Function(n) n.Text).ToList()
                Pick(Find(Of FlatComboBox)(frm, "cboUser"), CInt(Scalar("SELECT UserID FROM PM_Users WHERE UserName = '" & name & "'")))
                Assert.Equal({"Field Data Sheet", "FDS Farm Administration", "Administration"}, ticked())
                ' Index 0 is the new-user entry, whose tree must be cleared of the previous user's
                ' ticks.
                Find(Of FlatComboBox)(frm, "cboUser").SelectedIndex = 0
                Assert.Empty(ticked())
                SystemGlobals.Forms.CloseAll()

                Assert.True(LogIn(name, "pw"))
                ' Gives the drop-down items of a toolbar button; the CType fails if that item is
                ' not a drop-down button.
                Dim menus = Function(button As String) CType(SystemGlobals.Forms.AppToolStrip.Items(button), ToolStripDropDownButton).DropDownItems.Cast(Of ToolStripItem)()
                Assert.True(menus("tsbFDS").Single(Function(i) i.Text = "FDS Farm Administration").Enabled)
                Assert.False(menus("tsbOptions").Single(Function(i) i.Text = "Farm Administration").Enabled)
                ' Re-enables the shared toolbar, as in the previous test.
                For Each b As ToolStripItem In SystemGlobals.Forms.AppToolStrip.Items : b.Enabled = True : Next
            End Sub)
    End Sub

    <Fact>
    Public Sub CropWalkerUserDetailsListsTheRecordingUsers()
        ' This test only reads, so it needs no Keeping.
        Dim flex = Find(Of C1FlexGrid)(Show("frmCropWalkerUsers"), "flexUsers")
        Assert.Equal("License user", flex(0, 0))
        ' One grid row per active user with the CWUser flag set, plus the header row.
        Assert.Equal(CInt(Scalar("SELECT COUNT(*) FROM PM_Users WHERE CWUser = 1 AND LeftCompany = 0")), flex.Rows.Count - 1)
        ' Needs at least one such user; the second column of its row holds one of three licence
        ' types.
        Assert.Contains(flex(1, 2), {"CropWalker", "CropWalkerFM", "CropWalkerFM Plus"})
    End Sub

    ''' <summary>
    ''' Not wrapped in Keeping: the group is removed by the test's own delete at the end, so a
    ''' failure part-way leaves it in the table.
    ''' </summary>
    <Fact>
    Public Sub DataGroupIsCreatedEditedAndDeleted()
        Dim frm = Show("frmDataGroups")
        Dim tree = Find(Of TreeView)(frm, "tvData"), cbo = Find(Of FlatComboBox)(frm, "cboGroup"), txt = Find(Of TextBox)(frm, "txtGroupName")
        Dim name = "Group " & (Now.Ticks Mod 10000000)
        txt.Text = name
        ' Ticking a whole root node adds a detail row with a user and no farm; ticking a child
        ' adds a farm and no user.
        tree.Nodes(0).Checked = True            ' a whole recording user
        tree.Nodes(1).Nodes(0).Checked = True   ' one farm of another
        Click(frm, "btnSave")
        Dim id = CInt(Scalar("SELECT DataGroupID FROM PM_DataGroup WHERE DataGroupName = '" & name & "'"))
        ' Joins the details as UserID/PMFarmerID pairs in detail-id order, with NULL shown as 0:
        ' user 12 and farm 345 give "12/0,0/345".
        Dim details = Function() CStr(Scalar("SELECT GROUP_CONCAT(COALESCE(UserID, 0), '/', COALESCE(PMFarmerID, 0) ORDER BY DataGroupDetailID) FROM PM_DataGroupDetails WHERE DataGroupID = " & id))
        ' The node tags carry two characters before the id, which Mid drops.
        Dim user = Mid(CStr(tree.Nodes(0).Tag), 3), farm = Mid(CStr(tree.Nodes(1).Nodes(0).Tag), 3)
        Assert.Equal(user & "/0,0/" & farm, details())

        Pick(cbo, id)
        Assert.True(tree.Nodes(0).Checked AndAlso tree.Nodes(1).Nodes(0).Checked)
        ' Saving after unticking the user must leave only the farm's detail row.
        tree.Nodes(0).Checked = False
        txt.Text = name & " B"
        Click(frm, "btnSave")
        Assert.Equal("0/" & farm, details())
        Assert.Equal(name & " B", Scalar("SELECT DataGroupName FROM PM_DataGroup WHERE DataGroupID = " & id))

        Pick(cbo, id)
        Click(frm, "btnDelete")
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM PM_DataGroup WHERE DataGroupID = " & id)))
        ' After the delete the group is also gone from the combo's items.
        Assert.DoesNotContain(id, cbo.Items.Cast(Of FlatComboBoxItem)().Select(Function(i) i.ID))
    End Sub

    <Fact>
    Public Sub FarmAdministrationHidesAndUnhidesAFarmAndFilters()
        Dim frm = Show("frmFarmOptions"), flex = Find(Of C1FlexGrid)(frm, "flexHideFarms")
        ' The first data row's id column gives the farm to hide.
        Dim farm = CInt(flex(1, 0))
        Dim ids = Function() Enumerable.Range(1, flex.Rows.Count - 1).Select(Function(r) CInt(flex(r, 0))).ToList()
        ' Column 4 is the hide tick; editing it writes Hide straight to CW_FarmInfo.
        Edit(frm, flex, 1, 4, True)
        Assert.True(CBool(Scalar("SELECT Hide FROM CW_FarmInfo WHERE PMFarmerID = " & farm)))
        Click(frm, "btnShowVisible")
        Assert.DoesNotContain(farm, ids())
        Click(frm, "btnShowHidden")
        Assert.Contains(farm, ids())
        ' After the filters the farm may sit on another row, so its row is looked up by id.
        Edit(frm, flex, RowOf(flex, 0, farm), 4, False)
        Assert.False(CBool(Scalar("SELECT Hide FROM CW_FarmInfo WHERE PMFarmerID = " & farm)))
        Click(frm, "btnShowAll")
        ' With every filter removed the grid lists each farm in QRY_FarmInfo.
        Assert.Equal(CInt(Scalar("SELECT COUNT(*) FROM QRY_FarmInfo")), ids().Count)
    End Sub

    <Fact>
    Public Sub CropAdministrationMapsACropGroupsCropsAndHidesACrop()
        Keeping({"PM_SyncCrops", "PM_CropGroup", "PM_CropGroupDetail", "APP_Crop"},
            Sub()
                Dim frm = Show("frmCropSync")
                Dim crops = Find(Of C1FlexGrid)(frm, "flexCrops")
                ' Takes the highest crop code other than the first row's, so the replacement
                ' always differs from the crop itself.
                Dim code = CInt(crops(1, 0)), other = CInt(Scalar("SELECT MAX(CropCode) FROM APP_Crop WHERE CropCode <> " & code))
                Edit(frm, crops, 1, 3, other)
                ' A synced crop row is identified by its code together with the variety in column
                ' 2.
                Assert.Equal(other, CInt(Scalar("SELECT ReplaceCrop FROM PM_SyncCrops WHERE CropCode = " & code & " AND Variety = '" & CStr(crops(1, 2)) & "'")))

                Find(Of TabControl)(frm, "tabCrops").SelectedIndex = 2
                Dim groups = Find(Of C1FlexGrid)(frm, "flexCropGroup")
                Find(Of TextBox)(frm, "txtGroupName").Text = "New crops"
                ' The Select ticks are set directly, with no AfterEdit, since the save reads them
                ' from the grid.
                groups(1, "Select") = True : groups(2, "Select") = True
                Click(frm, "btnSave")
                ' The expected list is in grid order while the query orders by code, so it matches
                ' only when row 1's code sorts before row 2's.
                Assert.Equal(CStr(groups(1, "CropCode")) & "," & CStr(groups(2, "CropCode")),
                             CStr(Scalar("SELECT GROUP_CONCAT(d.CropCode ORDER BY d.CropCode) FROM PM_CropGroupDetail d INNER JOIN PM_CropGroup g ON g.CropGroupID = d.CropGroupID WHERE g.CropGroupName = 'New crops'")))

                Dim aliases = Find(Of C1FlexGrid)(frm, "flexCropAlias"), crop = CInt(aliases(1, 0))
                ' The alias grid's column is given by name here; Edit turns it into an index for
                ' the handler.
                Edit(frm, aliases, 1, "Hide", True)
                Assert.True(CBool(Scalar("SELECT Hide FROM APP_Crop WHERE CropCode = " & crop)))
            End Sub)
    End Sub

    <Fact>
    Public Sub ProductAdministrationLinksProductsPackSizesAndUnitsAndHidesProducts()
        Keeping({"PM_SyncProducts", "CW_Products", "PROCHECK_ProductData"},
            Sub()
                Exec("APP_NewProducts") ' as frmMain_Load runs it
                ' Clears every product and unit link so both auto-matches start from nothing.
                Exec("UPDATE PM_SyncProducts SET ProCheckID = NULL, UnitID = NULL")
                Dim frm = Show("frmProductSync"), tabs = Find(Of TabControl)(frm, "tabProducts")
                ' The second argument completes the view name after VW_UpdateSync, for example
                ' VW_UpdateSyncProducts; the result lists the distinct linked ids with NULL as 0,
                ' so "0" means no link.
                Dim link = Function(col As String, where As String) CStr(Scalar("SELECT GROUP_CONCAT(DISTINCT COALESCE(" & col & ", 0)) FROM VW_UpdateSync" & where))
                Click(frm, "btnAutoMatch")
                Assert.Equal("1003", link("ProCheckID", "Products WHERE CWProduct = 'Roundup Flex'")) ' by name and by registration no.
                Assert.Equal("0", link("ProCheckID", "Products WHERE CWProduct = 'Decis'"))           ' no ProCheck product matches
                Click(frm, "btnShowUnsync")
                Dim products = Find(Of C1FlexGrid)(frm, "flexProducts")
                ' Column 1 of the product grid holds the linked id.
                Edit(frm, products, RowOf(products, 0, "Decis"), 1, 1004)
                Assert.Equal("1004", link("ProCheckID", "Products WHERE CWProduct = 'Decis'"))

                tabs.SelectedTab = tabs.TabPages("tpgMissingUnits")
                Dim packs = Find(Of C1FlexGrid)(frm, "flexProductUnits")
                Edit(frm, packs, RowOf(packs, 0, "Revus"), 1, "Litre")
                ' Giving that product a unit must leave no product without a pack size.
                Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM CW_Products WHERE PackSize IS NULL")))

                tabs.SelectedTab = tabs.TabPages("tpgUnits")
                Click(frm, "btnUnitAutoMatch")
                Assert.Equal("1", link("UnitID", "Units WHERE CWUnit = 'Litre'"))
                Assert.Equal("0", link("UnitID", "Units WHERE CWUnit = 'Litres'")) ' no unit of that name
                Click(frm, "btnUnitShowUnsync")
                Dim units = Find(Of C1FlexGrid)(frm, "flexUnits")
                ' A unit that auto-match left unlinked is linked by hand through column 1.
                Edit(frm, units, RowOf(units, 0, "Litres"), 1, 1)
                Assert.Equal("1", link("UnitID", "Units WHERE CWUnit = 'Litres'"))

                tabs.SelectedTab = tabs.TabPages("tpgHide")
                Dim hide = Find(Of C1FlexGrid)(frm, "flexHide"), prod = CInt(hide(1, 0))
                ' Column 5 is the hide tick of the product grid.
                Edit(frm, hide, 1, 5, True)
                Assert.True(CBool(Scalar("SELECT Hide FROM PROCHECK_ProductData WHERE ProdID = " & prod)))
                ' Hiding unused products must leave every used product visible, apart from the one
                ' hidden by hand, and hide every unused one.
                Click(frm, "btnHiddenHideUnused")
                Assert.Equal(0, CInt(Scalar("SELECT SUM(Hide) FROM PROCHECK_ProductData WHERE ProdID IN (SELECT ProCheckID FROM QRY_UsedProducts) AND ProdID <> " & prod)))
                Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM PROCHECK_ProductData WHERE Hide = 0 AND NOT ProdID IN (SELECT ProCheckID FROM QRY_UsedProducts)")))
            End Sub)
    End Sub

    <Fact>
    Public Sub UserCaptionOverridesAnApplicationCaptionInTheProgram()
        Dim frm = Show("frmUserCaptions", "PMClassLib")
        Dim tabs = Find(Of TabControl)(frm, "tbcCaptions"), flex = Find(Of C1FlexGrid)(frm, "flexCaptions")
        ' The grid's last row is the blank entry, so both edits fill one new caption.
        Dim text = "Crop " & (Now.Ticks Mod 10000000), r = flex.Rows.Count - 1 ' the blank row for a new entry
        ' This form's grid handler is named flex_AfterEdit, not after the grid, so it is given
        ' explicitly.
        Edit(frm, flex, r, 1, "C_0017", "flex_AfterEdit")
        Edit(frm, flex, r, 2, text, "flex_AfterEdit")
        tabs.SelectedIndex = 1
        ' The database and form tabs key their grids by the column UserData checked here.
        Assert.Equal("ResourceID", Find(Of C1FlexGrid)(frm, "flexDB").Cols(1).UserData)
        tabs.SelectedIndex = 2
        Assert.Equal("ControlName", Find(Of C1FlexGrid)(frm, "flexForm").Cols(3).UserData)
        SystemGlobals.Forms.CloseAll() ' closing the screen reloads the captions
        Try
            ' The crop screen's header in column 1 must show the new caption instead of the
            ' application's own.
            Assert.Equal(text, Find(Of C1FlexGrid)(Show("frmCropSync"), "flexCrops")(0, 1))
        Finally
            ' Sets the new caption's RecordStatus to 201 and reloads the captions, so later tests
            ' start from the reloaded set.
            Exec("UPDATE PM_UserCaptions SET RecordStatus = 201 WHERE UserCaption = '" & text & "'")
            SystemGlobals.myCaptions.LoadUserCaptions()
        End Try
    End Sub

    <Fact>
    Public Sub ApplicationSettingsAreStoredTheLogClearedAndATestMailSent()
        ' The two settings this test changes are saved for restoring in the Finally block.
        Dim s = SystemGlobals.mySettings, saved = {s("ShowStatusBar"), s("ErrorLevel")}
        ' Sets these two keys to True when they hold Nothing, before the settings screen opens.
        For Each k In {"ClearErrorLogOnStartup", "BackgroundImage"} : If s(k) = Nothing Then s(k) = True ' as Main and frmMain store them
        Next
        Try
            Dim frm = Show("frmSettings", "PMClassLib")
            Dim chk = Find(Of CheckBox)(frm, "chkShowStatus")
            chk.Checked = Not chk.Checked
            ' The tick is stored at once, as the text of the Boolean.
            Assert.Equal(CStr(chk.Checked), s("ShowStatusBar"))
            Find(Of ComboBox)(frm, "cboErrorLevel").SelectedIndex = 1
            ' The second entry of the error-level list stores "2".
            Assert.Equal("2", s("ErrorLevel"))

            ' Writes one entry so a log file exists to be cleared.
            SystemGlobals.ErrLog.WriteToErrLog(Nothing, "AdminJobTests", eErrorLevel.Low, "entry")
            ' Clearing raises exactly one box, and the log file is then gone.
            Assert.Equal(1, Click(frm, "btnErrorLogClear").Count)
            Assert.False(IO.File.Exists(SystemGlobals.ErrLog.sErrorLog))

            Find(Of TabControl)(frm, "tbcSettings").SelectedIndex = 1
            ' The assertion expects the text returned by MailSent to contain the test mail's
            ' subject line.
            Assert.Contains("Subject: Produce Manager test e-mail", MailSent(Sub()
                                                                                Find(Of CheckBox)(frm, "chkSmtpDefaultCredentials").Checked = False
                                                                                ' Default credentials are turned off and the server
                                                                                ' is set to the local machine before the test send.
                                                                                Find(Of TextBox)(frm, "txtSmtpServer").Text = "127.0.0.1"
                                                                                Assert.Equal(1, Click(frm, "btnSmtpTest").Count) ' the sent message
                                                                            End Sub))
        Finally
            ' Restores both settings and persists them with SaveNow.
            s("ShowStatusBar") = saved(0) : s("ErrorLevel") = saved(1)
            s.SaveNow()
        End Try
    End Sub

End Class
