' Lets a user pick a dispatch number, view a delivery summary and dispatch date for it, choose a
' grower, and then load, edit and save a grid of records for that dispatch and grower. Control
' captions, the grower list source, the grid's populate procedure, combo column sources, hidden
' and required columns and the save command all come from configuration tables and stored
' procedures, so most of the code copies values from those rows into controls and commands. Load
' runs SetupForm, which applies captions and then fills the grower list. Entering a number loads
' the summary and date and refills the grower list. A grower selection or a date change calls
' UpdateDNSGrid, which builds the grid through FormatDNSGrid. Save writes a header, every grid row
' and a notifications call in one transaction, then rebuilds the grid; the formatting DataSet, the
' combo collections and the shared reader AppGlobals.dr are the state these steps share.
Imports PMClassLib
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Public Class frmDNS

    ''' <summary>
    ''' Configuration from SP_FDS_GridFormatting. Table 0 supplies the populate procedure, date
    ''' selectors and hidden columns; table 1 supplies the combo column sources; table 3 supplies
    ''' the required columns and save command. FormatDNSGrid and btnSave_Click each reload it before
    ''' use.
    ''' </summary>
    Private dsGridFormatting As DataSet
    ''' <summary>
    ''' Receives a schema-only copy of each combo's data table, named after its grid column; it is
    ''' recreated on every grid rebuild.
    ''' </summary>
    Private gridColumnDataTables As DataSet
    ''' <summary>
    ''' Grid columns that have a combo source, keyed by column name; it is rebuilt on every grid
    ''' load.
    ''' </summary>
    Private gridComboCols As Collection
    ''' <summary>
    ''' Set by the picker's ValueChanged and cleared on its LostFocus, so the grid reloads once per
    ''' date edit rather than on every value step.
    ''' </summary>
    Private blnDateChanged As Boolean = False

#Region " Form Subs "


    ''' <summary>
    ''' Sets up the summary grid and the date picker with the localized format and today's date,
    ''' then runs SetupForm. The hourglass is reset outside the Try, so it is cleared even after a
    ''' logged error.
    ''' </summary>
    Private Sub frmDNS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SystemFunctions.Hourglass(True)

            GridFunctions.FormatGrid(flexSummary, False, False, True)

            dtpDispatchDate.Format = DateTimePickerFormat.Custom
            dtpDispatchDate.CustomFormat = LocalizationFunctions.DateTimeFormat
            dtpDispatchDate.Value = Date.Today

            SetupForm()

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNS_Load", eErrorLevel.Medium)
        End Try
        SystemFunctions.Hourglass(False)
    End Sub

    ''' <summary>
    ''' Applies the caption and visibility rows stored for this form's Name, then fills the grower
    ''' list. An exception logs and skips the remaining rows and FillGrowerCombo, and the Finally
    ''' still closes the reader.
    ''' </summary>
    Private Sub SetupForm()
        Dim DR As SqlDataReader = Nothing
        Dim cmd As SqlCommand
        Dim obj As Windows.Forms.Control
        Dim strObjName As String
        Dim arrObjName() As String
        Dim intObj As Integer
        Dim blnVisible As Boolean
        Try

            GridFunctions.FormatGrid(flexDNS, True, False, True)
            ' Temp create first...
            flexDNS.AllowAddNew = True : flexDNS.AllowDelete = True

            SQL = "SELECT ID, ControlName, DisplayText, Hotkey, Visible " & _
                  "FROM FDS_ControlCaptions " & _
                  "WHERE (FormName = @FormName)"
            cmd = New SqlCommand(SQL, SystemGlobals.PMdb.cnn)
            cmd.Parameters.AddWithValue("@FormName", Me.Name)
            DR = cmd.ExecuteReader
            If DR.HasRows Then
                Do While DR.Read
                    obj = Nothing
                    strObjName = SystemFunctions.ConvString(DR("ControlName"))
                    ' ControlName is a semicolon path through nested containers, such as
                    ' "frameGrower;cboGrower". If a container name is not found, the row is
                    ' skipped.
                    arrObjName = strObjName.Split(";")
                    If arrObjName.Length > 1 Then
                        obj = Me.Controls(arrObjName(0))
                        For intObj = 1 To arrObjName.Length - 1
                            ' Once a level is not found, obj stays Nothing for the remaining
                            ' levels, so a wrong path is skipped rather than applied to the wrong
                            ' control.
                            If obj IsNot Nothing Then obj = obj.Controls(arrObjName(intObj))
                        Next intObj
                    Else
                        obj = Me.Controls(arrObjName(0))
                    End If
                    If obj IsNot Nothing Then
                        ' CBool throws on a null Visible value; the catch then skips the rest of
                        ' the rows and the grower list.
                        blnVisible = CBool(DR("Visible"))
                        ' A null DisplayText keeps the caption set in the designer, but the
                        ' visibility is still applied.
                        If Not SystemFunctions.IsNull(DR("DisplayText")) Then obj.Text = CStr(DR("DisplayText"))
                        obj.Visible = blnVisible
                    End If
                Loop
            End If

            ' The reader is closed before FillGrowerCombo runs its own queries on the same shared
            ' connection.
            If Not DR.IsClosed Then DR.Close()

            FillGrowerCombo()

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNS SetupForm", eErrorLevel.High)
        Finally
            If DR IsNot Nothing Then If Not DR.IsClosed Then DR.Close()
        End Try
    End Sub

    Private Sub FillGrowerCombo()
        Dim cmd As SqlCommand
        Dim dt As DataTable
        Dim blnVisible As Boolean
        Dim num As Integer
        Dim i As Integer
        Dim item As RentaRio.FlatComboBoxItem
        Try
            ' The list is cleared first, so a refill does not duplicate items.
            SystemFunctions.ClearCombo(cboGrower, True)

            SQL = "SELECT ShowAll, Command, CommandType, NoOfCols, ColWidths, Visible " & _
                  "FROM FDS_Combos " & _
                  "WHERE (FormName = N'frmDNS' AND ControlName = N'frameGrower;cboGrower')"
            cmd = New SqlCommand(SQL, SystemGlobals.PMdb.cnn)
            dt = SystemFunctions.OpenDataTable(cmd)
            If dt.Rows.Count > 0 Then
                blnVisible = dt.Rows(0)("Visible")
                ' Column SelectionLimit
                num = SystemFunctions.NullToZero(dt.Rows(0)("NoOfCols"))
                ' A null or zero column count is treated as one. For example, 3 fills Col2 and
                ' Col3 from reader columns 2 and 3. Values above 4 add no extra columns, but
                ' ColumnNum is still set to that value.
                If num = 0 Then num = 1
                ' Column ShowAll
                If dt.Rows(0)("ShowAll") = True Then cboGrower.Items.Add(New RentaRio.FlatComboBoxItem("(All)", "", "", "", 0))
                ' Column Command
                If Not SystemFunctions.IsNull(dt.Rows(0)("Command")) Then
                    ' The command text is taken exactly as stored in the configuration row.
                    SQL = dt.Rows(0)("Command")
                    cmd = New SqlCommand(SQL, SystemGlobals.PMdb.cnn)
                    ' Column CommandType (StoredProcedure = 1)
                    If dt.Rows(0)("CommandType") = 1 Then
                        With cmd
                            .CommandType = CommandType.StoredProcedure
                            ' DeriveParameters asks the server for the procedure's parameter list.
                            ' Only a parameter named @DNSNo gets a value here, from the trimmed
                            ' dispatch number. A CommandType other than 1 runs the stored text
                            ' with no parameters.
                            SqlCommandBuilder.DeriveParameters(cmd)
                            Dim strParam As String
                            For i = 0 To .Parameters.Count - 1
                                strParam = .Parameters(i).ParameterName
                                Select Case strParam
                                    Case "@DNSNo"
                                        .Parameters(i).Value = SystemFunctions.ZeroLenToNull(txtDispatchNo.Text.Trim)
                                End Select
                            Next i
                        End With
                    End If
                    AppGlobals.dr = cmd.ExecuteReader
                    If dr.HasRows Then
                        Do While dr.Read
                            ' CInt and CStr throw on null IDs or texts; the error is logged and
                            ' the rest of the list is not loaded.
                            item = New RentaRio.FlatComboBoxItem(CStr(dr(1)), "", "", "", CInt(dr(0)))
                            ' Column SelectionLimit
                            Select Case num
                                Case 2
                                    item.Col2 = CStr(dr(2))
                                Case 3
                                    item.Col2 = CStr(dr(2))
                                    item.Col3 = CStr(dr(3))
                                Case 4
                                    item.Col2 = CStr(dr(2))
                                    item.Col3 = CStr(dr(3))
                                    item.Col4 = CStr(dr(4))
                            End Select
                            cboGrower.Items.Add(item)
                        Loop
                    End If
                    If Not AppGlobals.dr.IsClosed Then AppGlobals.dr.Close()
                End If
                ' With "(All)" plus at least one real item, "(All)" is selected. With exactly one
                ' item, that item is selected, even when it is "(All)" alone after an empty
                ' result. Otherwise nothing is selected. A selection raises SelectedIndexChanged,
                ' and "(All)" has ID 0, so UpdateDNSGrid then hides the grid.
                If dt.Rows(0)("ShowAll") = True And cboGrower.Items.Count > 1 Then
                    cboGrower.SelectedIndex = 0
                ElseIf cboGrower.Items.Count = 1 Then
                    cboGrower.SelectedIndex = 0
                End If
                cboGrower.ColumnNum = num
                ' A single-column list uses the combo's own width; multi-column lists take the
                ' width string from ColWidths.
                If num = 1 Then cboGrower.ColumnWidth = CStr(cboGrower.Width) Else cboGrower.ColumnWidth = CStr(dt.Rows(0)("ColWidths"))
                ' Column Visible
                cboGrower.Visible = blnVisible
            End If
            If Not AppGlobals.dr.IsClosed Then AppGlobals.dr.Close()
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNS FillGrowerCombo", eErrorLevel.Medium)
        Finally
            If AppGlobals.dr IsNot Nothing AndAlso Not AppGlobals.dr.IsClosed Then AppGlobals.dr.Close()
        End Try
    End Sub

#End Region

#Region " Control Subs "

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Highlights the focused control, and selects a text box's contents so typing replaces them;
    ''' ctrl_LostFocus restores the window colour.
    ''' </summary>
    Private Sub ctrl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGrower.GotFocus, txtDispatchNo.GotFocus
        Dim o As Windows.Forms.Control = DirectCast(sender, Windows.Forms.Control)
        o.BackColor = Color.Yellow
        If TypeOf o Is Windows.Forms.TextBox Then
            Dim t As Windows.Forms.TextBox = DirectCast(o, Windows.Forms.TextBox)
            t.SelectAll()
        End If
    End Sub

    Private Sub txtDispatchNo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDispatchNo.KeyUp
        ' KeyCode 13 = Enter
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' PerformClick raises Click only when the button can be selected, so Enter does
            ' nothing while the box is empty and the button is disabled.
            btnSelectDispatchNo.PerformClick()
        End If
    End Sub

    ' Set Background color back to normal when lose focus
    Private Sub ctrl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGrower.LostFocus, txtDispatchNo.LostFocus
        sender.BackColor = System.Drawing.SystemColors.Window
    End Sub

#End Region

#Region " Dispatch No. "

    Private Sub txtDispatchNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDispatchNo.TextChanged
        ' Any edit to the number hides the grid and disables Save. Only FormatDNSGrid enables Save
        ' again, so a grid loaded for one number is not saved under another.
        btnSelectDispatchNo.Enabled = txtDispatchNo.Text.Length > 0
        ' Hide flexDNS if change Dispatch No., until GO click
        flexDNS.Visible = False
        btnSave.Enabled = False
    End Sub

    ''' <summary>
    ''' Loads the summary and dispatch date for the typed number and refills the grower list. The
    ''' grid itself is rebuilt later, when a grower is selected or the date changes.
    ''' </summary>
    Private Sub btnSelectDispatchNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectDispatchNo.Click
        Dim intRow As Integer
        Dim blnRecords As Boolean
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim item As C1.Win.C1FlexGrid.Row
        Try
            ' The grid counts as holding records when it has at least two rows beyond the fixed
            ' rows. For example, with Fixed = 1 and Count = 3, 3 > 2 is true. Declining the prompt
            ' keeps the rows.
            If flexDNS.Rows.Count > flexDNS.Rows.Fixed + 1 Then blnRecords = True
            If blnRecords Then
                If MessageBox.Show(AppGlobals.FDSCaptions.ReadCaption("MSG_0011"), AppGlobals.MyApp, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                                    Windows.Forms.DialogResult.Yes Then
                    With flexDNS
                        ' Setting the count to zero also removes the header row; FormatDNSGrid
                        ' rebuilds all of it later.
                        .Rows.Count = 0
                        .Clear(ClearFlags.All)
                    End With
                End If
            End If

            ' Summary Grid
            With flexSummary
                ' The summary grid is rebuilt each time: one fixed column for field names and one
                ' left-aligned value column stretched to the edge.
                .Rows.Count = 0
                .Cols.Count = 2
                .Cols.Fixed = 1
                .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                .ExtendLastCol = True
            End With

            ' SP_DNS_DeliverySummary
            cmd = New SqlCommand
            With cmd
                .Connection = SystemGlobals.PMdb.cnn
                .CommandText = "SP_DNS_DeliverySummary"
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@DNSNo", txtDispatchNo.Text.Trim)
            End With
            dr = cmd.ExecuteReader
            ' Only the first result row is shown, turned sideways: each field becomes a grid row
            ' of name and value. For example, a result with four columns gives four rows.
            If dr.HasRows Then
                dr.Read()
                For intRow = 0 To dr.FieldCount - 1
                    item = flexSummary.Rows.Add()
                    item.Item(0) = dr.GetName(intRow)
                    item.Item(1) = dr.Item(intRow)
                Next intRow
            End If
            If Not dr.IsClosed Then dr.Close()
            flexSummary.AutoSizeCols()

            ' SP_DNS_LookupDispatchDate
            cmd = New SqlCommand
            With cmd
                .Connection = SystemGlobals.PMdb.cnn
                .CommandText = "SP_DNS_LookupDispatchDate"
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@DNSNo", txtDispatchNo.Text.Trim)
                ' A missing or null date makes this line throw; the error is logged and the grower
                ' refill below is skipped. A new value raises ValueChanged, so the grid reloads on
                ' the picker's next LostFocus.
                dtpDispatchDate.Value = CDate(.ExecuteScalar)
            End With

            FillGrowerCombo()

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNS btnSelectDispatchNo_Click", eErrorLevel.Medium)
        End Try
    End Sub

#End Region

#Region " DNS Stage Grid "

    ''' <summary>
    ''' Builds the editable grid from configuration. It reads the populate procedure and its fields
    ''' into columns, applies time formats, loads the rows, attaches combo maps or lists per column,
    ''' hides columns and enables Save. The Static lock persists between calls and makes a nested
    ''' call during a build return at once. It is released after the Try, so an error does not leave
    ''' it set.
    ''' </summary>
    Private Sub FormatDNSGrid()
        Static blnLock As Boolean
        If Not blnLock Then
            blnLock = True
            SystemFunctions.Hourglass(True)
            Try
                ' Increase speed of loading by using DataSet object to load all data for grid formatting in 1 hit.
                Dim cmd As New SqlCommand
                With cmd
                    .Connection = SystemGlobals.PMdb.cnn
                    .CommandText = "SP_FDS_GridFormatting"
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@GridName", flexDNS.Name)
                End With

                With flexDNS
                    dsGridFormatting = SystemFunctions.OpenDataSet(cmd)

                    ' The grid is rebuilt only when it holds at most two rows. UpdateDNSGrid cuts
                    ' it to one row and Save cuts it to zero before calling, so both pass.
                    ' Otherwise nothing is rebuilt and Save stays as it was.
                    If .Rows.Count <= 2 Then
                        gridColumnDataTables = New DataSet
                        ' Fill the Grid
                        Static drGrid As DataRow
                        Dim SP As String
                        Dim intDateCol As Integer
                        Dim strHiddenCols As String
                        Dim arrDateCols() As String
                        Static i As Integer
                        Dim intParam As Integer
                        Dim row As C1.Win.C1FlexGrid.Row

                        .Redraw = False
                        .Rows.Count = 0
                        .Cols.Count = 0
                        ' SP_DNS_PopulateGrid
                        If dsGridFormatting.Tables(0).Rows.Count > 0 Then
                            drGrid = dsGridFormatting.Tables(0).Rows(0)
                            SP = CStr(drGrid("SPName"))
                            intDateCol = CInt(SystemFunctions.NullToZero(drGrid("DateSelector")))
                            strHiddenCols = CStr(drGrid("HiddenCols"))
                            ' DateSelector holds one "column;kind" entry per line, split on CR
                            ' here with LF removed below. For example, "StartTime;3" applies the
                            ' time mask and format to StartTime. Kinds 1 and 2 add no formatting,
                            ' and lines without a semicolon are skipped.
                            arrDateCols = SystemFunctions.ConvString(drGrid("DateSelector")).Split(Chr(13))

                            SQL = SP
                            cmd = New SqlCommand(SQL, SystemGlobals.PMdb.cnn)
                            With cmd
                                .CommandType = CommandType.StoredProcedure
                                SqlCommandBuilder.DeriveParameters(cmd)
                                Dim strParam As String
                                For intParam = 0 To .Parameters.Count - 1
                                    strParam = .Parameters(intParam).ParameterName
                                    Select Case strParam
                                        Case "@DNSNo"
                                            ' Of the derived parameters, only @DNSNo, @Grower (the
                                            ' selected grower's ID) and @DMSUserID are filled.
                                            .Parameters(intParam).Value = txtDispatchNo.Text.Trim
                                        Case "@Grower"
                                            .Parameters(intParam).Value = cboGrower.ID
                                        Case "@DMSUserID"
                                            .Parameters(intParam).Value = UserGlobals.gUserID
                                    End Select
                                Next intParam
                            End With
                            AppGlobals.dr = cmd.ExecuteReader

                            ' Column 0 is an extra record-selector column, so field k of the
                            ' reader lands in grid column k + 1. For example, five fields give six
                            ' columns. Captions come from a database caption lookup on the field
                            ' name, and data types are copied from the reader.
                            .Cols.Count = AppGlobals.dr.FieldCount + 1
                            .Cols.Fixed = 1
                            .Rows.Count = 1
                            .Rows.Fixed = 1
                            .Cols(0).Name = "RecordSelector"
                            .Cols(0).Width = 30

                            For i = 1 To AppGlobals.dr.FieldCount
                                .Cols(i).Name = AppGlobals.dr.GetName(i - 1)
                                .Cols(i).Caption = SystemGlobals.myCaptions.ReadDBCaption(AppGlobals.dr.GetName(i - 1))
                                .Cols(i).DataType = AppGlobals.dr.GetFieldType(i - 1)
                            Next i

                            ' Format Date Columns
                            For i = 0 To arrDateCols.Length - 1
                                arrDateCols(i) = arrDateCols(i).Replace(ChrW(10), "")
                                Dim arr() As String = arrDateCols(i).Split(";")
                                If arr.Length < 2 Then Continue For
                                If arr(1) = 1 Then
                                    'check box column
                                ElseIf arr(1) = 2 Then
                                    ' Numeric Column
                                ElseIf arr(1) = 3 Then
                                    ' Time Column
                                    .Cols(arr(0)).EditMask = LocalizationFunctions.TimeMask
                                    .Cols(arr(0)).Format = LocalizationFunctions.TimeFormat
                                End If
                            Next i

                            ' Load Grid
                            Do While AppGlobals.dr.Read
                                row = .Rows.Add
                                ' Column 0 holds the row's index number. flexDNS_KeyUp uses a
                                ' numeric value there to tell loaded rows, which are hidden on
                                ' delete, from rows the user added, which are removed.
                                row.Item(0) = row.Index
                                For i = 0 To AppGlobals.dr.FieldCount - 1
                                    row.Item(i + 1) = AppGlobals.dr(i)
                                Next
                            Loop
                            ' The reader is closed before the combo queries, which use the same
                            ' connection.
                            If Not AppGlobals.dr.IsClosed Then AppGlobals.dr.Close()

                            ' Load Combos' Data Tables
                            gridComboCols = New Collection

                            ' Each table-1 row defines one combo column. Its SQL runs as text,
                            ' with a parameter added only when its name appears in that text;
                            ' @CropCode is always 0.
                            For Each drGrid In dsGridFormatting.Tables(1).Rows
                                AppGlobals.SQL = drGrid("SQL")
                                cmd = New SqlCommand(AppGlobals.SQL, SystemGlobals.PMdb.cnn)
                                If AppGlobals.SQL.Contains("@DNSNo") Then cmd.Parameters.AddWithValue("@DNSNo", txtDispatchNo.Text.Trim)
                                If AppGlobals.SQL.Contains("@DMSUserID") Then cmd.Parameters.AddWithValue("@DMSUserID", UserGlobals.gUserID)
                                If AppGlobals.SQL.Contains("@Grower") Then cmd.Parameters.AddWithValue("@Grower", cboGrower.ID)
                                If AppGlobals.SQL.Contains("@DispatchDate") Then cmd.Parameters.AddWithValue("@DispatchDate", dtpDispatchDate.Value)
                                If AppGlobals.SQL.Contains("@CropCode") Then cmd.Parameters.AddWithValue("@CropCode", 0)

                                cmd.CommandType = CommandType.Text
                                Static dtCombo As DataTable
                                dtCombo = SystemFunctions.OpenDataTable(cmd)
                                dtCombo.TableName = CStr(drGrid("ColName"))
                                ' Clone copies only the schema. A ColName repeated in table 1
                                ' makes this Add throw, because table names in a DataSet must be
                                ' unique.
                                gridColumnDataTables.Tables.Add(dtCombo.Clone)

                                ' Use Collection to know which Columns are Combos
                                gridComboCols.Add(Item:=.Cols(drGrid("ColName")), Key:=CStr(drGrid("ColName")), Before:=Nothing, After:=Nothing)

                                Dim Captions() As String, Filter As String
                                Dim dict As C1.Win.C1FlexGrid.MultiColumnDictionary
                                Dim dict2 As System.Collections.Specialized.ListDictionary
                                Dim rowCombo, rowCombo2 As DataRow

                                ' ListType 1 gives a multi-column drop-down keyed on KeyCol. It
                                ' lists every column after the first, and the cell shows the first
                                ' of them. For example, columns ID, Name and Code list Name and
                                ' Code and display Name. ListType 2 stores the key and shows the
                                ' display text. ListType 3 offers plain text values. Other values
                                ' attach nothing.
                                Select Case drGrid("ListType")
                                    Case 1
                                        ' Get Column Name Array
                                        ReDim Captions(dtCombo.Columns.Count - 2)
                                        For i = 1 To dtCombo.Columns.Count - 1
                                            Captions(i - 1) = dtCombo.Columns(i).ColumnName
                                        Next i

                                        ' MultiColumnDictionary
                                        dict = New C1.Win.C1FlexGrid.MultiColumnDictionary(dtCombo, drGrid("KeyCol"), Captions, 0)
                                        .Cols(drGrid("ColName")).DataMap = dict
                                    Case 2
                                        dict2 = New System.Collections.Specialized.ListDictionary
                                        For Each rowCombo In dtCombo.Rows
                                            ' A repeated key makes Add throw. The catch then skips
                                            ' the remaining combos, the hidden columns and enabling
                                            ' Save.
                                            dict2.Add(rowCombo.Item(drGrid("KeyCol")), rowCombo.Item(drGrid("DisplayCol")))
                                        Next
                                        .Cols(drGrid("ColName")).DataMap = dict2
                                    Case 3
                                        Filter = ""
                                        For Each rowCombo2 In dtCombo.Rows
                                            ' The values are joined with a leading bar. For
                                            ' example, rows "A" and "B" give "|A|B".
                                            Filter &= "|" & SystemFunctions.ConvString(rowCombo2.Item(drGrid("DisplayCol")))
                                        Next
                                        .Cols(drGrid("ColName")).ComboList = Filter
                                End Select

                            Next drGrid

                            ' Format Hidden Columns
                            If strHiddenCols.Length > 0 Then
                                ' HiddenCols is a semicolon list of column indexes that counts the
                                ' selector column as 0; a non-numeric entry makes CInt throw.
                                Dim arrHiddenCols() As String = strHiddenCols.Split(";")
                                For i = 0 To arrHiddenCols.Length - 1
                                    .Cols(CInt(arrHiddenCols(i))).Visible = False
                                Next i
                            End If

                            ' Sizes the data columns only, so the selector column keeps its width
                            ' of 30.
                            .AutoSizeCols(1, .Cols.Count - 1, 0)
                        End If

                        .Redraw = True

                        btnSave.Enabled = True
                    End If
                End With
            Catch ex As Exception
                SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNS FormatDNSGrid", eErrorLevel.Medium)

            Finally
                ' Runs even after an error, so the shared reader is not left open on the
                ' connection and the grid is not left with drawing turned off.
                If AppGlobals.dr IsNot Nothing AndAlso Not AppGlobals.dr.IsClosed Then AppGlobals.dr.Close()
                flexDNS.Redraw = True
            End Try
            SystemFunctions.Hourglass(False)
            blnLock = False
        End If
    End Sub

    Private Sub cboGrower_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGrower.SelectedIndexChanged
        UpdateDNSGrid()
    End Sub

    ''' <summary>
    ''' Keeps only the header row so FormatDNSGrid will rebuild. The grid is shown and built only
    ''' when a real grower (ID above 0) and a dispatch number are both present; "(All)" or an empty
    ''' number hides it.
    ''' </summary>
    Private Sub UpdateDNSGrid()
        flexDNS.Rows.Count = 1
        If cboGrower.ID > 0 And txtDispatchNo.Text.Trim.Length > 0 Then
            flexDNS.Visible = True
            FormatDNSGrid()
        Else
            flexDNS.Visible = False
        End If
    End Sub

    Private Sub dtpDispatchDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDispatchDate.LostFocus
        ' Reloads only if the value changed since the last reload, then clears the flag.
        If blnDateChanged = True Then
            UpdateDNSGrid()
            blnDateChanged = False
        End If
    End Sub

    Private Sub dtpDispatchDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDispatchDate.ValueChanged
        blnDateChanged = True
    End Sub

#Region " Grid Events "

    Private Sub flexDNS_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flexDNS.KeyUp
        Dim flex As C1.Win.C1FlexGrid.C1FlexGrid = DirectCast(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        With flex
            If .Row > 0 Then
                If e.KeyCode = Windows.Forms.Keys.Delete Then
                    If MessageBox.Show(AppGlobals.FDSCaptions.ReadCaption("MSG_0006"), AppGlobals.MyApp, MessageBoxButtons.YesNo, MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        If IsNumeric(.GetData(.Row, 0)) Then
                            If Not AppGlobals.blnCanDelete Then
                                MessageBox.Show(My.Resources.Captions.MSG_0016, AppGlobals.MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                            .Rows(.Row).Visible = False
                        Else
                            .RemoveItem(.Row)
                        End If
                    End If
                Else
                    ' Shortcuts
                    ' CTRL + C = Copy the current row into the last row
                    If e.Control And e.KeyCode = Keys.C Then ' C
                        If .Rows.Item(.Row).IsNew Then
                        Else
                            For i As Integer = .Cols.Fixed To .Cols.Count - 1
                                If .Cols.Item(i).Visible Then
                                    If .Cols.Item(i).Name <> "FieldName" Then
                                        .SetData(.Rows.Count - 1, i, .GetData(.Row, i))
                                    End If
                                End If
                            Next i
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Cancelling keeps the editor open. For example, a cleared date cell cannot be left empty.
    ''' When the editor is a combo whose selected item is a ComboBoxItem, the item's ID is written
    ''' to the cell instead of its text.
    ''' </summary>
    Private Sub flexDNS_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles flexDNS.ValidateEdit
        ' Validate data entry required to be entered.
        Dim flex As C1FlexGrid
        Try
            flex = CType(sender, C1FlexGrid)
            With flex
                If .Cols.Item(e.Col).DataType Is GetType(System.DateTime) Then
                    If SystemFunctions.IsNull(.Editor.Text) Then
                        MessageBox.Show(My.Resources.Captions.MSG_0014, AppGlobals.MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                    End If
                ElseIf TypeOf .Editor Is System.Windows.Forms.ComboBox Then
                    Dim cb As System.Windows.Forms.ComboBox = CType(.Editor, Windows.Forms.ComboBox)
                    If cb.SelectedIndex <> -1 Then
                        If TypeOf cb.SelectedItem Is SystemClasses.ComboBoxItem Then
                            Dim cbi As SystemClasses.ComboBoxItem = CType(cb.SelectedItem, SystemClasses.ComboBoxItem)
                            .SetData(e.Row, e.Col, cbi.ID)
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNS flexDNS_ValidateEdit", eErrorLevel.High)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Reloads the configuration and uses table 3's first row. If table 3 is empty, nothing is
    ''' saved and no message is shown. Required columns are checked first, then the header, rows and
    ''' notifications run in one transaction, and the grid is rebuilt from the saved data.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim trn As SqlTransaction = Nothing
        Try
            SystemFunctions.Hourglass(True)

            ' Increase speed of loading by using DataSet object to load all data for grid formatting in 1 hit.
            Dim cmd As New SqlCommand
            With cmd
                .Connection = SystemGlobals.PMdb.cnn
                .CommandText = "SP_FDS_GridFormatting"
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@GridName", flexDNS.Name)
            End With
            dsGridFormatting = SystemFunctions.OpenDataSet(cmd)

            If dsGridFormatting.Tables(3).Rows.Count > 0 Then
                ' Required Columns Validation...
                Dim drGrid As DataRow = dsGridFormatting.Tables(3).Rows(0)
                Dim RecordID As Integer
                Dim arrParaMap() As String
                Dim strResults As String
                If Not SystemFunctions.IsNull(drGrid("RequiredCols")) Then
                    ' This tells which Required Fields are Missing in the Form Flex Grid
                    Dim arrDNSRequiredCols() As String = SystemFunctions.ConvString(drGrid("RequiredCols")).Split(";")

                    Dim gr As C1FlexGrid = flexDNS
                    Dim blnReqFields As Boolean = True
                    Dim strMissingCols As String = ""
                    ' For each required column and each visible data row, a null value is missing,
                    ' and so is a value of 0 or less in an Int32 or Single column. Each miss adds
                    ' "caption {row n}". For example, a Qty of 0 on row 2 adds "Qty {row 2}".
                    ' Hidden (deleted) rows are not checked.
                    For i As Integer = 0 To arrDNSRequiredCols.Length - 1
                        For Each r As C1.Win.C1FlexGrid.Row In gr.Rows
                            If Not r.IsNew And r.Index > (gr.Rows.Fixed - 1) Then
                                If r.Visible Then
                                    If SystemFunctions.IsNull(gr.GetData(r.Index, gr.Cols(arrDNSRequiredCols(i)).Index)) Then
                                        blnReqFields = False
                                        strMissingCols = strMissingCols + vbCr + vbLf + SystemGlobals.myCaptions.ReadDBCaption(arrDNSRequiredCols(i)) + " {row " + CStr(r.Index) + "}"
                                    Else
                                        Select Case gr.Cols(arrDNSRequiredCols(i)).DataType.ToString
                                            Case GetType(System.Int32).ToString, GetType(System.Single).ToString
                                                If SystemFunctions.NullToZero(gr.GetData(r.Index, arrDNSRequiredCols(i))) <= 0 Then
                                                    blnReqFields = False
                                                    strMissingCols = strMissingCols + vbCr + vbLf + SystemGlobals.myCaptions.ReadDBCaption(arrDNSRequiredCols(i)) + " {row " + CStr(r.Index) + "}"
                                                End If
                                        End Select
                                    End If
                                End If
                            End If
                        Next r
                    Next i
                    If Not blnReqFields Then
                        MessageBox.Show(My.Resources.Captions.MSG_0013 & ": " & strMissingCols, AppGlobals.MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Skips the save but still reaches the hourglass reset at EndSub.
                        GoTo EndSub
                    End If
                End If

                ' The header, the rows and the totals are saved in one transaction, all or none.
                trn = SystemGlobals.PMdb.cnn.BeginTransaction

                ' SP_DNS_SaveRecordSheet
                cmd = New SqlCommand
                With cmd
                    .Connection = SystemGlobals.PMdb.cnn
                    .Transaction = trn
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "SP_DNS_SaveRecordSheet"
                    .CommandTimeout = SystemGlobals.mySettings.OptionValue("ConnectionTimeout")
                    .Parameters.AddWithValue("@UserID", UserGlobals.gUserID)
                    .Parameters.AddWithValue("@DNSNo", txtDispatchNo.Text.Trim)
                    .Parameters.AddWithValue("@DispatchDate", dtpDispatchDate.Value)

                    ' The header procedure returns the record ID that every row command and the
                    ' notifications call receive.
                    RecordID = .ExecuteScalar

                    ' SQL to Save Grid Data...
                    AppGlobals.SQL = drGrid("SQL")
                    ' Parameter Mapping 
                    arrParaMap = SystemFunctions.ConvString(drGrid("ParameterMapping")).Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)

                End With

                ' Create SQL cmd for saving the grid records into DB
                cmd = New SqlCommand
                With cmd
                    .Connection = SystemGlobals.PMdb.cnn
                    .Transaction = trn
                    ' QueryType 1 runs the saved SQL as a stored procedure; any other value runs
                    ' it as text.
                    If drGrid("QueryType") = 1 Then .CommandType = CommandType.StoredProcedure Else .CommandType = CommandType.Text
                    .CommandText = AppGlobals.SQL
                    .CommandTimeout = SystemGlobals.mySettings.OptionValue("ConnectionTimeout")

                    ' Save Grid Data...
                    Dim i, r As Integer
                    Dim arrPara() As String

                    ' Rows are saved one command at a time, in the transaction begun before the header. If
                    ' an error happens partway, the catch rolls back the header and the earlier rows and
                    ' reports the error.
                    For Each row As C1.Win.C1FlexGrid.Row In flexDNS.Rows
                        ' Fixed rows and the add-new row are skipped. Hidden rows are still sent,
                        ' with @Delete = 1, so the command can remove them.
                        If Not row.IsNew And row.Index > (flexDNS.Rows.Fixed - 1) Then
                            .Parameters.Clear()
                            For i = 0 To arrParaMap.Length - 1
                                arrParaMap(i) = arrParaMap(i).Replace(ChrW(10), "")
                                arrPara = arrParaMap(i).Split(";")
                                ' Values that parse as dates are passed as they are; everything
                                ' else is passed as a string, through ZeroLenToNull.
                                If IsDate(flexDNS.GetData(row.Index, flexDNS.Cols(arrPara(1)).Index)) Then
                                    .Parameters.AddWithValue(arrPara(0), flexDNS.GetData(row.Index, flexDNS.Cols(arrPara(1)).Index))
                                Else
                                    .Parameters.AddWithValue(arrPara(0), SystemFunctions.ZeroLenToNull(SystemFunctions.ConvString(flexDNS.GetData(row.Index, flexDNS.Cols(arrPara(1)).Index))))
                                End If
                            Next i
                            ' Add in other Params Needed (e.g. @Delete if user deletes record in flexDNS) 
                            If Not row.Visible Then .Parameters.AddWithValue("@Delete", 1)
                            .Parameters.AddWithValue("@DNSNo", txtDispatchNo.Text.Trim)
                            .Parameters.AddWithValue("@RecordID", RecordID)
                            r = .ExecuteNonQuery
                        End If
                    Next row
                End With

                ' SP_DNS_Notifications
                cmd = New SqlCommand
                With cmd
                    .Connection = SystemGlobals.PMdb.cnn
                    .Transaction = trn
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "SP_DNS_Notifications"
                    ' The notifications call gets at least 60 seconds, and its text result is
                    ' added to the saved message.
                    If .CommandTimeout < 60 Then .CommandTimeout = 60
                    .Parameters.AddWithValue("@RecordID", RecordID)
                    strResults = SystemFunctions.ConvString(.ExecuteScalar)
                End With


                ' The commit happens before the reload. Setting the row count to zero makes
                ' FormatDNSGrid rebuild from the saved data.
                trn.Commit()

                ' Reload Grid
                flexDNS.Rows.Count = 0
                FormatDNSGrid()

                MsgBox("DNS " & txtDispatchNo.Text.Trim & " Saved!" & vbCrLf & strResults, MsgBoxStyle.Information, AppGlobals.MyApp)

            End If
        Catch ex As Exception
            ' A finished transaction no longer has a connection, so an error raised after the
            ' commit does not attempt a rollback.
            If trn IsNot Nothing AndAlso trn.Connection IsNot Nothing Then trn.Rollback()
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNS btnSave_Click", eErrorLevel.High)
        End Try
' Reached both from a failed required-field check and at the normal end, so the hourglass is
' always reset.
EndSub:
        SystemFunctions.Hourglass(False)
    End Sub

#End Region

End Class
