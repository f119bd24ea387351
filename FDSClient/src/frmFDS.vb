' Drives a weekly data-entry form: a filter, grower and crop combo chain picks the context, and
' each of eight tab pages holds a C1FlexGrid whose columns, lookups, after-edit calculations and
' save mapping come from database rows rather than from code. Loading runs from frmFDS_Load
' through SetupForm and cboFilter_SelectedIndexChanged to cbo_SelectedIndexChanged, which rebuilds
' the summary grid and calls Tabsheet_Click to fill the selected grid from its configured stored
' procedure. The fields dsGridFormatting, dtStartDate, dtEndDate and FDSUserID are shared state:
' Tabsheet_Click and btnSave_Click reload dsGridFormatting for the current grid, and the edit
' handlers read whichever set was loaded last. Saving writes a header record first, then sends
' every data row through the configured command, including rows hidden as deleted, and finally
' empties and reloads the grid.
Imports System.Data.SqlClient
Imports System.Collections.Specialized
Imports PMClassLib
Imports PMClassLib.SystemFunctions
Imports PMClassLib.SystemClasses
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms.Cursor

Public Class frmFDS
    ''' <summary>
    ''' Maps each control named in FDS_ControlCaptions to the key value that should activate it;
    ''' SetupForm fills it and frmFDS_KeyUp reads it.
    ''' </summary>
    Private HotKeys As New HotKeyCollection
    ''' <summary>
    ''' Holds the eight entry grids keyed by their tab page's Name, so Tabsheet_Click and
    ''' btnSave_Click can find the grid for Tabsheet.SelectedTab; each page's Name must match the
    ''' key its grid was added under.
    ''' </summary>
    Private GridCollection As New Collection
    ''' <summary>
    ''' Rebuilt on each grid load with one structure-only copy of every combo column's lookup table,
    ''' each named after its grid column.
    ''' </summary>
    Private gridColumnDataTables As DataSet
    ''' <summary>
    ''' Formatting for the grid loaded or saved most recently: table 0 gives the load procedure,
    ''' date selectors and hidden columns, table 1 the lookup columns, table 2 the after-edit
    ''' triggers and table 3 the save definition. The edit handlers assume it belongs to the grid
    ''' being edited.
    ''' </summary>
    Private dsGridFormatting As DataSet
    ''' <summary>
    ''' Grid columns that carry a lookup, keyed by column name, rebuilt together with
    ''' gridColumnDataTables.
    ''' </summary>
    Private gridComboCols As Collection
    ''' <summary>
    ''' Start and end of the selected week; set when a grid is rebuilt and again before each lookup
    ''' or trigger query, and sent as the record date when saving and when looking up the FDS
    ''' number.
    ''' </summary>
    Private dtStartDate As Date
    Private dtEndDate As Date
    ''' <summary>
    ''' User the records are saved against: the UserID linked to the selected grower in CW_FarmInfo,
    ''' or the logged-on gUserID when that lookup gives 0.
    ''' </summary>
    Private FDSUserID As Integer


    ''' <summary>
    ''' Looks for the released key among the hotkey values; the first control mapped to that value
    ''' wins and the loop stops there.
    ''' </summary>
    Private Sub frmFDS_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If HotKeys.ContainsValue(e.KeyValue) Then
            Dim keySelect As DictionaryEntry
            Dim objSelectedControl As Control
            For Each keySelect In HotKeys
                If keySelect.Value = e.KeyValue Then
                    objSelectedControl = CType(keySelect.Key, Control)
                    ' Tab pages are selected rather than focused, since selecting a page is what
                    ' shows it and raises SelectedIndexChanged, which Tabsheet_Click handles.
                    If TypeOf objSelectedControl Is TabPage Then
                        Tabsheet.SelectedTab = objSelectedControl
                    Else
                        objSelectedControl.Focus()
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub frmFDS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The summary grid is formatted on its own because it is not part of GridCollection;
        ' cbo_SelectedIndexChanged rebuilds its contents.
        GridFunctions.FormatGrid(flexSummary, False, False, True)
        SetupForm()
        ' Must come after SetupForm, which fills cboFilter; selecting its only entry raises
        ' cboFilter_SelectedIndexChanged, which in turn fills the grower and crop combos.
        If cboFilter.Items.Count = 1 Then cboFilter.SelectedIndex = 0
        ' When SetupForm hid the filter frame, focus starts on the grower combo instead.
        If cboFilter.Visible Then
            cboFilter.Focus()
        Else
            cboGrower.Focus()
        End If
        ' Defaults the week to today; the week itself is derived from this value by
        ' GetWeekStartDate when a grid is rebuilt.
        dtpWeekStart.Value = Date.Today
        Current = Cursors.Default
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs once at load: registers the grids, applies the captions, visibility and hotkeys stored
    ''' for this form, and builds the filter combo from FDS_Combos row 1. An exception is logged and
    ''' leaves the form partly set up, and the Finally closes whichever reader is still open.
    ''' </summary>
    Private Sub SetupForm()
        Dim dr As SqlDataReader = Nothing, blnVisible As Boolean, objCBI As FlatComboBoxItem, objCmd As SqlCommand
        Dim ctrlName As System.Windows.Forms.Control, objData As DataTable
        Dim FlexCtrl As C1.Win.C1FlexGrid.C1FlexGrid, strControlName As String, arControlName() As String
        Dim i As Integer, intNoOfCols As Integer
        Try
            ' Add the grids to the collection
            With GridCollection
                ' Collection.Add raises on a repeated key, so the eight page names must be
                ' distinct.
                .Add(flexFDS1, TabPage1.Name)
                .Add(flexFDS2, TabPage2.Name)
                .Add(flexFDS3, TabPage3.Name)
                .Add(flexFDS4, TabPage4.Name)
                .Add(flexFDS5, TabPage5.Name)
                .Add(flexFDS6, TabPage6.Name)
                .Add(flexFDS7, TabPage7.Name)
                .Add(flexFDS8, TabPage8.Name)
            End With
            ' Now set up the column formatting
            For Each FlexCtrl In GridCollection
                ' Every entry grid shows an add-new row and accepts deletes; that extra row is why
                ' the empty-grid checks elsewhere allow one row beyond the fixed rows.
                GridFunctions.FormatGrid(FlexCtrl, True, False, True)
                ' Enable add, delete and insert
                FlexCtrl.AllowAddNew = True
                FlexCtrl.AllowDelete = True
            Next
            ' Captions are keyed by the form's Name, so renaming the form detaches it from its
            ' stored rows.
            SQL = "SELECT ID, ControlName, DisplayText, Hotkey, Visible FROM FDS_ControlCaptions WHERE (FormName = @FormName)"
            objCmd = New SqlCommand(SQL, PMdb.cnn)
            objCmd.Parameters.AddWithValue("@FormName", Name)
            dr = objCmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    ctrlName = Nothing
                    strControlName = ConvString(dr.Item("ControlName"))
                    ' ControlName is a semicolon path through nested controls:
                    ' "frameGrower;cboGrower" finds frameGrower on the form, then cboGrower inside
                    ' it. A name missing at any step leaves ctrlName as Nothing, and the row is
                    ' skipped.
                    arControlName = strControlName.Split(";")
                    If arControlName.Length > 1 Then
                        ctrlName = Me.Controls.Item(arControlName(0))
                        For i = 1 To arControlName.Length - 1
                            ' Once a step fails, the remaining path parts are passed over rather
                            ' than searched.
                            If ctrlName IsNot Nothing Then ctrlName = ctrlName.Controls.Item(arControlName(i))
                        Next
                    Else
                        ctrlName = Me.Controls.Item(arControlName(0))
                    End If
                    If Not ctrlName Is Nothing Then
                        blnVisible = CBool(dr.Item("Visible"))
                        ' A null DisplayText keeps the designer caption while Visible is still
                        ' applied.
                        If Not IsNull(dr.Item("DisplayText")) Then ctrlName.Text = CStr(dr.Item("DisplayText"))
                        ' A tab page cannot be hidden through Visible, so a hidden page is removed
                        ' from Tabsheet instead; its grid stays in GridCollection.
                        If TypeOf ctrlName Is System.Windows.Forms.TabPage Then
                            If Not blnVisible Then Tabsheet.TabPages.Remove(ctrlName)
                        Else
                            ctrlName.Visible = blnVisible
                        End If
                        ' When the crop frame is hidden, its width is given to the grower frame so
                        ' the row stays filled.
                        If ctrlName.Name = "frameCrop" Then
                            If Not blnVisible Then
                                frameGrower.Width = frameGrower.Width + frameCrop.Width
                            End If
                        End If
                    End If
                    ' The hotkey is registered even for a control just made invisible or a removed
                    ' tab page.
                    If Not ctrlName Is Nothing AndAlso Not IsNull(dr.Item("Hotkey")) Then
                        HotKeys.Add(ctrlName, dr.Item("HotKey"))
                    End If
                End While
            End If
            If Not dr.IsClosed Then dr.Close()
            ' Now set up the combos if necessary
            SQL = "SELECT ID, ControlName, ShowAll, Command, CommandType, NoOfCols, ColWidths, Visible FROM FDS_Combos WHERE (ID=1)"
            objCmd = New SqlCommand(SQL, PMdb.cnn)
            objData = OpenDataTable(objCmd)
            If objData.Rows.Count > 0 Then
                blnVisible = CBool(objData.Rows(0).Item("Visible"))
                intNoOfCols = NullToZero(objData.Rows(0).Item("NoOfCols"))
                ' A null or zero NoOfCols is treated as one column.
                If intNoOfCols = 0 Then intNoOfCols = 1
                ' The "(All)" entry carries ID 0 and is added before the query rows, so it sits at
                ' index 0.
                If objData.Rows(0).Item("ShowAll") = True Then cboFilter.Items.Add(New FlatComboBoxItem("(All)", "", "", "", 0))
                If Not IsNull(objData.Rows(0).Item("Command")) Then
                    ' The stored Command runs as plain text with no parameters; its column 0 is
                    ' the item ID, column 1 the display text, and columns 2 to 4 are read only as
                    ' far as NoOfCols asks.
                    SQL = objData.Rows(0).Item("Command")
                    objCmd = New SqlCommand(SQL, PMdb.cnn)
                    dr = objCmd.ExecuteReader
                    If dr.HasRows Then
                        While dr.Read
                            objCBI = New FlatComboBoxItem(dr.Item(1), "", "", "", dr.Item(0))
                            ' A NoOfCols above 4 fills no extra columns, though ColumnNum is still
                            ' set to that count below.
                            Select Case intNoOfCols
                                Case 2
                                    objCBI.Col2 = CStr(dr.Item(2))
                                Case 3
                                    objCBI.Col2 = CStr(dr.Item(2))
                                    objCBI.Col3 = CStr(dr.Item(3))
                                Case 4
                                    objCBI.Col2 = CStr(dr.Item(2))
                                    objCBI.Col3 = CStr(dr.Item(3))
                                    objCBI.Col4 = CStr(dr.Item(4))
                            End Select
                            cboFilter.Items.Add(objCBI)
                        End While
                    End If
                    If Not dr.IsClosed Then dr.Close()
                End If
                ' If there's more than the (All) entry in the combo then select the first option
                If objData.Rows(0).Item("ShowAll") = True And cboFilter.Items.Count > 1 Then cboFilter.SelectedIndex = 0
                cboFilter.ColumnNum = intNoOfCols
                ' One column spans the whole combo width; otherwise ColWidths supplies the widths
                ' as stored text.
                If intNoOfCols = 1 Then
                    cboFilter.ColumnWidth = cboFilter.Width
                Else
                    cboFilter.ColumnWidth = CStr(objData.Rows(0).Item("ColWidths"))
                End If
                ' A hidden filter hands its space to the grower frame, which takes over the
                ' filter's width and left position.
                If blnVisible = False Then
                    frameFilter.Visible = blnVisible
                    frameGrower.Width = frameGrower.Width + frameFilter.Width
                    frameGrower.Left = frameFilter.Left
                End If
            End If
            If Not dr.IsClosed Then dr.Close()
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFDS SetupForm", eErrorLevel.High, "", False)
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grower combo from FDS_Combos row 2 and then the crop combo from row 3 whenever
    ''' the filter changes. Each rebuild may select an entry, which raises cbo_SelectedIndexChanged
    ''' for that combo.
    ''' </summary>
    Private Sub cboFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFilter.SelectedIndexChanged
        Dim objCombo As FlatComboBox, objCBI As FlatComboBoxItem, objCmd As SqlCommand
        Dim dr As SqlDataReader, i As Integer, objData As DataTable, objRow As DataRow, intNoOfCols As Integer

        For i = 2 To 3
            If i = 2 Then
                objCombo = cboGrower
            Else
                objCombo = cboCrop
            End If
            ClearCombo(objCombo, True)
            SQL = "SELECT ID, ControlName, ShowAll, Command, CommandType, NoOfCols, ColWidths, Visible FROM FDS_Combos WHERE (ID=@ComboID)"
            objCmd = New SqlCommand(SQL, PMdb.cnn)
            objCmd.Parameters.AddWithValue("@ComboID", i)
            objData = OpenDataTable(objCmd)
            If objData.Rows.Count > 0 Then
                objRow = objData.Rows(0)
                intNoOfCols = NullToZero(objRow.Item("NoOfCols"))
                If intNoOfCols = 0 Then intNoOfCols = 1
                If objRow.Item("ShowAll") = True Then objCombo.Items.Add(New FlatComboBoxItem("(All)", "", "", "", 0))
                If Not IsNull(objRow.Item("Command")) Then
                    SQL = objRow.Item("Command")
                    objCmd = New SqlCommand(SQL, PMdb.cnn)
                    With objCmd
                        ' CommandType 1 marks the Command as a stored procedure; its parameters
                        ' are read from the server by DeriveParameters and only @Filter is given a
                        ' value, the filter combo's ID.
                        If objRow.Item("CommandType") = 1 Then
                            .CommandType = CommandType.StoredProcedure
                            SqlCommandBuilder.DeriveParameters(objCmd)
                            For L As Integer = 0 To .Parameters.Count - 1
                                Select Case .Parameters(L).ParameterName
                                    Case "@Filter"
                                        .Parameters(L).Value = cboFilter.ID
                                End Select
                            Next
                        Else
                            ' A text command gets @DMSUserID only when its text mentions that
                            ' name; no other parameter is bound for it.
                            .CommandType = CommandType.Text
                            If SQL.Contains("@DMSUserID") Then objCmd.Parameters.AddWithValue("@DMSUserID", gUserID)
                        End If
                        dr = .ExecuteReader
                    End With
                    If dr.HasRows Then
                        While dr.Read
                            ' Same column layout as the filter combo: ID first, display text
                            ' second, extras up to NoOfCols.
                            objCBI = New FlatComboBoxItem(dr.Item(1), "", "", "", dr.Item(0))
                            Select Case intNoOfCols
                                Case 2
                                    objCBI.Col2 = CStr(dr.Item(2))
                                Case 3
                                    objCBI.Col2 = CStr(dr.Item(2))
                                    objCBI.Col3 = CStr(dr.Item(3))
                                Case 4
                                    objCBI.Col2 = CStr(dr.Item(2))
                                    objCBI.Col3 = CStr(dr.Item(3))
                                    objCBI.Col4 = CStr(dr.Item(4))
                            End Select
                            objCombo.Items.Add(objCBI)
                        End While
                    End If
                    If Not dr.IsClosed Then dr.Close()
                End If
                objCombo.ColumnNum = intNoOfCols
                If intNoOfCols = 1 Then
                    objCombo.ColumnWidth = objCombo.Width
                Else
                    objCombo.ColumnWidth = CStr(objRow.Item("ColWidths"))
                End If
                ' With "(All)" the combo opens on it; without it, a list of exactly one entry
                ' selects that entry, and an empty or longer list stays unselected, which keeps
                ' the tabsheet hidden in cbo_SelectedIndexChanged.
                If objRow.Item("ShowAll") = True Then
                    objCombo.SelectedIndex = 0
                Else
                    If objCombo.Items.Count = 1 Then objCombo.SelectedIndex = 0
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs when the grower or crop changes, and also from btnSelectWeek and the Enter key in the
    ''' week picker. It warns before discarding grid contents, rebuilds the summary grid, resolves
    ''' FDSUserID, and shows and loads the tabsheet only when both combos have a selection.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGrower.SelectedIndexChanged, cboCrop.SelectedIndexChanged
        Dim blnDataPresent As Boolean
        ' If there's data in any of the grids and one of the filter controls is changed
        ' then ask the user if they really want to change these filters and lose previous action.
        For Each FlexCtrl As C1FlexGrid In GridCollection
            ' A grid counts as holding data only beyond its fixed rows plus one, so a grid with
            ' just its header and the empty add-new row counts as empty.
            If FlexCtrl.Rows.Count > FlexCtrl.Rows.Fixed + 1 Then
                blnDataPresent = True
                Exit For
            End If
        Next
        If blnDataPresent Then
            ' Answering No keeps the grid rows; since Tabsheet_Click only rebuilds grids of two
            ' rows or fewer, those rows stay on screen under the newly chosen grower or crop.
            If MessageBox.Show(FDSCaptions.ReadCaption("MSG_0011"), MyApp, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Clear the data from the grids
                For Each FlexCtrl As C1FlexGrid In GridCollection
                    ' Emptying the rows and clearing the grid leaves it at zero rows, so the next
                    ' Tabsheet_Click rebuilds it from the database.
                    FlexCtrl.Rows.Count = 0
                    FlexCtrl.Clear(ClearFlags.All)
                Next
            End If
        End If
        ' Reset the Summary grid
        With flexSummary
            ' The summary becomes a name/value list: fixed column 0 for the field name,
            ' left-aligned column 1 for the value, stretched to the grid's width.
            .Rows.Count = 0
            .Cols.Count = 2
            .Cols.Fixed = 1
            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
            .ExtendLastCol = True
        End With
        ' Next get the UserID from the Grower - this will default to the logged on user if not specified.
        FDSUserID = NullToZero(PMdb.DLookup("UserID", "CW_FarmInfo", "PMFarmerID = " & cboGrower.ID))
        If FDSUserID = 0 Then FDSUserID = gUserID
        ' Set the global variable gFarmerID as some of the data entry grids use it for lookups
        If cboGrower.ID > 0 Then gFarmerID = cboGrower.ID
        ' Set up and display the grower and crop summary grid
        Dim objCmd As New SqlCommand, dr As SqlDataReader, Row As Row, i As Integer
        With objCmd
            .Connection = PMdb.cnn
            .CommandText = "SP_FDS_GrowerSummaryGrid"
            .CommandType = CommandType.StoredProcedure
            .Parameters.AddWithValue("@GrowerID", cboGrower.ID)
        End With
        ' Only the first row of SP_FDS_GrowerSummaryGrid is used, and each of its fields becomes
        ' one summary row: a result with columns Farm and Area gives two rows, Farm and Area, with
        ' their values beside them. No rows leaves the summary empty.
        dr = objCmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            For i = 0 To dr.FieldCount - 1
                Row = flexSummary.Rows.Add
                Row(0) = dr.GetName(i)
                Row(1) = dr.Item(i)
            Next
        End If
        If Not dr.IsClosed Then dr.Close()
        flexSummary.AutoSizeCols()
        ' Clear the FDS No text box until there's either a new record or the selector is implemented
        txtFDSNo.Text = ""
        ' Load this FDS number or the next highest if there's not one there already
        ' Only show the tabsheet if both the filters are set
        If cboGrower.SelectedIndex <> -1 And cboCrop.SelectedIndex <> -1 Then
            Tabsheet.Visible = True
            Tabsheet.Enabled = True
            ' The current grid is loaded first because a rebuild sets dtStartDate for the chosen
            ' week, which the FDS number lookup below sends as @RecordDate; a grid that kept its
            ' rows skips the rebuild and leaves the earlier week's date.
            Tabsheet_Click(sender, EventArgs.Empty)
            ' Lookup the next FDS number
            objCmd = New SqlCommand
            With objCmd
                .Connection = PMdb.cnn
                .CommandText = "SP_FDS_LookupFDSNo"
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@GrowerID", cboGrower.ID)
                .Parameters.AddWithValue("@RecordDate", dtStartDate)
                ' btnSave_Click later sends this text as @FDSNo, with an empty box sent as null.
                txtFDSNo.Text = CStr(.ExecuteScalar)
            End With
        Else
            Tabsheet.Visible = False
        End If
        ' Stays disabled until dtpWeekStart changes again.
        btnSelectWeek.Enabled = False
    End Sub

    ''' <summary>
    ''' Loads the selected page's grid. The formatting is always refreshed into dsGridFormatting so
    ''' the edit handlers follow this grid's rules, but the grid is rebuilt only when it holds two
    ''' rows or fewer; a grid with entered rows keeps them until btnSave_Click empties it.
    ''' </summary>
    Private Sub Tabsheet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabsheet.Click, _
        Tabsheet.SelectedIndexChanged
        ' Static locals keep their values between calls; while blnBusy is set, a nested or
        ' repeated call returns at once. It is cleared after the Try, so a logged exception does
        ' not leave it set.
        Static blnBusy As Boolean
        Static gr As DataRow
        Static objDataTable As DataTable
        Static i As Integer
        Dim objCmd As SqlCommand, objGrid As C1.Win.C1FlexGrid.C1FlexGrid, objPage As TabPage, sngDayNo As Date
        Dim columnNames As SortedList, datRow As Row, strSelector() As String
        Dim arControlName() As String
        Dim objMC As MultiColumnDictionary, dr2 As DataRow, sep As String
        Dim objDR As DataRow, ListDic As ListDictionary
        ' This subroutine brings in the data present in the database for this grower/crop/week number.
        If blnBusy Then Exit Sub
        ' Sometimes I get this called twice so guard against it
        ' by having a static variable
        blnBusy = True
        Hourglass(True)
        Try
            objPage = Tabsheet.SelectedTab
            ' The page name is the GridCollection key set in SetupForm.
            objGrid = GridCollection(objPage.Name)
            ' Get the grid formatting information
            objCmd = New SqlCommand
            With objCmd
                .Connection = PMdb.cnn
                .CommandText = "SP_FDS_GridFormatting"
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@GridName", objGrid.Name)
            End With
            dsGridFormatting = OpenDataSet(objCmd)
            ' Two rows are the header plus the add-new row, which is an empty grid.
            If objGrid.Rows.Count <= 2 Then
                ' Find out if the data needs refreshing
                gridColumnDataTables = New DataSet
                columnNames = New SortedList
                ' The week runs seven days from GetWeekStartDate's result; the end is the sixth
                ' day after it, passed through EndOfDate.
                dtStartDate = GetWeekStartDate(dtpWeekStart.Value)
                dtEndDate = EndOfDate(DateAdd(DateInterval.Day, 6, dtStartDate))
                ' columnNames maps each of the seven dates to text such as "14 - Friday", the day
                ' of month and the weekday name, and serves as the DataMap for date-selector
                ' columns of type 2.
                For i = 0 To 6
                    sngDayNo = DateAdd(DateInterval.Day, i, dtStartDate)
                    columnNames.Add(sngDayNo, ConvString(sngDayNo.Date.Day) & " - " & sngDayNo.DayOfWeek.ToString)
                Next
                ' Redraw is off while columns and rows are rebuilt; it is turned back on after the
                ' load and in the Catch.
                objGrid.Redraw = False
                objGrid.Rows.Count = 0
                objGrid.Cols.Count = 0
                ' Get the formatting parameters
                If dsGridFormatting.Tables(0).Rows.Count > 0 Then
                    gr = dsGridFormatting.Tables(0).Rows(0)
                    Dim strSQL As String = gr.Item("SPName")
                    Dim intDateSelector As Integer = NullToZero(gr.Item("DateSelector"))
                    Dim strHiddenCols As String = gr.Item("HiddenCols")
                    ' DateSelector holds one "ColumnName;Type" entry per line; the text is split
                    ' on carriage returns here and stray line feeds are stripped from each entry
                    ' below.
                    strSelector = ConvString(gr.Item("DateSelector")).Split(Microsoft.VisualBasic.vbCr)
                    SQL = strSQL
                    ' SPName names the load procedure; its parameters are discovered from the
                    ' server and filled by name, and any parameter not listed below receives no
                    ' value here.
                    objCmd = New SqlCommand(SQL, PMdb.cnn)
                    With objCmd
                        .CommandType = CommandType.StoredProcedure
                        SqlCommandBuilder.DeriveParameters(objCmd)
                        For r As Integer = 0 To .Parameters.Count - 1
                            Select Case .Parameters(r).ParameterName
                                Case "@Filter"
                                    .Parameters(r).Value = cboFilter.ID
                                Case "@Grower"
                                    .Parameters(r).Value = cboGrower.ID
                                Case "@DateFrom"
                                    .Parameters(r).Value = dtStartDate
                                Case "@DateTo"
                                    .Parameters(r).Value = dtEndDate
                                Case "@Function"
                                    .Parameters(r).Value = 0 ' Don't make this day here, it's done in the grid code
                                Case "@UserID"
                                    .Parameters(r).Value = FDSUserID
                                Case "@DMSUserID"
                                    .Parameters(r).Value = gUserID
                                Case "@CropCode"
                                    .Parameters(r).Value = cboCrop.ID
                            End Select
                        Next
                        dr = .ExecuteReader
                    End With
                    ' Set up the grid columns
                    objGrid.Cols.Count = dr.FieldCount + 1
                    objGrid.Cols.Fixed = 1
                    objGrid.Rows.Count = 1
                    objGrid.Rows.Fixed = 1
                    objGrid.Cols(0).Name = "RecordSelector"
                    objGrid.Cols(0).Width = 30
                    For i = 1 To dr.FieldCount
                        objGrid.Cols(i).Name = dr.GetName(i - 1)
                        objGrid.Cols(i).Caption = myCaptions.ReadDBCaption(dr.GetName(i - 1))
                        objGrid.Cols(i).DataType = dr.GetFieldType(i - 1)
                    Next
                    ' Set up any special formatting of columns
                    For i = 0 To strSelector.Length - 1
                        strSelector(i) = strSelector(i).Replace(Microsoft.VisualBasic.vbLf, "")
                        If strSelector(i).Trim = "" Then Continue For
                        arControlName = strSelector(i).Split(";")
                        ' Type 1 changes nothing, type 2 makes the column a choice among the seven
                        ' week days, and type 3 edits and shows it as an HH:mm time; an entry
                        ' "ColA;3" gives ColA the mask "00:00".
                        Select Case arControlName(1)
                            Case 1 ' Visible field
                            Case 2 ' DatamAP OR COMBOBOX
                                objGrid.Cols.Item(arControlName(0)).DataMap = columnNames
                            Case 3 ' Time MASKED Field
                                objGrid.Cols.Item(arControlName(0)).EditMask = "00:00"
                                objGrid.Cols.Item(arControlName(0)).Format = "HH:mm"
                        End Select
                    Next
                    ' Now populate the data
                    While dr.Read
                        ' Column 0 of each loaded row holds the row's index, 1 for the first data
                        ' row. grid_KeyUp relies on this: a number there marks a row that came
                        ' from the database.
                        datRow = objGrid.Rows.Add
                        datRow.Item(0) = datRow.Index
                        For i = 0 To dr.FieldCount - 1
                            datRow.Item(i + 1) = dr.Item(i)
                        Next
                    End While
                    If Not dr.IsClosed Then dr.Close()

                    ' Fill the combos in the columns where necessary
                    gridComboCols = New Collection
                    ' Each table 1 row defines one lookup column: its SQL runs as text with the
                    ' context values it mentions, and the result becomes the column's DataMap or
                    ' ComboList according to ListType.
                    For Each gr In dsGridFormatting.Tables(1).Rows
                        SQL = gr.Item("SQL")
                        objCmd = New SqlCommand(SQL, PMdb.cnn)
                        ' Params to add:
                        If SQL.Contains("@GrowerCombo") Then objCmd.Parameters.AddWithValue("@GrowerCombo", cboGrower.ID)
                        If SQL.Contains("@StartDate") Then objCmd.Parameters.AddWithValue("@StartDate", dtStartDate)
                        If SQL.Contains("@EndDate") Then objCmd.Parameters.AddWithValue("@EndDate", dtEndDate)
                        If SQL.Contains("@Filter") Then objCmd.Parameters.AddWithValue("@Filter", cboFilter.ID)
                        If SQL.Contains("@User") Then objCmd.Parameters.AddWithValue("@User", FDSUserID)
                        If SQL.Contains("@DMSUserID") Then objCmd.Parameters.AddWithValue("@DMSUserID", gUserID)
                        If SQL.Contains("@CropCode") Then objCmd.Parameters.AddWithValue("@CropCode", cboCrop.ID)

                        objCmd.CommandType = CommandType.Text
                        objDataTable = OpenDataTable(objCmd)
                        objDataTable.TableName = gr.Item("ColName")
                        ' Only the structure is kept in gridColumnDataTables; the clone has no
                        ' rows. Both this Add and the keyed Collection.Add below reject a repeated
                        ' name, so each ColName may appear once per grid.
                        gridColumnDataTables.Tables.Add(objDataTable.Clone)
                        gridComboCols.Add(objGrid.Cols(gr.Item("ColName")), gr.Item("ColName"))
                        Select Case gr.Item("ListType")
                            Case 1
                                ' This is a multi: Single Column combo so implement the multi-column dictionary class
                                Dim strCols(objDataTable.Columns.Count - 2) As String
                                For i = 1 To objDataTable.Columns.Count - 1
                                    strCols(i - 1) = objDataTable.Columns(i).ColumnName
                                Next
                                Dim strIDcolName As String = gr.Item("KeyCol")
                                objMC = New MultiColumnDictionary(objDataTable, strIDcolName, strCols, 0)
                                objGrid.Cols(gr.Item("ColName")).DataMap = objMC
                            Case 2
                                ' This is straightforward ID, Value dictionary
                                ListDic = New ListDictionary
                                ' Maps key to display text; a repeated key raises from
                                ' ListDictionary.Add and ends the load in the Catch.
                                For Each dr2 In objDataTable.Rows
                                    ListDic.Add(dr2.Item(gr.Item("KeyCol")), dr2.Item(gr.Item("DisplayCol")))
                                Next
                                objGrid.Cols(gr.Item("ColName")).DataMap = ListDic
                            Case 3
                                ' This is the DropDownList style (pmTextCombo) so all we need to do is add
                                sep = ""
                                ' Builds a pipe-separated list with a leading pipe: rows A and B
                                ' give "|A|B".
                                For Each objDR In objDataTable.Rows
                                    sep += "|" + objDR.Item(gr.Item("DisplayCol"))
                                Next
                                objGrid.Cols(gr.Item("ColName")).ComboList = sep
                        End Select
                    Next
                    ' HiddenCols lists grid column indexes separated by semicolons, counted with
                    ' the record selector as 0, so "2;5" hides the second and fifth result fields.
                    If strHiddenCols.Length > 0 Then
                        Dim strHidden() As String = strHiddenCols.Split(";")
                        For i = 0 To strHidden.Length - 1
                            objGrid.Cols(CInt(strHidden(i))).Visible = False
                        Next
                    End If
                    ' Sizes every column except the record selector to its content.
                    objGrid.AutoSizeCols(1, CInt(objGrid.Cols.Count - 1), 0)
                End If
                objGrid.Redraw = True
                ' Save becomes available once a grid has been rebuilt.
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFDS Tabsheet_SelectedIndexChanged", eErrorLevel.Medium, "", False)
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objGrid IsNot Nothing Then objGrid.Redraw = True
        End Try
        Hourglass(False)
        blnBusy = False
    End Sub

    ''' <summary>
    ''' After a cell edit, marks the page red and runs every table 2 trigger whose TriggerCol is the
    ''' edited column, writing each non-null scalar result into that trigger's TargetCol in the same
    ''' row.
    ''' </summary>
    Private Sub grids_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _
                flexFDS1.AfterEdit, flexFDS2.AfterEdit, flexFDS3.AfterEdit, flexFDS4.AfterEdit, flexFDS5.AfterEdit, _
                flexFDS6.AfterEdit, flexFDS7.AfterEdit, flexFDS8.AfterEdit
        Dim objGrid As C1.Win.C1FlexGrid.C1FlexGrid, gr As DataRow, objPage As TabPage
        Dim objCmd As SqlCommand, Params() As String, intParam As Integer, result As Object, varData As Object
        ' This procedure introduces an SP to be run after editing a field in the gridviews control
        Try
            objGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            ' A cell left empty runs no trigger and leaves the page colour unchanged.
            If objGrid.GetData(e.Row, e.Col) Is Nothing Then Exit Sub
            objPage = objGrid.Parent
            objPage.ForeColor = Drawing.Color.Red
            objGrid.AutoSizeCols(1, objGrid.Cols.Count - 1, 0)
            ' Recomputes the shared week fields; the end here is six days after the start without
            ' EndOfDate, and btnSave_Click then saves with the recomputed start.
            dtStartDate = GetWeekStartDate(dtpWeekStart.Value)
            dtEndDate = DateAdd(DateInterval.Day, 6, dtStartDate)
            For Each gr In dsGridFormatting.Tables(2).Rows
                If objGrid.Cols(e.Col).Name = gr.Item("TriggerCol") Then
                    SQL = gr.Item("SQL")
                    If SQL <> "" Then
                        objCmd = New SqlCommand
                        With objCmd
                            .Connection = PMdb.cnn
                            .CommandType = CommandType.Text
                            .CommandText = SQL
                            ' Params to add:
                            If SQL.Contains("@GrowerCombo") Then .Parameters.AddWithValue("@GrowerCombo", cboGrower.ID)
                            If SQL.Contains("@DateFrom") Then .Parameters.AddWithValue("@DateFrom", dtStartDate)
                            If SQL.Contains("@DateTo") Then .Parameters.AddWithValue("@DateTo", dtEndDate)
                            If SQL.Contains("@User") Then .Parameters.AddWithValue("@User", FDSUserID)

                            ' ColParams lists column names separated by semicolons, bound in order
                            ' as @P0, @P1 and so on: "Qty;Rate" binds @P0 to the row's Qty and @P1
                            ' to its Rate, with empty cells sent as DBNull.
                            Params = ConvString(gr.Item("ColParams")).Split(";")
                            For intParam = 0 To Params.Length - 1
                                If IsNull(objGrid.GetData(e.Row, Params(intParam))) Then
                                    varData = DBNull.Value
                                Else
                                    varData = objGrid.GetData(e.Row, Params(intParam))
                                End If
                                .Parameters.AddWithValue("@P" & intParam.ToString, varData)
                            Next
                            result = .ExecuteScalar
                            ' A null result leaves TargetCol untouched; the last SetData argument
                            ' asks the grid to coerce the value to the target column's data type.
                            If Not IsNull(result) Then
                                ' Trying to keep the ability for the same proc to run in the server app
                                objGrid.SetData(e.Row, gr.Item("TargetCol"), result, True)
                            End If
                        End With
                    End If
                End If
            Next
        Catch Ex As Exception
            ErrLog.WriteToErrLog(Ex, "frmFDS grids_AfterEdit", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Before a lookup column is edited, builds a fresh ComboBox editor from the column's
    ''' IndividualRowSQL, filtered by other cells in the same row. grid_ValidateEdit later stores
    ''' the chosen item's ID, which the column's DataMap from Tabsheet_Click shows as text.
    ''' </summary>
    Private Sub grid_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _
        flexFDS1.BeforeEdit, flexFDS2.BeforeEdit, flexFDS3.BeforeEdit, flexFDS4.BeforeEdit, flexFDS5.BeforeEdit, _
        flexFDS6.BeforeEdit, flexFDS7.BeforeEdit, flexFDS8.BeforeEdit

        Dim objGrid As C1.Win.C1FlexGrid.C1FlexGrid, Params() As String
        Dim gr As DataRow, r1 As DataRow, i As Integer, objCombo As ComboBox, cbItem As ComboBoxItem, objDataTable As DataTable
        Dim strCaption As String, objCmd As SqlCommand
        ' This subroutine brings in the data for the combobox choice in the edited tabsheet grid.
        ' It takes the IndividualRowSQL for the column which has the Editor attached to it.
        Try
            objGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            If dsGridFormatting.Tables(1).Rows.Count > 0 Then
                For Each gr In dsGridFormatting.Tables(1).Rows
                    If gr.Item("ColName") = objGrid.Cols(e.Col).Name Then
                        strCaption = ConvString(gr.Item("IndRowBoundCol"))
                        ' IndRowBoundCol names the columns this lookup depends on; if any of them
                        ' is empty in this row the edit is cancelled, so a dependent choice can
                        ' only be made once its parent values are filled.
                        If strCaption <> "" Then
                            For Each strBound As String In strCaption.Split(";")
                                If objGrid(e.Row, strBound) = Nothing Then
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            Next
                        End If
                        If Not IsNull(gr.Item("IndividualRowSQL")) Then
                            SQL = gr.Item("IndividualRowSQL")
                            objCmd = New SqlCommand
                            With objCmd
                                .CommandText = SQL
                                .CommandType = CommandType.Text
                                .Connection = PMdb.cnn
                                ' Compile the bound params and add them
                                Params = ConvString(gr.Item("IndRowBoundCol")).Split(";")
                                For i = 0 To Params.Length - 1
                                    .Parameters.AddWithValue("@P" & i.ToString, objGrid.GetData(e.Row, Params(i)))
                                Next
                                ' As in grids_AfterEdit, the shared week fields are recomputed
                                ' without EndOfDate.
                                dtStartDate = GetWeekStartDate(dtpWeekStart.Value)
                                dtEndDate = DateAdd(DateInterval.Day, 6, dtStartDate)
                                ' Params to add:
                                If SQL.Contains("@GrowerCombo") Then .Parameters.AddWithValue("@GrowerCombo", cboGrower.ID)
                                If SQL.Contains("@StartDate") Then .Parameters.AddWithValue("@StartDate", dtStartDate)
                                If SQL.Contains("@EndDate") Then .Parameters.AddWithValue("@EndDate", dtEndDate)
                                If SQL.Contains("@Filter") Then .Parameters.AddWithValue("@Filter", cboFilter.ID)
                                If SQL.Contains("@User") Then .Parameters.AddWithValue("@User", FDSUserID)
                            End With
                            objDataTable = OpenDataTable(objCmd)
                            ' Create a generic Combobox type control to load the data into.
                            objCombo = New ComboBox
                            objCombo.Items.Clear()
                            Select Case gr.Item("ListType")
                                ' ListTypes 1 and 2 give a fixed list of key/display items,
                                ' preselecting the one whose ID equals a numeric current cell
                                ' value; type 3 gives a typeable list of the first column's text.
                                Case 1, 2
                                    objCombo.DropDownStyle = ComboBoxStyle.DropDownList
                                    For Each r1 In objDataTable.Rows
                                        cbItem = New ComboBoxItem(r1.Item(gr.Item("DisplayCol")), r1.Item(gr.Item("KeyCol")))
                                        objCombo.Items.Add(cbItem)
                                        ' Set the selected item as the current one (if there is one)
                                        If IsNumeric(objGrid.GetData(e.Row, e.Col)) Then
                                            If cbItem.ID = objGrid.GetData(e.Row, e.Col) Then objCombo.SelectedItem = cbItem
                                        End If
                                    Next
                                Case 3
                                    objCombo.DropDownStyle = ComboBoxStyle.DropDown
                                    For Each r1 In objDataTable.Rows
                                        strCaption = r1.Item(0)
                                        objCombo.Items.Add(strCaption)
                                    Next
                            End Select
                            ' The new editor replaces the column's previous one, which is disposed
                            ' only when it was a ComboBox.
                            Dim oldEditor As ComboBox = TryCast(objGrid.Cols(e.Col).Editor, ComboBox)
                            objGrid.Cols(e.Col).Editor = objCombo
                            If oldEditor IsNot Nothing Then oldEditor.Dispose()
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFDS grid_BeforeEdit", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    Private Sub grid_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        flexFDS1.KeyUp, flexFDS2.KeyUp, flexFDS3.KeyUp, flexFDS4.KeyUp, flexFDS5.KeyUp, flexFDS6.KeyUp, _
        flexFDS7.KeyUp, flexFDS8.KeyUp
        ' Delete removes or hides the current row after confirmation, and Ctrl+C copies the
        ' current row into the grid's last row; row 0 is the fixed header and is ignored.
        Dim objGrid As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid), intCol As Integer
        With objGrid
            If .Row > 0 Then
                If e.KeyCode = Keys.Delete Then
                    If MessageBox.Show(FDSCaptions.ReadCaption("MSG_0006"), MyApp, MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' A number in column 0 marks a row loaded from the database: it is only
                        ' hidden, and only when blnCanDelete allows, so btnSave_Click can send it
                        ' with @Delete. Rows typed since the load have nothing numeric there and
                        ' are removed outright.
                        If IsNumeric(.GetData(.Row, 0)) Then
                            If Not blnCanDelete Then
                                MessageBox.Show(My.Resources.Captions.MSG_0016, MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                            .Rows.Item(.Row).Visible = False
                        Else
                            .RemoveItem(.Row)
                        End If
                    End If
                ElseIf e.Control And e.KeyCode = Keys.C Then
                    ' The add-new row itself is not copied.
                    If .Rows(.Row).IsNew Then Exit Sub
                    ' Visible data columns are copied except FieldName, which keeps its existing
                    ' value in the target row.
                    For intCol = .Cols.Fixed To .Cols.Count - 1
                        If .Cols(intCol).Visible Then
                            If .Cols(intCol).Name = "FieldName" Then
                            Else
                                .SetData(.Rows.Count - 1, intCol, .GetData(.Row, intCol))
                            End If
                        End If
                    Next
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Validates and saves the current grid: required columns are checked, a header record is
    ''' written through SP_FDS_SaveRecordSheet, then every data row is sent through the table 3
    ''' command with that header's ID. Chemical applications add an audit step, and after a
    ''' completed save the grid is emptied and rebuilt through Tabsheet_Click.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim objCmd As SqlCommand, objGrid As C1.Win.C1FlexGrid.C1FlexGrid
        Dim objPage As TabPage, blnSave As Boolean, gr As DataRow, intRecID As Integer
        Dim i As Integer, strParams() As String, blnValid As Boolean, Row As Row
        Dim strMsg As String, Control() As String, intRows As Integer, blnNewApp As Boolean, crCmd As SqlCommand
        Dim strDMSAppID As String, auditData As DataTable, frmAudit As frmFDSAudit
        ' Saves the changes in the grid to the tables (which one depends on which grid is active)
        ' Calls a stored procedure in SQL with a parameter mapping specified in the grid formatting
        ' NOTE 1 this SP returns an ID to be carried forward into other columns.
        Try
            Hourglass(True)
            ' Save stays disabled during the run and is re-enabled after the Try, also after a
            ' validation failure or a cancelled audit.
            btnSave.Enabled = False

            objPage = Tabsheet.SelectedTab
            objGrid = GridCollection(objPage.Name)
            With objGrid
                ' Get the grid formatting information
                objCmd = New SqlCommand
                With objCmd
                    .Connection = PMdb.cnn
                    .CommandText = "SP_FDS_GridFormatting"
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@GridName", objGrid.Name)
                End With
                ' Refreshed here because another grid's set may be loaded; table 3 holds the save
                ' definition, and with no row there nothing is saved and no message is shown.
                dsGridFormatting = OpenDataSet(objCmd)
                If dsGridFormatting.Tables(3).Rows.Count > 0 Then
                    gr = dsGridFormatting.Tables(3).Rows(0)

                    If Not IsNull(gr.Item("RequiredCols")) Then
                        ' RequiredCols is a semicolon list of column names checked on each visible
                        ' data row; fixed rows, the add-new row and rows hidden by grid_KeyUp are
                        ' skipped.
                        Dim MandatoryCols() As String = ConvString(gr.Item("RequiredCols")).Split(";")
                        blnValid = True
                        strMsg = ""
                        For i = 0 To MandatoryCols.Length - 1
                            For Each Row In .Rows
                                If Not Row.IsNew And Row.Index > .Rows.Fixed - 1 And Row.Visible Then
                                    If IsNull(.GetData(Row.Index, .Cols(MandatoryCols(i)).Index)) Then
                                        blnValid = False
                                        strMsg &= vbCrLf & myCaptions.ReadDBCaption(MandatoryCols(i)) & " {row " & Row.Index & "}"
                                    Else
                                        ' Int32 and Single columns must also be above zero. A
                                        ' missing Rate on row 3 adds the line "Rate {row 3}" using
                                        ' Rate's caption, and all failures are collected before
                                        ' one message is shown.
                                        Select Case .Cols(MandatoryCols(i)).DataType.ToString
                                            Case GetType(Int32).ToString, GetType(Single).ToString
                                                ' Check that the value is not 0 as well
                                                If NullToZero(.GetData(Row.Index, MandatoryCols(i))) <= 0 Then
                                                    blnValid = False
                                                    strMsg &= vbCrLf & myCaptions.ReadDBCaption(MandatoryCols(i)) & " {row " & Row.Index & "}"
                                                End If
                                        End Select
                                    End If
                                End If
                            Next
                        Next
                        If blnValid = False Then
                            MessageBox.Show(My.Resources.Captions.MSG_0013 & ": " & strMsg, MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Try
                        End If
                    End If
                    ' Record header is always saved to CW_FDS table so this is done before sending each record line
                    objCmd = New SqlCommand
                    With objCmd
                        .Connection = PMdb.cnn
                        .CommandType = CommandType.StoredProcedure
                        .CommandText = "SP_FDS_SaveRecordSheet"
                        .CommandTimeout = CInt(mySettings.OptionValue("ConnectionTimeout"))
                        .Parameters.AddWithValue("@UserID", FDSUserID)
                        .Parameters.AddWithValue("@Grower", cboGrower.ID)
                        .Parameters.AddWithValue("@RecordDate", dtStartDate)
                        .Parameters.AddWithValue("@DMSUserID", gUserID)
                        .Parameters.AddWithValue("@FDSNo", ZeroLenToNull(txtFDSNo.Text))
                        intRecID = NullToZero(.ExecuteScalar)
                    End With

                    SQL = gr.Item("SQL")
                    ' ParameterMapping holds one "@Parameter;ColumnName" pair per line; splitting
                    ' on CR and LF with empty entries removed gives one entry per pair, and
                    ' "@Qty;Quantity" binds @Qty to the row's Quantity cell.
                    strParams = ConvString(gr.Item("ParameterMapping")).Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                    blnNewApp = False
                    ' Delete the original selection
                    Select Case SQL
                        Case "SP_FDS_SaveChemicalApplications"
                            blnNewApp = True
                            objCmd = New SqlCommand("DELETE FROM TEMP_ReportSelection WHERE (UserID = " & gUserID & ")", PMdb.cnn)
                            objCmd.ExecuteNonQuery()
                    End Select
                    ' Set up the new command - set all parameters and execute the stored proc for each row
                    objCmd = New SqlCommand
                    With objCmd
                        .Connection = PMdb.cnn
                        ' QueryType 1 runs SQL as a stored procedure name; any other value runs it
                        ' as command text.
                        If gr.Item("QueryType") = 1 Then
                            .CommandType = CommandType.StoredProcedure
                        Else
                            .CommandType = CommandType.Text
                        End If
                        .CommandText = SQL
                        .CommandTimeout = CInt(mySettings.OptionValue("ConnectionTimeout"))
                        For Each Row In objGrid.Rows
                            ' Hidden rows are included here, unlike in validation, so deletions
                            ' reach the database.
                            If Not Row.IsNew And Row.Index > objGrid.Rows.Fixed - 1 Then
                                ' clear out the parameters from the last iteration
                                objCmd.Parameters.Clear()
                                ' @UserID and @RecordID are sent with every row in addition to the
                                ' mapped parameters.
                                .Parameters.AddWithValue("@UserID", FDSUserID)
                                .Parameters.AddWithValue("@RecordID", intRecID)
                                For i = 0 To strParams.Length - 1
                                    strParams(i) = strParams(i).Replace(vbLf, "")
                                    Control = strParams(i).Split(";")
                                    ' Date values are passed as they are; others are converted to
                                    ' text, with an empty string sent as null.
                                    If IsDate(objGrid.GetData(Row.Index, objGrid.Cols(Control(1)).Index)) Then
                                        objCmd.Parameters.AddWithValue(Control(0), objGrid.GetData(Row.Index, objGrid.Cols(Control(1)).Index))
                                    Else
                                        objCmd.Parameters.AddWithValue(Control(0), ZeroLenToNull(CStr(objGrid.GetData(Row.Index, objGrid.Cols(Control(1)).Index))))
                                    End If
                                Next i
                                ' Rows hidden by grid_KeyUp get @Delete = 1; visible rows send no
                                ' @Delete parameter at all.
                                If Not Row.Visible Then
                                    .Parameters.AddWithValue("@Delete", 1)
                                End If
                                intRows = .ExecuteNonQuery
                                ' Check for the new application flag (if set then proc will create a new DMS application record.
                                ' If this is set then select the DMSAppID
                                If blnNewApp And Row.Visible Then
                                    intRows = NullToZero(objGrid.GetData(Row.Index, objGrid.Cols("PMApplicationID").Index))
                                    If intRows = 0 Then
                                        strDMSAppID = "INSERT INTO TEMP_ReportSelection (UserID, SelectedID, SelectedText) " & _
                                            "SELECT " & gUserID & " AS UserID, IDENT_CURRENT('CW_RecAps') AS SelectedID, N'A' As SelectedText"
                                    Else
                                        strDMSAppID = "INSERT INTO TEMP_ReportSelection (UserID, SelectedID, SelectedText) " & _
                                            "SELECT " & gUserID & " AS UserID, " & intRows & " AS SelectedID, N'U' As SelectedText"
                                    End If
                                    crCmd = New SqlCommand(strDMSAppID, PMdb.cnn)
                                    crCmd.ExecuteNonQuery()
                                End If
                            End If
                        Next
                    End With

                    ' Now, if records have been inserted into the temp table then
                    ' (a) Show the user the records they have selected and ask them to audit the applications.
                    ' (b) Update the status of the records in the temp table according to the audit.
                    If blnNewApp Then
                        objCmd = New SqlCommand
                        With objCmd
                            .Connection = PMdb.cnn
                            .CommandType = CommandType.StoredProcedure
                            .CommandText = "QRY_AuditApplications"
                            If .CommandTimeout < 60 Then .CommandTimeout = 60
                            ' Pass in user number to return specific records only
                            .Parameters.AddWithValue("@UserID", gUserID)
                        End With
                        ' QRY_AuditApplications returns this user's audit rows; with none, the
                        ' save counts as accepted without a dialog.
                        auditData = OpenDataTable(objCmd)
                        blnSave = False
                        If auditData.Rows.Count > 0 Then
                            frmAudit = New frmFDSAudit
                            frmAudit.dtAudit = auditData
                            ' OK from the audit dialog records the warnings through
                            ' APP_AuditWarnings and accepts the save; any other result rejects it.
                            If frmAudit.ShowDialog = DialogResult.OK Then
                                objCmd = New SqlCommand
                                With objCmd
                                    .Connection = PMdb.cnn
                                    .CommandType = CommandType.StoredProcedure
                                    .CommandText = "APP_AuditWarnings"
                                    .Parameters.AddWithValue("@UserID", gUserID)
                                    .Parameters.AddWithValue("@AppName", "FDS Client")
                                    .ExecuteNonQuery()
                                End With
                                ' next save the data
                                blnSave = True
                            Else
                                ' Give user a chance to go back and change the application if necessary
                                blnSave = False
                            End If
                            frmAudit.Dispose()
                        Else
                            blnSave = True
                        End If
                        ' The temp rows receive the accepted or rejected status either way. The
                        ' row commands have already run for every row before the audit, so
                        ' rejecting only sets this status, shows the cancel message and skips the
                        ' reload.
                        objCmd = New SqlCommand
                        With objCmd
                            .Connection = PMdb.cnn
                            .CommandType = CommandType.StoredProcedure
                            .CommandText = "SP_FDS_UpdateTempChemicalApplications"
                            If blnSave Then
                                .Parameters.AddWithValue("@NewRecordStatus", 2) ' Application Ready For Processing
                            Else
                                .Parameters.AddWithValue("@NewRecordStatus", 201) ' Application Audit Warning
                            End If
                            .Parameters.AddWithValue("@UserID", gUserID)
                            .ExecuteNonQuery()
                        End With
                        If Not blnSave Then
                            MsgBox(objPage.Text & " Cancelled!", MsgBoxStyle.Information, MyApp)
                            Exit Try
                        End If
                    End If
                    ' clear the list and reload all the data -
                    ' - particularly important for multiple sprays because totals have to be recalculated
                    ' clear the grid first to save the SQL getting the status wrong but can't use .Clear here coz
                    ' would lose the col widths and captions but keeping it for the moment
                    .Rows.Count = 0
                    ' objPage is passed as sender; Tabsheet_Click ignores its arguments and
                    ' reloads Tabsheet.SelectedTab.
                    Tabsheet_Click(objPage, e)
                    ' All gone well
                    MsgBox(objPage.Text & " Saved!", MsgBoxStyle.Information, MyApp)
                End If
            End With
        Catch Ex As Exception
            ErrLog.WriteToErrLog(Ex, "frmFDS btnSave_Click", eErrorLevel.High, "", False)
        End Try
        btnSave.Enabled = True
        Hourglass(False)
    End Sub

    ''' <summary>
    ''' Enter in the week picker reloads the same way as btnSelectWeek, through
    ''' cbo_SelectedIndexChanged.
    ''' </summary>
    Private Sub dtpWeekStart_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        dtpWeekStart.KeyDown
        ' Enables a user to enter a date
        If e.KeyCode = Keys.Enter Then cbo_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Date columns reject an empty editor text with a message and keep the editor open. For a
    ''' ComboBox editor the selected ComboBoxItem's ID is written into the cell, so the cell stores
    ''' the key and the DataMap shows the text; typed entries from a type 3 list are plain strings
    ''' and keep their text.
    ''' </summary>
    Private Sub grid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles _
        flexFDS1.ValidateEdit, flexFDS2.ValidateEdit, flexFDS3.ValidateEdit, flexFDS4.ValidateEdit, flexFDS5.ValidateEdit, _
        flexFDS6.ValidateEdit, flexFDS7.ValidateEdit, flexFDS8.ValidateEdit
        Dim objGrid As C1.Win.C1FlexGrid.C1FlexGrid, objCombo As ComboBox, cbItem As ComboBoxItem
        Try
            objGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            With objGrid
                If .Cols(e.Col).DataType Is GetType(Date) Then
                    If IsNull(.Editor.Text) Then
                        MessageBox.Show(My.Resources.Captions.MSG_0014, MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                    End If
                ElseIf TypeOf (.Editor) Is ComboBox Then
                    objCombo = CType(.Editor, ComboBox)
                    If Not objCombo.SelectedIndex = -1 Then
                        If TypeOf objCombo.SelectedItem Is ComboBoxItem Then
                            cbItem = objCombo.SelectedItem
                            ' Don't need to test if empty as we're in change object, i.e. mustn't be empty
                            .SetData(e.Row, e.Col, cbItem.ID)
                        End If
                    End If
                End If
            End With
        Catch Ex As Exception
            ErrLog.WriteToErrLog(Ex, "frmFDS grid_ValidateEdit", eErrorLevel.High, "", False)
        End Try
    End Sub

    Private Sub dtpWeekStart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpWeekStart.ValueChanged
        ' This sub sets the tabsheet invisible when the week selector is changed so that the
        ' button has to be clicked and the data refreshed
        Tabsheet.Visible = False
        ' cbo_SelectedIndexChanged disables the button again after reloading, so it is enabled
        ' only while a new week is waiting to be loaded.
        btnSelectWeek.Enabled = True
    End Sub

    Private Sub btnSelectWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectWeek.Click
        cbo_SelectedIndexChanged(sender, e)
    End Sub

    Private Class gridFormatting
        Public col As Column
        Public ListType As Integer = 0
        Public sql As String = ""
        Public Sub New(ByVal pCol As Column, Optional ByVal pListType As Integer = 0, Optional ByVal pSql As String = "")
            col = pCol
            ListType = pListType
            sql = pSql
        End Sub
    End Class

End Class
