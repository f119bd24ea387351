' Shows a farmer's field croppings, filtered by field, crop and season, and for the selected
' cropping lists the records of whichever tab is open (planting, agchem, plans, fertiliser, field
' work, misc, irrigation, harvest, inspections). Load fills the season, field and crop combos
' while flags hold back grid refreshes, then its Finally block fills the croppings grid, whose own
' Finally block fills the records grid. Later combo, tab and grid-selection events re-enter the
' same chain. The three Boolean flags are shared state that stop each partial rebuild from
' triggering a second query half-way through.
Imports PMClassLib
Imports RentaRio
Imports C1.Win.C1FlexGrid

Public Class frmViewApps

    ''' <summary>
    ''' Declared WithEvents so that the FarmerChanged handler can reload the field list; it is set
    ''' at load and cleared on closing.
    ''' </summary>
    Private WithEvents gFarmer As FarmerMain
    ''' <summary>
    ''' True only while Load runs, so that FillCropsGrid ignores the selection events raised as the
    ''' combos are filled, and the grid is built just once at the end.
    ''' </summary>
    Private blnIsLoading As Boolean = False
    ''' <summary>
    ''' Set while the field combo is being rebuilt, so that clearing and adding items does not
    ''' requery the croppings grid.
    ''' </summary>
    Private blnFillingFields As Boolean = False
    ''' <summary>
    ''' Starts True so that FillAppsGrid does nothing until the first FillCropsGrid has finished,
    ''' for example when the tab selection in Load raises a tab change event.
    ''' </summary>
    Private blnFillingCrops As Boolean = True

    ''' <summary>
    ''' Bound to flexCrops and reapplied after every rebuild, because each rebuild recreates the
    ''' columns from scratch.
    ''' </summary>
    Private flexCropping_Settings As clsGridSettings

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        SystemGlobals.Forms.Remove(Me)
    End Sub

    Private Sub frmViewApps_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releasing the WithEvents reference also detaches the FarmerChanged handler.
        gFarmer = Nothing
    End Sub

    Private Sub frmViewApps_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            blnIsLoading = True

            gFarmer = FarmerObj

            GridFunctions.FormatGrid(flexCrops, False, False, True)
            flexCropping_Settings = New clsGridSettings(flexCrops)

            ' The tab change event this may raise reaches FillAppsGrid, which returns at once
            ' because blnFillingCrops is still True.
            Me.tbcApps.SelectedTab = tabAgchem

            With cboSeason
                ' Index order matters: FillCropsGrid maps index 0 to no season filter, 1 to Season
                ' 2, 2 to Season 1 and 3 to Season 3.
                .Items.Add(New FlatComboBoxItem(SystemGlobals.myCaptions.ReadCaption(CStr(21)), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(SystemGlobals.myCaptions.ReadCaption(CStr(22)), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(SystemGlobals.myCaptions.ReadCaption(CStr(23)), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(SystemGlobals.myCaptions.ReadCaption(CStr(24)), "", "", "", 0))
                ' The default index 1 means the first grid load filters on Season = 2.
                .SelectedIndex = 1

            End With

            ' Both combos are filled while blnIsLoading is set, so their selection changes do not
            ' query the croppings grid.
            FillFieldCombo()
            FillCropCombo()
        Catch myException As Exception
            SystemGlobals.ErrLog.WriteToErrLog(myException, "frmViewApps_Load", eErrorLevel.Error, "", False)
        Finally
            blnIsLoading = False
            ' Runs after the loading flag is cleared, even if loading failed, and goes on to fill
            ' the records grid as well.
            FillCropsGrid()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the current farmer's fields with RecordStatus below 201 by name, after an all-fields
    ''' item whose ID is 0; each field item carries PMFieldID, which FillCropsGrid uses as its
    ''' filter.
    ''' </summary>
    Private Sub FillFieldCombo()

        Dim myReader As SqlClient.SqlDataReader = Nothing
        blnFillingFields = True

        Try
            Dim mySQL As String
            Dim myItem, myAllRecord As FlatComboBoxItem

            mySQL = "SELECT * FROM CW_Field WHERE " _
                & "(UserID = " & gFarmer.CWUserID _
                & " AND FarmerID = " & gFarmer.CWFarmerID _
                & " AND RecordStatus < 201) " _
                & "ORDER BY FieldName"
            myReader = SystemGlobals.PMdb.OpenDataReader(mySQL)

            With cboField
                SystemFunctions.ClearCombo(cboField, True)
                myAllRecord = New FlatComboBoxItem(SystemGlobals.myCaptions.ReadCaption("C_0092"), "", "", "", 0)
                .Items.Add(myAllRecord)

                ' With no rows, only the all-fields item remains.
                If myReader.HasRows Then
                    While myReader.Read
                        myItem = New FlatComboBoxItem(CStr(myReader("FieldName")), "", "", "", CInt(myReader("PMFieldID")))
                        .Items.Add(myItem)
                    End While
                End If  'HasRows

                myReader.Close()
                ' Cleared before the all-fields item is selected, so that the selection change can
                ' reach FillCropsGrid, which matters after a farmer change.
                blnFillingFields = False

                .SelectedItem = myAllRecord

            End With

        Catch myException As Exception
            SystemGlobals.ErrLog.WriteToErrLog(myException, "frmViewApps FillFieldCombo", eErrorLevel.Warning, "", False)
        Finally
            If myReader IsNot Nothing AndAlso myReader.IsClosed = False Then myReader.Close()
            ' Reset here as well, so that a failed fill cannot leave the croppings grid blocked
            ' for good.
            blnFillingFields = False
        End Try
    End Sub

    ''' <summary>
    ''' Lists every distinct crop found in QRY_FieldCropping, with no farmer filter, after an
    ''' all-crops item whose ID is 0, and preselects the crop saved in the CropCode setting.
    ''' </summary>
    Private Sub FillCropCombo()
        Dim myReader As SqlClient.SqlDataReader = Nothing

        Try
            Dim mySQL As String
            Dim myItem, myAllRecord As FlatComboBoxItem

            mySQL = "SELECT DISTINCT PMCropCode AS CropCode, PMCrop AS Crop " _
                & "FROM QRY_FieldCropping " _
                & "WHERE (PMCropCode IS NOT NULL) " _
                & "ORDER BY PMCrop"
            myReader = SystemGlobals.PMdb.OpenDataReader(mySQL)

            With Me.cboCrop
                SystemFunctions.ClearCombo(cboCrop, True)
                myAllRecord = New FlatComboBoxItem(SystemGlobals.myCaptions.ReadCaption("C_0092"), "", "", "", 0)
                .Items.Add(myAllRecord)

                If myReader.HasRows Then
                    While myReader.Read
                        myItem = New FlatComboBoxItem(CStr(myReader("Crop")), "", "", "", CInt(myReader("CropCode")))
                        .Items.Add(myItem)
                        ' myAllRecord is reused as the item to select; for example, with a saved
                        ' setting of "5", the item whose CropCode is 5 replaces the all-crops
                        ' item.
                        If SystemFunctions.NullToZero(SystemGlobals.mySettings.OptionValue("CropCode")) = myItem.ID Then
                            myAllRecord = myItem
                        End If

                    End While
                End If  'HasRows

                myReader.Close()

                ' During Load this selection raises cboCrop_SelectedIndexChanged, which rewrites
                ' the same setting but does not fill the grid.
                .SelectedItem = myAllRecord

            End With

        Catch myException As Exception
            SystemGlobals.ErrLog.WriteToErrLog(myException, "frmViewApps FillCropCombo", eErrorLevel.Warning, "", False)
        Finally
            If myReader IsNot Nothing AndAlso myReader.IsClosed = False Then myReader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Only the field list depends on the farmer; the crop list is not farmer-specific, so it is
    ''' left alone.
    ''' </summary>
    Private Sub gFarmer_FarmerChanged() Handles gFarmer.FarmerChanged
        FillFieldCombo()
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from the three combos. With a field selected, it filters on that
    ''' field and sorts by dates; otherwise it filters on the farmer and sorts by field name first.
    ''' For example, field 12, crop 3 and season index 2 give "(QRY_Fields.PMFieldID = 12) AND
    ''' (PMCropCode = 3) AND (QRY_FieldCropping.Season = 1)".
    ''' </summary>
    Private Sub FillCropsGrid()

        ' These early exits leave blnFillingCrops and the hourglass untouched.
        If blnIsLoading Then Exit Sub
        If blnFillingFields Then Exit Sub
        ' Blocks FillAppsGrid from the SelChange events raised while rows are cleared and added.
        blnFillingCrops = True
        SystemFunctions.Hourglass(True)

        Dim myReader As SqlClient.SqlDataReader = Nothing

        Try
            Dim mySQL, myOrderBy, myFilter As String

            mySQL = "SELECT QRY_FieldCropping.PMFieldCroppingID, " _
                & "QRY_Fields.FieldName, " _
                & "QRY_FieldCropping.PMCrop, QRY_FieldCropping.PMVariety, " _
                & "QRY_FieldCropping.Split, " _
                & "QRY_FieldCropping.CropBlock, QRY_FieldCropping.Area, QRY_FieldCropping.DrillDate, " _
                & "QRY_FieldCropping.HarvestDate, " _
                & "QRY_FieldCropping.Notes " _
                & "FROM QRY_FieldCropping " _
                & "INNER JOIN QRY_Fields ON QRY_FieldCropping.PMFieldID = QRY_Fields.PMFieldID"

            If cboField.ID() > 0 Then
                myFilter = "(QRY_Fields.PMFieldID = " & cboField.ID & ")"
                myOrderBy = "HarvestDate DESC, DrillDate DESC"
            Else
                myFilter = "(QRY_Fields.PMFarmerID = " & gFarmer.FarmerID & ")"
                myOrderBy = "QRY_Fields.FieldName, HarvestDate DESC, DrillDate DESC"
            End If

            If cboCrop.ID > 0 Then
                myFilter += " AND (PMCropCode = " & cboCrop.ID & ")"
            End If

            ' Index 0 adds no season condition, so every season is shown.
            Select Case cboSeason.SelectedIndex
                Case 1
                    myFilter += " AND (QRY_FieldCropping.Season = 2)"
                Case 2
                    myFilter += " AND (QRY_FieldCropping.Season = 1)"
                Case 3
                    myFilter += " AND (QRY_FieldCropping.Season = 3)"
            End Select

            mySQL += " WHERE (" & myFilter & ") ORDER BY " & myOrderBy
            myReader = SystemGlobals.PMdb.OpenDataReader(mySQL)

            With flexCrops
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = 0
                .Cols.Count = myReader.FieldCount + 1

                ' The first row carries the captions and becomes the fixed header row below.
                Dim myRow As C1.Win.C1FlexGrid.Row = .Rows.Add

                .Cols(0).Name = "Fixed"
                myRow("Fixed") = " "

                For I = 1 To .Cols.Count - 1
                    .Cols(I).Name = myReader.GetName(I - 1)
                    myRow(I) = SystemGlobals.myCaptions.ReadDBCaption(myReader.GetName(I - 1))

                    Select Case myReader.GetName(I - 1)
                        ' FillAppsGrid reads this column by name to find the selected cropping, so
                        ' its name must be kept.
                        Case "PMFieldCroppingID"

                        Case "FieldName"
                            ' With a single field selected, every row would show the same name, so
                            ' the column is hidden; the PMCrop case below does the same for crop.
                            If cboField.ID > 0 Then
                                .Cols(I).Visible = False
                            Else
                                .Cols(I).Visible = True
                            End If
                        Case "PMCrop"
                            If cboCrop.ID > 0 Then
                                .Cols(I).Visible = False
                            Else
                                .Cols(I).Visible = True
                            End If
                    End Select
                Next
                .Rows.Fixed = 1
                .Cols.Fixed = 1

                Do While myReader.Read
                    myRow = .Rows.Add
                    For I = 1 To .Cols.Count - 1
                        myRow(I) = myReader.Item(I - 1)
                    Next
                Loop
                .TopRow = 0
                .AutoSizeCols()
            End With
            ' Saved column settings are reapplied after the columns have been recreated.
            flexCropping_Settings.LoadGridSettings()
        Catch mySQLError As SqlClient.SqlException
            SystemGlobals.ErrLog.WriteToErrLog(mySQLError, "frmViewApps FillCropsGrid SqlException", eErrorLevel.Warning, "", False)
        Catch myException As Exception
            SystemGlobals.ErrLog.WriteToErrLog(myException, "frmViewApps FillCropsGrid", eErrorLevel.Warning, "", False)
        Finally
            If myReader IsNot Nothing AndAlso myReader.IsClosed = False Then myReader.Close()
            flexCrops.Redraw = True
            blnFillingCrops = False
            ' Runs after blnFillingCrops is cleared, so the records grid follows the rebuilt
            ' croppings grid even if the query failed.
            FillAppsGrid()
        End Try
        SystemFunctions.Hourglass(False)
    End Sub

    Private Sub cboField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboField.SelectedIndexChanged
        FillCropsGrid()
    End Sub

    Private Sub flexCrops_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexCrops.SelChange
        FillAppsGrid()
    End Sub

    Private Sub FillAppsGrid()
        If blnFillingCrops Then Exit Sub
        SystemFunctions.Hourglass(True)
        Dim myReader As SqlClient.SqlDataReader = Nothing
        Dim myGrid As C1.Win.C1FlexGrid.C1FlexGrid = Nothing

        Try
            Dim mySQL As String
            Dim myCropID, myCol As Integer
            Dim mySQLReader As SqlClient.SqlCommand
            Dim myRow As C1.Win.C1FlexGrid.Row

            myCropID = 0
            ' Row 0 is the fixed header, so when no data row is selected the query runs with ID 0.
            If flexCrops.Row > 0 Then
                myCropID = CInt(flexCrops.GetData(flexCrops.Row, "PMFieldCroppingID"))
            End If
            mySQL = ""

            Select Case tbcApps.SelectedTab.Name
                Case "tabPlanting"
                    myGrid = flexPlanting

                    mySQL += "SELECT PlantingStarted, PlantingFinished, AreaPlanted, SeedRef, Variety, Producer, SeedRate, Units, TotalSeed, PCEstablishment " _
                    & "FROM QRY_CropEstablishment " _
                    & "WHERE (PMFieldCroppingID = @PMFieldCroppingID) " _
                    & "ORDER BY PlantingStarted DESC"

                Case "tabAgchem"
                    myGrid = flexAgchem
                    mySQL += "SELECT ApDate, ApEndDate, ApArea, OpName, ProductName, RegNo, " _
                        & "ApRate, PackSize, RateUnit, OffLabel, HI, EHD " _
                        & "FROM QRY_RecAps_Detail " _
                        & "WHERE (PMFieldCroppingID = @PMFieldCroppingID) " _
                        & "ORDER BY ApEndDate DESC"

                Case "tabAgchemPlans"
                    myGrid = flexAgchemPlans
                    mySQL = "SELECT FarmRecNo, " _
                        & "RecDate, ProposedDate, Area, ProductName, " _
                        & "Rate, PackSize, RateUnit, HI, " _
                        & "ProposedEHD AS EHD " _
                        & "FROM QRY_Recs_Unconfirmed " _
                        & "WHERE (PMFieldCroppingID = @PMFieldCroppingID) " _
                        & "ORDER BY RecDate DESC"
                Case "tabFert"
                    myGrid = flexFert
                    mySQL += "SELECT ApDate, ApEndDate, ApArea, OpName, Fertiliser, " _
                        & "ApRate, Unit, NPerHa, PPerHa, KPerHa " _
                        & "FROM QRY_FertAps_Detail " _
                        & "WHERE (PMFieldCroppingID = @PMFieldCroppingID) " _
                        & "ORDER BY ApEndDate DESC"
                Case "tabFieldWork"
                    myGrid = flexFieldWork
                    mySQL += "SELECT ApDate, ApArea, OpName, CostType, " _
                        & "MakeModel, Comments " _
                        & "FROM QRY_FieldWork " _
                        & "WHERE (PMFieldCroppingID = @PMFieldCroppingID) " _
                        & "ORDER BY ApDate DESC"
                Case "tabMisc"
                    myGrid = flexMisc
                    mySQL += "SELECT ApDate, ProductName, " _
                & "ApArea, Quantity, PackSize, OpName, Notes " _
                & "FROM QRY_MiscApps " _
                & "WHERE (PMFieldCroppingID = @PMFieldCroppingID) " _
                & "ORDER BY ApDate DESC"
                Case "tabIrrigation"
                    myGrid = flexIrrigation
                    mySQL += "SELECT ApDate, ApEndDate, WaterSource, ApArea, " _
                                & "Method, Quantity, Unit, Notes " _
                                & "FROM QRY_IrrigationApps " _
                                & "WHERE (PMFieldCroppingID = @PMFieldCroppingID) " _
                                & "ORDER BY ApEndDate DESC, ApDate DESC"
                Case "tabHarvest"
                    myGrid = flexHarvest
                    ' Joins the table-valued function to CW_FieldCropping to map its UserID and
                    ' FieldCroppingID pair onto PMFieldCroppingID; totals are rounded to 1 decimal
                    ' place and yields to 3.
                    mySQL = "SELECT FNC_Harvests_All.HarvestStart, FNC_Harvests_All.HarvestEnd, " _
                        & "FNC_Harvests_All.AreaHarvested, FNC_Harvests_All.HarvestName, ROUND(FNC_Harvests_All.HarvestTotal, 1) AS HarvestTotal, " _
                        & "ROUND(FNC_Harvests_All.YieldHa, 3) AS YieldHa, FNC_Harvests_All.HarvestUnit " _
                        & "FROM FNC_Harvests_All() FNC_Harvests_All INNER JOIN CW_FieldCropping " _
                        & "ON FNC_Harvests_All.UserID = CW_FieldCropping.UserID AND FNC_Harvests_All.FieldCroppingID = CW_FieldCropping.FieldCroppingID " _
                        & "WHERE (CW_FieldCropping.PMFieldCroppingID = @PMFieldCroppingID) " _
                        & "ORDER BY FNC_Harvests_All.HarvestEnd DESC"
                Case "tabInspections"
                    myGrid = flexInspections
                    mySQL += "SELECT ObsDate, PestProblem, Score, Inspection " _
                        & "FROM QRY_ObservationDetail " _
                        & "WHERE (PMFieldCroppingID = @PMFieldCroppingID) " _
                        & "ORDER BY ObsDate DESC, PestProblem"

            End Select

            GridFunctions.FormatGrid(myGrid, False, False, True)

            ' A command is built on the shared connection here, unlike the other fills, so that
            ' the cropping ID is passed as a parameter and not concatenated into the SQL.
            mySQLReader = New SqlClient.SqlCommand(mySQL, SystemGlobals.PMdb.cnn)

            mySQLReader.Parameters.AddWithValue("@PMFieldCroppingID", myCropID)
            myReader = mySQLReader.ExecuteReader()

            With myGrid

                .Redraw = False
                .Rows.Count = 0
                ' This grid has no fixed column, so a grid column index equals the reader ordinal.
                .Cols.Count = myReader.FieldCount
                myRow = .Rows.Add
                For myCol = 0 To myReader.FieldCount - 1
                    .Cols(myCol).Name = myReader.GetName(myCol)
                    myRow(myCol) = SystemGlobals.myCaptions.ReadDBCaption(myReader.GetName(myCol))
                Next
                .Rows.Fixed = 1
                Do While (myReader.Read())
                    myRow = .Rows.Add
                    For myCol = 0 To myReader.FieldCount - 1
                        myRow(myCol) = myReader.Item(myCol)
                    Next
                Loop
                .TopRow = 0

                Select Case tbcApps.SelectedTab.Name
                    Case "tabFert"
                        ' Totals are added only when there is more than one data row; for example,
                        ' a header plus 2 data rows gives Rows.Count 3, so the N, P and K
                        ' per-hectare columns are summed below the data.
                        If .Rows.Count > 2 Then
                            .SubtotalPosition = SubtotalPositionEnum.BelowData
                            .Subtotal(AggregateEnum.Sum, 0, -1, .Cols("NPerHa").Index)
                            .Subtotal(AggregateEnum.Sum, 0, -1, .Cols("PPerHa").Index)
                            .Subtotal(AggregateEnum.Sum, 0, -1, .Cols("KPerHa").Index)
                            ' The total row that was just added is the last row, and it is
                            ' labelled in its Fertiliser cell.
                            .Item(.Rows.Count - 1, "Fertiliser") = SystemGlobals.myCaptions.ReadCaption(CStr(63))
                        End If
                End Select
                .AutoSizeCols()
            End With
        Catch mySQLError As SqlClient.SqlException
            SystemGlobals.ErrLog.WriteToErrLog(mySQLError, "frmViewApps FillAppsGrid SqlException", eErrorLevel.Warning, "", False)
        Catch myException As Exception
            SystemGlobals.ErrLog.WriteToErrLog(myException, "frmViewApps FillAppsGrid", eErrorLevel.Warning, "", False)
        Finally
            If myReader IsNot Nothing AndAlso myReader.IsClosed = False Then myReader.Close()
            ' Redraw is restored only when a tab matched and a grid was chosen.
            If myGrid IsNot Nothing Then myGrid.Redraw = True
        End Try

        SystemFunctions.Hourglass(False)
    End Sub

    Private Sub cboCrop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCrop.SelectedIndexChanged
        ' Only a specific crop is saved, so choosing the all-crops item keeps the last crop for
        ' the next time the form opens.
        If cboCrop.ID > 0 Then SystemGlobals.mySettings.OptionValue("CropCode") = CStr(cboCrop.ID)
        FillCropsGrid()
    End Sub

    Private Sub cboSeason_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSeason.SelectedIndexChanged
        FillCropsGrid()
    End Sub

    Private Sub tbcApps_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcApps.SelectedIndexChanged
        ' Switching tabs queries the newly shown grid for the cropping that is already selected.
        FillAppsGrid()
    End Sub
End Class
