' DataAnalyser (001) jobs through the program's own code: the search screen frmSearch (sources, criteria, Get Data,
' clear, saved searches, export, print, options) and the dictionary editor frmDictionary, on the sample database;
' then the rules BuildSQL rests on. Dialogs the code opens are answered by Answering.
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports PMClassLib

''' <summary>
''' xUnit builds a new instance for every test, so the constructor below runs before each one and
''' every test starts as admin user 1 with TEMP_Farms freshly filled, even if an earlier test
''' changed gUserID or blnAdmin and failed before restoring them.
''' </summary>
Public Class DataAnalyserTests
    ''' <summary>
    ''' Static is included so Run and Field also reach shared private members. Public is not
    ''' included, so a member that is public cannot be reached through these two helpers.
    ''' </summary>
    Private Const NonPublic As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Public Sub New()
        Dim db = TestDatabase.Open()
        DataAnalyser.SystemGlobals.cnn = db.cnn ' as frmMain.InitialiseDataAnalyser does for the admin
        DataAnalyser.SystemGlobals.gUserID = 1
        DataAnalyser.SystemGlobals.blnAdmin = True
        DataAnalyser.SystemGlobals.SetDBCaptions(myCaptions.rmdb)
        ' The old rows of user 1 are removed first so the insert below does not add the same farms
        ' a second time. The insert then marks every farm with RecordStatus below 180 and Hide = 0
        ' as selected for that user.
        TestDatabase.Exec("DELETE FROM TEMP_Farms WHERE UserID = 1")
        TestDatabase.Exec("INSERT INTO TEMP_Farms (PMFarmerID, UserID, Selected) SELECT PMFarmerID, 1, 1 FROM CW_FarmInfo WHERE RecordStatus < 180 AND Hide = 0") ' as the login does
    End Sub

    ''' <summary>
    ''' Controls.Find with True searches every nested container. Taking element 0 of an empty result
    ''' throws IndexOutOfRangeException, so a renamed or missing control fails the test at this
    ''' call.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(frm As Form, name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Calls a private handler by name, passing args as its parameters. A name that is not found
    ''' gives Nothing and a NullReferenceException, an overloaded name throws
    ''' AmbiguousMatchException, and anything the method throws arrives wrapped in a
    ''' TargetInvocationException.
    ''' </summary>
    Private Shared Function Run(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, NonPublic).Invoke(o, args)
    End Function

    ''' <summary>
    ''' Reads a private field's current value by name, using the same binding flags as Run.
    ''' </summary>
    Private Shared Function Field(o As Object, name As String) As Object
        Return o.GetType().GetField(name, NonPublic).GetValue(o)
    End Function

    ''' <summary>Runs act; each modal form it opens is answered by answer (default: Yes); returns the forms seen.</summary>
    Private Shared Function Answering(act As Action, Optional answer As Action(Of Form) = Nothing) As List(Of Form)
        ' The forms already answered, kept so each dialog is handled once and returned so tests
        ' can count how many dialogs act opened.
        Dim seen As New List(Of Form)
        ' A Tick handler runs through the UI thread's message loop, which a modal ShowDialog keeps
        ' pumping. So while act is blocked inside a dialog, this handler still fires every 50 ms
        ' and can close the dialog.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not seen.Contains(x)).ToList()
                                       seen.Add(f)
                                       ' Setting DialogResult on a modal form closes it and makes
                                       ' ShowDialog return that value, so the default answer is
                                       ' Yes. A custom answer may instead set controls, click
                                       ' buttons or close the form.
                                       If answer Is Nothing Then f.DialogResult = DialogResult.Yes Else answer(f)
                                   Next
                               End Sub
            ' Stop comes after act has returned, so dialogs opened one after another by the same
            ' act are all answered. If act throws, the Using block still disposes the timer.
            t.Start() : act() : t.Stop()
        End Using
        Return seen
    End Function

    ''' <summary>A loaded search screen with the source at index src (0 Field Summary, 1 Agchem Applications).</summary>
    Private Shared Function OpenSearch(Optional src As Integer = 1) As DataAnalyser.frmSearch
        ' The form is never shown, so its Load event would not fire by itself and the load handler
        ' is invoked directly. Choosing the source afterwards lets the form's own change handling
        ' fill flexSelect for it, as the first test checks.
        Dim frm As New DataAnalyser.frmSearch
        Run(frm, "frmSearch_Load", frm, EventArgs.Empty)
        Ctl(Of ComboBox)(frm, "cboSource").SelectedIndex = src
        Return frm
    End Function

    Private Shared Function FieldRow(flex As C1FlexGrid, fieldName As String) As Integer
        ' Column 2 of flexSelect holds the field name and row 0 is the header, so the search
        ' starts at row 1. First throws InvalidOperationException when no row has that name.
        Return Enumerable.Range(1, flex.Rows.Count - 1).First(Function(r) CStr(flex(r, 2)) = fieldName)
    End Function

    ''' <summary>Ticks the field and sets operator, value, summary and sort type as a user does in flexSelect.</summary>
    Private Shared Sub Criteria(frm As Form, fieldName As String, Optional op As String = Nothing, Optional value As String = Nothing,
                                Optional summary As String = Nothing, Optional sort As String = Nothing)
        ' Columns used in flexSelect: 1 is the tick, 3 the operator, 4 the value, 8 the summary
        ' and 9 the sort type. Passing Nothing leaves a cell empty, as an untouched cell is.
        Dim flex = Ctl(Of C1FlexGrid)(frm, "flexSelect"), r = FieldRow(flex, fieldName)
        flex.SetData(r, 1, True) : flex.SetData(r, 3, op) : flex.SetData(r, 4, value) : flex.SetData(r, 8, summary)
        ' SetData raises no edit events, so AfterEdit is raised by hand for the sort cell only.
        ' Both statements after Then belong to the single-line If, so with no sort neither one
        ' runs.
        If sort IsNot Nothing Then flex.SetData(r, 9, sort) : Run(frm, "flexSelect_AfterEdit", flex, New RowColEventArgs(r, 9))
    End Sub

    Private Shared Function Column(flex As C1FlexGrid, caption As String) As List(Of Object)
        ' The column is found by its caption in header row 0, and its values are returned from row
        ' 1 down.
        Dim c = Enumerable.Range(0, flex.Cols.Count).First(Function(i) CStr(flex(0, i)) = caption)
        Return Enumerable.Range(1, flex.Rows.Count - 1).Select(Function(r) flex(r, c)).ToList()
    End Function

    <Fact>
    Public Sub OpeningTheSearchScreenListsSourcesAndSavedSearchesAndASourceFillsTheFieldGrid()
        Using frm = OpenSearch(0)
            Assert.Equal({"Field Summary", "Agchem Applications", "Fertiliser Applications", "Harvests", "Product Summary"},
                         Ctl(Of ComboBox)(frm, "cboSource").Items.Cast(Of Object).Select(Function(i) i.ToString()))
            Assert.Contains(Ctl(Of ToolStrip)(frm, "tsSearch").Items.OfType(Of ToolStripComboBox).Single().Items.Cast(Of Object),
                            Function(i) i.ToString().StartsWith("Agchem use by crop (Agchem Applications) by admin on "))
            Dim flex = Ctl(Of C1FlexGrid)(frm, "flexSelect")
            ' The grid holds one row for each shown dictionary item of the source, plus the header
            ' row.
            Assert.Equal(CInt(TestDatabase.Scalar("SELECT COUNT(*) FROM APP_DictionaryItems WHERE SourceID = 1 AND Show = 1")) + 1, flex.Rows.Count)
            Assert.Equal({"FarmerName", "Farm Name", "10"}, {flex(1, 2), flex(1, 0), flex(1, 5)})
            Assert.Equal("FROM FNC_DA_FieldSummary(1) Search", Field(frm, "sFrom"))
            Assert.Equal("100", Ctl(Of TextBox)(frm, "txtTimeout").Text)
            ' its settings file and error log are the ones beside the DLL, wherever the program was started from
            Dim dll = GetType(DataAnalyser.frmSearch).Assembly
            ' AppPath must be the DLL's own folder with a trailing separator, not the working
            ' directory the test runner starts in.
            Assert.Equal(IO.Path.GetDirectoryName(dll.Location) & IO.Path.DirectorySeparatorChar,
                         dll.GetType("DataAnalyser.ClassGlobals").GetField("AppPath", BindingFlags.Public Or BindingFlags.Static).GetValue(Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub GetDataRunsTheCriteriaOnTheSourceFunctionWithValuesPickedInTheMultiSelectList()
        Using frm = OpenSearch()
            Dim sel = Ctl(Of C1FlexGrid)(frm, "flexSelect"), res = Ctl(Of C1FlexGrid)(frm, "flexResults")
            Criteria(frm, "FarmerName")
            ' The multi-value operator is set without a value, because the value is picked in the
            ' list that the cell button opens below.
            Criteria(frm, "Crop", "= {..OR..}")
            Criteria(frm, "ApRate", ">=", "0.7", sort:="Descending")
            ' The cell-button handler works on the current cell, so Row and Col are moved to the
            ' Crop value cell first.
            sel.Row = FieldRow(sel, "Crop") : sel.Col = 4
            Dim listed As New List(Of String)
            ' The answer reads every item the pick list offers, ticks Potatoes and Wheat and
            ' presses OK. The handler then writes the ticked items into the cell, joined by
            ' semicolons.
            Answering(Sub() Run(frm, "flexSelect_CellButtonClick", sel, New RowColEventArgs(sel.Row, 4)),
                      Sub(f)
                          Dim lst = Ctl(Of CheckedListBox)(f, "clstData")
                          listed.AddRange(lst.Items.Cast(Of Object).Select(Function(i) CStr(i)))
                          lst.SetItemChecked(listed.IndexOf("Potatoes"), True) : lst.SetItemChecked(listed.IndexOf("Wheat"), True)
                          Ctl(Of Button)(f, "btnOK").PerformClick()
                      End Sub)
            Assert.Contains("Barley", listed)
            Assert.Equal("Potatoes;Wheat", sel(sel.Row, 4))

            Run(frm, "RunFillGrid")
            ' The expected count filters the same source with Arg1 = 1 and the same three
            ' criteria, counting distinct combinations of the three ticked fields.
            Dim expected = CInt(TestDatabase.Scalar("SELECT COUNT(*) FROM (SELECT DISTINCT FarmerName, Crop, ApRate FROM FNC_DA_Applications " &
                                                    "WHERE Arg1 = 1 AND Crop IN ('Potatoes', 'Wheat') AND ApRate >= 0.7) x"))
            ' Requiring more than one row makes the descending-order check below compare real rows
            ' rather than a single value.
            Assert.True(expected > 1)
            Assert.Equal(expected, res.Rows.Count - 1)
            Assert.All(Column(res, "Crop"), Sub(c) Assert.Contains(CStr(c), {"Potatoes", "Wheat"}))
            Dim rates = Column(res, "Rate").Select(Function(v) CDbl(v)).ToList()
            ' The Rate column must equal a descending-sorted copy of itself. Its last, smallest
            ' value must still pass the >= 0.7 criterion.
            Assert.Equal(rates.OrderByDescending(Function(v) v), rates)
            Assert.True(rates.Last() >= 0.7)
        End Using
    End Sub

    ' A result column kept from an earlier run shows the values of its new type, not the earlier number format.
    <Fact>
    Public Sub ASecondRunsDateColumnShowsDates()
        Using frm = OpenSearch()
            Criteria(frm, "ApRate")
            Run(frm, "RunFillGrid")
            ' Source 3 is Harvests. HarvestEnd then lands in column 0, where the earlier run
            ' showed ApRate numbers.
            Ctl(Of ComboBox)(frm, "cboSource").SelectedIndex = 3
            Criteria(frm, "HarvestEnd")
            Run(frm, "RunFillGrid")
            Dim res = Ctl(Of C1FlexGrid)(frm, "flexResults")
            Assert.True(IsDate(res.GetDataDisplay(1, 0)), res.GetDataDisplay(1, 0))
        End Using
    End Sub

    <Fact>
    Public Sub ClearSelectionEmptiesTheCriteriaAndDeleteRemovesAResultRow()
        Using frm = OpenSearch()
            Dim sel = Ctl(Of C1FlexGrid)(frm, "flexSelect"), res = Ctl(Of C1FlexGrid)(frm, "flexResults")
            Criteria(frm, "FarmerName") : Criteria(frm, "Crop", "=", "Wheat")
            Run(frm, "RunFillGrid")
            ' The second row's first value is kept so that, after row 1 is deleted, the test can
            ' check that this row has moved up to take its place.
            Dim rows = res.Rows.Count, second = res(2, 0)
            res.Row = 1
            ' Deleting is driven by the Delete key's KeyUp on the results grid, acting on the
            ' current row set just above.
            Run(frm, "flexResults_KeyUp", res, New KeyEventArgs(Keys.Delete))
            Assert.Equal(rows - 1, res.Rows.Count)
            Assert.Equal(second, res(1, 0))
            Run(frm, "tbtnClear_Click", Nothing, EventArgs.Empty)
            Dim r = FieldRow(sel, "Crop")
            ' Clearing must untick the field and empty its operator and value cells.
            Assert.Equal({False, Nothing, Nothing}, {sel(r, 1), sel(r, 3), sel(r, 4)})
        End Using
    End Sub

    <Fact>
    Public Sub SavedSearchRoundTripSaveLoadAndRunThenDelete()
        ' A unique name keeps this test's saved search apart from ones left behind by earlier
        ' runs.
        Dim name = "Test search " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using frm = OpenSearch()
            Criteria(frm, "Crop", "=", "Wheat")
            Criteria(frm, "ApRate", summary:="Sum")
            Ctl(Of TextBox)(frm, "txtSaveName").Text = name
            Ctl(Of RadioButton)(frm, "radSaveNew").Checked = True
            Ctl(Of CheckBox)(frm, "chkGlobalSearch").Checked = False
            Assert.Single(Answering(Sub() Run(frm, "btnSaveSearch_Click", Nothing, EventArgs.Empty))) ' "saved"
        End Using
        Dim id As Integer
        ' The search is looked up by a parameterised name, as the private search of user 1 that
        ' was saved with Global unticked.
        Using cmd As New SqlClient.SqlCommand("SELECT SearchID FROM PM_SavedSearch WHERE SearchName = @Name AND UserID = 1 AND GlobalSearch = 0", PMdb.cnn)
            cmd.Parameters.AddWithValue("@Name", name)
            id = CInt(cmd.ExecuteScalar())
        End Using
        ' One saved item for each ticked field: Crop and ApRate.
        Assert.Equal(2, CInt(TestDatabase.Scalar("SELECT COUNT(*) FROM PM_SavedSearchItems WHERE SearchID = " & id)))
        Using frm = OpenSearch() ' an update whose value is too long for its field: the error is shown, the fields stay
            ' A 1001-character value makes the update fail. The single dialog expected is the
            ' error, and the item count checked after it must still be two.
            Criteria(frm, "Crop", "=", New String("x"c, 1001))
            Ctl(Of TextBox)(frm, "txtSaveName").Text = name
            Ctl(Of RadioButton)(frm, "radSaveUpdate").Checked = True
            Assert.Single(Answering(Sub() Run(frm, "btnSaveSearch_Click", Nothing, EventArgs.Empty)))
        End Using
        Assert.Equal(2, CInt(TestDatabase.Scalar("SELECT COUNT(*) FROM PM_SavedSearchItems WHERE SearchID = " & id)))
        Using frm = OpenSearch() ' saved as new again under the same name: the fields go to the new search
            Criteria(frm, "Crop", "=", "Barley")
            Ctl(Of TextBox)(frm, "txtSaveName").Text = name
            Ctl(Of RadioButton)(frm, "radSaveNew").Checked = True
            Answering(Sub() Run(frm, "btnSaveSearch_Click", Nothing, EventArgs.Empty))
        End Using
        ' The highest SearchID is taken as the search just saved under the same name.
        Dim newer = CInt(TestDatabase.Scalar("SELECT MAX(SearchID) FROM PM_SavedSearch"))
        Assert.Equal({2, 1}, {CInt(TestDatabase.Scalar("SELECT COUNT(*) FROM PM_SavedSearchItems WHERE SearchID = " & id)), CInt(TestDatabase.Scalar("SELECT COUNT(*) FROM PM_SavedSearchItems WHERE SearchID = " & newer))})
        ' The newer search is removed so that the load below, which matches by name prefix, finds
        ' only the first search with Wheat and Sum.
        TestDatabase.Exec("DELETE FROM PM_SavedSearch WHERE SearchID = " & newer)

        ' User 3 as a non-admin must see global searches and that user's own searches, but not the
        ' private search of user 1.
        DataAnalyser.SystemGlobals.gUserID = 3 : DataAnalyser.SystemGlobals.blnAdmin = False ' the ordinary user sees global and own only
        Using frm = OpenSearch(0)
            Dim items = Ctl(Of ToolStrip)(frm, "tsSearch").Items.OfType(Of ToolStripComboBox).Single().Items.Cast(Of Object).Select(Function(i) i.ToString()).ToList()
            Assert.Contains(items, Function(i) i.StartsWith("Agchem use by crop"))
            Assert.Contains(items, Function(i) i.StartsWith("My harvests"))
            Assert.DoesNotContain(items, Function(i) i.StartsWith(name))
        End Using
        ' Restored by hand for the rest of this test. If an assertion above fails, the next test's
        ' constructor resets these values anyway.
        DataAnalyser.SystemGlobals.gUserID = 1 : DataAnalyser.SystemGlobals.blnAdmin = True

        Using frm = OpenSearch(0) ' the admin loads it (its source is selected), runs it, then deletes it
            Dim load = Ctl(Of ToolStrip)(frm, "tsSearch").Items.OfType(Of ToolStripComboBox).Single()
            load.SelectedIndex = load.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString().StartsWith(name))
            ' The first dialog is answered Yes to load the search and the second Yes to run it at
            ' once, which is why results exist below.
            Assert.Equal(2, Answering(Sub() Run(frm, "tbtnLoad_Click", Nothing, EventArgs.Empty)).Count) ' load? run?
            Dim sel = Ctl(Of C1FlexGrid)(frm, "flexSelect"), res = Ctl(Of C1FlexGrid)(frm, "flexResults")
            Assert.Equal("Agchem Applications", Ctl(Of ComboBox)(frm, "cboSource").Text)
            Dim r = FieldRow(sel, "Crop")
            Assert.Equal({True, "=", "Wheat"}, {sel(r, 1), sel(r, 3), sel(r, 4)})
            Assert.Equal("Sum", sel(FieldRow(sel, "ApRate"), 8))
            Assert.Equal(name, Ctl(Of TextBox)(frm, "txtSaveName").Text)
            Assert.Equal({"Crop", "Rate"}, Enumerable.Range(0, res.Cols.Count).Select(Function(c) CStr(res(0, c))))
            ' Crop is filtered to Wheat and ApRate is summed, so grouping by Crop gives exactly
            ' one row.
            Assert.Equal(1, res.Rows.Count - 1) ' one group: Wheat and its summed rate

            ' Delete on the load box asks for confirmation, which Answering answers Yes. The entry
            ' must leave the list and its row the database.
            Answering(Sub() Run(frm, "tcboLoad_KeyUp", load, New KeyEventArgs(Keys.Delete)))
            Assert.DoesNotContain(load.Items.Cast(Of Object), Function(i) i.ToString().StartsWith(name))
            Assert.Equal(0, CInt(TestDatabase.Scalar("SELECT COUNT(*) FROM PM_SavedSearch WHERE SearchID = " & id)))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheWorkbookTheCsvAndTheXlsFile()
        ' A unique temporary folder, removed at the end, so that files from earlier runs cannot
        ' satisfy the File.Exists check.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "da-export-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Using frm = OpenSearch()
            Criteria(frm, "Crop", "=", "Barley") : Criteria(frm, "ApRate")
            Run(frm, "RunFillGrid")
            Ctl(Of ComboBox)(frm, "cboChartValues").SelectedIndex = 0
            For Each opt In {"radExportExcel", "radExportText", "radExportExcelFile"}
                Ctl(Of RadioButton)(frm, opt).Checked = True
                ' Each export option writes to its own file, so every option's output is checked
                ' apart.
                Dim file = IO.Path.Combine(dir, opt & ".xls")
                Answering(Sub() Run(frm, "btnExportToFile_Click", Nothing, EventArgs.Empty),
                          Sub(f)
                              ' A message box is simply acknowledged. Any other dialog is treated
                              ' as the save dialog, whose first editable combo box takes the file
                              ' name.
                              If f.GetType().Name.Contains("MessageBox") Then f.DialogResult = DialogResult.OK : Return
                              Dim name = AllControls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                              name.Text = file ' the save dialog: type the name, press Save
                              AllControls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
                          End Sub)
                Assert.True(IO.File.Exists(file), opt)
                Dim text = IO.File.ReadAllText(file)
                Assert.Contains("Barley", text)
                ' Both Excel options must write the header caption as a tagged cell. The text
                ' export must not contain the caption at all.
                If opt <> "radExportText" Then Assert.Contains(">Crop<", text) Else Assert.DoesNotContain("Crop", text)
            Next
        End Using
        IO.Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub PrintPreviewShowsTheResultsInEachModeAndTheChartPrintsUnderTheTitleGiven()
        Using frm = OpenSearch()
            Criteria(frm, "Crop") : Criteria(frm, "ApRate", summary:="Sum")
            Run(frm, "RunFillGrid")
            Dim mode = Ctl(Of ComboBox)(frm, "cboPrintMode")
            For i = 0 To 2
                mode.SelectedIndex = i
                ' Each of the three print modes must open exactly one preview dialog, which the
                ' answer closes.
                Dim shown = Answering(Sub() Run(frm, "btnPreviewGrid_Click", Nothing, EventArgs.Empty), Sub(f) f.Close())
                Assert.IsType(Of PrintPreviewDialog)(shown.Single())
            Next
            ' The save name becomes the suggested chart title. This lets the answer below tell the
            ' title prompt from the printer dialog.
            Ctl(Of TextBox)(frm, "txtSaveName").Text = "Rates"
            Dim dialogs = Answering(Sub() Run(frm, "btnPrintChart_Click", Nothing, EventArgs.Empty),
                                    Sub(f)
                                        Dim box = AllControls(f).OfType(Of TextBox).FirstOrDefault()
                                        ' Only the prompt showing Rates is changed and confirmed.
                                        ' Every other dialog, such as the printer dialog, is
                                        ' cancelled, so nothing is printed.
                                        If box IsNot Nothing AndAlso box.Text = "Rates" Then box.Text = "Rates by crop" : f.DialogResult = DialogResult.OK Else f.DialogResult = DialogResult.Cancel
                                    End Sub)
            Assert.Equal(2, dialogs.Count) ' the title asked for, then the printer dialog
            ' The header keeps the typed title even though printing was cancelled, so the title is
            ' applied before the printer dialog opens.
            Assert.Equal("Rates by crop", Ctl(Of C1.Win.C1Chart.C1Chart)(frm, "chartResults").Header.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OptionsFreezeAppendsMergeSetsTheGridAndTheTimeoutIsKept()
        Using frm = OpenSearch()
            Dim res = Ctl(Of C1FlexGrid)(frm, "flexResults")
            Criteria(frm, "FarmerName") : Criteria(frm, "Crop", "=", "Wheat")
            Ctl(Of TextBox)(frm, "txtTimeout").Text = "7"
            Dim settings = GetType(DataAnalyser.frmSearch).Assembly.GetType("DataAnalyser.ClassGlobals").GetField("mySettings", BindingFlags.Public Or BindingFlags.Static).GetValue(Nothing)
            ' Typing in the timeout box stores the value in the settings straight away, before any
            ' run.
            Assert.Equal("7", CallByName(settings, "OptionValue", CallType.Get, "CommandTimeout"))
            Run(frm, "RunFillGrid")
            Dim rows = res.Rows.Count - 1
            Ctl(Of CheckBox)(frm, "chkFreeze").Checked = True
            ' Freezing locks the source choice, and the next run appends its rows instead of
            ' replacing them. So the same criteria give twice as many rows.
            Assert.False(Ctl(Of ComboBox)(frm, "cboSource").Enabled)
            Run(frm, "RunFillGrid")
            Assert.Equal(2 * rows, res.Rows.Count - 1)
            Ctl(Of CheckBox)(frm, "chkMerge").Checked = True
            ' Ticking merge sets the grid to RestrictAll and allows merging in column 0.
            Assert.Equal(AllowMergingEnum.RestrictAll, res.AllowMerging)
            Assert.True(res.Cols(0).AllowMerging)
        End Using
    End Sub

    ' Merge cells: equal neighbours of a column show as one cell, in a later column only where the columns to the left merge too.
    <Fact>
    Public Sub MergeCellsShowsEqualNeighboursAsOneCell()
        Using frm = OpenSearch()
            ' The cells are read from the DataGridView that the results grid holds, because that
            ' shows what the user sees.
            Dim res = Ctl(Of C1FlexGrid)(frm, "flexResults"), view = res.Controls.OfType(Of DataGridView).Single()
            Criteria(frm, "FarmerName") : Criteria(frm, "Crop", "=", "Wheat") : Criteria(frm, "ApRate")
            Run(frm, "RunFillGrid")
            Ctl(Of CheckBox)(frm, "chkMerge").Checked = True
            ' Creating the control and pumping messages lets the view lay out its rows and work
            ' out formatted values before they are read.
            res.CreateControl() : Application.DoEvents() ' the grid shown
            ' Grid row 0 is the header, so grid row r shows as view row r - 1.
            Dim shown = Function(r As Integer, c As Integer) CStr(view(c, r - 1).FormattedValue) ' row r shows under the header
            ' At least one row must equal the row above in column 0, so the loop below really
            ' tests a merged cell.
            Assert.Contains(2, Enumerable.Range(2, res.Rows.Count - 2).Select(Function(r) If(Equals(res(r, 0), res(r - 1, 0)), 2, 1)))
            For r = 2 To res.Rows.Count - 1
                Dim same = Equals(res(r, 0), res(r - 1, 0))
                ' Where column 0 repeats the row above, both cells show blank. Column 1 is always
                ' Wheat here, so it shows only where column 0 changes, which is the
                ' left-columns-first rule.
                Assert.Equal({If(same, "", CStr(res(r, 0))), If(same, "", "Wheat")}, {shown(r, 0), shown(r, 1)})
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DictionaryEditorSavesShowPositionAndMajorOfEditedRows()
        Dim id = CInt(TestDatabase.Scalar("SELECT DictionaryItemID FROM APP_DictionaryItems WHERE SourceID = 1 AND FieldName = 'Variety'"))
        ' The Finally block puts back the item's original position 4 and Major 0 even when an
        ' assertion fails, so other tests see the sample data unchanged.
        Try
            Using frm As New DataAnalyser.frmDictionary
                Run(frm, "frmDictionary_Load", frm, EventArgs.Empty)
                Dim flex = Ctl(Of C1FlexGrid)(frm, "flexSelect")
                ' Column 2 holds the dictionary item ID and column 0 its field name.
                Dim r = Enumerable.Range(1, flex.Rows.Count - 1).First(Function(i) CInt(flex(i, 2)) = id)
                Assert.Equal("Variety", flex(r, 0))
                ' Column 3 is the position and column 4 the Major flag. SetData raises no edit
                ' events, so AfterEdit is invoked for each cell as a user's edit would raise it.
                flex.SetData(r, 3, 44) : Run(frm, "flexSelect_AfterEdit", flex, New RowColEventArgs(r, 3))
                flex.SetData(r, 4, True) : Run(frm, "flexSelect_AfterEdit", flex, New RowColEventArgs(r, 4))
                Assert.Single(Answering(Sub() Run(frm, "btnSave_Click", Nothing, EventArgs.Empty)))
            End Using
            Assert.Equal(44, CInt(TestDatabase.Scalar("SELECT PositionInList FROM APP_DictionaryItems WHERE DictionaryItemID = " & id)))
            ' Adding 0 turns the stored flag into a number, which CInt can read.
            Assert.Equal(1, CInt(TestDatabase.Scalar("SELECT Major + 0 FROM APP_DictionaryItems WHERE DictionaryItemID = " & id)))
        Finally
            TestDatabase.Exec("UPDATE APP_DictionaryItems SET PositionInList = 4, Major = 0 WHERE DictionaryItemID = " & id)
        End Try
    End Sub

    ' BuildSQL: each data type's operators, BETWEEN, several values, NULL tests, aggregates with GROUP BY, descending sort.
    ' Source 0 is Field Summary, 1 Agchem Applications; Crop is always ticked.
    <Theory>
    <InlineData(1, "OffLabel", "=", "Yes", "", "", "WHERE ((OffLabel = 1))")>
    <InlineData(1, "OffLabel", "=", "No", "", "", "(OffLabel = 0)")>
    <InlineData(1, "CropYear", ">", "2025", "", "", "(CropYear > 2025)")>
    <InlineData(1, "ApRate", "<=", " 1.50 ", "", "", "(ApRate <= 1.50)")>
    <InlineData(1, "ApRate", "Between", "0.5 and 2", "", "", "(ApRate Between 0.5 AND 2)")>
    <InlineData(1, "ApDate", ">=", "2026-03-01", "", "", "(ApDate >= CONVERT(DATETIME, '2026-03-01 00:00:00', 102))")>
    <InlineData(1, "ApDate", "Between", "2026-02-01 AND 2026-02-28", "", "", "(ApDate Between CONVERT(DATETIME, '2026-02-01 00:00:00', 102) AND CONVERT(DATETIME, '2026-02-28 00:00:00', 102))")>
    <InlineData(1, "Crop", "=", "O'Brien", "", "", "SELECT DISTINCT Crop AS [Crop] FROM FNC_DA_Applications(1) Search WHERE ((Crop = 'O''Brien'))")>
    <InlineData(1, "Crop", "Like", "W%", "", "", "(Crop Like 'W%')")>
    <InlineData(1, "Crop", "= {..OR..}", "Wheat;Barley", "", "", "WHERE (((Crop)='Wheat' OR (Crop)='Barley'))")>
    <InlineData(1, "Crop", "Is Null", "", "", "", "(Crop IS NULL)")>
    <InlineData(1, "Crop", "Is Not Null", "", "", "", "(Crop IS NOT NULL)")>
    <InlineData(1, "ApRate", "", "", "Sum", "", "SELECT Crop AS [Crop], ROUND(SUM(ApRate),2) AS [Rate] FROM FNC_DA_Applications(1) Search GROUP BY Crop")>
    <InlineData(0, "PrevCrop", "", "", "Count", "Descending", "SELECT Crop AS [Crop], COUNT(DISTINCT PrevCrop) AS [PrevCrop] FROM FNC_DA_FieldSummary(1) Search GROUP BY Crop ORDER BY COUNT(PrevCrop) DESC")>
    <InlineData(1, "ApDate", "", "", "", "Descending", "ORDER BY ApDate DESC")>
    <InlineData(1, "ApRate", ">", "", "", "", "")>
    Public Sub BuildSqlRules(src As Integer, fieldName As String, op As String, value As String, summary As String, sort As String, expected As String)
        Using frm = OpenSearch(src)
            ' Crop is ticked in every case, so each expected SQL selects or groups by Crop.
            If fieldName <> "Crop" Then Criteria(frm, "Crop")
            ' Empty strings in the inline data stand for cells the user leaves untouched, so they
            ' are passed as Nothing.
            Criteria(frm, fieldName, If(op = "", Nothing, op), If(value = "", Nothing, value), If(summary = "", Nothing, summary), If(sort = "", Nothing, sort))
            Dim shown = Answering(Sub() Run(frm, "BuildSQL"))
            Dim sql = CStr(Field(frm, "GridSQL"))
            ' A case with an empty expected result, here > with no value, must leave GridSQL empty
            ' and show exactly one dialog. Every other case must show no dialog and contain its
            ' fragment, for example O'Brien written with its quote doubled.
            If expected = "" Then Assert.Equal({"", "1"}, {sql, CStr(shown.Count)}) Else Assert.Contains(expected, sql) : Assert.Empty(shown)
        End Using
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        ' Depth first: each control comes before its own children, and the search is repeated down
        ' every level.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

End Class
