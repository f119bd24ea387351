Imports PMClassLib

Public Class frmDNSView

    Private Sub frmDNSView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SystemFunctions.Hourglass(True)
            GridFunctions.FormatGrid(Me.flexSummary, False, False, True)
            GridFunctions.FormatGrid(Me.flexViewDNS, False, False, True)
            ' This order matters. FillSelectCombo sets cboSelect.Visible from FDS_Combos after the
            ' caption table has been applied, so the combo setting wins.
            SetupForm()
            FillSelectCombo()
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNSView_Load", eErrorLevel.Medium, "", False)
        End Try
        ' Outside the Try, so the hourglass is cleared after a logged error too.
        SystemFunctions.Hourglass(False)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

#Region "Security, Captions, Logic"
    Private Sub SetupForm()
        ' this code reads the FDS_ControlCaptions database table and then
        ' sets the captions and visibility of the controls on the screen accordingly.
        Dim Visible As Boolean
        Dim drSC As SqlClient.SqlDataReader = Nothing  ' the datareader.

        Try
            ' read the captions and loop through till the end.
            AppGlobals.SQL = "SELECT ID, ControlName, DisplayText, Hotkey, Visible " _
                & "FROM FDS_ControlCaptions WHERE (FormName = @FormName)"
            Dim cmdSC As New SqlClient.SqlCommand(AppGlobals.SQL, SystemGlobals.PMdb.cnn)
            cmdSC.Parameters.AddWithValue("@FormName", Me.Name)
            drSC = cmdSC.ExecuteReader()
            If drSC.HasRows Then
                Dim Ctrl As Control
                Dim CtrlName As String
                Dim CtrlNames() As String
                While drSC.Read()
                    ' look for the control.
                    Ctrl = Nothing
                    CtrlName = SystemFunctions.ConvString(drSC("ControlName"))
                    ' A ControlName holding ";" is a path through nested containers. For example,
                    ' "frameSelect;cboSelect" resolves to
                    ' Me.Controls("frameSelect").Controls("cboSelect").
                    CtrlNames = CtrlName.Split(CChar(";"))
                    If CtrlNames.Length > 1 Then
                        Ctrl = Me.Controls(CtrlNames(0))
                        For i As Integer = 1 To CtrlNames.Length - 1
                            If Ctrl IsNot Nothing Then Ctrl = Ctrl.Controls(CtrlNames(i))
                        Next
                    Else
                        Ctrl = Me.Controls(CtrlNames(0))
                    End If

                    ' if found, set its caption and visibility.
                    If Ctrl IsNot Nothing Then
                        Visible = CBool(drSC("Visible"))
                        ' A null DisplayText keeps the designer caption, but the Visible flag is
                        ' still applied.
                        If Not SystemFunctions.IsNull(drSC("DisplayText")) Then
                            Ctrl.Text = CStr(drSC("DisplayText"))
                        End If
                        Ctrl.Visible = Visible
                    End If  ' if found.
                End While   ' end of the while loop.
            End If    ' if there were rows.

            ' close the final datareader.
            If Not drSC.IsClosed Then drSC.Close()

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNSView SetupForm", eErrorLevel.High, "", False)
        Finally
            ' This also runs when reading fails partway. A reader left open on the shared
            ' connection would block other commands on it unless that connection allows multiple
            ' active result sets.
            If drSC IsNot Nothing AndAlso Not drSC.IsClosed Then drSC.Close()
        End Try  ' end of the try catch.
    End Sub

    '-- End of Database Security Stuff. -----------------------------------------------------------
    '----------------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------------
    '-- Start of Form Logic. ----------------------------------------------------------------------

    Private Sub FillSelectCombo()
        ' Fills the select combo with records.
        Try
            ' clear the select combo.
            SystemFunctions.ClearCombo(Me.cboSelect, True)

            ' build the SQL.
            AppGlobals.SQL = "SELECT ShowAll, Command, CommandType, NoOfCols, ColWidths, Visible " _
                & "FROM FDS_Combos WHERE (FormName = N'frmDNSView' " _
                & "AND ControlName = N'frameSelect;cboSelect')"

            Dim cmd As New SqlClient.SqlCommand(AppGlobals.SQL, SystemGlobals.PMdb.cnn)
            Dim dt As DataTable = SystemFunctions.OpenDataTable(cmd)
            If dt.Rows.Count > 0 Then
                ' we use the column widths, no of cols, and visibility.
                Dim Visible As Boolean = CBool(dt.Rows(0)("Visible"))
                Dim NoOfCols As Integer = CInt(SystemFunctions.NullToZero((dt.Rows(0)("NoOfCols"))))
                ' A null or zero NoOfCols is treated as a single column.
                If NoOfCols = 0 Then
                    NoOfCols = 1
                End If

                ' "(All)" carries ID 0 and is added before the command rows, so it is always at
                ' index 0.
                If dt.Rows(0)("ShowAll") = True Then
                    Me.cboSelect.Items.Add(New RentaRio.FlatComboBoxItem("(All)", "", "", "", 0))
                End If
                If Not SystemFunctions.IsNull(dt.Rows(0)("Command")) Then
                    'fill the combo from the command.
                    AppGlobals.SQL = CStr(dt.Rows(0)("Command"))
                    cmd = New SqlClient.SqlCommand(AppGlobals.SQL, SystemGlobals.PMdb.cnn)
                    AppGlobals.dr = cmd.ExecuteReader
                    If AppGlobals.dr.HasRows Then
                        Dim lItem As RentaRio.FlatComboBoxItem
                        Do While AppGlobals.dr.Read
                            ' The command's result must return the integer ID in field 0 and the
                            ' display text in field 1. The extra columns up to NoOfCols are filled,
                            ' so with NoOfCols = 3 Col2 and Col3 are set from fields 2 and 3.
                            lItem = New RentaRio.FlatComboBoxItem(CStr(AppGlobals.dr(1)), "", "", "", CInt(AppGlobals.dr(0)))
                            ' fill the columns given the columns.
                            Select Case NoOfCols
                                Case 2 ' fill column 2. 
                                    lItem.Col2 = CStr(AppGlobals.dr(2))
                                Case 3 ' fill columns 2 and 3.
                                    lItem.Col2 = CStr(AppGlobals.dr(2))
                                    lItem.Col3 = CStr(AppGlobals.dr(3))
                                Case 4 ' fill columns 2 to 4.
                                    lItem.Col2 = CStr(AppGlobals.dr(2))
                                    lItem.Col3 = CStr(AppGlobals.dr(3))
                                    lItem.Col4 = CStr(AppGlobals.dr(4))
                            End Select
                            Me.cboSelect.Items.Add(lItem)
                        Loop
                    End If
                    If Not AppGlobals.dr.IsClosed Then AppGlobals.dr.Close()
                End If
                ' now select the first item.
                If dt.Rows(0)("ShowAll") = True And Me.cboSelect.Items.Count > 1 Then
                    Me.cboSelect.SelectedIndex = 0
                ElseIf Me.cboSelect.Items.Count = 1 Then
                    Me.cboSelect.SelectedIndex = 0
                End If
                ' set up the combo for multiple columns.
                Me.cboSelect.ColumnNum = NoOfCols
                ' now set the column widths. If a single column, then make the Column Width 
                ' equal the ComboBox Width.
                If NoOfCols = 1 Then
                    ' A single column is sized to the full combo width.
                    Me.cboSelect.ColumnWidth = CStr(Me.cboSelect.Width)
                Else
                    Me.cboSelect.ColumnWidth = CStr(dt.Rows(0)("ColWidths"))
                End If
                Me.cboSelect.Visible = Visible
            End If  ' if there are rows.
            ' close the datareader.
            If Not AppGlobals.dr.IsClosed Then AppGlobals.dr.Close()

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNSView FillSelectCombo", eErrorLevel.Medium, "", False)
        Finally
            If AppGlobals.dr IsNot Nothing AndAlso Not AppGlobals.dr.IsClosed Then AppGlobals.dr.Close()
        End Try  ' end of the try catch.
    End Sub

    ''' <summary>
    ''' Re-entrancy guard for FormatDNSGrid. A call that arrives while a load is already running is
    ''' dropped, not queued, so a selection change during a load does not start a second load.
    ''' </summary>
    Dim lStarted As Boolean = False
    Private Sub FormatDNSGrid()
        ' format the grid if the selection has changed.
        If Not lStarted Then
            lStarted = True
            SystemFunctions.Hourglass(True)
            Try
                ' we start with the summary grid.
                With Me.flexSummary
                    .Rows.Count = 0
                    .Cols.Count = 2
                    .Cols.Fixed = 1
                    .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .ExtendLastCol = True
                End With

                Dim cmd As New SqlClient.SqlCommand
                With cmd
                    .Connection = SystemGlobals.PMdb.cnn
                    .CommandText = "SP_DNS_ViewDNSSummary"
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@RecordID", Me.cboSelect.ID())
                End With
                Dim lRow As C1.Win.C1FlexGrid.Row
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dr.HasRows Then
                    Dim i As Integer
                    dr.Read()
                    ' Only the first row of the summary result is used. Each field becomes one
                    ' grid row, with its name in the fixed column and its value beside it. Five
                    ' fields give five rows.
                    For i = 0 To dr.FieldCount - 1
                        lRow = Me.flexSummary.Rows.Add
                        lRow(0) = dr.GetName(i)
                        lRow(1) = dr(i)
                    Next
                End If
                ' Closed before the next command runs on the same connection.
                If Not dr.IsClosed Then dr.Close()
                Me.flexSummary.AutoSizeCols()
                '
                ' now we get the actual records.
                cmd = New SqlClient.SqlCommand
                With cmd
                    .Connection = SystemGlobals.PMdb.cnn
                    .CommandText = "SP_FDS_GridFormatting"
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.AddWithValue("@GridName", Me.flexViewDNS.Name)
                End With
                With Me.flexViewDNS
                    Dim ds As DataSet = SystemFunctions.OpenDataSet(cmd)
                    .Redraw = False
                    ' The grid is emptied even when no formatting row exists, so the previous
                    ' record's rows never stay on screen.
                    .Rows.Count = 0
                    .Cols.Count = 0

                    ' the grid formatting gives the stored procedure that returns the records,
                    ' and the columns to hide.
                    If ds.Tables(0).Rows.Count > 0 Then
                        ' get the formatting.
                        Dim dRow As DataRow = ds.Tables(0).Rows(0)
                        Dim lName As String = CStr(dRow("SPName"))
                        Dim HideColumns As String = SystemFunctions.ConvString(dRow("HiddenCols"))
                        Dim DateSelectors() As String = SystemFunctions.ConvString(dRow("DateSelector")).Split(CChar(vbCr))

                        ' open the datareader.
                        AppGlobals.SQL = lName
                        cmd = New SqlClient.SqlCommand(AppGlobals.SQL, SystemGlobals.PMdb.cnn)
                        With cmd
                            .CommandType = CommandType.StoredProcedure
                            ' Asks the server for the procedure's parameter list, so SPName can
                            ' name any procedure. Only @RecordID is given a value.
                            SqlClient.SqlCommandBuilder.DeriveParameters(cmd)
                            Dim j As Integer
                            Dim s As String
                            For j = 0 To .Parameters.Count - 1
                                s = CStr(.Parameters.Item(j).ParameterName)
                                Select Case s
                                    Case Is = "@RecordID"
                                        ' these can be different for each view
                                        .Parameters.Item(j).Value = Me.cboSelect.ID()
                                End Select
                            Next
                            AppGlobals.dr = .ExecuteReader
                        End With

                        ' set up the grid columns from the datareader.
                        .Cols.Count = AppGlobals.dr.FieldCount + 1
                        .Cols.Fixed = 1
                        ' The single fixed row is the header that shows the captions.
                        .Rows.Count = 1
                        .Rows.Fixed = 1
                        ' set the first column as the row selector.
                        .Cols(0).Name = "RecordSelector"
                        .Cols(0).Width = 30
                        Dim NewColumn As C1.Win.C1FlexGrid.Column
                        ' go through and give all the columns a caption, name and mask.
                        Dim i As Integer
                        For i = 1 To AppGlobals.dr.FieldCount
                            .Cols(i).Name = AppGlobals.dr.GetName(i - 1)
                            .Cols(i).Caption = SystemGlobals.myCaptions.ReadDBCaption(AppGlobals.dr.GetName(i - 1))
                            NewColumn = .Cols(i)
                            NewColumn.DataType = AppGlobals.dr.GetFieldType(i - 1)
                            If AppGlobals.dr.GetFieldType(i - 1) Is GetType(DateTime) Then
                                NewColumn.Format = LocalizationFunctions.DateTimeFormat()
                            End If
                        Next
                        ' add the data in.
                        Dim NewRow As C1.Win.C1FlexGrid.Row
                        While AppGlobals.dr.Read()
                            NewRow = .Rows.Add()
                            ' The selector shows the grid row index, so the first data row reads
                            ' 1.
                            NewRow(0) = NewRow.Index
                            For i = 0 To AppGlobals.dr.FieldCount - 1
                                NewRow(i + 1) = AppGlobals.dr(i)
                            Next
                        End While
                        ' close the datareader.
                        If Not AppGlobals.dr.IsClosed Then AppGlobals.dr.Close()
                        ' if cols need to be hidden, then hide them.
                        If HideColumns.Length > 0 Then
                            ' HiddenCols is a ";"-separated list of grid column indexes. These
                            ' indexes count the selector column, so "1" hides the first field.
                            Dim sCols() As String = HideColumns.Split(CChar(";"))
                            For i = 0 To sCols.Length - 1
                                .Cols(CInt(sCols(i))).Visible = False
                            Next
                        End If
                        ' Starts at column 1 so the selector keeps its width of 30.
                        .AutoSizeCols(1, .Cols.Count - 1, 0)
                    End If
                    .Redraw = True
                End With

            Catch ex As Exception
                SystemGlobals.ErrLog.WriteToErrLog(ex, "frmDNSView FormatDNSGrid", eErrorLevel.Medium, "", False)

            Finally
                Me.flexViewDNS.Redraw = True
            End Try
            SystemFunctions.Hourglass(False)
            ' Reached even after a logged error, because the Try catches everything. The guard is
            ' therefore never left set.
            lStarted = False
        End If
    End Sub

    Private Sub cboSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelect.SelectedIndexChanged
        FormatDNSGrid()
    End Sub
#End Region


End Class
