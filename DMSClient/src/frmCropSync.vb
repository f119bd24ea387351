' Keeps three crop settings grids in step with SQL tables over one shared connection. The sync
' grid maps crop and variety pairs to a replacement crop and variety. The alias grid edits display
' names and hide flags in APP_Crop. The grouping grid ticks crops into named groups. Load formats
' and fills each grid, and the crop lookup must be filled before the sync grid because that grid's
' replacement-crop column maps through it. Sync and alias edits are written as soon as a cell edit
' ends, while group membership is only written by Save, based on the group chosen in cboGroup.
Imports System.Data.sqlClient
Public Class frmCropSync
    ''' <summary>
    ''' Maps CropCode to DisplayAs; it is attached as the DataMap of sync column 3, so stored
    ''' replacement codes show as names and the editor offers them as choices. A duplicate CropCode
    ''' key makes Add throw, which is caught and logged and leaves the map partly filled.
    ''' </summary>
    Dim cboCrops As New Collections.Specialized.ListDictionary

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " GRID CROPS SYNC "

    ''' <summary>
    ''' FillCropCombo must run before FillGrid, since FillGrid hands cboCrops to the grid as a
    ''' DataMap. An exception escaping any step skips every later step, so the remaining grids and
    ''' the group combo stay empty; it is only logged.
    ''' </summary>
    Private Sub frmCropSync_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' crop sync grid
            PMClassLib.GridFunctions.FormatGrid(flexCrops, True, False, True)
            FillCropCombo()
            FillGrid()
            ' crop alias grid
            PMClassLib.GridFunctions.FormatGrid(flexCropAlias, True, False, True)
            flexCropAlias.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.Free
            FillCropAliasGrid()
            ' crop group grid
            PMClassLib.GridFunctions.FormatGrid(flexCropGroup, True, False, True)
            flexCropGroup.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.Free
            FillCropGroupGrid()
            FillGroupCombo()
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync frmCropSync_Load", PMClassLib.eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing first means a reload replaces the lookup entries instead of adding to them.
    ''' </summary>
    Private Sub FillCropCombo()
        Try
            PMClassLib.SystemFunctions.Hourglass(True)
            Dim cmd As New SqlCommand("QRY_Crops", PMClassLib.SystemGlobals.PMdb.cnn)
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            cboCrops.Clear()
            While dr.Read
                cboCrops.Add(dr.Item("CropCode"), dr.Item("DisplayAs"))
            End While
            dr.Close()
            PMClassLib.SystemFunctions.Hourglass(False)
        Catch Ex As SqlException
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(Ex, "frmCropSync FillCropCombo SqlException", PMClassLib.eErrorLevel.Low, "", False)
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync FillCropCombo", PMClassLib.eErrorLevel.Low, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' The inner join lists only crops that have PM_SyncCrops rows, sorted by display name and then
    ''' variety. Column positions are fixed: 0 hidden CropCode, 1 DisplayAs, 2 Variety, 3
    ''' ReplaceCrop, 4 ReplaceVariety. BeforeEdit and SaveRow depend on these indexes.
    ''' </summary>
    Private Sub FillGrid()
        SQL = "SELECT " & _
            "PM_SyncCrops.CropCode, " & _
            "APP_Crop.DisplayAs, " & _
            "PM_SyncCrops.Variety, " & _
            "PM_SyncCrops.ReplaceCrop, " & _
            "PM_SyncCrops.ReplaceVariety " & _
            "FROM " & _
            "APP_Crop " & _
            "INNER JOIN " & _
            "PM_SyncCrops " & _
            "ON APP_Crop.CropCode = PM_SyncCrops.CropCode " & _
            "ORDER BY " & _
            "APP_Crop.DisplayAs, " & _
            "PM_SyncCrops.Variety"
        With flexCrops
            Dim dr As SqlDataReader = Nothing
            Dim sHead As String
            Dim iCol As Integer
            Try
                PMClassLib.SystemFunctions.Hourglass(True)

                Dim cmd As New SqlCommand(SQL, PMClassLib.SystemGlobals.PMdb.cnn)
                dr = cmd.ExecuteReader

                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = 5

                ' AddItem splits the text on tabs, so this builds the header row cell by cell from
                ' captions 17 to 20; column 0 stays "ID" and is hidden below.
                sHead = "ID" & vbTab _
                            & PMClassLib.SystemGlobals.myCaptions.ReadCaption(CStr(17)) & vbTab _
                            & PMClassLib.SystemGlobals.myCaptions.ReadCaption(CStr(18)) & vbTab _
                            & PMClassLib.SystemGlobals.myCaptions.ReadCaption(CStr(19)) & vbTab _
                            & PMClassLib.SystemGlobals.myCaptions.ReadCaption(CStr(20))

                .AddItem(sHead)
                .Rows.Fixed = 1
                .Cols(0).Visible = False
                .Cols(3).DataMap = cboCrops

                ' Add Data
                While dr.Read
                    ' AddItem puts the CropCode in column 0 of a new last row, and SetData then
                    ' fills columns 1 to 4 of that row with coercion. For example, the second
                    ' record lands at row index 2, because the header occupies row 0.
                    sHead = CStr(dr(0))
                    .AddItem(sHead)
                    For iCol = 1 To 4
                        .SetData(.Rows.Count - 1, iCol, dr(iCol), True)
                    Next
                End While
                .Cols(3).DataType = GetType(Integer) ' cheat to come out as number on export to excel
                .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' Refits columns 0 to 4 with a little extra space, after all data is in so the
                ' widths match the content.
                .AutoSizeCols(0, 4, 2)
                .Row = 0
                .Redraw = True
            Catch ex As Exception
                PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync FillGrid", PMClassLib.eErrorLevel.Medium, "", False)
            Finally
                If dr IsNot Nothing AndAlso dr.IsClosed = False Then dr.Close()
                PMClassLib.SystemFunctions.Hourglass(False)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Columns 0 to 2 form the row key and display name, so editing is cancelled there. Column 4
    ''' gets a list built from the database. Any other column, in practice column 3, has ComboList
    ''' cleared, so a variety list left over from column 4 does not replace the crop DataMap editor.
    ''' </summary>
    Private Sub flexCrops_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexCrops.BeforeEdit
        Select Case e.Col
            Case 0, 1, 2 ' id not allowed
                e.Cancel = True
                Exit Sub
            Case 4 ' replaceVariety
                Try
                    ' Returns each distinct variety in effect for this crop: the replacement when
                    ' one is set, otherwise the original, with nulls dropped. For example, rows
                    ' (A, no replacement), (B, replaced by A) and (C, no replacement) give A and
                    ' C.
                    Dim SQL As String = "SELECT DISTINCT" & _
                        " CASE WHEN ReplaceVariety IS NOT NULL" & _
                        " THEN ReplaceVariety" & _
                        " ELSE variety" & _
                        " END AS Variety" & _
                        " FROM PM_SyncCrops" & _
                        " WHERE (CropCode = @CropCode)" & _
                        " AND (CASE WHEN ReplaceVariety IS NOT NULL" & _
                        " THEN ReplaceVariety" & _
                        " ELSE variety" & _
                        " END IS NOT NULL)" & _
                        " ORDER BY CASE WHEN ReplaceVariety IS NOT NULL" & _
                        " THEN ReplaceVariety" & _
                        " ELSE variety" & _
                        " END"
                    Dim cmd As SqlCommand
                    cmd = New SqlCommand(SQL, PMClassLib.SystemGlobals.PMdb.cnn)
                    cmd.Parameters.AddWithValue("@CropCode", PMClassLib.SystemFunctions.NullToZero(flexCrops.Item(e.Row, 0)))
                    Dim dr As SqlDataReader = cmd.ExecuteReader
                    Dim sList As String = ""
                    If dr.HasRows = True Then
                        Do While dr.Read
                            ' Each entry is prefixed with a pipe, so the list starts with one; in
                            ' C1FlexGrid that makes the combo editable, letting the user type a
                            ' new variety as well as pick one. For the example above, sList
                            ' becomes "|A|C".
                            sList = sList & "|" & dr(0)
                        Loop
                    End If
                    If Not dr.IsClosed Then dr.Close()
                    flexCrops.ComboList = sList
                Catch ex As Exception
                    PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync flexCrops_BeforeEdit", PMClassLib.eErrorLevel.Low, "", False)
                End Try
            Case Else
                flexCrops.ComboList = ""
        End Select
    End Sub

    ''' <summary>
    ''' Writes the replacement crop and variety of one sync row back to PM_SyncCrops, matching on
    ''' CropCode and Variety. Empty cells become DBNull, so clearing a cell clears the stored value.
    ''' Errors are logged and also shown to the user, unlike the fill methods.
    ''' </summary>
    Private Sub SaveRow(ByVal iRow As Integer)
        Try
            Dim cmd As SqlCommand
            Dim id As Long
            Dim variety As String
            Dim replaceCrop, replaceVariety As Object
            PMClassLib.SystemFunctions.Hourglass(True)
            With flexCrops
                ' Refits columns after the edit so a longer replacement name stays fully visible.
                .AutoSizeCols(0, 4, 2)
                id = .GetData(iRow, 0)
                variety = CStr(.GetData(iRow, 2))
                If PMClassLib.SystemFunctions.IsNull(.GetData(iRow, 3)) = True Then
                    replaceCrop = DBNull.Value
                Else
                    replaceCrop = CStr(.GetData(iRow, 3))
                End If
                If PMClassLib.SystemFunctions.IsNull(.GetData(iRow, 4)) = True Then
                    replaceVariety = DBNull.Value
                Else
                    replaceVariety = CStr(.GetData(iRow, 4))
                End If
                SQL = "UPDATE PM_SyncCrops" & _
                         " SET ReplaceCrop = @ReplaceCrop, " & _
                         "ReplaceVariety = @ReplaceVariety" & _
                         " WHERE (CropCode = @CropCode" & _
                         " AND Variety = @Variety)"
                cmd = New SqlCommand(SQL, PMClassLib.SystemGlobals.PMdb.cnn)
                cmd.Parameters.AddWithValue("@ReplaceCrop", replaceCrop)
                cmd.Parameters.AddWithValue("@ReplaceVariety", replaceVariety)
                cmd.Parameters.AddWithValue("@CropCode", id)
                cmd.Parameters.AddWithValue("@Variety", If(variety, ""))
                cmd.ExecuteNonQuery()
            End With
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync SaveRow", PMClassLib.eErrorLevel.Medium, "", False)
            MessageBox.Show(ex.Message, MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PMClassLib.SystemFunctions.Hourglass(False)
        End Try
    End Sub

    ''' <summary>
    ''' Each completed cell edit saves the whole row at once; there is no separate save step for
    ''' this grid.
    ''' </summary>
    Private Sub flexCrops_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexCrops.AfterEdit
        SaveRow(e.Row)
    End Sub

    ''' <summary>
    ''' Delete clears both replacement cells of the current row and saves it, which sets both
    ''' columns to NULL for that crop and variety. Coercion is off so DBNull is stored as is.
    ''' </summary>
    Private Sub flexCrops_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles flexCrops.KeyUp
        If e.KeyCode = Keys.Delete Then
            With flexCrops
                .SetData(.Row, 3, DBNull.Value, False)
                .SetData(.Row, 4, DBNull.Value, False)
                SaveRow(.Row)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Closing is done by removing the form from the shared Forms collection, not by calling Close
    ''' here.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        PMClassLib.SystemGlobals.Forms.Remove(Me)
    End Sub

#End Region

#Region " CROP GROUPING "

    ''' <summary>
    ''' Fills the group list and puts a placeholder item with ID 0 first, then selects it. An ID of
    ''' zero or less is what BindCropGroup and btnSave treat as "new group". If the selection
    ''' changes, the SelectedIndexChanged handler rebinds the grid.
    ''' </summary>
    Private Sub FillGroupCombo()
        Dim row As RentaRio.FlatComboBoxItem
        Try
            Dim SQL As String = "SELECT CropGroupID, CropGroupName FROM PM_CropGroup ORDER BY CropGroupName"
            PMClassLib.SystemFunctions.FillComboSQL(cboGroup, SQL, False, 0)
            row = New RentaRio.FlatComboBoxItem(PMClassLib.SystemGlobals.myCaptions.ReadCaption("C_0100"), "", "", "", 0)
            cboGroup.Items.Insert(0, row)
            cboGroup.SelectedItem = row
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync FillGroupCombo", PMClassLib.eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Lists every crop with a NULL detail id and an unticked Select column. BindCropGroup fills
    ''' these in later for the chosen group. Columns take their names from the query fields, because
    ''' the other grouping methods address cells by name rather than index.
    ''' </summary>
    Private Sub FillCropGroupGrid()
        With flexCropGroup
            Dim dr As SqlDataReader = Nothing
            Dim iCol As Integer
            Dim row As C1.Win.C1FlexGrid.Row
            Try
                PMClassLib.SystemFunctions.Hourglass(True)
                Dim SQL As String = "SELECT " & _
                    "CropCode, " & _
                    "Crop, " & _
                    "NULL AS CropGroupDetailID, " & _
                    "CAST(0 AS bit) AS [Select] " & _
                    "FROM APP_Crop " & _
                    "ORDER BY Crop"
                Dim cmd As New SqlCommand(SQL, PMClassLib.SystemGlobals.PMdb.cnn)
                dr = cmd.ExecuteReader()
                .Redraw = False
                .Rows.Count = 0
                ' Setting the column count to zero first discards earlier column names, types and
                ' visibility before the columns are rebuilt from the reader.
                .Cols.Count = 0
                .Cols.Count = dr.FieldCount
                row = .Rows.Add
                For iCol = 0 To dr.FieldCount - 1
                    row(iCol) = PMClassLib.SystemGlobals.myCaptions.ReadDBCaption(dr.GetName(iCol))
                    .Cols(iCol).Name = dr.GetName(iCol)
                    Select Case .Cols(iCol).Name
                        Case "CropCode", "CropGroupDetailID"
                            .Cols(iCol).Visible = False
                        Case "Select"
                            .Cols(iCol).DataType = GetType(Boolean)
                    End Select
                Next
                ' Marks the caption row as fixed; every later loop skips rows below Rows.Fixed so
                ' the header is never read as data.
                .Rows.Fixed = 1
                While dr.Read
                    row = .Rows.Add
                    For iCol = 0 To dr.FieldCount - 1
                        row(iCol) = dr(iCol)
                    Next
                End While
                .AutoSizeCols()
            Catch ex As Exception
                PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync FillCropGroupGrid", PMClassLib.eErrorLevel.Medium, "", False)
            Finally
                If dr IsNot Nothing AndAlso dr.IsClosed = False Then dr.Close()
                PMClassLib.SystemFunctions.Hourglass(False)
            End Try
            .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Resets all data rows to unticked with no detail id and clears the name. For the placeholder
    ''' it stops there, leaving a blank "new group" state; the Finally block still turns the
    ''' hourglass off. Otherwise it loads the group name and ticks each crop that has a
    ''' PM_CropGroupDetail row. It stores that row's id so btnSave can choose between update, insert
    ''' and delete.
    ''' </summary>
    Private Sub BindCropGroup()
        PMClassLib.SystemFunctions.Hourglass(True)
        Try
            txtGroupName.Text = ""
            For Each row As C1.Win.C1FlexGrid.Row In flexCropGroup.Rows
                If row.Index >= flexCropGroup.Rows.Fixed Then
                    row.Item("CropGroupDetailID") = Nothing
                    row.Item("Select") = False
                End If
            Next
            If cboGroup.ID <= 0 Then Exit Sub
            Dim SQL As String = "SELECT * FROM PM_CropGroup WHERE (CropGroupID = @CropGroupID)"
            Dim cmd As SqlCommand = New SqlCommand(SQL, PMClassLib.SystemGlobals.PMdb.cnn)
            cmd.Parameters.AddWithValue("@CropGroupID", cboGroup.ID)
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            If dr.Read Then
                txtGroupName.Text = "" & dr("CropGroupName")
            End If
            dr.Close()
            SQL = "SELECT * FROM PM_CropGroupDetail WHERE (CropGroupID = @CropGroupID)"
            cmd = New SqlCommand(SQL, PMClassLib.SystemGlobals.PMdb.cnn)
            cmd.Parameters.AddWithValue("@CropGroupID", cboGroup.ID)
            dr = cmd.ExecuteReader()
            While dr.Read
                For Each row As C1.Win.C1FlexGrid.Row In flexCropGroup.Rows
                    If row.Index >= flexCropGroup.Rows.Fixed Then
                        ' Matches by CropCode and stops at the first matching row. A detail whose
                        ' crop is not in the grid is ignored. The cost is one grid scan per detail
                        ' record.
                        If row.Item("CropCode") = dr("CropCode") Then
                            row.Item("CropGroupDetailID") = dr("CropGroupDetailID")
                            row.Item("Select") = True
                            Exit For
                        End If
                    End If
                Next
            End While
            dr.Close()
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync BindCropGroup", PMClassLib.eErrorLevel.Medium, "", False)
        Finally
            PMClassLib.SystemFunctions.Hourglass(False)
        End Try
    End Sub

    Private Sub cboGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGroup.SelectedIndexChanged
        BindCropGroup()
    End Sub

#End Region

    ''' <summary>
    ''' Checks that a name is entered (caption 11) and that at least one crop is ticked (caption
    ''' 30). It then saves the group header and reconciles each grid row with PM_CropGroupDetail.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtGroupName.Text.Trim = "" Then
            MessageBox.Show(PMClassLib.SystemGlobals.myCaptions.ReadCaption(CStr(11)), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            txtGroupName.Focus()
            Exit Sub
        End If
        ' must have a crop selected
        Dim selected As Boolean = False
        For Each row As C1.Win.C1FlexGrid.Row In flexCropGroup.Rows
            If row.Index >= flexCropGroup.Rows.Fixed Then
                If row.Item("Select") = True Then
                    selected = True
                    Exit For
                End If
            End If
        Next
        If selected = False Then
            MessageBox.Show(PMClassLib.SystemGlobals.myCaptions.ReadCaption(CStr(30)), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            flexCropGroup.Focus()
            Exit Sub
        End If
        ' save
        Try
            PMClassLib.SystemFunctions.Hourglass(True)
            Dim groupID As Integer = cboGroup.ID
            Dim ColList As New PMClassLib.clsColumnList("PM_CropGroup")
            ColList.AddFieldValue("CropGroupName", txtGroupName.Text.Trim, False)
            ' An existing group is renamed in place. For the placeholder, a new PM_CropGroup row
            ' is added and the value ExecuteAppend returns becomes the CropGroupID for the detail
            ' inserts below.
            If groupID > 0 Then 'update
                ColList.ExecuteUpdate(PMClassLib.SystemGlobals.PMdb.cnn, "CropGroupID = " & cboGroup.ID, False)
            Else 'insert
                groupID = ColList.ExecuteAppend(PMClassLib.SystemGlobals.PMdb.cnn, "CropGroupID")
            End If

            For Each row As C1.Win.C1FlexGrid.Row In flexCropGroup.Rows
                If row.Index >= flexCropGroup.Rows.Fixed Then
                    ' Sorts each row into a case. Ticked with no detail id means insert, and the
                    ' new id is written back into the row so a second save updates instead of
                    ' inserting again. Ticked with an id means update. Unticked with an id means
                    ' delete, for example DELETE where the id is 57. Unticked with no id means
                    ' nothing to do.
                    Dim groupDetail As Integer = PMClassLib.SystemFunctions.NullToZero(row.Item("CropGroupDetailID"))
                    If row.Item("Select") = True Then
                        ColList = New PMClassLib.clsColumnList("PM_CropGroupDetail")
                        ColList.AddFieldValue("CropCode", row.Item("CropCode"), False)
                        If groupDetail = 0 Then 'insert
                            ColList.AddFieldValue("CropGroupID", groupID, False)
                            groupDetail = ColList.ExecuteAppend(PMClassLib.SystemGlobals.PMdb.cnn, "CropGroupDetailID")
                            row.Item("CropGroupDetailID") = groupDetail
                        Else 'update
                            ' Only CropCode is rewritten; CropGroupID is not in the column list,
                            ' so the detail keeps its group.
                            ColList.ExecuteUpdate(PMClassLib.SystemGlobals.PMdb.cnn, "CropGroupDetailID = " & groupDetail, False)
                        End If
                    Else
                        If groupDetail > 0 Then
                            Dim cmd As SqlCommand
                            Dim SQL As String = "DELETE FROM PM_CropGroupDetail WHERE (CropGroupDetailID = @CropGroupDetailID)"
                            cmd = New SqlCommand(SQL, PMClassLib.SystemGlobals.PMdb.cnn)
                            cmd.Parameters.AddWithValue("@CropGroupDetailID", groupDetail)
                            cmd.ExecuteNonQuery()
                        End If
                    End If
                End If
            Next
            ' Reloads the group list so a new or renamed group appears; this also resets the
            ' selection to the placeholder.
            FillGroupCombo()
            MessageBox.Show(PMClassLib.SystemGlobals.myCaptions.ReadCaption("MSG_0019"), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync btnSave_Click", PMClassLib.eErrorLevel.Medium, "", False)
        End Try
        ' Sits outside the Try because the Catch swallows errors, so the hourglass is turned off
        ' whether or not the save failed.
        PMClassLib.SystemFunctions.Hourglass(False)
    End Sub

    ''' <summary>
    ''' Only the Select check box can be changed; names and hidden ids are read-only.
    ''' </summary>
    Private Sub flexCropGroup_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexCropGroup.BeforeEdit
        Dim col As String = flexCropGroup.Cols(e.Col).Name
        Select Case col
            Case "Select"
                e.Cancel = False
            Case Else
                e.Cancel = True
        End Select
    End Sub

#Region " CROP ALIAS "

    ''' <summary>
    ''' Lists every crop for editing its display name and hide flag. CropCode stays in hidden column
    ''' 0 as the update key, and Hide is shown as a check box.
    ''' </summary>
    Private Sub FillCropAliasGrid()
        With flexCropAlias
            Dim dr As SqlDataReader = Nothing
            Dim iCol As Integer
            Dim row As C1.Win.C1FlexGrid.Row
            Try
                PMClassLib.SystemFunctions.Hourglass(True)
                Dim SQL As String = "SELECT " & _
                    "CropCode, " & _
                    "Crop, " & _
                    "DisplayAs, " & _
                    "Hide " & _
                    "FROM APP_Crop " & _
                    "ORDER BY Crop"
                Dim cmd As New SqlCommand(SQL, PMClassLib.SystemGlobals.PMdb.cnn)
                dr = cmd.ExecuteReader()
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = 0
                .Cols.Count = dr.FieldCount
                row = .Rows.Add
                For iCol = 0 To dr.FieldCount - 1
                    row(iCol) = PMClassLib.SystemGlobals.myCaptions.ReadDBCaption(dr.GetName(iCol))
                    .Cols(iCol).Name = dr.GetName(iCol)
                    Select Case .Cols(iCol).Name
                        Case "CropCode"
                            .Cols(iCol).Visible = False
                        Case "Crop"
                            ' Crop sits at index 1, so Fixed becomes 2, which locks columns 0 and
                            ' 1 against editing and scrolling. AfterEdit starts its loop at
                            ' Cols.Fixed, so only DisplayAs and Hide are ever written.
                            .Cols.Fixed = iCol + 1
                        Case "Hide"
                            .Cols(iCol).DataType = GetType(Boolean)
                    End Select
                Next
                .Rows.Fixed = 1
                While dr.Read
                    row = .Rows.Add
                    For iCol = 0 To dr.FieldCount() - 1
                        row(iCol) = dr(iCol)
                    Next
                End While
                .AutoSizeCols()
            Catch ex As Exception
                PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync FillCropAliasGrid", PMClassLib.eErrorLevel.Medium, "", False)
            Finally
                If dr IsNot Nothing AndAlso dr.IsClosed = False Then dr.Close()
                PMClassLib.SystemFunctions.Hourglass(False)
            End Try
            .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Saves the edited row to APP_Crop at once, keyed by the hidden CropCode, and only when that
    ''' code is above zero. The edited cell is always written, even when empty. The other visible,
    ''' non-fixed cells are written only when they hold a value. For example, editing DisplayAs for
    ''' crop 12 updates DisplayAs and Hide where CropCode = 12.
    ''' </summary>
    Private Sub flexCropAlias_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexCropAlias.AfterEdit
        Try
            With flexCropAlias
                .AutoSizeCol(e.Col)
                If PMClassLib.SystemFunctions.NullToZero(.Item(e.Row, 0)) > 0 Then
                    Dim ColList As New PMClassLib.clsColumnList("APP_Crop")
                    For iCol As Integer = .Cols.Fixed To .Cols.Count - 1
                        If .Cols(iCol).Visible Then
                            If iCol = e.Col Then
                                ColList.AddFieldValue(.Cols(e.Col).Name, .Item(e.Row, e.Col), False)
                            Else
                                If .Item(e.Row, iCol) IsNot Nothing Then
                                    ColList.AddFieldValue(.Cols(iCol).Name, .Item(e.Row, iCol), False)
                                End If
                            End If
                        End If
                    Next
                    ColList.ExecuteUpdate(PMClassLib.SystemGlobals.PMdb.cnn, "CropCode = " & .Item(e.Row, 0), False)
                End If
            End With
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropSync flexCropAlias_AfterEdit", PMClassLib.eErrorLevel.High, "", False)
        End Try
    End Sub

#End Region


End Class
