' Runs ProCheck audits from a form. The user filters a farmer's field croppings by field, crop and
' season, ticks rows in the crops grid, and presses one of two audit buttons. The click handler
' writes the ticked cropping IDs, and for protocol audits the checked protocols, into per-user
' TEMP_ tables keyed by gUserID. It then calls stored procedures that read those tables and fill
' the results grids. The temp tables must be filled before any fill routine runs. The protocol
' summary grid drives the detail grid through its current row.
Imports PMClassLib
Imports PMClassLib.SystemGlobals
Imports PMClassLib.UserGlobals

Public Class frmProCheckAudit

    ''' <summary>
    ''' Declared WithEvents so that FarmerChanged from the shared farmer object reloads the field
    ''' list. It is set from FarmerObj on load and released on close.
    ''' </summary>
    Private WithEvents gFarmer As modGlobals.FarmerMain
    ''' <summary>
    ''' True while Load is setting up the combos. Setting their selection raises
    ''' SelectedIndexChanged, and FillCropsGrid checks this flag so the grid is not queried once per
    ''' combo during setup.
    ''' </summary>
    Private blnIsLoading As Boolean

    Private Sub frmProCheckAudit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clearing the WithEvents variable detaches the FarmerChanged handler, so a closed form is
        ' no longer refreshed.
        gFarmer = Nothing
    End Sub

    Private Sub frmProCheckAudit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim i As Integer
        Dim sty As C1.Win.C1FlexGrid.CellStyle
        Dim myTill As TabPage

        Try
            ' Raised before any combo is touched, so the selection changes below cannot trigger
            ' grid fills. It is lowered in Finally.
            blnIsLoading = True
            gFarmer = FarmerObj

            Call PMClassLib.GridFunctions.FormatGrid(flexCrops, False, False, True)
            flexCrops.AllowEditing = True

            With cboSeason
                ' Item order matters: FillCropsGrid maps SelectedIndex 1 to Season 2, index 2 to
                ' Season 1 and index 3 to Season 3. Index 0 adds no season filter.
                .Items.Add(New RentaRio.FlatComboBoxItem(myCaptions.ReadCaption(21), "", "", "", 0))
                .Items.Add(New RentaRio.FlatComboBoxItem(myCaptions.ReadCaption(22), "", "", "", 0))
                .Items.Add(New RentaRio.FlatComboBoxItem(myCaptions.ReadCaption(23), "", "", "", 0))
                .Items.Add(New RentaRio.FlatComboBoxItem(myCaptions.ReadCaption(24), "", "", "", 0))
                ' Defaults to index 1, so the first grid fill is limited to rows with Season = 2.
                .SelectedIndex = 1
            End With
            Call FillFieldCombo()
            Call FillCropCombo()

            Call PMClassLib.GridFunctions.FormatGrid(flexResults, False, False, True)
            Call PMClassLib.GridFunctions.FormatGrid(flexPrevious, False, False, True)
            For Each myTill In tbcAudit.TabPages
                myTill.BackColor = SystemColors.Control
            Next

            Call PMClassLib.GridFunctions.FormatGrid(flexProtocolCrops, False, False, True)
            ' Adds one cell style per integer from Green to Red. Each style is named by
            ' QAScoreText, so FillProtocolSummary can fetch a style by the same text when it
            ' colours the MinLevel column.
            For i = PMClassLib.SystemFunctions.eQAScore.Green To PMClassLib.SystemFunctions.eQAScore.Red
                sty = flexProtocolCrops.Styles.Add(PMClassLib.SystemFunctions.QAScoreText(i), "Normal")
                sty.BackColor = PMClassLib.SystemFunctions.QAScoreColour(i)
            Next

            Call PMClassLib.GridFunctions.FormatGrid(flexProtocolWarnings, False, False, True)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFieldReports_Load", eErrorLevel.NormalErr)
        Finally
            blnIsLoading = False
            ' The grid is filled once here, after the flag is cleared. This runs even if setup
            ' threw, so the crops grid is still attempted.
            Call FillCropsGrid()
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Lists the current farmer's fields whose RecordStatus is below 201, sorted by name, under a
    ''' leading "all" item with ID 0. Each field item carries PMFieldID as its ID, and FillCropsGrid
    ''' treats any ID above 0 as a single-field filter.
    ''' </summary>
    Private Sub FillFieldCombo()

        Dim myConn As String
        Dim i As RentaRio.FlatComboBoxItem
        Dim all As RentaRio.FlatComboBoxItem
        Dim drFields As SqlClient.SqlDataReader = Nothing

        Try

            Call PMClassLib.SystemFunctions.ClearCombo(cboField, True)

            myConn = "SELECT * FROM CW_Field WHERE (UserID = " & gFarmer.CWUserID & _
                " AND FarmerID = " & gFarmer.CWFarmerID & " AND RecordStatus < 201) ORDER BY FieldName"
            drFields = PMdb.OpenDataReader(myConn)

            With cboField
                ' The "all" entry is added first and selected at the end, so reloading after a
                ' farmer change resets the field filter.
                all = New RentaRio.FlatComboBoxItem(myCaptions.ReadCaption("C_0092"), "", "", "", 0)
                .Items.Add(all)
                If drFields.HasRows Then
                    Do While drFields.Read
                        i = New RentaRio.FlatComboBoxItem(drFields("FieldName"), "", "", "", drFields("PMFieldID"))
                        .Items.Add(i)
                    Loop
                End If
                drFields.Close()
                .SelectedItem = all
            End With
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillFieldCombo", eErrorLevel.SysErr)
        Finally
            If Not drFields Is Nothing Then
                If drFields.IsClosed = False Then
                    drFields.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lists every distinct crop that appears in CW_FieldCropping, with CropCode as the item ID.
    ''' The variable all starts as the "all" item but is replaced by whichever crop matches the
    ''' saved CropCode option, so that crop is preselected.
    ''' </summary>
    Private Sub FillCropCombo()

        Dim myConn As String
        Dim i As RentaRio.FlatComboBoxItem
        Dim all As RentaRio.FlatComboBoxItem
        Dim drCrops As SqlClient.SqlDataReader = Nothing

        Try

            Call PMClassLib.SystemFunctions.ClearCombo(cboCrop, True)

            myConn = "SELECT DISTINCT APP_Crop.CropCode, APP_Crop.Crop FROM CW_FieldCropping INNER JOIN APP_Crop ON CW_FieldCropping.CropCode = APP_Crop.CropCode ORDER BY APP_Crop.Crop"
            drCrops = PMdb.OpenDataReader(myConn)

            With cboCrop
                all = New RentaRio.FlatComboBoxItem(myCaptions.ReadCaption("C_0092"), "", "", "", 0)
                .Items.Add(all)
                If drCrops.HasRows Then
                    Do While drCrops.Read
                        i = New RentaRio.FlatComboBoxItem(drCrops("Crop"), "", "", "", drCrops("CropCode"))
                        .Items.Add(i)
                        ' For example, if the saved CropCode option is 5 and a row has CropCode 5,
                        ' that item becomes the selection. If no row matches, the "all" item (ID
                        ' 0) stays selected.
                        If PMClassLib.SystemFunctions.NullToZero(mySettings.OptionValue("CropCode")) = i.ID Then
                            all = i
                        End If
                    Loop
                End If
                drCrops.Close()
                ' Setting SelectedItem can raise SelectedIndexChanged. During Load this is ignored
                ' because blnIsLoading is True.
                .SelectedItem = all
            End With
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillCropCombo", eErrorLevel.SysErr)
        Finally
            If Not drCrops Is Nothing Then
                If drCrops.IsClosed = False Then
                    drCrops.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only the field list is rebuilt. Reselecting its "all" item may raise SelectedIndexChanged,
    ''' which refills the crops grid.
    ''' </summary>
    Private Sub gFarmer_FarmerChanged() Handles gFarmer.FarmerChanged
        Call FillFieldCombo()
    End Sub

    ''' <summary>
    ''' Builds a WHERE clause from the three combos, runs the query and fills flexCrops. Column 0 is
    ''' an extra Boolean tick column, so each query column i-1 lands in grid column i.
    ''' PMFieldCroppingID must stay the first selected column because btnAudit_Click reads it from
    ''' grid column 1.
    ''' </summary>
    Private Sub FillCropsGrid()

        ' Purpose: To fill the crops DataGrid

        Dim myConn As String
        Dim myFields As String
        Dim mySortBy As String
        Dim drCrops As SqlClient.SqlDataReader = Nothing
        Dim i As Integer
        Dim r As C1.Win.C1FlexGrid.Row

        ' Skips the fill while Load is still setting the combos. Load calls this method itself
        ' once the flag is cleared.
        If blnIsLoading Then
            Exit Sub
        End If

        Call PMClassLib.SystemFunctions.Hourglass(True)

        Try
            myConn = "SELECT QRY_FieldCropping.PMFieldCroppingID, QRY_Fields.FieldName, QRY_FieldCropping.PMCrop, QRY_FieldCropping.PMVariety, " & _
                "QRY_FieldCropping.Split, QRY_FieldCropping.CropBlock, QRY_FieldCropping.Area, " & _
                "QRY_FieldCropping.DrillDate, QRY_FieldCropping.HarvestDate, QRY_FieldCropping.Notes " & _
                "FROM QRY_FieldCropping INNER JOIN QRY_Fields ON QRY_FieldCropping.PMFieldID = QRY_Fields.PMFieldID"

            ' A field ID above 0 means one field is chosen, so rows sort by date only. The "all"
            ' item (ID 0) selects every field of the farmer and sorts by field name first.
            If cboField.ID > 0 Then
                myFields = "(QRY_Fields.PMFieldID = " & cboField.ID & ")"
                mySortBy = "HarvestDate DESC, DrillDate DESC"
            Else
                myFields = "(QRY_Fields.PMFarmerID = " & gFarmer.FarmerID & ")"
                mySortBy = "QRY_Fields.FieldName, HarvestDate DESC, DrillDate DESC"
            End If

            If cboCrop.ID > 0 Then
                ' The crop filter matches the combo text against PMCrop, not the code. Single
                ' quotes are doubled so a name such as O'Neil stays inside the N'...' literal.
                myFields &= " AND (PMCrop = N'" & Replace(cboCrop.Text, "'", "''") & "')"
            End If

            ' Do season selection here
            Select Case cboSeason.SelectedIndex
                ' Index 0 has no case, so no season condition is added. See the item order set in
                ' Load.
                Case 1
                    myFields &= " AND (QRY_FieldCropping.Season = 2)"
                Case 2
                    myFields &= " AND (QRY_FieldCropping.Season = 1)"
                Case 3
                    myFields &= " AND (QRY_FieldCropping.Season = 3)"
            End Select

            myConn &= " WHERE (" & myFields & ") ORDER BY " & mySortBy
            drCrops = PMdb.OpenDataReader(myConn)

            With flexCrops
                .Redraw = False
                .Rows.Count = 0
                ' One more column than the reader returns, for the tick box at column 0. For
                ' example, 10 query columns give 11 grid columns.
                .Cols.Count = drCrops.FieldCount + 1
                r = .Rows.Add

                For i = 1 To drCrops.FieldCount
                    r(i) = myCaptions.ReadDBCaption(drCrops.GetName(i - 1))
                    Select Case drCrops.GetName(i - 1)
                        Case "PMFieldCroppingID"
                            ' The ID is kept in the grid but hidden so the audit can read it.
                            ' FieldName and PMCrop are hidden only when their combo already
                            ' narrows to one value.
                            .Cols(i).Visible = False
                        Case "FieldName"
                            If cboField.ID > 0 Then
                                .Cols(i).Visible = False
                            Else
                                .Cols(i).Visible = True
                            End If
                        Case "PMCrop"
                            If cboCrop.ID > 0 Then
                                .Cols(i).Visible = False
                            Else
                                .Cols(i).Visible = True
                            End If
                    End Select
                Next
                .Rows.Fixed = 1
                Do While drCrops.Read
                    r = .Rows.Add
                    For i = 1 To drCrops.FieldCount
                        r(i) = drCrops(i - 1)
                    Next
                Loop
                .TopRow = 0
                ' Typing column 0 as Boolean makes it a check box. btnAudit_Click and
                ' btnSelectAll_Click read and set it as r(0).
                .Cols(0).DataType = GetType(Boolean)
                .Cols(0).Caption = myCaptions.ReadCaption(73)
                Call .AutoSizeCols()
            End With
        Catch ex As SqlClient.SqlException
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillCropsGrid SqlException", eErrorLevel.SysErr)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillCropsGrid", eErrorLevel.SysErr)
        Finally
            If Not drCrops Is Nothing Then
                If drCrops.IsClosed = False Then
                    drCrops.Close()
                End If
            End If
            flexCrops.Redraw = True
        End Try

        Call PMClassLib.SystemFunctions.Hourglass(False)
    End Sub

    ''' <summary>
    ''' Any change of field, crop or season refills the grid, which drops all ticks.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField.SelectedIndexChanged, cboCrop.SelectedIndexChanged, cboSeason.SelectedIndexChanged
        Call FillCropsGrid()
    End Sub

    ''' <summary>
    ''' Only the tick column can be edited; every data column is read-only even though AllowEditing
    ''' is True.
    ''' </summary>
    Private Sub flexCrops_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexCrops.BeforeEdit

        ' Purpose: Allow/disallow editing of cells
        Select Case e.Col
            Case 0
                e.Cancel = False
            Case Else
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Shared by both audit buttons, and the sender picks the branch. Ticked croppings are always
    ''' written to TEMP_ReportSelection first. The plain audit then fills the results and
    ''' previous-warnings grids. The protocol audit also records croppings and checked protocols in
    ''' their own temp tables and fills the protocol summary.
    ''' </summary>
    Private Sub btnAudit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAudit.Click, btnProtocolAudit.Click

        Dim myConn As String
        Dim SumSel As Boolean
        Dim myCmd As SqlClient.SqlCommand
        Dim r As C1.Win.C1FlexGrid.Row
        Dim i As PMClassLib.SystemClasses.ComboBoxItem

        Call PMClassLib.SystemFunctions.Hourglass(True)

        Try
            ' Clears only this user's earlier selection, so the stored procedures see just the
            ' rows ticked now.
            myConn = "DELETE FROM TEMP_ReportSelection WHERE (UserID = " & gUserID & ")"
            myCmd = New SqlClient.SqlCommand(myConn, PMdb.cnn)
            myCmd.ExecuteNonQuery()

            SumSel = False

            If flexCrops.Rows.Count > 1 Then
                For Each r In flexCrops.Rows
                    If r.Index <> 0 Then
                        ' Row 0 is the header. For each ticked row, every CW_RecAps application
                        ' linked to that cropping with RecordStatus below 201 is copied into the
                        ' selection table.
                        If r(0) = True Then
                            myConn = "INSERT INTO TEMP_ReportSelection (SelectedID, UserID) " & _
                                "SELECT CW_RecAps.PMApplicationID, @UserID AS UserID FROM CW_RecAps " & _
                                "INNER JOIN CW_FieldCropping ON CW_RecAps.UserID = CW_FieldCropping.UserID AND " & _
                                "CW_RecAps.FieldCroppingID = CW_FieldCropping.FieldCroppingID " & _
                                "WHERE (CW_FieldCropping.PMFieldCroppingID = @PMFieldCroppingID) " & _
                                "AND (CW_RecAps.RecordStatus < 201)"
                            myCmd = New SqlClient.SqlCommand(myConn, PMdb.cnn)
                            With myCmd
                                .Parameters.AddWithValue("@UserID", gUserID)
                                .Parameters.AddWithValue("@PMFieldCroppingID", CInt(r(1)))
                                .ExecuteNonQuery()
                            End With
                            ' SumSel records whether at least one ticked row has a positive
                            ' cropping ID. It does not check whether any applications were
                            ' inserted.
                            If CInt(r(1)) > 0 Then SumSel = True
                        End If
                    End If
                Next
            End If
            ' With nothing ticked, the user is sent back to the crops tab. Exit Sub still runs
            ' Finally, which clears the hourglass.
            If SumSel = False Then
                MsgBox(myCaptions.ReadCaption(30), MsgBoxStyle.Critical, MyApp)
                tbcAudit.SelectedTab = tabCrops
                flexCrops.Focus()
                Exit Sub
            End If

            ' FillAuditResults and FillPrevious both read TEMP_ReportSelection for gUserID, so
            ' they must run after the inserts above.
            If sender Is btnAudit Then
                Call FillAuditResults()
                tbcAudit.SelectedTab = tabResults
                Call FillPrevious()
            ElseIf sender Is btnProtocolAudit Then
                ' The protocol path records the ticked cropping IDs themselves, unlike
                ' TEMP_ReportSelection, which holds application IDs.
                myConn = "DELETE FROM TEMP_FieldCroppingExtra WHERE (UserID = @UserID)"
                myCmd = New SqlClient.SqlCommand(myConn, PMdb.cnn)
                myCmd.Parameters.AddWithValue("@UserID", gUserID)
                myCmd.ExecuteNonQuery()

                If flexCrops.Rows.Count > 1 Then
                    For Each r In flexCrops.Rows
                        If r.Index <> 0 Then
                            If r(0) = True Then
                                myConn = "INSERT INTO TEMP_FieldCroppingExtra (PMFieldCroppingID, UserID) VALUES (@FieldCroppingID, @UserID)"
                                myCmd = New SqlClient.SqlCommand(myConn, PMdb.cnn)
                                With myCmd
                                    .Parameters.AddWithValue("@UserID", gUserID)
                                    .Parameters.AddWithValue("@FieldCroppingID", CInt(r(1)))
                                    .ExecuteNonQuery()
                                End With
                            End If
                        End If
                    Next
                End If

                SumSel = False
                ' The checked protocol IDs go into TEMP_Selected. SumSel is reused here to mean
                ' "at least one protocol is checked".
                myConn = "DELETE FROM TEMP_Selected WHERE (UserID = @UserID)"
                myCmd = New SqlClient.SqlCommand(myConn, PMdb.cnn)
                myCmd.Parameters.AddWithValue("@UserID", gUserID)
                myCmd.ExecuteNonQuery()

                With clbProtocols
                    If .CheckedItems.Count > 0 Then
                        SumSel = True
                        For Each i In .CheckedItems
                            myConn = "INSERT INTO TEMP_Selected (SelectedID, UserID) VALUES (@ProtocolID, @UserID)"
                            myCmd = New SqlClient.SqlCommand(myConn, PMdb.cnn)
                            myCmd.Parameters.AddWithValue("@UserID", gUserID)
                            myCmd.Parameters.AddWithValue("@ProtocolID", i.ID)
                            myCmd.ExecuteNonQuery()
                        Next
                    End If
                End With

                ' If no protocol is checked, the protocols tab is shown. If its list is still
                ' empty, the tab change loads it.
                If SumSel = False Then
                    MsgBox(myCaptions.ReadCaption(30), MsgBoxStyle.Critical, MyApp)
                    tbcAudit.SelectedTab = tabProtocols
                    clbProtocols.Focus()
                    Exit Sub
                End If

                Call FillProtocolSummary()
            End If

        Catch ex As SqlClient.SqlException
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit btnAudit_Click SqlException", eErrorLevel.SysErr)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit btnAudit_Click", eErrorLevel.SysErr)
        Finally
            Call PMClassLib.SystemFunctions.Hourglass(False)
        End Try

    End Sub

    ''' <summary>
    ''' Runs QRY_AuditApplications for the current user, which relies on TEMP_ReportSelection being
    ''' filled first. It rebuilds flexResults with one caption header row plus one row per result,
    ''' using the columns the procedure returns.
    ''' </summary>
    Private Sub FillAuditResults()

        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim myCmd As SqlClient.SqlCommand
        Dim i As Integer
        Dim rw As C1.Win.C1FlexGrid.Row

        Call PMClassLib.SystemFunctions.Hourglass(True)

        Try
            myCmd = New SqlClient.SqlCommand
            With myCmd
                .Connection = PMdb.cnn
                .CommandType = CommandType.StoredProcedure
                .CommandText = "QRY_AuditApplications"
                .Parameters.AddWithValue("@UserID", gUserID)
                ' The timeout is raised to 100 seconds for this procedure; FillPrevious keeps the
                ' default timeout.
                .CommandTimeout = 100
                dr = .ExecuteReader
            End With

            With flexResults
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = dr.FieldCount
                rw = .Rows.Add

                For i = 0 To dr.FieldCount - 1
                    rw(i) = myCaptions.ReadDBCaption(dr.GetName(i))
                    Select Case dr.GetName(i)
                        Case Else
                    End Select
                Next
                .Rows.Fixed = 1
                Do While dr.Read
                    rw = .Rows.Add
                    For i = 0 To dr.FieldCount - 1
                        rw(i) = dr(i)
                    Next
                Loop
                .TopRow = 0
                Call .AutoSizeCols()

                ' Rows.Count includes the fixed header row, so 3 result rows give Rows.Count 4 and
                ' the text "3 ProCheck Warnings!".
                lblWarnings.Text = CStr(.Rows.Count - 1) & " ProCheck Warnings!"
            End With
        Catch ex As SqlClient.SqlException
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillAuditResults SqlException", eErrorLevel.SysErr)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillAuditResults", eErrorLevel.SysErr)
        Finally
            If Not dr Is Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If
            flexResults.Redraw = True
        End Try

        Call PMClassLib.SystemFunctions.Hourglass(False)
    End Sub

    ''' <summary>
    ''' Same grid-building pattern as FillAuditResults, but it runs QRY_Audit_PreviousWarnings into
    ''' flexPrevious for the current user.
    ''' </summary>
    Private Sub FillPrevious()

        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim myCmd As SqlClient.SqlCommand
        Dim i As Integer
        Dim rw As C1.Win.C1FlexGrid.Row

        Call PMClassLib.SystemFunctions.Hourglass(True)

        Try
            myCmd = New SqlClient.SqlCommand
            With myCmd
                .Connection = PMdb.cnn
                .CommandType = CommandType.StoredProcedure
                .CommandText = "QRY_Audit_PreviousWarnings"
                .Parameters.AddWithValue("@UserID", gUserID)
                dr = .ExecuteReader
            End With

            With flexPrevious
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = dr.FieldCount
                rw = .Rows.Add

                For i = 0 To dr.FieldCount - 1
                    rw(i) = myCaptions.ReadDBCaption(dr.GetName(i))
                Next
                .Rows.Fixed = 1
                Do While dr.Read
                    rw = .Rows.Add
                    For i = 0 To dr.FieldCount - 1
                        rw(i) = dr(i)
                    Next
                Loop
                .TopRow = 0
                Call .AutoSizeCols()
            End With
        Catch ex As SqlClient.SqlException
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillPrevious SqlException", eErrorLevel.SysErr)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillPrevious", eErrorLevel.SysErr)
        Finally
            If Not dr Is Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If
            flexPrevious.Redraw = True
        End Try

        Call PMClassLib.SystemFunctions.Hourglass(False)
    End Sub

    ''' <summary>
    ''' Shared by the select-all and clear-all buttons. It sets the tick column on every non-fixed
    ''' row and leaves the header untouched.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click, btnClearAll.Click
        With flexCrops
            If .Rows.Count > 1 Then
                For Each r As C1.Win.C1FlexGrid.Row In .Rows
                    If r.Index >= .Rows.Fixed Then
                        If sender Is btnSelectAll Then
                            r(0) = True
                        Else
                            r(0) = False
                        End If
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads protocols with RecordStatus below 3 into the checked list, all unchecked. Each item
    ''' carries AuditID as its ID, which btnAudit_Click writes to TEMP_Selected.
    ''' </summary>
    Private Sub FillProtocolList()

        Dim myCmd As SqlClient.SqlCommand
        Dim myTable As DataTable
        Dim myConn As String
        Dim dr As DataRow
        Dim ci As PMClassLib.SystemClasses.ComboBoxItem

        Try

            myConn = "SELECT AuditID, AuditName FROM PROCHECK_Protocol WHERE (RecordStatus<3) ORDER BY AuditName"
            myCmd = New SqlClient.SqlCommand(myConn, PMdb.cnn)
            myTable = PMClassLib.SystemFunctions.OpenDataTable(myCmd)
            With clbProtocols
                .BeginUpdate()
                .Items.Clear()
                If myTable.Rows.Count > 0 Then
                    For Each dr In myTable.Rows
                        ci = New PMClassLib.SystemClasses.ComboBoxItem(dr("AuditName"), dr("AuditID"))
                        .Items.Add(ci, False)
                    Next
                End If
            End With
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillProtocolList", eErrorLevel.SysErr)
        End Try

        ' EndUpdate is placed after the Try block, so the list is redrawn whether or not the load
        ' failed.
        clbProtocols.EndUpdate()
    End Sub

    Private Sub tbcAudit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcAudit.SelectedIndexChanged
        Dim tab As String

        tab = tbcAudit.SelectedTab.Name
        Select Case tab
            Case tabProtocols.Name
                ' Loads the protocol list the first time its tab is shown. Later visits keep the
                ' existing items and their check marks.
                If clbProtocols.Items.Count = 0 Then
                    Call FillProtocolList()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Checks or clears every protocol, depending on which of the two buttons was pressed.
    ''' </summary>
    Private Sub btnSelectProtocols_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectProtocols.Click, btnClearProtocols.Click
        Dim i As Integer

        With clbProtocols
            If .Items.Count > 0 Then
                For i = 0 To .Items.Count - 1
                    If sender Is btnSelectProtocols Then
                        .SetItemChecked(i, True)
                    Else
                        .SetItemChecked(i, False)
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs QRY_AuditProtocolSummary for the current user, one row per cropping and protocol pair.
    ''' The MinLevel column is replaced by a coloured status. PMFieldCroppingID and AuditID stay as
    ''' hidden columns so FillProtocolDetail can read them by name.
    ''' </summary>
    Private Sub FillProtocolSummary()
        Dim dCmd As SqlClient.SqlCommand
        Dim dt As DataTable
        Dim dr As DataRow
        Dim i As Integer
        Dim rw As C1.Win.C1FlexGrid.Row

        Call PMClassLib.SystemFunctions.Hourglass(True)

        Try
            dCmd = New SqlClient.SqlCommand
            With dCmd
                .Connection = PMdb.cnn
                .CommandType = CommandType.StoredProcedure
                .CommandText = "QRY_AuditProtocolSummary"
                .Parameters.AddWithValue("@UserID", gUserID)
                .CommandTimeout = 100
            End With
            dt = PMClassLib.SystemFunctions.OpenDataTable(dCmd)

            With flexProtocolCrops
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = dt.Columns.Count
                rw = .Rows.Add

                For i = 0 To dt.Columns.Count - 1
                    rw(i) = myCaptions.ReadDBCaption(dt.Columns(i).ColumnName)
                    ' Columns are named after the source columns. Both the MinLevel test below and
                    ' the lookups in FillProtocolDetail depend on these names.
                    .Cols(i).Name = dt.Columns(i).ColumnName
                    Select Case dt.Columns(i).ColumnName
                        ' The header for MinLevel uses the StatusID caption instead of its own.
                        Case "MinLevel"
                            rw(i) = myCaptions.ReadDBCaption("StatusID")
                        Case "PMFieldCroppingID", "AuditID"
                            .Cols(i).Visible = False
                    End Select
                Next
                .Rows.Fixed = 1
                For Each dr In dt.Rows
                    rw = .Rows.Add
                    For i = 0 To dt.Columns.Count - 1
                        ' Null gets the Amber style and caption 98, 1 gets the Green style and
                        ' caption 99, and any other value gets the Red style with the Red score
                        ' text. For example, a MinLevel of 3 shows Red.
                        If .Cols(i).Name = "MinLevel" Then
                            If PMClassLib.SystemFunctions.IsNull(dr(i)) Then
                                .SetCellStyle(rw.Index, i, .Styles(PMClassLib.SystemFunctions.QAScoreText(PMClassLib.SystemFunctions.eQAScore.Amber)))
                                rw(i) = myCaptions.ReadCaption(98) ' Unknown
                            ElseIf dr(i) = 1 Then
                                .SetCellStyle(rw.Index, i, .Styles(PMClassLib.SystemFunctions.QAScoreText(PMClassLib.SystemFunctions.eQAScore.Green)))
                                rw(i) = myCaptions.ReadCaption(99) ' Pass
                            Else
                                .SetCellStyle(rw.Index, i, .Styles(PMClassLib.SystemFunctions.QAScoreText(PMClassLib.SystemFunctions.eQAScore.Red)))
                                rw(i) = PMClassLib.SystemFunctions.QAScoreText(PMClassLib.SystemFunctions.eQAScore.Red) ' Fail
                            End If
                        Else
                            rw(i) = dr(i)
                        End If
                    Next
                Next
                .TopRow = 0
                Call .AutoSizeCols()
            End With
        Catch ex As SqlClient.SqlException
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillProtocolSummary SqlException", eErrorLevel.SysErr)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillProtocolSummary", eErrorLevel.SysErr)
        Finally
            flexProtocolCrops.Redraw = True
        End Try

        Call PMClassLib.SystemFunctions.Hourglass(False)
    End Sub

    ''' <summary>
    ''' Shows the warnings for the cropping and protocol in the current summary row, passing its
    ''' hidden IDs to QRY_AuditProtocolDetail. The warnings grid is emptied first, so it stays blank
    ''' when no data row is current.
    ''' </summary>
    Private Sub FillProtocolDetail()

        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim dCmd As SqlClient.SqlCommand
        Dim i As Integer
        Dim dCrop As C1.Win.C1FlexGrid.Row
        Dim rw As C1.Win.C1FlexGrid.Row

        Call PMClassLib.SystemFunctions.Hourglass(True)

        Try

            flexProtocolWarnings.Rows.Count = 0

            ' Row 0 is the header and -1 means no row is current; in both cases there is nothing
            ' to look up. Exit Try still runs Finally.
            If flexProtocolCrops.Row < 1 Then
                Exit Try
            End If

            dCrop = flexProtocolCrops.Rows(flexProtocolCrops.Row)
            dCmd = New SqlClient.SqlCommand
            With dCmd
                .Connection = PMdb.cnn
                .CommandType = CommandType.StoredProcedure
                .CommandText = "QRY_AuditProtocolDetail"
                .Parameters.AddWithValue("@UserID", gUserID)
                ' NullToZero is applied to both hidden IDs before they are passed to the
                ' procedure.
                .Parameters.AddWithValue("@PMFieldCroppingID", PMClassLib.SystemFunctions.NullToZero(dCrop("PMFieldCroppingID")))
                .Parameters.AddWithValue("@AuditID", PMClassLib.SystemFunctions.NullToZero(dCrop("AuditID")))
                .CommandTimeout = 100
                dr = .ExecuteReader
            End With

            With flexProtocolWarnings
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = dr.FieldCount
                rw = .Rows.Add

                For i = 0 To dr.FieldCount - 1
                    rw(i) = myCaptions.ReadDBCaption(dr.GetName(i))
                    .Cols(i).Name = dr.GetName(i)
                    Select Case dr.GetName(i)
                        Case Else
                    End Select
                Next
                .Rows.Fixed = 1
                Do While dr.Read
                    rw = .Rows.Add
                    For i = 0 To dr.FieldCount - 1
                        rw(i) = dr(i)
                    Next
                Loop
                .TopRow = 0
                Call .AutoSizeCols()
            End With
        Catch ex As SqlClient.SqlException
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillProtocolDetail SqlException", eErrorLevel.SysErr)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmProCheckAudit FillProtocolDetail", eErrorLevel.SysErr)
        Finally
            If Not dr Is Nothing Then
                If dr.IsClosed = False Then
                    dr.Close()
                End If
            End If
            flexProtocolWarnings.Redraw = True
        End Try

        Call PMClassLib.SystemFunctions.Hourglass(False)

    End Sub

    ''' <summary>
    ''' RowColChange also fires on column moves within the same row, so the detail is queried again
    ''' then as well.
    ''' </summary>
    Private Sub flexProtocolCrops_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flexProtocolCrops.RowColChange
        Call FillProtocolDetail()
    End Sub
End Class
