' Lets the user filter a grid of field cropping records, tick rows, and preview one of two reports
' for the ticked rows. The field, crop and season combos feed FillCropsGrid, which rebuilds the
' grid from a query each time any of their selections changes. The load flag holds back those
' rebuilds while the combos are being filled, and the grid is then built once at the end of
' loading. For a preview, the ticked cropping IDs are written to a per-user selection table, and
' then the chosen report's stored procedure is run with the same user ID.
Imports C1.Win.C1FlexGrid
Imports RentaRio
Imports PMClassLib
Imports PMClassLib.GridFunctions
Imports PMClassLib.SystemFunctions
Imports PMClassLib.SystemGlobals
Imports PMClassLib.UserGlobals

Public Class frmFieldReports

#Region " Form control "

    ''' <summary>
    ''' True only while the form is loading, so that selection changes raised by filling the combos
    ''' do not each rebuild the grid.
    ''' </summary>
    Dim blnIsLoading As Boolean

    ''' <summary>
    ''' Held WithEvents so that FarmerChanged can refill the field list; it is set to Nothing on
    ''' closing to drop that event link.
    ''' </summary>
    Private WithEvents gFarmer As FarmerMain

    Private Sub frmFieldReports_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        gFarmer = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Setup order matters: the field and crop combos must be filled before the grid is built,
    ''' because FillCropsGrid reads their IDs.
    ''' </summary>
    Private Sub frmFieldReports_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            blnIsLoading = True
            gFarmer = FarmerObj
            'Standard formatting
            FormatGrid(flexCrops, False, False, True)
            flexCrops.AllowEditing = True
            'Populate the combos
            With cboReport
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("R_01"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("R_02"), "", "", "", 0))
                .SelectedIndex = 0
            End With

            With cboSeason
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption(21), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption(22), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption(23), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption(24), "", "", "", 0))
                ' Index 1 is the default, which FillCropsGrid turns into a Season = 2 filter.
                .SelectedIndex = 1
            End With

            FillFieldCombo()
            FillCropCombo()

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFieldReports_Load", eErrorLevel.Warning, "", False)
        Finally
            ' Cleared in Finally so the one grid build below still runs, even if part of the setup
            ' threw.
            blnIsLoading = False
            FillCropsGrid()
        End Try
        
    End Sub

    Private Sub FillFieldCombo()

        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            Dim strsql As String
            ' The leading item added below has ID 0, which FillCropsGrid treats as no field
            ' filter, so the grid covers all of the farmer's fields.
            ClearCombo(cboField, True)
            'Fill field combo
            strsql = "SELECT * FROM CW_Field WHERE " _
              & "(UserID = " & gFarmer.CWUserID _
               & " AND FarmerID = " & gFarmer.CWFarmerID _
               & " AND RecordStatus < 201) " _
               & "ORDER BY FieldName"
            dr = PMdb.OpenDataReader(strsql)
            Dim fieldItem As FlatComboBoxItem = New FlatComboBoxItem(myCaptions.ReadCaption("C_0092"), "", "", "", 0)
            cboField.Items.Add(fieldItem)
            If dr.HasRows() = True Then
                Do While dr.Read = True
                    Dim cboiTemp As FlatComboBoxItem = New FlatComboBoxItem(dr("FieldName"), "", "", "", dr("PMFieldID"))
                    cboField.Items.Add(cboiTemp)
                Loop
            End If
            dr.Close()
            ' Selecting the leading item raises SelectedIndexChanged, which is how the grid gets
            ' refreshed after the list is refilled.
            cboField.SelectedItem = fieldItem
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFieldReports FillFieldCombo", eErrorLevel.Error, "", False)
        Finally
            If Not dr Is Nothing Then
                If dr.IsClosed = False Then dr.Close()
            End If
        End Try
    End Sub

    Private Sub FillCropCombo()
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            Dim strSql As String
            ClearCombo(cboCrop)
            ' Lists every crop that has any cropping row in the table, not only the current
            ' farmer's crops, so the list does not depend on the farmer.
            strSql = "SELECT DISTINCT APP_Crop.CropCode, APP_Crop.Crop " _
             & "FROM CW_FieldCropping INNER JOIN APP_Crop " _
             & "ON CW_FieldCropping.CropCode = APP_Crop.CropCode " _
             & "ORDER BY APP_Crop.Crop"
            dr = PMdb.OpenDataReader(strSql)
            Dim cropItem As FlatComboBoxItem = New FlatComboBoxItem(myCaptions.ReadCaption(92))
            cboCrop.Items.Add(cropItem)
            If dr.HasRows = True Then
                Do While dr.Read()
                    Dim cropTemp As FlatComboBoxItem = _
                     New FlatComboBoxItem(dr("Crop"), , , , dr("CropCode"))
                    cboCrop.Items.Add(cropTemp)
                    ' Preselects the crop saved by cbo_SelectedIndexChanged. A missing setting
                    ' becomes 0 so the numeric compare still works, and if nothing matches, the
                    ' leading item stays selected.
                    If NullToZero(mySettings.OptionValue("CropCode")) = cropTemp.ID Then cropItem = cropTemp
                Loop
            End If
            dr.Close()
            cboCrop.SelectedItem = cropItem
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFieldReports FillCropCombo")
        Finally
            If Not dr Is Nothing Then
                If dr.IsClosed = False Then dr.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only the field list depends on the farmer, so the crop combo is left as it is.
    ''' </summary>
    Private Sub gFarmer_FarmerChanged() Handles gFarmer.FarmerChanged
        FillFieldCombo()
    End Sub

#Region " Grid functions "

    ''' <summary>
    ''' Builds the query from the three combos and then rebuilds the whole grid. Column 0 is a tick
    ''' column, and column x shows reader column x-1, so 10 query columns give 11 grid columns.
    ''' </summary>
    Private Sub FillCropsGrid()
        If blnIsLoading = True Then Exit Sub
        Hourglass(True)
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT QRY_FieldCropping.PMFieldCroppingID, " _
             & "QRY_Fields.FieldName, QRY_FieldCropping.PMCrop, QRY_FieldCropping.PMVariety, " _
             & "QRY_FieldCropping.Split, QRY_FieldCropping.CropBlock, " _
             & "QRY_FieldCropping.Area, QRY_FieldCropping.DrillDate, QRY_FieldCropping.HarvestDate, " _
             & "QRY_FieldCropping.Notes " _
             & "FROM QRY_FieldCropping " _
             & "INNER JOIN QRY_Fields " _
             & "ON QRY_FieldCropping.PMFieldID = QRY_Fields.PMFieldID"
            Dim strWhere As String
            Dim strOrderBy As String
            'Filters and ordering
            If cboField.ID > 0 Then
                strWhere = "(QRY_Fields.PMFieldID = " & cboField.ID & ")"
                strOrderBy = "HarvestDate DESC, DrillDate DESC"
            Else
                strWhere = "(QRY_Fields.PMFarmerID = " & gFarmer.FarmerID & ")"
                strOrderBy = "QRY_Fields.FieldName, HarvestDate DESC, DrillDate DESC"
            End If
            ' The crop is matched by its displayed name, because PMCrop holds the name and not the
            ' code. Single quotes are doubled so a name like O'Neil stays one literal.
            If cboCrop.ID > 0 Then strWhere &= " AND (PMCrop = N'" & Replace(cboCrop.Text, "'", "''") & "')"
            ' Season index 0 adds no filter. Indexes 1, 2 and 3 map to Season values 2, 1 and 3 in
            ' that order, so the list order differs from the stored values.
            Select Case cboSeason.SelectedIndex
                Case 1
                    strWhere &= " AND (QRY_FieldCropping.Season = 2)"

                Case 2
                    strWhere &= " AND (QRY_FieldCropping.Season = 1)"

                Case 3
                    strWhere &= " AND (QRY_FieldCropping.Season = 3)"

            End Select
            strSql = strSql & " WHERE (" & strWhere & ") ORDER BY " & strOrderBy
            dr = PMdb.OpenDataReader(strSql)
            'Load the grid
            With flexCrops
                ' Drawing is suspended during the rebuild and restored in Finally, so a failed
                ' query does not leave the grid frozen.
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = dr.FieldCount + 1
                'First row - column headers
                Dim r As Row = .Rows.Add()
                .Cols(0).Name = "Select"
                For x As Integer = 1 To dr.FieldCount
                    .Cols(x).Name = dr.GetName(x - 1)
                    r(x) = myCaptions.ReadDBCaption(dr.GetName(x - 1))
                    Select Case dr.GetName(x - 1)
                        Case "PMFieldCroppingID"
                            ' The cropping ID stays in column 1 while hidden, because
                            ' btnPreview_Click reads it from there.
                            .Cols(x).Visible = False
                        Case "FieldName"
                            ' The field name column is hidden when a single field is chosen,
                            ' because every row would show the same name.
                            If cboField.ID > 0 Then
                                .Cols(x).Visible = False
                            Else
                                .Cols(x).Visible = True
                            End If
                        Case "PMCrop"
                            ' The crop column is hidden when a single crop is chosen, because
                            ' every row would show the same crop.
                            If cboCrop.ID > 0 Then
                                .Cols(x).Visible = False
                            Else
                                .Cols(x).Visible = True
                            End If

                    End Select
                Next
                .Rows.Fixed = 1
                Do While dr.Read()
                    'Subsequent row - data
                    r = .Rows.Add()
                    For x As Integer = 1 To dr.FieldCount
                        r(x) = dr(x - 1)
                    Next
                Loop
                .TopRow = 0
                ' Typing the Select column as Boolean makes it show as a checkbox. Its cells start
                ' empty, which btnPreview_Click treats as unticked.
                .Cols("Select").DataType = System.Type.GetType("System.Boolean")
                .Cols("Select").Caption = myCaptions.ReadCaption(73)
                .AutoSizeCols()
            End With
        Catch sqlEx As SqlClient.SqlException
            ErrLog.WriteToErrLog(sqlEx, "frmFieldReports FillCropsGrid SqlException", eErrorLevel.Error, "", False)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFieldReports FillCropsGrid", eErrorLevel.Error, "", False)
        Finally
            If Not dr Is Nothing Then
                If dr.IsClosed = False Then dr.Close()
            End If
            flexCrops.Redraw = True
        End Try
        Hourglass(False)
    End Sub

    ''' <summary>
    ''' One handler serves all three combos, so any change of filter rebuilds the grid.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cboSeason.SelectedIndexChanged, cboCrop.SelectedIndexChanged, cboField.SelectedIndexChanged

        ' A real crop choice is saved for the next visit to the form. Choosing the ID 0 leading
        ' item keeps the saved crop unchanged.
        If cboCrop.ID > 0 Then mySettings.OptionValue("CropCode") = cboCrop.ID
        FillCropsGrid()
    End Sub

#End Region

    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Hourglass(True)
        Dim reportName As String = ""
        Dim reportIdent As String = ""
        Dim reportSchema As String = ""
        'Fill the ReportSelection table
        'Clear the table before filling
        Try
            ' This user's earlier selection is removed first, so the report sees only the rows
            ' ticked now.
            Dim strSql As String = "DELETE FROM TEMP_ReportSelection WHERE (UserID = " & gUserID & ")"
            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, PMdb.cnn)
            cmd.ExecuteNonQuery()
            Dim blnHasValues As Boolean = False
            If flexCrops.Rows.Count > 1 Then
                Dim r As Row
                For Each r In flexCrops.Rows
                    If r.Index = 0 Then Continue For
                    ' An empty cell compares as not True, so rows never ticked are skipped. Column
                    ' 1 holds the hidden PMFieldCroppingID.
                    If r(0) = True Then
                        strSql = "INSERT INTO TEMP_ReportSelection (SelectedID, UserID) " _
                         & "SELECT " & CInt(r(1)) & " AS ID, " & gUserID & " AS UserID"
                        cmd.CommandText = strSql
                        ' Set only when an insert actually adds a row, so an empty selection is
                        ' caught below before any report runs.
                        If cmd.ExecuteNonQuery > 0 Then blnHasValues = True
                    End If
                Next r
            End If
            If blnHasValues = False Then
                MsgBox(myCaptions.ReadCaption(30), MsgBoxStyle.Critical, MyApp)
                flexCrops.Focus()
                Hourglass(False)
                Exit Sub
            End If
            ' Maps the report combo to the stored procedure name, the report identifier passed to
            ' ViewReport, and the schema file written in debug mode.
            Select Case cboReport.SelectedIndex

                Case 0
                    reportName = "RPT_ApplicationAnalysis"
                    reportIdent = "rptApplicationAnalysis"
                    reportSchema = "ApplicationAnalysis.xsd"

                Case 1
                    reportName = "RPT_FieldHistory"
                    reportIdent = "rptFieldHistory"
                    reportSchema = "FieldHistory.xsd"


                Case Else
                    MsgBox(myCaptions.ReadCaption(30), MsgBoxStyle.Critical, MyApp)
                    cboReport.Focus()
                    Hourglass(False)
                    Exit Sub

            End Select

        Catch sqlEx As SqlClient.SqlException
            ErrLog.WriteToErrLog(sqlEx, "frmViewApps btnPrint_Click SelectData SqlException", eErrorLevel.Error, "", False)
            Hourglass(False)
            Exit Sub
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmViewApps btnPrint_Click SelectData", eErrorLevel.Error, "", False)
            Hourglass(False)
            Exit Sub
        End Try
        'Execute the report
        Try
            Dim cmd As New SqlClient.SqlCommand
            With cmd
                .Connection = PMdb.cnn
                .CommandType = CommandType.StoredProcedure
                .CommandText = reportName
                ' Raises a shorter timeout to 60 seconds, and keeps any longer timeout unchanged.
                If .CommandTimeout < 60 Then .CommandTimeout = 60
                ' The procedure gets only the user ID, the same value the selection rows above
                ' were saved under.
                .Parameters.AddWithValue("@UserID", gUserID)
            End With
            ' In debug mode the procedure's result schema is written to a file. Errors there are
            ' ignored so the preview still runs.
            If blnDebug = True Then
                Try
                    Dim dt As DataTable = SystemFunctions.OpenDataTable(cmd)
                    dt.WriteXmlSchema("C:\Work Files\Development\CropWalker DMS\DMSClient\DMSClientApp\DMSReports\" _
                     & reportSchema)
                    dt.Dispose()
                Catch ex As Exception

                End Try
            End If
            Dim rptReports As New PMClassLib.clsReports
            With rptReports
                ' Loads the report definitions from DMSReports.xml before ViewReport runs the
                ' command and shows the report identified by reportIdent.
                .LoadReportFile("DMSClient.exe", "DMSReports.xml")
                .ViewReport(cmd, reportIdent, Me, False, Nothing, Nothing)
            End With

        Catch sqlEx As SqlClient.SqlException
            ErrLog.WriteToErrLog(sqlEx, "frmFieldReports btnPreview_Click SqlException", eErrorLevel.Error, "", False)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFieldReports btnPreview_Click", eErrorLevel.Error, "", False)
        End Try
        Hourglass(False)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the tick column can be edited. Edits to every other cell are cancelled, so the data
    ''' read from the database stays as it was.
    ''' </summary>
    Private Sub flexCrops_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexCrops.BeforeEdit
        With e
            Select Case .Col

                Case 0
                    .Cancel = False

                Case Else
                    .Cancel = True

            End Select

        End With
    End Sub

#Region " Felid Grid selections "

    ''' <summary>
    ''' Handles both buttons, using sender to choose between ticking and clearing. Fixed rows are
    ''' skipped so the caption row is not changed.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click, btnClearAll.Click

        With flexCrops
            If .Rows.Count > 1 Then
                Dim r As Row
                For Each r In .Rows
                    If r.Index >= flexCrops.Rows.Fixed Then
                        If sender Is btnSelectAll Then
                            r(0) = True
                        Else
                            r(0) = False
                        End If
                    End If
                Next r
            End If
        End With
    End Sub

#End Region

End Class
