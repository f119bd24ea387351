' Builds a tabbed editor of up to thirteen list grids whose columns, dropdowns, triggers and save
' rules all come from database setup tables instead of being fixed in code. On load, SetupForm
' maps each tab page to its grid, applies stored captions, visibility and hotkeys, and then the
' selected tab's grid is filled. Tabsheet_Click fetches the grid's setup through
' SP_FDS_GridFormatting into dsGridFormatting, fills the grid from the named stored procedure and
' attaches its combo lists. The edit handlers read that same shared dataset, so they always follow
' the most recently fetched grid's setup. btnSave_Click sends every loaded row back through the
' configured save query, one call per row, and then forces a reload.
Imports PMClassLib
Imports C1.Win.C1FlexGrid
Imports FDSClient.AppGlobals
Imports PMClassLib.SystemGlobals
Imports FDSClient.ValidateData
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System.Collections.Specialized


Public Class frmFDSLists

    ''' <summary>
    ''' Maps a control to the key value that activates it; filled from FDS_ControlCaptions rows that
    ''' have a Hotkey, and searched in frmFDS_KeyUp.
    ''' </summary>
    Private HotKeys As New HotKeyCollection

    ''' <summary>
    ''' Keyed by tab page name, holding the grid on that page, so the selected tab's name is enough
    ''' to find its grid. A tab page later removed from Tabsheet keeps its entry here.
    ''' </summary>
    Private GridCollection As New Collection
    ''' <summary>
    ''' Rebuilt on every grid load; holds an empty schema copy of each combo table, named after the
    ''' grid column it feeds.
    ''' </summary>
    Private gridColumnDataTables As DataSet
    ''' <summary>
    ''' Shared by the load, edit and save handlers and replaced on each tab change and save. Table 0
    ''' holds the load procedure and hidden columns, table 1 the combo definitions, table 2 the
    ''' after-edit triggers and table 3 the save settings.
    ''' </summary>
    Private dsGridFormatting As DataSet
    ''' <summary>
    ''' Grid columns that received a dropdown in the last grid load, keyed by column name.
    ''' </summary>
    Private gridComboCols As Collection
    Private FDSUserID As Integer = 1

#Region "Sub Routines"
    ''' <summary>
    ''' Finds the first hotkey entry whose value matches the released key; a tab page is brought to
    ''' the front, while any other control only receives focus.
    ''' </summary>
    Private Sub frmFDS_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If HotKeys.ContainsValue(e.KeyValue) Then
            For Each de As DictionaryEntry In HotKeys
                If de.Value = e.KeyValue Then
                    Dim TheControl As Control = CType(de.Key, Control)
                    If TypeOf TheControl Is TabPage Then
                        Tabsheet.SelectedTab = CType(TheControl, TabPage)
                    Else
                        TheControl.Focus()
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' SetupForm must run first, because it fills GridCollection, which Tabsheet_Click needs to
    ''' find the grid of the tab shown at start.
    ''' </summary>
    Private Sub frmFDS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SystemFunctions.Hourglass(True)
        SetupForm()
        ' Called directly because showing the first tab raises no selection change, so its grid
        ' would stay empty.
        Tabsheet_Click(sender, System.EventArgs.Empty)
        SystemFunctions.Hourglass(False)
    End Sub

    ''' <summary>
    ''' Registers the grids, gives each one the shared formatting with adding and deleting rows
    ''' enabled, and then applies the per-control settings stored for this form.
    ''' </summary>
    Private Sub SetupForm()
        With GridCollection
            .Add(flexFDSList1, TabPage1.Name)
            .Add(flexFDSList2, TabPage2.Name)
            .Add(flexFDSList3, TabPage3.Name)
            .Add(flexFDSList4, TabPage4.Name)
            .Add(flexFDSList5, TabPage5.Name)
            .Add(flexFDSList6, TabPage6.Name)
            .Add(flexFDSList7, TabPage7.Name)
            .Add(flexFDSList8, TabPage8.Name)
            .Add(flexFDSList9, TabPage9.Name)
            .Add(flexFDSList10, TabPage10.Name)
            .Add(flexFDSList11, TabPage11.Name)
            .Add(flexFDSList12, TabPage12.Name)
            .Add(flexFDSList13, TabPage13.Name)
        End With

        ' Every grid gets AllowAddNew, which gives it the new-row line that the save and delete
        ' code later tells apart from loaded rows.
        Dim thisctl As C1.Win.C1FlexGrid.C1FlexGrid
        For Each thisctl In GridCollection
            GridFunctions.FormatGrid(thisctl, True, False, True)
            thisctl.AllowAddNew = True
            thisctl.AllowDelete = True
        Next

        ' Rows are matched on the form's Name, so renaming the form cuts it off from its stored
        ' captions, visibility and hotkeys.
        SQL = "SELECT ID, ControlName, DisplayText, Hotkey, Visible FROM FDS_ControlCaptions " & _
              "WHERE (FormName = @FormName)"
        Dim cmd As New SqlCommand(SQL, PMdb.cnn)
        cmd.Parameters.AddWithValue("@FormName", Me.Name)
        Dim dr As SqlDataReader = cmd.ExecuteReader
        If dr.HasRows Then
            Dim visible As Boolean
            Dim controlname As String
            While dr.Read
                Dim ctl As Control = Nothing
                controlname = SystemFunctions.ConvString(dr("ControlName"))
                ' ControlName is a ";" path through nested Controls. "Tabsheet;TabPage3" finds
                ' TabPage3 inside Tabsheet. A name missing part way leaves ctl as Nothing, and the
                ' row is skipped.
                Dim tokens() As String = controlname.Split(";")
                If tokens.Length > 1 Then
                    ctl = Me.Controls(tokens(0))
                    For i As Integer = 1 To tokens.Length - 1
                        If ctl IsNot Nothing Then ctl = ctl.Controls(tokens(i))
                    Next
                Else
                    ctl = Me.Controls(tokens(0))
                End If
                ' DisplayText replaces the caption only when it is not null, and Visible is
                ' applied in either case.
                If Not ctl Is Nothing Then
                    visible = CBool(dr("Visible"))
                    If SystemFunctions.IsNull(dr("DisplayText")) = False Then
                        ctl.Text = CStr(dr("DisplayText"))
                    End If
                    ' A hidden tab page is taken out of Tabsheet, because setting Visible on a
                    ' TabPage does not remove its tab; its grid stays in GridCollection.
                    If TypeOf ctl Is TabPage Then
                        If visible = False Then
                            Tabsheet.TabPages.Remove(CType(ctl, TabPage))
                        End If
                    Else
                        ctl.Visible = visible
                    End If
                End If
                ' The hotkey is registered even for a control just hidden or removed, as long as
                ' the control was found.
                If Not ctl Is Nothing AndAlso SystemFunctions.IsNull(dr("Hotkey")) = False Then
                    HotKeys.Add(ctl, dr("HotKey"))
                End If
            End While
        End If
        ' Closes the reader so later commands can run on the same shared connection.
        If dr.IsClosed = False Then dr.Close()
    End Sub

    ''' <summary>
    ''' The Static locals keep their values between calls; BusyProcessing blocks a second pass while
    ''' one is running, since this routine handles both Click and SelectedIndexChanged and can be
    ''' raised again while a grid loads.
    ''' </summary>
    Private Sub Tabsheet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabsheet.SelectedIndexChanged, Tabsheet.Click
        'This routine handles all the loading of grids and combo editors
        'It is called when the form loads or if the tabsheet is clicked

        Static BusyProcessing As Boolean
        Static dr As DataRow
        Static dt As DataTable
        Static n As Integer
        If BusyProcessing = True Then
            Exit Sub
        End If
        BusyProcessing = True

        SystemFunctions.Hourglass(True)

        Try


            Dim cmd As New SqlCommand
            Dim activeTab As TabPage = Tabsheet.SelectedTab
            ' Fetching the grid by tab name assumes every tab page is registered in
            ' GridCollection; any other page makes the cast fail into the Catch.
            Dim flexFDSList As C1.Win.C1FlexGrid.C1FlexGrid = GridCollection.Item(activeTab.Name)

            'Get our grid properties specific to this grid
            With cmd
                .Connection = PMdb.cnn
                .CommandText = "SP_FDS_GridFormatting"
                .CommandType = CommandType.StoredProcedure

                .Parameters.AddWithValue("@GridName", flexFDSList.Name)
            End With

            'Grab this grids setup info for looping through later on
            dsGridFormatting = SystemFunctions.OpenDataSet(cmd)

            'Let's load the data
            If flexFDSList.Rows.Count <= 1 Then

                ' The dataset is rebuilt only when the grid has no data rows, so a tab that is
                ' already filled keeps its rows and edits, while its setup is still fetched again
                ' above.
                gridColumnDataTables = New DataSet             'Is used for storing all of our gridcombo data reader info for easy access later on

                With flexFDSList
                    .Redraw = False                 'Need this to avoid hideous clatter ;-)
                    .Rows.Count = 0                 'Clear the grid (including column headers)
                    .Cols.Count = 0                 'Clear the grid (including column headers)
                End With

                ' With no setup row the grid is left with no rows or columns at all, and only
                ' Redraw is restored.
                If dsGridFormatting.Tables(0).Rows.Count > 0 Then

                    'Row(0) contains the start and end column values and Sp Name and hidden cols
                    dr = dsGridFormatting.Tables(0).Rows(0)

                    'Save the tokens
                    Dim spname As String = dr("SPName")
                    ' Holds the semicolon list of column indexes hidden once the grid is filled.
                    Dim hiddencols As String = dr("HiddenCols")

                    'Now let's plonk in our stored procedure straight into the data reader
                    SQL = spname
                    cmd = New SqlCommand(SQL, PMdb.cnn)

                    With cmd

                        .CommandType = CommandType.StoredProcedure
                        ' Asks the server for the procedure's parameter list; @UserID and
                        ' @DMSUserID are filled in, and every other parameter is left with no
                        ' value.
                        SqlCommandBuilder.DeriveParameters(cmd)
                        Dim paramName As String
                        For i = 0 To cmd.Parameters.Count - 1
                            paramName = cmd.Parameters(i).ParameterName
                            Select Case paramName
                                Case "@UserID"
                                    cmd.Parameters(i).Value = FDSUserID
                                Case "@DMSUserID"
                                    cmd.Parameters(i).Value = UserGlobals.gUserID
                            End Select
                        Next i
                        ' AppGlobals.dr is shared application-wide and must be closed before the
                        ' combo queries below run on the same connection.
                        AppGlobals.dr = .ExecuteReader
                    End With

                    With flexFDSList
                        ' One more column than the result has fields: column 0 is the record
                        ' selector and field k lands in column k + 1.
                        .Cols.Count = AppGlobals.dr.FieldCount + 1
                        .Cols.Fixed = 1
                        .Rows.Count = 1
                        .Rows.Fixed = 1

                        .Cols(0).Name = "RecordSelector"
                        .Cols(0).Width = 30

                        ' Column names come straight from the result, and the triggers, combos,
                        ' required columns and parameter mapping all look columns up by these
                        ' names.
                        For n = 1 To AppGlobals.dr.FieldCount
                            .Cols(n).Name = AppGlobals.dr.GetName(n - 1)
                            .Cols(n).Caption = SystemGlobals.myCaptions.ReadDBCaption(AppGlobals.dr.GetName(n - 1))
                            .Cols(n).DataType = AppGlobals.dr.GetFieldType(n - 1)
                        Next n

                        Dim row As Row
                        While AppGlobals.dr.Read
                            ' Each Rows.Add appends after the single fixed header row, so data
                            ' rows start at index 1.
                            row = .Rows.Add
                            ' The record selector stores the row's index, for example 1, 2, 3;
                            ' grid_KeyUp uses a numeric value here to recognise a row that came
                            ' from the database.
                            row(0) = row.Index
                            For n = 0 To AppGlobals.dr.FieldCount - 1
                                row(n + 1) = AppGlobals.dr(n)
                            Next n
                        End While
                    End With
                    ' Must be closed before the next command on PMdb.cnn; without multiple active
                    ' result sets the connection rejects a second command while a reader is open.
                    If AppGlobals.dr.IsClosed = False Then AppGlobals.dr.Close()


                    'Next the combos
                    gridComboCols = New Collection        'Points to all Combo Columns of the last loaded grid
                    ' Each row of table 1 describes one dropdown column: its SQL, the target
                    ' ColName, ListType, KeyCol and DisplayCol.
                    For Each thisrow As DataRow In dsGridFormatting.Tables(1).Rows
                        SQL = thisrow("SQL")
                        cmd = New SqlCommand(SQL, PMdb.cnn)

                        ' Contains is a plain substring test, so SQL using @UserID also matches
                        ' and gets an @User parameter as well.
                        If SQL.Contains("@User") Then
                            cmd.Parameters.AddWithValue("@User", FDSUserID)
                        End If
                        If SQL.Contains("@DMSUserID") Then
                            cmd.Parameters.AddWithValue("@DMSUserID", UserGlobals.gUserID)
                        End If
                        cmd.CommandType = CommandType.Text

                        'dt here is also passed to the multideecolumn dictionary class
                        dt = SystemFunctions.OpenDataTable(cmd)
                        dt.TableName = thisrow("ColName")
                        ' A copy of only the schema is kept here, without rows; the filled dt
                        ' itself goes to the grid's data map below.
                        gridColumnDataTables.Tables.Add(dt.Clone)
                        ' Keyed by column name; a ColName listed twice makes Add throw, and the
                        ' Catch then logs it and skips the remaining combos, hidden columns and
                        ' sizing.
                        gridComboCols.Add(flexFDSList.Cols.Item(thisrow("ColName")), CStr(thisrow("ColName")))
                        ' 1 gives a multi-column dropdown, 2 a key-to-text map, and 3 a plain text
                        ' list.
                        Select Case thisrow("ListType")
                            Case 1
                                'The low-down on the MultiColumnDictionary class is -->
                                'most typical combo col is ID and Description
                                'ColArray holds colnames of extra columns you require for display below the "DisplayCol"
                                'KeyCol is the MultiColumnDictionary Key coltype (Long or String (set line below KeyType var to "I"for Integer)
                                'DisplayCol is the text that should be used to display in the Before_Edit event
                                Dim ColArray(dt.Columns.Count - 2) As String
                                ' ColArray gets every column but the first; a table of ID,
                                ' Description, Code gives {"Description", "Code"}.
                                For n = 1 To dt.Columns.Count - 1
                                    ColArray(n - 1) = dt.Columns(n).ColumnName
                                Next
                                Dim KeyCol As String = CStr(thisrow("KeyCol"))
                                Dim DisplayCol As Integer = 0
                                ' DisplayCol 0 selects the first entry of ColArray, which is the
                                ' second column of the query.
                                Dim x As New C1.Win.C1FlexGrid.MultiColumnDictionary(dt, KeyCol, ColArray, DisplayCol)
                                flexFDSList.Cols.Item(thisrow("ColName")).DataMap = x
                            Case 2
                                Dim ld As New ListDictionary
                                ' A key repeated in the query makes ListDictionary.Add throw,
                                ' which ends the load in the Catch.
                                For Each thatrow As DataRow In dt.Rows
                                    ld.Add(thatrow.Item(thisrow("KeyCol")), thatrow.Item(thisrow("DisplayCol")))
                                Next
                                flexFDSList.Cols.Item(thisrow("ColName")).DataMap = ld
                            Case 3
                                ' Each DisplayCol value is added with a leading "|", so rows "A"
                                ' and "B" give the list "|A|B".
                                Dim s As String = ""
                                For Each thatrow As DataRow In dt.Rows
                                    s += "|" + thatrow.Item(thisrow("DisplayCol"))
                                Next
                                flexFDSList.Cols.Item(thisrow("ColName")).ComboList = s
                        End Select
                    Next

                    'Now set hidden cols
                    If hiddencols.Length > 0 Then
                        ' Indexes count the record selector as column 0, so "2;5" hides the second
                        ' and fifth data fields.
                        Dim tokens() As String = hiddencols.Split(";")
                        For n = 0 To tokens.Length - 1
                            flexFDSList.Cols(CInt(tokens(n))).Visible = False
                        Next
                    End If

                    ' Sizes every data column and leaves column 0 at its fixed width of 30.
                    flexFDSList.AutoSizeCols(1, flexFDSList.Cols.Count - 1, 0)
                End If
                flexFDSList.Redraw = True
            End If

        Catch ex As Exception
            ' Errors are logged without rethrowing; Hourglass and BusyProcessing are reset on the
            ' lines after the Try block either way.
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFDSLists Tabsheet_SelectedIndexChanged", eErrorLevel.medium, "", False)
        End Try

        SystemFunctions.Hourglass(False)
        ' Cleared only after the whole load, so clicks during the load are ignored rather than
        ' queued.
        BusyProcessing = False

    End Sub

    ''' <summary>
    ''' One handler serves all thirteen grids; it marks the edited tab and then runs any trigger set
    ''' up for the edited column.
    ''' </summary>
    Private Sub grids_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexFDSList1.AfterEdit, flexFDSList2.AfterEdit, flexFDSList3.AfterEdit, flexFDSList4.AfterEdit, _
                                                                                                      flexFDSList5.AfterEdit, flexFDSList6.AfterEdit, flexFDSList7.AfterEdit, flexFDSList8.AfterEdit, _
                                                                                                      flexFDSList9.AfterEdit, flexFDSList10.AfterEdit, flexFDSList11.AfterEdit, flexFDSList12.AfterEdit, _
                                                                                                      flexFDSList13.AfterEdit
        Try

            Dim flexFDSList As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
            ' Assumes each grid sits directly on a tab page; any other parent makes the cast fail
            ' into the Catch.
            Dim tabpage As TabPage = CType(flexFDSList.Parent, TabPage)
            ' The red caption is set here on each edit, and no code in this form sets it back.
            tabpage.ForeColor = Color.Red
            flexFDSList.AutoSizeCols(1, flexFDSList.Cols.Count - 1, 0)

            'The grid handles the postedit triggers
            'First, handle the triggers grid format data reader
            Dim dt As DataTable = dsGridFormatting.Tables(2)
            ' Table 2 comes from the last setup fetch, which is the grid of the selected tab.
            If dt.Rows.Count = 0 Then
                'No trigger for this sucker
                Exit Sub
            End If

            ' Every trigger row whose TriggerCol matches the edited column runs, so one edit can
            ' fill several target columns.
            For i As Integer = 0 To dt.Rows.Count - 1
                Dim row As DataRow = dt.Rows(i)
                If flexFDSList.Cols(e.Col).Name = row("TriggerCol") Then
                    SQL = row("SQL")
                    If SQL <> "" Then
                        Dim cmd As SqlCommand = New SqlCommand
                        With cmd
                            .Connection = PMdb.cnn
                            .CommandType = CommandType.Text
                            .CommandText = SQL
                            If SQL.Contains("@User") Then .Parameters.AddWithValue("@User", FDSUserID)
                            ' ColParams names the row's source columns in order; "ProductID;Qty"
                            ' binds @P0 to the ProductID cell and @P1 to the Qty cell of the
                            ' edited row.
                            Dim ColParams() As String = SystemFunctions.ConvString(row("ColParams")).Split(";")
                            For n As Integer = 0 To ColParams.Length - 1
                                .Parameters.AddWithValue("@P" & n.ToString, flexFDSList.GetData(e.Row, ColParams(n)))
                            Next
                            ' Only the first column of the first result row is used.
                            Dim result As Object = .ExecuteScalar
                            If Not SystemFunctions.IsNull(result) Then
                                ' A null result leaves TargetCol as it was; otherwise the value is
                                ' written with coercion to the column's data type, which raises
                                ' AfterEdit only if SetData itself does so.
                                flexFDSList.SetData(e.Row, row("TargetCol"), result, True)
                            End If
                        End With

                    End If
                End If
            Next

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFDSLists grids_AfterEdit", eErrorLevel.medium, "", False)
        End Try

    End Sub


    ''' <summary>
    ''' Checks whether the column about to be edited needs its row's indicator cells filled, and
    ''' swaps in a dropdown whose items depend on that row's values.
    ''' </summary>
    Private Sub grid_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flexFDSList1.BeforeEdit, flexFDSList2.BeforeEdit, flexFDSList3.BeforeEdit, _
                                                                                            flexFDSList4.BeforeEdit, flexFDSList5.BeforeEdit, flexFDSList6.BeforeEdit, _
                                                                                            flexFDSList7.BeforeEdit, flexFDSList8.BeforeEdit, flexFDSList9.BeforeEdit, _
                                                                                            flexFDSList10.BeforeEdit, flexFDSList11.BeforeEdit, flexFDSList12.BeforeEdit, _
                                                                                            flexFDSList13.BeforeEdit

        Try

            Dim flexFDSList As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)

            'First check to see if row-sensitive dropdown or linked column
            If dsGridFormatting.Tables(1).Rows.Count > 0 Then
                For Each row As DataRow In dsGridFormatting.Tables(1).Rows
                    ' Matching is by column name against the combo definitions in table 1.
                    If row("ColName") = flexFDSList.Cols(e.Col).Name Then
                        'Check for indicator column (used in StockList)
                        Dim indcol As String = SystemFunctions.ConvString(row("IndRowBoundCol"))
                        If indcol <> "" Then
                            ' The edit is cancelled when any indicator cell of this row is empty.
                            For Each indtoken As String In indcol.Split(";")
                                ' Indicator names are column names, each looked up in the row
                                ' being edited.
                                If flexFDSList.Item(e.Row, indtoken) = Nothing Then
                                    'No matching data in this column - so can't set a combo-type
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            Next
                        End If

                        ' The dropdown is built again on every edit, so its items always reflect
                        ' the row's current indicator values.
                        If SystemFunctions.IsNull(row("IndividualRowSQL")) = False Then
                            'We have row-sensitive sql changes - so let's create our combo!!!!
                            SQL = row("IndividualRowSQL")
                            Dim cmd As New SqlCommand
                            With cmd
                                .CommandText = SQL
                                .CommandType = CommandType.Text
                                .Connection = PMdb.cnn

                                'TOKENS are referred to in the SQL as "@P0" "@P1" "@P2" etc
                                Dim tokens() As String = SystemFunctions.ConvString(row("IndRowBoundCol")).Split(";")
                                ' The same IndRowBoundCol list drives the parameters: its first
                                ' column binds @P0, the next @P1, and so on.
                                For i = 0 To tokens.Length - 1
                                    .Parameters.AddWithValue("@P" & i.ToString, flexFDSList.GetData(e.Row, tokens(i)))
                                Next
                                If SQL.Contains("@User") Then
                                    .Parameters.AddWithValue("@User", FDSUserID)
                                End If
                            End With
                            Dim dt As DataTable = SystemFunctions.OpenDataTable(cmd)
                            ' DropDown style lets the user type a value that is not in the list.
                            Dim rowCombo As New ComboBox
                            rowCombo.DropDownStyle = ComboBoxStyle.DropDown
                            rowCombo.Items.Clear()
                            ' Types 1 and 2 show DisplayCol while holding KeyCol as the item's
                            ' value; type 3 lists the first column as plain text.
                            Select Case row("ListType")
                                Case 1, 2
                                    For Each thisrow As DataRow In dt.Rows
                                        rowCombo.Items.Add(New SystemClasses.ComboBoxItem(thisrow.Item(row("DisplayCol")), _
                                        thisrow.Item(row("KeyCol"))))
                                    Next
                                Case 3
                                    For Each thisrow As DataRow In dt.Rows
                                        Dim s As String = thisrow.Item(0)
                                        rowCombo.Items.Add(s)
                                    Next
                            End Select
                            ' The previous editor is kept so it can be disposed only after the new
                            ' one has replaced it.
                            Dim oldEditor As ComboBox = TryCast(flexFDSList.Cols(e.Col).Editor, ComboBox)
                            flexFDSList.Cols(e.Col).Editor = rowCombo
                            If oldEditor IsNot Nothing Then oldEditor.Dispose()
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFDSList grid_BeforeEdit", eErrorLevel.medium, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Handles the Delete key for all grids: rows loaded from the database are hidden so the next
    ''' save can delete them, while unsaved new rows are simply removed.
    ''' </summary>
    Private Sub grid_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flexFDSList1.KeyUp, flexFDSList2.KeyUp, flexFDSList3.KeyUp, _
                                                                                                         flexFDSList4.KeyUp, flexFDSList5.KeyUp, flexFDSList6.KeyUp, _
                                                                                                         flexFDSList7.KeyUp, flexFDSList8.KeyUp, flexFDSList9.KeyUp, _
                                                                                                         flexFDSList10.KeyUp, flexFDSList11.KeyUp, flexFDSList12.KeyUp, _
                                                                                                         flexFDSList13.KeyUp
        'this routine handles delete rows
        Dim flexFDSList As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        With flexFDSList
            ' Row 0 is the header and -1 means no selection, so neither is ever deleted.
            If .Row < 1 Then Exit Sub
            If e.KeyCode = Keys.Delete Then
                ' The second button, No, is the default answer.
                If MessageBox.Show(FDSCaptions.ReadCaption("MSG_0006"), MyApp, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    'This is the OpenEnded List (no Stored Procedure for this table) so we can remove the row from the grid
                    If IsNumeric(.GetData(.Row, 0)) Then
                        'This is an existing row so make invisible instead of removing
                        If Not blnCanDelete Then
                            ' Without delete permission the row stays visible and nothing is
                            ' marked for deletion.
                            MessageBox.Show(My.Resources.Captions.MSG_0016, MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        ' Hiding keeps the row in the grid, so btnSave_Click still sends it and
                        ' adds @Delete = 1.
                        .Rows.Item(.Row).Visible = False
                    Else
                        'Remove the row
                        .RemoveItem(.Row)
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks required columns, sends every loaded row through the configured save command, then
    ''' reloads the grid.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try

            Dim activeTab As TabPage = Tabsheet.SelectedTab
            Dim flexFDSList As C1.Win.C1FlexGrid.C1FlexGrid = GridCollection.Item(activeTab.Name)
            Dim cmd As New SqlCommand
            With cmd
                .Connection = PMdb.cnn
                .CommandText = "SP_FDS_GridFormatting"
                .CommandType = CommandType.StoredProcedure

                .Parameters.AddWithValue("@GridName", flexFDSList.Name)
            End With

            'Grab this grids setup info for looping through later on
            dsGridFormatting = SystemFunctions.OpenDataSet(cmd)

            'dsGridFormatting.Tables(3) is the PostSave Trigger 
            If dsGridFormatting.Tables(3).Rows.Count = 0 Then Exit Sub
            ' Only the first row of the save settings is used; with none, the click does nothing
            ' and shows no message.
            Dim dr As DataRow = dsGridFormatting.Tables(3).Rows(0)

            'A merge here as we may want to validate before anything gets saved
            'dsGridFormatting.Tables(3) contains the save Sp and Required Cols (may be extended in the future to hold 
            ' "custom" validation rules / or any extra colparams that will be used for a custom SQL statement
            If SystemFunctions.IsNull(dr("RequiredCols")) = False Then
                'Validate it
                Dim tokens() As String = SystemFunctions.ConvString(dr("RequiredCols")).Split(";")
                ' All required columns are checked across all rows before anything is saved, so
                ' one message lists every gap.
                Dim passed As Boolean = True
                Dim strerrmsg As String = ""
                For n = 0 To tokens.Length - 1
                    For Each therow As C1.Win.C1FlexGrid.Row In flexFDSList.Rows
                        ' Skips the header and the new-row line; hidden rows are skipped too,
                        ' since they are only going to be deleted.
                        If therow.IsNew = False And therow.Index > flexFDSList.Rows.Fixed - 1 Then
                            If therow.Visible Then
                                ' Each gap adds a line such as "Description {row 4}", with the
                                ' caption read for that column name.
                                If SystemFunctions.IsNull(flexFDSList.GetData(therow.Index, flexFDSList.Cols.Item(tokens(n)).Index)) Then
                                    passed = False
                                    strerrmsg = strerrmsg & vbCrLf & SystemGlobals.myCaptions.ReadDBCaption(tokens(n)) & " {row " & therow.Index & "}"
                                End If
                            End If
                        End If
                    Next
                Next
                If passed = False Then
                    MessageBox.Show(My.Resources.Captions.MSG_0013 & strerrmsg, AppGlobals.MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            ' QueryType 1 runs SQL as a stored procedure name; any other value runs it as text.
            SQL = dr("SQL")
            ' The mapping is split at CR and LF, leaving out the empty entries that line breaks
            ' leave. Each line is "@Param;ColumnName", for example "@Name;Description".
            Dim tokens2() As String = SystemFunctions.ConvString(dr("ParameterMapping")).Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            ' A single command is reused for every row, with its parameters cleared and rebuilt
            ' each time.
            cmd = New SqlCommand
            With cmd
                .Connection = PMdb.cnn
                If dr("QueryType") = 1 Then
                    .CommandType = CommandType.StoredProcedure
                Else
                    .CommandType = CommandType.Text
                End If
                .CommandText = SQL
                .CommandTimeout = CInt(SystemGlobals.mySettings.OptionValue("ConnectionTimeout"))

                ' Every loaded row is sent, whether or not it was edited; each call runs on its
                ' own, so rows sent before an error have already been saved.
                For Each thatrow As C1.Win.C1FlexGrid.Row In flexFDSList.Rows
                    If thatrow.IsNew = False And thatrow.Index > flexFDSList.Rows.Fixed - 1 Then

                        ' Clearing first stops a row from picking up values or the @Delete flag of
                        ' the row before it.
                        .Parameters.Clear()
                        'First we'll add the user param which is automatically added
                        .Parameters.AddWithValue("@UserID", FDSUserID)
                        ' A line without ";" or naming an unknown column throws, and the Catch
                        ' ends the save at that row.
                        For i = 0 To tokens2.Length - 1
                            tokens2(i) = tokens2(i).Replace(vbLf, "")
                            Dim token2() As String = tokens2(i).Split(";")
                            ' Dates are passed as they are; any other value is turned into a
                            ' string and passed through ZeroLenToNull.
                            If IsDate(flexFDSList.GetData(thatrow.Index, flexFDSList.Cols.Item(token2(1)).Index)) Then
                                .Parameters.AddWithValue(token2(0), flexFDSList.GetData(thatrow.Index, flexFDSList.Cols.Item(token2(1)).Index))
                            Else
                                .Parameters.AddWithValue(token2(0), SystemFunctions.ZeroLenToNull(CStr(flexFDSList.GetData(thatrow.Index, flexFDSList.Cols.Item(token2(1)).Index))))
                            End If
                        Next
                        ' Visible rows carry no @Delete parameter at all, so the save command must
                        ' give @Delete a default value.
                        If thatrow.Visible = False Then
                            'if the row is visible = False, we set @Delete Param to 1
                            .Parameters.AddWithValue("@Delete", 1)
                        End If
                        ' The count of affected rows is not checked.
                        Dim iResult As Integer = .ExecuteNonQuery
                    End If

                Next
            End With

            'Reload the data
            flexFDSList.Rows.Count = 0
            ' Zero rows makes Tabsheet_Click reload the grid from the database, dropping the
            ' hidden rows and the new-row state.
            Tabsheet_Click(activeTab, e)

            ' Shown only when every row call and the reload have ended without an exception.
            MsgBox(activeTab.Text & " Saved!", MsgBoxStyle.Information, MyApp)

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFDSLists btnSave_Click", eErrorLevel.severe, "", False)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
#End Region

#Region "Private Classes"
    ''' <summary>
    ''' Pairs a grid column with a list type and SQL text.
    ''' </summary>
    Private Class gridFormatting
        'Used for before_edit event
        Public col As C1.Win.C1FlexGrid.Column
        Public ListType As Integer
        Public sql As String

        ''' <summary>
        ''' An omitted list type passes Nothing, which becomes 0 for an Integer.
        ''' </summary>
        Public Sub New(ByVal pCol As C1.Win.C1FlexGrid.Column, Optional ByVal pListType As Integer = Nothing, _
                       Optional ByVal pSql As String = "")
            col = pCol
            ListType = pListType
            sql = pSql
        End Sub
    End Class
#End Region
End Class
