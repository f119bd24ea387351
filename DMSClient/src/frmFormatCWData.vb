' Lets the user tick field-summary stored procedures in a grid, choose a drill-date range and an
' optional crop, and then rebuild this user's temporary summary data. On load the grid and crop
' combo are filled from the shared connection in SystemGlobals.PMdb. btnSave_Click then works in a
' fixed order. It clears the user's TEMP rows and collects field croppings into
' TEMP_FieldCroppingExtra. When the linked box is ticked it runs the previous-crop procedure. It
' then runs each ticked procedure, and when the linked box is ticked it runs the previous-crop
' update last. Every query goes through the shared SQL variable and connection.
Imports PMClassLib
Imports RentaRio
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Public Class frmFormatCWData

    Private Sub frmFormatCWData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        PMClassLib.GridFunctions.FormatGrid(flexSelect, True, False, True)
        ' The default range is the year up to today. The combo is filled before the grid, and both
        ' read the connection without opening it.
        dtpFrom.Value = DateAdd(DateInterval.Year, -1, Date.Today)
        dtpTo.Value = Date.Today
        FillCropCombo()
        FillGrid()
    End Sub
    Private Sub FillCropCombo()
        ' Returns early once items exist, so repeated calls never add the list twice.
        If cboCrop.Items.Count > 0 Then Exit Sub
        SQL = "SELECT APP_Crop.CropCode, APP_Crop.Crop " _
           & "FROM APP_Crop INNER JOIN QRY_UsedCrops ON APP_Crop.Crop = QRY_UsedCrops.PMCrop ORDER BY APP_Crop.Crop"
        Dim cmd As New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)
        Dim dr As SQLDataReader = cmd.ExecuteReader
        With cboCrop
            ' The bracketed first entry has ID 0. Leaving index 0 selected means btnSave_Click
            ' adds no crop filter.
            .Items.Add(New FlatComboBoxItem("(" & SystemGlobals.myCaptions.ReadCaption(21) & ")", "", "", "", 0))
            If dr.HasRows Then
                Do While dr.Read
                    ' Shows the crop name, while the item's ID holds CropCode, which is later
                    ' appended to the save filter.
                    Dim cboItem As New FlatComboBoxItem(dr("Crop"), "", "", "", dr("CropCode"))
                    .Items.Add(cboItem)
                Loop
            End If
            .SelectedIndex = 0
        End With
        dr.Close()
    End Sub
    ''' <summary>
    ''' Builds five columns: hidden SummaryID, caption, hidden procedure name, Selected and
    ''' Required. btnSave_Click reads columns 2, 3 and 4 by index.
    ''' </summary>
    Private Sub FillGrid()
        Dim dr As SqlClient.SqlDataReader = Nothing

        SystemFunctions.Hourglass(True)
        Try
            SQL = "SELECT * FROM APP_FieldSummary ORDER BY ListIndex"
            Dim cmd As New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)
            dr = cmd.ExecuteReader
            With flexSelect
                .Redraw = False
                ' Clearing rows before adding the header lets that header become fixed row 0.
                .Rows.Count = 0
                .Cols.Count = 5
                Dim Item As String = "ID" & vbTab & SystemGlobals.myCaptions.ReadCaption(72) _
                                   & vbTab & "StoredProcedure" & vbTab & _
                                   "Selected1" & vbTab & "Required1"
                .AddItem(Item)
                .Rows.Fixed = 1
                Do While dr.Read
                    Item = dr("SummaryID") & vbTab & SystemGlobals.myCaptions.ReadCaption(dr("CaptionID")) & vbTab & _
                           dr("StoredProcedure") & vbTab & dr("Selected") & vbTab & 0
                    .AddItem(Item)
                Loop
                .Cols(0).Visible = False
                .Cols(2).Visible = False
                ' Boolean columns display as checkboxes, and btnSave_Click compares their values
                ' with True.
                .Cols(3).DataType = GetType(System.Boolean)
                .Cols(3).Caption = SystemGlobals.myCaptions.ReadCaption(73)
                .Cols(4).DataType = GetType(System.Boolean)
                .Cols(4).Caption = SystemGlobals.myCaptions.ReadCaption(90)
                .Row = 0
                .TopRow = 0
                .AutoSizeCols(0, .Cols.Count - 1, 2)
            End With
        Catch ex As SqlException
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFormatCWData FillGrid SqlException", eErrorLevel.medium, "", False)
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFormatCWData FillGrid", eErrorLevel.medium, "", False)
        Finally
            ' Runs even after an error, so the reader is closed and grid drawing is switched back
            ' on.
            If Not dr Is Nothing Then
                If Not dr.IsClosed Then dr.Close()
            End If
            flexSelect.Redraw = True
            SystemFunctions.Hourglass(False)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        SystemGlobals.Forms.Remove(Me)
    End Sub

    Private Sub flexSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexSelect.Click
    End Sub

    ''' <summary>
    ''' Keeps the caption column read-only, while the checkbox columns stay editable.
    ''' </summary>
    Private Sub flexSelect_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexSelect.BeforeEdit
        Select Case e.Col
            Case 1 : e.Cancel = True
        End Select
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'requires:
        '   load array with selected filter queries
        '   load extra crops with data
        '   loop through array, passing data as required
        Dim arrSQL As New Collection
        Dim i As Integer
        Dim cmd As SqlCommand
        Dim cboItem As FlatComboBoxItem

        Try
            SystemFunctions.Hourglass(True)
            With flexSelect
                ' Starts at 1 to skip the fixed header row.
                For i = 1 To .Rows.Count - 1
                    If .GetData(i, 3) = True Then
                        ' Builds the command text as procedure name, user ID and a 1/0 Required
                        ' flag. For procedure P, user 5 and Required ticked, this gives "P 5, 1".
                        arrSQL.Add(.GetData(i, 2) & " " & UserGlobals.gUserID & ", " & IIf(.GetData(i, 4) = True, 1, 0))
                    End If
                Next
            End With
            ' With nothing ticked the user is told and the jump skips all database work. EndSub
            ' still resets the bar and cursor.
            If arrSQL.Count = 0 Then
                MessageBox.Show(SystemGlobals.myCaptions.ReadCaption(30), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GoTo EndSub
            End If
            ' Allows one step for the clears, one for the cropping insert and one per procedure.
            ' With 3 procedures the maximum is 5 and the bar ends at 5.
            pBar.Maximum = arrSQL.Count + 2
            pBar.Value = 0
            If SystemGlobals.PMdb.cnn.State = ConnectionState.Closed Then SystemGlobals.PMdb.cnn.Open()
            ' Deletes only this user's rows, so other users' temporary data stays and reruns do
            ' not pile up.
            SQL = "DELETE FROM TEMP_FieldCroppingExtra WHERE (UserID = " & UserGlobals.gUserID & ")"
            cmd = New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)
            cmd.ExecuteNonQuery()
            SQL = "DELETE FROM TEMP_FieldProductSummary WHERE (UserID = " & UserGlobals.gUserID & ")"
            cmd = New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)
            cmd.ExecuteNonQuery()
            pBar.Value = 1
            ' Collects distinct field croppings from farms this user marked Selected in
            ' TEMP_Farms. Drill dates must fall inside the inclusive range and RecordStatus must
            ' be below 201.
            SQL = "INSERT INTO TEMP_FieldCroppingExtra (PMFieldCroppingID, UserID) " _
                  & "SELECT DISTINCT CW_FieldCropping.PMFieldCroppingID, " & UserGlobals.gUserID & " As UserID " _
                  & "FROM TEMP_Farms INNER JOIN CW_FarmInfo ON TEMP_Farms.PMFarmerID = CW_FarmInfo.PMFarmerID " _
                  & "INNER JOIN CW_Field ON CW_FarmInfo.UserID = CW_Field.UserID AND CW_FarmInfo.FarmerID = CW_Field.FarmerID " _
                  & "INNER JOIN CW_FieldCropping ON CW_Field.UserID = CW_FieldCropping.UserID AND CW_Field.FieldID = CW_FieldCropping.FieldID " _
                  & "WHERE (TEMP_Farms.Selected = 1) AND (TEMP_Farms.UserID = " & UserGlobals.gUserID & ") " _
                  & "AND (CW_FieldCropping.DrillDate >= " & SystemFunctions.SQLDate(dtpFrom.Value, True) & ") " _
                  & "AND (CW_FieldCropping.DrillDate <= " & SystemFunctions.SQLDate(dtpTo.Value, True) & ") " _
                  & "AND (CW_FieldCropping.RecordStatus < 201)"
            ' Filters by crop only when a real crop, not the first entry, is chosen.
            If cboCrop.SelectedIndex > 0 Then
                cboItem = CType(cboCrop.SelectedItem, FlatComboBoxItem)
                SQL &= " AND (CW_FieldCropping.CropCode = " & cboItem.ID & ")"
            End If
            cmd = New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)
            cmd.ExecuteNonQuery()
            ' Previous-crop data is prepared after the cropping list exists and before the summary
            ' procedures run.
            If chkLinked.Checked Then
                SQL = "SP_Format_APP_PreviousCrops " & UserGlobals.gUserID
                cmd = New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)
                cmd.ExecuteNonQuery()
            End If
            pBar.Value += 1
            ' Runs the procedures in grid row order, moving the bar one step each.
            For Each sqlQuery As String In arrSQL
                SQL = sqlQuery
                cmd = New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)
                cmd.ExecuteNonQuery()
                pBar.Value = pBar.Value + 1
            Next
            ' Runs only after every summary procedure has finished, so it sees their output.
            If chkLinked.Checked Then
                SQL = "SP_Format_UpdatePreviousCropData " & UserGlobals.gUserID
                cmd = New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)
                cmd.ExecuteNonQuery()
            End If
            MessageBox.Show(SystemGlobals.myCaptions.ReadCaption(68), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFormatData btnSave_Click", eErrorLevel.high, "", False)
        End Try

' Reached after success, after an error and after the empty-selection jump alike.
EndSub:
        pBar.Value = 0
        SystemFunctions.Hourglass(False)
    End Sub
End Class
