' Lets a user pick a grower, edit that grower's farm details and field blocks, and save or remove
' them. On load, SetupForm applies captions from FDS_ControlCaptions and loads grid-formatting
' datasets, and FillAdminList then fills the grower list. Selecting a grower raises
' flexGrowerList_AfterRowColChange. That handler shows the farm as a two-column property grid and
' the blocks as a table with lookup lists, both driven by the formatting data. btnSave_Click
' validates both grids, then runs the farm query and one block query per row, taking the SQL and
' parameter mappings from the formatting data, and then reloads the list. The blnFillingGrowers
' flag and the shared gFarmerID keep the selection and the detail grids in step across reloads.
Imports PMClassLib.SystemFunctions
Imports PMClassLib.SystemGlobals
Imports PMClassLib
Imports PMClassLib.GridFunctions
Imports System.Data.SqlClient
Imports System.Collections.Specialized
Imports C1.Win.C1FlexGrid

Public Class frmFarmAdmin
    ''' <summary>
    ''' Formatting for flexBlocks from SP_FDS_GridFormatting. Tables(0) supplies HiddenCols,
    ''' Tables(1) the lookup-column definitions, and Tables(3) the save SQL, QueryType and
    ''' ParameterMapping.
    ''' </summary>
    Private dsGridFormatting As DataSet
    Private GridCollection As New Collection
    ''' <summary>
    ''' Formatting for flexFarmDetails from the same procedure; only Tables(3), the farm save query
    ''' and its mapping, is read here.
    ''' </summary>
    Private dsGridFormatFarm As DataSet
    ''' <summary>
    ''' True while FillAdminList rebuilds the grower list, so that row changes raised by the rebuild
    ''' do not load detail grids half-way through.
    ''' </summary>
    Private blnFillingGrowers As Boolean = False
    Private FDSUserID As Integer = 1
    ''' <summary>
    ''' SetupForm must run before FillAdminList, because selecting a grower in the list runs the
    ''' detail handler, which reads dsGridFormatting.
    ''' </summary>
    Private Sub frmFarmAdmin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetupForm()
        btnDeleteFarm.Visible = blnCanDelete
        FillAdminList()
    End Sub

    Private Sub SetupForm()
        Dim Visible As Boolean
        Dim xCmd As SqlCommand
        Dim Ctrl As Control
        Dim sControlName As String
        Dim arrNameParts() As String
        Dim i As Integer

        'Add relevant grids to collection, so that format settings for fonts, width etc can be applied at runtime
        With GridCollection
            .Add(Me.flexFarmDetails)
            .Add(Me.flexBlocks)
        End With

        'Format data grids
        PMClassLib.GridFunctions.FormatGrid(flexGrowerList, False, False, True)
        PMClassLib.GridFunctions.FormatGrid(flexFarmDetails, True, False, False)
        PMClassLib.GridFunctions.FormatGrid(flexBlocks, True, False, True)

        ' Each caption row names a control and optional display text; a non-null DisplayText
        ' replaces that control's Text.
        SQL = "SELECT ID, ControlName, DisplayText, Hotkey, Visible FROM FDS_ControlCaptions WHERE (FormName = @FormName)"
        xCmd = New SqlCommand(SQL, PMdb.cnn)
        xCmd.Parameters.AddWithValue("@FormName", Me.Name)
        dr = xCmd.ExecuteReader
        If dr.HasRows Then
            Do While dr.Read
                Ctrl = Nothing
                sControlName = ConvString(dr("ControlName"))
                ' ControlName may be a semicolon path through nested containers. For example,
                ' "tabMain;pgFarm;lblCode" looks up tabMain on the form, then pgFarm inside it,
                ' then lblCode inside that. A missing level leaves Ctrl as Nothing and the row is
                ' skipped.
                arrNameParts = sControlName.Split(";")
                If (arrNameParts.Length > 1) Then   ' Subcontrol is indicated
                    Ctrl = Me.Controls(arrNameParts(0))
                    For i = 1 To arrNameParts.Length - 1 ' If further levels of sub-controls, loop through them
                        If Ctrl IsNot Nothing Then Ctrl = Ctrl.Controls(arrNameParts(i))
                    Next
                Else
                    Ctrl = Me.Controls(arrNameParts(0))   ' Main control 
                End If
                If Ctrl IsNot Nothing Then
                    Visible = CBool(dr("Visible"))
                    If Not IsNull(dr("DisplayText")) Then Ctrl.Text = CStr(dr("DisplayText"))
                End If
            Loop
        End If
        ' The reader is closed here so that the OpenDataSet commands below can run on the same
        ' PMdb.cnn connection.
        If Not dr.IsClosed Then dr.Close()

        ' Load grid settings for grids that allow layout to be modifed by user
        xCmd = New SqlCommand()
        With xCmd
            .Connection = PMdb.cnn
            .CommandText = "SP_FDS_GridFormatting"
            .CommandType = CommandType.StoredProcedure
            .Parameters.AddWithValue("@GridName", flexBlocks.Name)
        End With
        ' The same procedure is called once per grid name; each resulting dataset is later read by
        ' table index.
        dsGridFormatting = OpenDataSet(xCmd)

        ' Load grid settings for grids that allow layout to be modifed by user
        xCmd = New SqlCommand()
        With xCmd
            .Connection = PMdb.cnn
            .CommandText = "SP_FDS_GridFormatting"
            .CommandType = CommandType.StoredProcedure
            .Parameters.AddWithValue("@GridName", flexFarmDetails.Name)
        End With
        dsGridFormatFarm = OpenDataSet(xCmd)

    End Sub

    ''' <summary>
    ''' Rebuilds flexGrowerList from SP_FDS_FarmAdminTree, with one grid column per result field
    ''' plus a fixed column 0 and a caption header row, then reselects the grower in gFarmerID.
    ''' </summary>
    Private Sub FillAdminList()
        Dim cmd As SqlCommand
        Dim FarmerRow As Row
        Dim i As Integer
        Dim dr As SqlDataReader = Nothing

        Try
            ' Set before any rows change, so that clearing and refilling the grid cannot trigger
            ' the detail load.
            blnFillingGrowers = True
            cmd = New SqlCommand
            With cmd
                .Connection = PMdb.cnn
                .CommandType = CommandType.StoredProcedure
                .CommandText = "SP_FDS_FarmAdminTree"
            End With
            dr = cmd.ExecuteReader
            With flexGrowerList
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = 0
                .Clear(ClearFlags.All)
                ' One extra column for the fixed column. For example, a result with 3 fields gives
                ' 4 columns: column 0 "Fixed", and columns 1 to 3 named after fields 0 to 2.
                .Cols.Count = dr.FieldCount + 1
                ' The first row added becomes the header (Rows.Fixed = 1 below) and holds the
                ' caption text for each field name.
                FarmerRow = .Rows.Add()
                .Cols(0).Name = "Fixed"
                FarmerRow("Fixed") = " "
                For i = 1 To (.Cols.Count - 1)
                    .Cols(i).Name = dr.GetName(i - 1)
                    FarmerRow(i) = myCaptions.ReadDBCaption(dr.GetName(i - 1))
                    .Cols(i).DataType = dr.GetFieldType(i - 1)
                Next
                .Rows.Fixed = 1
                .Cols.Fixed = 1
                If dr.HasRows Then
                    Do While dr.Read
                        FarmerRow = .Rows.Add()
                        For i = 1 To (.Cols.Count - 1)
                            ' Grid column i takes reader field i-1, matching the naming offset
                            ' above.
                            FarmerRow(i) = dr(i - 1)
                        Next
                    Loop
                End If
                dr.Close()
                ' Searches data rows only (index above 0) for the remembered grower. This needs a
                ' PMFarmerID column in the result, which is also hidden below by name.
                If gFarmerID > 0 Then
                    For Each FarmerRow In .Rows
                        If FarmerRow.Index > 0 AndAlso FarmerRow("PMFarmerID") = gFarmerID Then
                            .Row = FarmerRow.Index
                            Exit For
                        End If
                    Next
                Else
                    ' With no remembered grower, the selection is cleared; the Finally block then
                    ' picks the first data row.
                    .Row = -1
                End If
                .Cols("PMFarmerID").Visible = False
                .AutoSizeCols()
                .ExtendLastCol = True
            End With
            If Not dr.IsClosed Then dr.Close()
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFarmAdmin FillAdminList", eErrorLevel.Med, "", False)
        Finally
            ' The flag is cleared before the selection below is set, so that selection fires
            ' AfterRowColChange and loads the detail grids. While the flag is set, that handler
            ' returns at once, so a grower reselected above has its detail grids loaded here.
            blnFillingGrowers = False
            With flexGrowerList
                .Redraw = True
                ' A list with only the header row leaves row 0 selected and loads no details.
                If .Rows.Count > 1 Then
                    If gFarmerID = 0 Then
                        .Row = 1
                    Else
                        ' Scrolls the reselected grower to the top of the visible area before its
                        ' details are loaded.
                        .TopRow = .Row
                        flexGrowerList_AfterRowColChange(flexGrowerList, Nothing)
                    End If
                Else
                    .Row = 0
                End If
            End With
            ' Covers the case where an exception was raised after ExecuteReader but before the
            ' reader was closed in the Try block.
            If Not dr Is Nothing Then
                If Not dr.IsClosed Then dr.Close()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Validates the farm and block grids, stopping at the first failure with focus on the
    ''' offending row, then saves the farm row and every block row and reloads the grower list.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim cmdFarm As SqlCommand
        Dim cmdBlock As SqlCommand
        Dim grFarmDetails As C1FlexGrid
        Dim grFieldDetails As C1FlexGrid
        Dim i As Integer, j As Integer
        Dim blnSaveFarm As Boolean
        Dim blnRefNoExists As Boolean
        Dim drGridFormat As DataRow
        Dim SQLParams() As String
        Dim ParamPair() As String
        Dim cRow As Row
        Dim nFarmerID As Integer
        Dim ex As Exception
        Dim sqlEx As SqlException
        Dim sColName As String

        Try
            'Works out whether we want to save the basic farm details / where it should be saved
            If flexGrowerList.Row > 0 Then
                ' With no grower selected, 0 is sent as @PMFarmerID. The scalar returned by the
                ' farm query then replaces this value either way.
                nFarmerID = CInt(flexGrowerList.GetData(flexGrowerList.Row, "PMFarmerID"))
            Else
                nFarmerID = 0
            End If

            'Does basic validation
            For i = 0 To flexFarmDetails.Rows.Count - 1
                ' Farm detail rows carry their source column name in UserData. FarmerCode and
                ' FarmerName must have a value in column 1, and the message names the row's
                ' caption.
                sColName = flexFarmDetails.Rows(i).UserData.ToString.ToUpper
                If sColName = "FARMERCODE" OrElse sColName = "FARMERNAME" Then
                    If IsNothing(flexFarmDetails.GetData(i, 1)) Then
                        MessageBox.Show(My.Resources.Captions.MSG_0013 & ": " & flexFarmDetails.Rows(i)(0), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        flexFarmDetails.Focus()
                        flexFarmDetails.Row = i
                        Exit Sub
                    End If
                End If
                ' If every detail value is empty, nothing is saved and MSG_0012 is shown instead.
                If Not IsNothing(flexFarmDetails.GetData(i, 1)) Then blnSaveFarm = True
            Next

            For i = 0 To flexBlocks.Rows.Count - 1
                ' Only data rows are checked: fixed header rows and the add-new row are skipped.
                If (Not flexBlocks.Rows(i).IsNew) And (i > flexBlocks.Rows.Fixed - 1) Then
                    ' The message uses row 0, the header, so the column caption for FieldName is
                    ' shown.
                    If (ConvString(flexBlocks.GetData(i, "FieldName"))) = "" Then
                        MessageBox.Show(My.Resources.Captions.MSG_0013 & ": " & flexBlocks(0, "FieldName") _
                           , MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        flexBlocks.Focus()
                        flexBlocks.Row = i
                        Exit Sub
                    End If
                    ' Compares this row's FieldName with every other data row. If rows 2 and 5
                    ' both hold "North", the error is raised while i is 2, and focus moves to row
                    ' 2.
                    For j = flexBlocks.Rows.Fixed To flexBlocks.Rows.Count - 1
                        If Not j = i And Not flexBlocks.Rows(j).IsNew Then
                            If flexBlocks.GetData(j, "FieldName") = flexBlocks.GetData(i, "FieldName") Then
                                MessageBox.Show(My.Resources.Captions.MSG_0015 & vbCrLf & flexBlocks.GetData(i, "FieldName") _
                                                , MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                flexBlocks.Focus()
                                flexBlocks.Row = i
                                Exit Sub
                            End If
                        End If
                    Next
                    ' IsNumeric is False for a blank cell, so an empty Area fails here as well as
                    ' non-numeric text.
                    If Not IsNumeric(flexBlocks.GetData(i, "Area")) Then
                        MessageBox.Show(My.Resources.Captions.MSG_0013 & ": " & flexBlocks(0, "Area") _
                           , MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        flexBlocks.Focus()
                        flexBlocks.Row = i
                        Exit Sub
                    End If
                    ' RefNo is checked only when the grid has a column with that exact name. Blank
                    ' RefNo values may repeat; only non-blank ones must be unique.
                    blnRefNoExists = False
                    For j = 0 To flexBlocks.Cols.Count - 1
                        If flexBlocks.Cols(j).Name = "RefNo" Then
                            blnRefNoExists = True
                            Exit For
                        End If
                    Next
                    If blnRefNoExists Then
                        If Not (ConvString(flexBlocks.GetData(i, "RefNo"))) = "" Then
                            For j = flexBlocks.Rows.Fixed To flexBlocks.Rows.Count - 1
                                If Not j = i And Not flexBlocks.Rows(j).IsNew Then
                                    If flexBlocks.GetData(j, "RefNo") = flexBlocks.GetData(i, "RefNo") Then
                                        MessageBox.Show(My.Resources.Captions.MSG_0015 & vbCrLf & flexBlocks.GetData(i, "RefNo") _
                                                        , MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        flexBlocks.Focus()
                                        flexBlocks.Row = i
                                        Exit Sub
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next

            ' Save farm level details
            If blnSaveFarm Then
                If dsGridFormatFarm.Tables(3).Rows.Count > 0 Then ' Will only be false if data is not set up
                    grFarmDetails = flexFarmDetails
                    drGridFormat = dsGridFormatFarm.Tables(3).Rows(0)
                    SQL = CStr(drGridFormat("SQL"))
                    ' ParameterMapping has one line per parameter and lines end in CR LF.
                    ' Splitting on both, without the empty entries that line breaks leave, gives
                    ' "@Param;Source". For example, "@Name;FarmerName" fills @Name from the farm
                    ' row whose UserData is FarmerName, matched without regard to case.
                    SQLParams = ConvString(drGridFormat("ParameterMapping")).Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                    cmdFarm = New SqlCommand
                    With cmdFarm
                        .Connection = PMdb.cnn
                        ' QueryType 1 runs the SQL text as a stored procedure name; any other
                        ' value runs it as a text query.
                        If drGridFormat("QueryType") = 1 Then
                            .CommandType = CommandType.StoredProcedure
                        Else
                            .CommandType = CommandType.Text
                        End If
                        .CommandText = SQL
                        .CommandTimeout = mySettings.OptionValue("ConnectionTimeout")
                        .Parameters.Clear()
                        ' Create parameters used in sql query
                        .Parameters.AddWithValue("@PMFarmerID", nFarmerID)
                        .Parameters.AddWithValue("@User", FDSUserID)
                        For j = 0 To SQLParams.Length - 1
                            ' Removes any line feed still left in a mapping entry before it is
                            ' split into parameter name and source.
                            SQLParams(j) = SQLParams(j).Replace(Chr(10), "")
                            ParamPair = SQLParams(j).Split(";")
                            For Each cRow In grFarmDetails.Rows
                                ' Each mapping is matched against every farm row, so a source with
                                ' no matching row adds no parameter. Boolean rows send False for
                                ' an empty cell, and other rows send the cell as text through
                                ' ZeroLenToNull.
                                If UCase(cRow.UserData) = UCase(ParamPair(1)) Then
                                    If CType(cRow, RowCol).DataType Is GetType(Boolean) Then
                                        If cRow(1) Is Nothing Then
                                            .Parameters.AddWithValue(ParamPair(0), False)
                                        Else
                                            .Parameters.AddWithValue(ParamPair(0), cRow(1))
                                        End If
                                    Else
                                        .Parameters.AddWithValue(ParamPair(0), ZeroLenToNull(CStr(cRow(1))))
                                    End If
                                End If
                            Next
                        Next
                        Hourglass(True)
                        Try
                            ' The query's scalar result is taken as the grower's id. It is stored
                            ' in gFarmerID so that the reload below reselects the saved grower. If
                            ' the query fails, the error is logged and shown, and the block save
                            ' continues with the previous id.
                            nFarmerID = CInt(.ExecuteScalar)
                            gFarmerID = nFarmerID
                        Catch ex
                            ErrLog.WriteToErrLog(ex, "FDSClient.frmFarmAdmin.btnSave_Click", eErrorLevel.Hi, "", False)
                            MessageBox.Show(FDSCaptions.ReadCaption("MSG_0001") & " " & ex.Message & " Please contact RentaRio", _
                                            MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                        Hourglass(False)
                    End With
                    grFieldDetails = flexBlocks
                    ' Blocks are saved one row at a time, with the parameters rebuilt for each row
                    ' on the same command.
                    If dsGridFormatting.Tables(3).Rows.Count > 0 Then
                        drGridFormat = dsGridFormatting.Tables(3).Rows(0)
                        SQL = CStr(drGridFormat("SQL"))
                        SQLParams = ConvString(drGridFormat("ParameterMapping")).Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                        cmdBlock = New SqlCommand
                        With cmdBlock
                            .Connection = PMdb.cnn
                            If drGridFormat("QueryType") = 1 Then
                                .CommandType = CommandType.StoredProcedure
                            Else
                                .CommandType = CommandType.Text
                            End If
                            .CommandText = SQL
                            .CommandTimeout = mySettings.OptionValue("ConnectionTimeout")
                            For Each cRow In grFieldDetails.Rows
                                If Not cRow.IsNew And cRow.Index > grFieldDetails.Rows.Fixed - 1 Then
                                    .Parameters.Clear()
                                    ' Add common parameters
                                    .Parameters.AddWithValue("@PMFarmerID", nFarmerID)
                                    .Parameters.AddWithValue("@UserID", FDSUserID)
                                    ' Column 0 holds the block's id, and an empty id is sent as 0.
                                    ' The scalar result is written back into column 0 so the row
                                    ' holds the id the query returns.
                                    .Parameters.AddWithValue("@PMFieldID", NullToZero(cRow(0)))
                                    ' Create parameters used in sql query
                                    For j = 0 To SQLParams.Length - 1
                                        SQLParams(j) = SQLParams(j).Replace(Chr(10), "")
                                        ParamPair = SQLParams(j).Split(";")
                                        ' Each mapping source names a flexBlocks column. Boolean
                                        ' and DateTime cells are sent as their raw values, and all
                                        ' other types are sent as text through ZeroLenToNull.
                                        Select Case CType(grFieldDetails.Cols(ParamPair(1)), RowCol).DataType.ToString
                                            Case "System.Boolean", "System.DateTime"
                                                .Parameters.AddWithValue(ParamPair(0), grFieldDetails.GetData(cRow.Index, grFieldDetails.Cols(ParamPair(1)).Index))
                                            Case Else
                                                .Parameters.AddWithValue(ParamPair(0), ZeroLenToNull(CStr(grFieldDetails.GetData(cRow.Index, grFieldDetails.Cols(ParamPair(1)).Index))))
                                        End Select
                                    Next
                                    Hourglass(True)
                                    Try
                                        cRow(0) = .ExecuteScalar
                                    Catch sqlEx
                                        ErrLog.WriteToErrLog(sqlEx, "FDSClient.frmFarmAdmin.btnSave_Click", eErrorLevel.Hi, "", False)
                                        MessageBox.Show(FDSCaptions.ReadCaption("MSG_0001") & " " & sqlEx.Message & " Please contact RentaRio", _
                                                        MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End Try
                                    Hourglass(False)
                                End If
                            Next
                        End With
                    End If
                End If
                ' Reloading the list reselects gFarmerID and reloads both detail grids from the
                ' database.
                FillAdminList()
            Else
                MessageBox.Show(FDSCaptions.ReadCaption("MSG_0012"), MyApp, MessageBoxButtons.OK)
            End If

        Catch exSql As SqlException
            ' The outer handlers only log; no message is shown for failures caught here.
            ErrLog.WriteToErrLog(exSql, "frmFarmAdmin btnSave_Click SqlException", eErrorLevel.Hi, "", False)
        Catch exOther As Exception
            ErrLog.WriteToErrLog(exOther, "frmFarmAdmin btnSave_Click", eErrorLevel.Hi, "", False)
        End Try
    End Sub


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Loads the selected grower's data into both detail grids. The farm grid is built as
    ''' caption/value rows, and the blocks grid gets columns, lookup lists, hidden columns and data
    ''' from dsGridFormatting and SP_FDS_ADMIN_ViewFarmDetails.
    ''' </summary>
    Private Sub flexGrowerList_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flexGrowerList.AfterRowColChange
        Dim nFarmerID As Integer
        Dim drGridFormat As DataRow
        Dim sHiddenCols As String
        Dim arrHiddenCols() As String
        Dim i As Integer
        Dim cmd As SqlCommand
        Dim dsFarm As DataSet
        Dim FarmerRow As Row
        Dim dt As DataTable
        Dim arrDisplayColumns() As String
        Dim dLookupDic As MultiColumnDictionary
        Dim sKeyCol As String
        Dim DataRow As DataRow
        Dim slist As SortedList
        Dim PickListRow As DataRow
        Dim sDisplayList As String

        ' Ignored while FillAdminList is rebuilding the list; FillAdminList calls this handler
        ' itself once it is done.
        If blnFillingGrowers Then Exit Sub

        Try
            If flexGrowerList.Row > 0 Then
                ' Stored globally so that save and reload keep this grower selected. With no data
                ' row selected, id 0 loads empty grids for a new farm.
                nFarmerID = flexGrowerList.GetData(flexGrowerList.Row, "PMFarmerID")
                gFarmerID = nFarmerID
            Else
                nFarmerID = 0
            End If
            ' The grower id is joined into the criteria text; a missing or zero UserID falls back
            ' to 1.
            FDSUserID = NullToZero(PMdb.DLookup("UserID", "CW_FarmInfo", "PMFarmerID = " & nFarmerID))
            If FDSUserID = 0 Then FDSUserID = 1

            'Get farm info
            cmd = New SqlCommand
            With cmd
                .Connection = PMdb.cnn
                .CommandType = CommandType.StoredProcedure
                .CommandText = "SP_FDS_ADMIN_ViewFarmDetails"
                .Parameters.AddWithValue("@GrowerID", nFarmerID)
            End With
            ' Table 0 holds the single farm row, and table 1 holds the block rows.
            dsFarm = OpenDataSet(cmd)

            ' Populate farm name etc - note there is probably a better way to do this using the 
            ' data source etc, but that would be a lot more complicated
            With flexFarmDetails
                ' The farm record is turned into rows: each column of table 0 becomes a grid row
                ' with its caption in column 0 and its value in column 1. UserData keeps the raw
                ' column name, which the save code matches for validation and parameter mapping.
                .Rows.Count = 0
                .Cols.Count = 2
                For i = 0 To dsFarm.Tables(0).Columns.Count - 1
                    FarmerRow = .Rows.Add()
                    FarmerRow.UserData = dsFarm.Tables(0).Columns(i).ColumnName
                    FarmerRow(0) = myCaptions.ReadDBCaption(dsFarm.Tables(0).Columns(i).ColumnName)
                    CType(FarmerRow, Row).DataType = dsFarm.Tables(0).Columns(i).DataType

                    ' FarmGroup and Advisor rows get drop-down maps from stored ids to display
                    ' names.
                    Select Case ConvString(CType(FarmerRow, Row).UserData)
                        Case "FarmGroup"
                            CType(FarmerRow, Row).DataMap = FillGroupCombo()
                        Case "Advisor"
                            CType(FarmerRow, Row).DataMap = FillAdvisorCombo()
                    End Select

                    ' With no farm row (a new farm), the value cells stay empty, so the save's
                    ' required-field check stops the save until FarmerCode and FarmerName are
                    ' filled.
                    If dsFarm.Tables(0).Rows.Count > 0 Then FarmerRow(1) = dsFarm.Tables(0).Rows(0).Item(i)

                Next
                .Cols.Fixed = 1
                .AutoSizeCols()
                .ExtendLastCol = True

            End With

            ' Continue with fields grid
            With flexBlocks
                ' Columns are named after table 1's columns. These are the names that the save's
                ' FieldName, Area and RefNo checks and the block parameter mappings look up.
                .AllowAddNew = False
                .Rows.Count = 0
                .Cols.Count = 0 'Clean up just in case.
                .Cols.Count = dsFarm.Tables(1).Columns.Count
                .Cols.Fixed = 1
                .Rows.Count = 1
                .Rows.Fixed = 1

                For i = 0 To dsFarm.Tables(1).Columns.Count - 1
                    .Cols.Item(i).Name = dsFarm.Tables(1).Columns.Item(i).ColumnName
                    .Cols.Item(i).Caption = myCaptions.ReadDBCaption(dsFarm.Tables(1).Columns.Item(i).ColumnName)
                    CType(.Cols(i), RowCol).DataType = dsFarm.Tables(1).Columns.Item(i).DataType

                Next

                ' Loop through row format table to get sql for each combo field and set up sqlcommand object
                For Each drGridFormat In dsGridFormatting.Tables(1).Rows
                    SQL = CStr(drGridFormat("SQL"))
                    cmd = New SqlCommand(SQL, PMdb.cnn)
                    ' Only add the grower id if sql contains it
                    If SQL.Contains("@GrowerID") Then
                        cmd.Parameters.AddWithValue("@GrowerID", nFarmerID)
                    End If
                    cmd.CommandType = CommandType.Text

                    dt = OpenDataTable(cmd)
                    ' A list query that returns no table leaves that column without a list.
                    If dt Is Nothing Then Continue For

                    dt.TableName = CStr(drGridFormat.Item("ColName"))
                    Select Case drGridFormat.Item("ListType")
                        Case 1  ' List type is multi column
                            ' Multi-column list: every column after the first is shown. For
                            ' example, a 4-column result gives a 3-element array holding columns 1
                            ' to 3.
                            ReDim arrDisplayColumns(dt.Columns.Count - 2)
                            For i = 1 To dt.Columns.Count - 1
                                arrDisplayColumns(i - 1) = dt.Columns(i).ColumnName
                            Next
                            sKeyCol = CStr(drGridFormat.Item("KeyCol"))
                            dLookupDic = New C1.Win.C1FlexGrid.MultiColumnDictionary(dt, sKeyCol, arrDisplayColumns, 0)
                            flexBlocks.Cols.Item(drGridFormat.Item("ColName")).DataMap = dLookupDic
                        Case 2  ' List type is single column
                            ' Single-column list keyed by KeyCol. A duplicate key makes
                            ' SortedList.Add throw, which ends this handler through the outer
                            ' Catch.
                            slist = New SortedList
                            For Each DataRow In dt.Rows
                                slist.Add(DataRow.Item(drGridFormat.Item("KeyCol")), DataRow.Item(drGridFormat.Item("DisplayCol")))
                            Next
                            flexBlocks.Cols.Item(drGridFormat.Item("ColName")).DataMap = slist
                        Case 3  ' List type is Display
                            ' Display-only list of pipe-joined texts; for example, rows "Clay" and
                            ' "Loam" give "|Clay|Loam".
                            sDisplayList = ""
                            For Each PickListRow In dt.Rows
                                sDisplayList += "|" + PickListRow.Item(drGridFormat.Item("DisplayCol"))
                            Next
                            flexBlocks.Cols.Item(drGridFormat.Item("ColName")).ComboList = sDisplayList
                    End Select
                    flexBlocks.Cols(drGridFormat.Item("ColName").ToString).TextAlign = TextAlignEnum.LeftCenter
                Next

                ' Loop through hidden column list (if null no columns will be hidden)
                sHiddenCols = ConvString(dsGridFormatting.Tables(0).Rows(0).Item("HiddenCols"))
                If sHiddenCols.Length > 0 Then
                    arrHiddenCols = sHiddenCols.Split(";")
                    For i = 0 To arrHiddenCols.Length - 1
                        flexBlocks.Cols.Item(CInt(arrHiddenCols(i))).Visible = False
                    Next
                End If

                ' Get data
                For Each drGridFormat In dsFarm.Tables(1).Rows
                    FarmerRow = .Rows.Add
                    For i = 0 To dsFarm.Tables(1).Columns.Count - 1
                        FarmerRow(i) = drGridFormat(i)
                    Next
                Next

                ' FormatGrid is applied after the data is loaded, with different flags for a new
                ' farm (id 0 or less) and an existing one.
                If nFarmerID <= 0 Then
                    FormatGrid(flexBlocks, False, False, True)
                Else
                    FormatGrid(flexBlocks, True, True, True)
                End If

                .TopRow = 1
                .LeftCol = 0
                .AutoSizeCols()
                .ExtendLastCol = False

                .Redraw = True
            End With

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFarmAdmin flexGrowerList_AfterRowColChange", eErrorLevel.Med, "", False)

        End Try

    End Sub

    Private Sub btnAddFarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFarm.Click
        flexGrowerList.Row = -1
    End Sub

    ''' <summary>
    ''' Delete key on a grower row checks the delete permission, asks for confirmation with No as
    ''' the default, then removes the CW_FarmInfo row itself and reloads the list.
    ''' </summary>
    Private Sub flexGrowerList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flexGrowerList.KeyUp
        Dim nFarmerID As Object
        Dim cmd As SqlCommand

        If flexGrowerList.Row > 0 Then
            nFarmerID = flexGrowerList.GetData(flexGrowerList.Row, "PMFarmerID")

            If e.KeyCode = Keys.Delete Then
                If Not blnCanDelete Then
                    MessageBox.Show(My.Resources.Captions.MSG_0016, MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
                If MessageBox.Show(FDSCaptions.ReadCaption("MSG_0006") & vbCrLf & "Selected item: " & ConvString(flexGrowerList.GetData(flexGrowerList.Row, 1)), _
                                   MyApp, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    SQL = "DELETE FROM CW_FarmInfo WHERE (PMFarmerID = @GrowerID)"
                    cmd = New SqlCommand(SQL, PMdb.cnn)
                    cmd.Parameters.AddWithValue("@GrowerID", nFarmerID)
                    cmd.ExecuteNonQuery()
                    FillAdminList()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete key on a block row checks permission and asks for confirmation. It then sets
    ''' RecordStatus to 201 on the CW_Field record whose id is in column 0, and reloads the detail
    ''' grids for the current grower.
    ''' </summary>
    Private Sub flexBlocks_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flexBlocks.KeyUp
        Dim nFieldID As Object
        Dim fld As PMClassLib.clsColumnList

        If flexBlocks.Row > 0 Then
            nFieldID = flexBlocks.GetData(flexBlocks.Row, 0)
            If e.KeyCode = Keys.Delete Then
                If Not blnCanDelete Then
                    MessageBox.Show(My.Resources.Captions.MSG_0016, MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
                If MessageBox.Show(FDSCaptions.ReadCaption("MSG_0006") & vbCrLf & "Selected item: " & ConvString(flexBlocks.GetData(flexBlocks.Row, 1)), _
                                   MyApp, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    fld = New clsColumnList("CW_Field")
                    fld.AddFieldValue("RecordStatus", 201, False)
                    fld.ExecuteUpdate(PMdb.cnn, "PMFieldID = " & nFieldID, True)
                    flexGrowerList_AfterRowColChange(sender, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks the selected grower's CW_FarmInfo record with RecordStatus 201 instead of removing it,
    ''' then reloads the list.
    ''' </summary>
    Private Sub btnDeleteFarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteFarm.Click
        Dim nFarmerID As Integer
        Dim fi As PMClassLib.clsColumnList

        If flexGrowerList.Row > 0 Then
            nFarmerID = CInt(flexGrowerList.GetData(flexGrowerList.Row, "PMFarmerID"))
            If MessageBox.Show(FDSCaptions.ReadCaption("MSG_0006"), _
                               MyApp, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                fi = New clsColumnList("CW_FarmInfo")
                fi.AddFieldValue("RecordStatus", 201, False)
                fi.ExecuteUpdate(PMdb.cnn, "PMFarmerID = " & nFarmerID, True)
                FillAdminList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the FarmGroup drop-down map from group id to name, for UserID 1 and RecordStatus
    ''' below 201. ListDictionary keeps insertion order, so the entries stay sorted by name. On
    ''' error, the entries added so far are still returned.
    ''' </summary>
    Private Function FillGroupCombo() As ListDictionary
        Dim dCode As New ListDictionary
        Dim xCmd As SqlCommand
        Dim dt As DataTable
        Dim dr As DataRow
        Dim xSQL As String
        Dim sqlEx As SqlException
        Dim ex As Exception

        Try
            xSQL = "SELECT GroupID, GroupName FROM CW_FarmGroups WHERE (UserID = 1) AND (RecordStatus < 201) ORDER BY GroupName"
            xCmd = New SqlCommand(xSQL, PMdb.cnn)
            dt = OpenDataTable(xCmd)
            If dt IsNot Nothing Then
                For Each dr In dt.Rows
                    dCode.Add(dr("GroupID"), dr("GroupName"))
                Next
                dt.Dispose()
            End If
        Catch sqlEx
            ErrLog.WriteToErrLog(sqlEx, "frmFarmAdmin FillGroupCombo SqlException", eErrorLevel.Lo, "", False)
        Catch ex
            ErrLog.WriteToErrLog(ex, "frmFarmAdmin FillGroupCombo", eErrorLevel.Lo, "", False)
        End Try

        Return dCode

    End Function

    ''' <summary>
    ''' Same pattern as FillGroupCombo, for the Advisor row: agronomist id to name, sorted by name,
    ''' with the entries added so far returned after a logged error.
    ''' </summary>
    Private Function FillAdvisorCombo() As ListDictionary
        Dim dCode As New ListDictionary
        Dim xCmd As SqlCommand
        Dim dt As DataTable
        Dim dr As DataRow
        Dim xSQL As String
        Dim sqlEx As SqlException
        Dim ex As Exception

        Try
            xSQL = "SELECT AgronID, Agronomist FROM CW_Advisors WHERE (UserID = 1) AND (RecordStatus < 201) ORDER BY Agronomist"
            xCmd = New SqlCommand(xSQL, PMdb.cnn)
            dt = OpenDataTable(xCmd)
            If dt IsNot Nothing Then
                For Each dr In dt.Rows
                    dCode.Add(dr("AgronID"), dr("Agronomist"))
                Next
                dt.Dispose()
            End If
        Catch sqlEx
            ErrLog.WriteToErrLog(sqlEx, "frmFarmAdmin FillAdvisorCombo SqlException", eErrorLevel.Lo, "", False)
        Catch ex
            ErrLog.WriteToErrLog(ex, "frmFarmAdmin FillAdvisorCombo", eErrorLevel.Lo, "", False)
        End Try

        Return dCode

    End Function

End Class
