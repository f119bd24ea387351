' A search form that lets the user pick a data source, lists that source's dictionary fields in
' the flexSelect grid, and sets per-field criteria, select flags, totals and sort order there.
' Load fills the source, chart, grouping and print-mode combos, the timeout box and an empty sort
' table. BuildDictionary reloads flexSelect for the source in iSource and sets sFrom. Its hidden
' columns (field name, data type, list type, dropdown SQL) drive BeforeEdit's choice of editor for
' each cell. AfterEdit, KeyUp, CellButtonClick and ClearSelection then maintain those criteria and
' sort cells.
Imports RentaRio
Imports C1.Win.C1FlexGrid

Partial Public Class frmSearch
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Setup runs in a fixed order inside one Try, so any exception is logged and every later step
    ''' is skipped, leaving the remaining combos, the sort table or the print modes unfilled.
    ''' </summary>
    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Call InitialiseClass()

            FormatGrid(flexSelect, True, False, True)
            FormatGrid(flexResults, False, False, True)

            Call FillSourceCombo()

            ' Preselect only when sources were found, because setting SelectedIndex to 0 on an
            ' empty combo throws.
            If cboSource.Items.Count > 0 Then cboSource.SelectedIndex = 0

            With cboChartType
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("EA_BarCha"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("EA_BarChb"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("EA_BarChc"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("EA_BarChg"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("EA_BarChh"), "", "", "", 0))
            End With

            ' The second chart combo omits the EA_BarChb caption, so the same index names
            ' different chart types in the two combos.
            With cboChartType2
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("EA_BarCha"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("EA_BarChc"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("EA_BarChg"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("EA_BarChh"), "", "", "", 0))
            End With
            ' Index 2 is the EA_BarChc entry; only the first chart combo gets a default, the
            ' second stays unselected.
            cboChartType.SelectedIndex = 2

            'Set up group type combo
            With cboGroupType
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("BG_01"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("BG_02"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("BG_03"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("BG_04"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("BG_05"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("BG_06"), "", "", "", 0))
                ' Index 5 is the sixth entry, BG_06.
                .SelectedIndex = 5
            End With

            ' With no stored setting the box shows 100; a stored value is copied as is, with no
            ' numeric check.
            If mySettings("CommandTimeout") = Nothing Then
                txtTimeout.Text = 100
            Else
                txtTimeout.Text = mySettings("CommandTimeout")
            End If

            'Set up empty chart
            chartResults.Reset()
            Call FillLoadSearchCombo()

            'Init sort table
            dtSort = New DataTable("SortFields")
            ' One row per sorted field: the field name, its sort type text and its integer
            ' position in the sort.
            With dtSort
                .Columns.Add("FieldName", GetType(System.String))
                .Columns.Add("SortType", GetType(System.String))
                .Columns.Add("SortOrder", GetType(System.Int32))
            End With

            With cboPrintMode
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("PM_01"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("PM_02"), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption("PM_03"), "", "", "", 0))
                ' Print mode defaults to the first entry, PM_01.
                .SelectedIndex = 0
            End With

        Catch ex As Exception
            WriteToErrLog(ex, "DataAnalyser frmSearch Form_Load")
        End Try
    End Sub

#Region " Form Controls "

#Region " cboSource "

    ''' <summary>
    ''' Fills the combo only once: a repeat call exits when items exist, so sources are never
    ''' duplicated. Rows come in PositionInList order; each shows the caption looked up by
    ''' CaptionName and keeps DictionarySourceID as its item value.
    ''' </summary>
    Private Sub FillSourceCombo()
        'Fill the source combo with list of sources that have a record in the dictionary
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim cmd As SqlClient.SqlCommand
        Dim itm As FlatComboBoxItem

        If cboSource.Items.Count > 0 Then Exit Sub

        Try
            SQL = "SELECT * FROM APP_DictionarySource ORDER BY PositionInList"
            ' Uses the shared connection cnn; if it is not open, ExecuteReader throws and the
            ' error is only logged, leaving the combo empty.
            cmd = New SqlClient.SqlCommand(SQL, cnn)

            reader = cmd.ExecuteReader()
            With cboSource
                ' With no rows the combo stays empty and Load then skips the preselection.
                If reader.HasRows Then
                    While reader.Read
                        itm = New FlatComboBoxItem(myDBCaptions.ReadCaption(CStr(reader.Item("CaptionName"))), "", "", "", reader.Item("DictionarySourceID"))
                        .Items.Add(itm)
                    End While
                End If
            End With
            reader.Close()

        Catch odbcex As System.Data.SqlClient.SqlException
            WriteToErrLog(odbcex, "frmSearch FillSourceCombo SqlException")
        Catch ex As Exception
            WriteToErrLog(ex, "frmSearch FillSourceCombo")
        Finally
            If reader IsNot Nothing Then
                If Not reader.IsClosed Then reader.Close()
            End If
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds flexSelect from scratch for the source in iSource, taking only dictionary items
    ''' with Show = 1 in PositionInList order: one header row plus one row per item across 11
    ''' columns. The Finally block closes the reader and restores Redraw and the hourglass even when
    ''' the query fails.
    ''' </summary>
    Private Sub BuildDictionary()
        'Build the contents of the flexgrid using the current selected dictionary

        Dim cmd As SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim strli As String
        Dim MajorStyle As CellStyle

        Call Hourglass(True)
        Try
            SQL = "SELECT APP_DictionaryItems.*, APP_DictionarySource.FunctionName " & _
                "FROM APP_DictionaryItems " & _
                "INNER JOIN APP_DictionarySource ON APP_DictionaryItems.SourceID = APP_DictionarySource.DictionarySourceID " & _
                "WHERE (APP_DictionarySource.DictionarySourceID = " & iSource & ") AND (Show = 1) " & _
                "ORDER BY APP_DictionaryItems.PositionInList"

            cmd = New SqlClient.SqlCommand(SQL, cnn)
            reader = cmd.ExecuteReader()

            With flexSelect
                .Redraw = False
                ' Clearing all rows also removes the old header, so it is added again below and
                ' then marked as the fixed row.
                .Rows.Count = 0

                .Cols.Count = 11
                ' Tab-separated header, one entry per column 0 to 10: caption, select flag, field
                ' name, search-when, search-for, data type, list type, dropdown SQL, totals, sort
                ' type and sort order.
                strli = myCaptions.ReadCaption("ES_02") & vbTab & "Select1" & vbTab & "QueryField" & vbTab & myCaptions.ReadCaption("ES_04") & vbTab & myCaptions.ReadCaption("ES_05") & vbTab & _
                    "DataType" & vbTab & "ListType" & vbTab & "SQL" & vbTab & myCaptions.ReadCaption("ES_08") & vbTab & myCaptions.ReadCaption("ES_57") & vbTab & myCaptions.ReadCaption("ES_58")

                .AddItem(strli)
                .Rows.Fixed = 1

                'Loop through recordset reading values into the grid
                While reader.Read()
                    'set from statement for search/popdata depending on dictionarysource
                    sFrom = "FROM " & reader.Item("FunctionName") & "(" & gUserID & ") Search"

                    ' Columns 3 and 4 start empty and columns 8 to 10 are not written at all.
                    ' sFrom is rewritten per row from the source's function name; with no rows it
                    ' keeps its previous value.
                    strli = myDBCaptions.ReadCaption(CStr(reader.Item("FieldName")), True) & vbTab & _
                                CStr(0) & vbTab & reader.Item("FieldName") & vbTab & vbTab & vbTab & reader.Item("DataType") & vbTab & reader.Item("DropDownType") & vbTab & reader.Item("DropDownSQL")
                    .AddItem(strli)

                    ' Only the caption cell in column 0 gets the MajorRow style, not the whole
                    ' row.
                    If reader.Item("Major") = True Then
                        MajorStyle = flexSelect.Styles("MajorRow")
                        .SetCellStyle(.Rows.Count - 1, 0, MajorStyle)
                    End If
                End While

                .Cols(2).Visible = False 'hide the field name
                .Cols(5).Visible = False 'hide the datatype
                .Cols(6).Visible = False 'hide the combotype
                .Cols(7).Visible = False 'hide the dropdown SQL
                .Cols.Fixed = 1

                ' A Boolean column shows as a check box, so the 0 written into each row appears
                ' unchecked; the caption replaces the placeholder header text.
                .Cols(1).DataType = GetType(System.Boolean)
                .Cols(1).Caption = myCaptions.ReadCaption("ES_03")

                .Cols(9).ComboList = myCaptions.ReadCaption("SO_01") & "|" & myCaptions.ReadCaption("SO_02")

                ' Caps auto-sizing at half the grid width, e.g. an 800-pixel grid allows no column
                ' wider than 400; AutoSizeCols then adds 2 pixels of padding.
                .Cols.MaxSize = .Width / 2
                .Row = 0 : .TopRow = 0
                .AutoSizeCols(0, .Cols.Count - 1, 2)
            End With

        Catch odbcex As SqlClient.SqlException
            WriteToErrLog(odbcex, "frmSearch BuildDictionary SqlException")
        Catch formatex As System.FormatException
            WriteToErrLog(formatex, "frmSearch BuildDictionary FormatException")
        Catch ex As Exception
            WriteToErrLog(ex, "frmSearch BuildDictionary")
        Finally
            If reader IsNot Nothing Then
                If Not reader.IsClosed Then reader.Close()
            End If
            flexSelect.Redraw = True
            Call Hourglass(False)
        End Try

    End Sub

#Region " flexSelect "


    ''' <summary>
    ''' Chooses the editor for the cell about to be edited from the row's data type in hidden column
    ''' 5 and the column being edited: operator lists in column 3, value lists, masks or a button in
    ''' column 4, and aggregate lists in column 8.
    ''' </summary>
    Private Sub flexSelect_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexSelect.BeforeEdit
        'Set up dropdown list depending on the field type and cell row and column

        Dim fieldtype As Integer
        Dim strli As String

        With Me.flexSelect
            'Check if the user is on the row zero column name display row
            If .Row = 0 Then Exit Sub

            'Check if freeze search check is on and they are tring to change the cells to be just displayed
            If e.Col = 1 AndAlso Me.chkFreeze.Checked = True Then
                ' With freeze on, the select flag cannot be changed; the edit is cancelled and the
                ' cursor moves to column 2.
                MsgBox(myCaptions.ReadCaption("MC_11"), MsgBoxStyle.Information, MyApp)
                e.Cancel = True
                .Col = 2
                Exit Sub
            End If

            Call Hourglass(True)
            ' Clear settings left by the previously edited cell before choosing new ones.
            .ComboList = ""
            .EditMask = ""

            fieldtype = .GetData(.Row, 5) 'set up fields depending on field datatype
            ' Aggregate choices offered in the totals column, only for rows whose select flag in
            ' column 1 is ticked.
            strli = "Count|Sum|Avg|Min|Max"
            Select Case fieldtype
                Case 10, 12
                    'set up combo lists on grouping fields
                    Select Case .Col
                        Case 3  'If column is the searchwhen column
                            ' The OR form is offered only when the row has dropdown SQL in column
                            ' 7 to build a multi-select from.
                            If .GetData(.Row, 7) <> "" Then
                                .ComboList = "=|Like|= {..OR..}|Is Null|Is Not Null"
                            Else
                                .ComboList = "=|Like|Is Null|Is Not Null"
                            End If
                        Case 4  'if the column is the searchfor column call get combo function
                            ' Only list type 1 gets a list: the OR operator gives a "..." button
                            ' that raises CellButtonClick, any other operator a dropdown filled by
                            ' running the row's SQL. Other list types allow free typing.
                            If .GetData(.Row, 6) <> "" Then
                                If .GetData(.Row, 6) = 1 Then
                                    If .GetData(.Row, 3) = "= {..OR..}" Then
                                        .ComboList = "..."
                                    Else
                                        .ComboList = GetComboList(.GetData(.Row, 7))
                                    End If
                                End If
                            End If
                    End Select
                Case 1
                    'set up dropdown for groupby and showtot fields
                    Select Case .Col
                        Case 3 'searchwhen
                            .ComboList = "="
                        Case 4 'searchfor
                            ' The leading empty entry lets the user choose a blank value.
                            .ComboList = "|Yes|No"
                    End Select
                Case 3, 5, 6   'if data is of text type force value to be equal
                    Select Case .Col
                        Case 3  'If column is the searchwhen column
                            .ComboList = "<|>|<=|>=|="
                        Case 4  'if the column is the searchfor column
                        Case 8  'if dataelement is showtot column
                            If .GetData(.Row, 1) = True Then
                                .ComboList = strli
                            End If
                    End Select
                Case 8 'date searchwhen
                    Select Case .Col
                        Case 3  'If column is the searchwhen column
                            .ComboList = "<|>|<=|>=|=|Between"
                        Case 4  'if the column is the searchfor column
                            If .GetData(.Row, 3) = "Between" Then
                                ' Between takes two dates in one cell, two date masks joined by a
                                ' literal AND.
                                .EditMask = DateMask() & " \AND " & DateMask()
                            Else
                                .EditMask = DateMask()
                            End If
                        Case 8
                            If .GetData(.Row, 1) = True Then
                                .ComboList = strli
                            End If
                    End Select
                Case Else
                    Select Case .Col
                        Case 3  'If column is the searchwhen column
                            .ComboList = "<|>|<=|>=|=|Like"
                    End Select
            End Select
            ' A totals cell with no list, because the flag is unticked or the type has no
            ' aggregates, cannot be edited at all.
            If .Col = 8 AndAlso .ComboList = "" Then
                e.Cancel = True
            End If
            Call Hourglass(False)
        End With
    End Sub

    ''' <summary>
    ''' Runs DropDownSQL on cnn and joins column 0 of every row, each prefixed with "|", so the list
    ''' begins with an empty entry: rows A and B give "|A|B". No rows or any error give "", which
    ''' leaves the cell free to type in.
    ''' </summary>
    Private Function GetComboList(ByVal DropDownSQL As String) As String
        'Description: Get the description for the dropdown combo in the searchfor column using SQL state in 
        'Inputs: DropDownSQL - SQL statement with list to give
        'Outputs: List of items with "|" delimeters to put in the column combolist

        Dim strList As String
        Dim drData As SqlClient.SqlDataReader = Nothing
        Dim cmdData As SqlClient.SqlCommand

        strList = ""
        Try
            Call Hourglass(True)
            cmdData = New SqlClient.SqlCommand(DropDownSQL, cnn)
            drData = cmdData.ExecuteReader

            While drData.Read()
                strList &= "|" & drData.Item(0)
            End While

        Catch ex As Exception
            WriteToErrLog(ex, "frmSearch GetComboList")
        Finally
            If drData IsNot Nothing Then
                If Not drData.IsClosed Then drData.Close()
            End If
            Call Hourglass(False)
        End Try

        Return strList
    End Function

    ''' <summary>
    ''' Autosizes the edited column. After a sort type edit in column 9 the row gets the next sort
    ''' number in column 10, one above the largest numeric entry there, e.g. existing 1 and 3 give 4
    ''' and none gives 1. The row's own old number counts too, so it moves to the end; gaps are
    ''' never closed.
    ''' </summary>
    Private Sub flexSelect_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexSelect.AfterEdit

        Dim row, maxsort As Integer
        Dim rowitem As C1.Win.C1FlexGrid.Row

        With Me.flexSelect
            .AutoSizeCol(.Col, 2)
            'If they select a different sort selection (desc/asc) move the sort no to the end of the list
            Select Case e.Col
                Case 9
                    maxsort = 0
                    For row = 1 To .Rows.Count - 1
                        rowitem = .Rows(row)
                        If IsNumeric(rowitem(10)) Then
                            If rowitem(10) > maxsort Then maxsort = rowitem(10)
                        End If
                    Next
                    .SetData(e.Row, 10, maxsort + 1)
            End Select
        End With
    End Sub

#Region " Combo Lists "


    ''' <summary>
    ''' Delete unticks the select flag in column 1 and empties any other cell; clearing a sort type
    ''' also clears its sort number, without renumbering the remaining rows.
    ''' </summary>
    Private Sub flexSelect_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flexSelect.KeyUp
        'Set delete combos to empty

        With Me.flexSelect
            If e.KeyCode = Keys.Delete Then
                Select Case .Col
                    Case 1
                        .SetData(.Row, .Col, 0, True)
                    Case Else
                        .SetData(.Row, .Col, Nothing, True)
                        If .Col = 9 Then
                            .SetData(.Row, .Col + 1, Nothing, True)
                        End If
                End Select
            End If
        End With

    End Sub


#End Region

    ''' <summary>
    ''' Resets the select flag, operator, value and totals cells of every data row, but leaves sort
    ''' type and sort number in columns 9 and 10. It then zeroes SearchID, empties the save name and
    ''' ticks radSaveNew.
    ''' </summary>
    Private Sub ClearSelection()
        'Set style grid to empty

        Dim row As Integer

        With Me.flexSelect
            ' A grid holding only the header row has nothing to clear.
            If .Rows.Count > 1 Then
                For row = 1 To .Rows.Count - 1
                    .SetData(row, 1, 0, True) 'clear selected/grouped flag
                    .SetData(row, 3, Nothing, True)
                    .SetData(row, 4, Nothing, True)
                    .SetData(row, 8, Nothing, True)
                Next
            End If
            .TopRow = 0
        End With

        SearchID = 0
        txtSaveName.Text = ""
        radSaveNew.Checked = True
    End Sub

#Region " Multiselect "

    ''' <summary>
    ''' For the search-for column, passes the row's dropdown SQL and current value to gMultiSelect
    ''' and writes whatever ShowSelect returns back into the cell. The button only appears after
    ''' BeforeEdit set the "..." list for the OR operator.
    ''' </summary>
    Private Sub flexSelect_CellButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexSelect.CellButtonClick
        'Popup multiselect form 

        With Me.flexSelect
            Select Case .Col
                Case 4 'If column is the searchfor column
                    gMultiSelect.SelectSQL = .GetData(e.Row, 7)
                    gMultiSelect.SelectList = .GetData(e.Row, e.Col)
                    .SetData(e.Row, e.Col, gMultiSelect.ShowSelect)
                    .AutoSizeCol(e.Col)
            End Select
        End With
    End Sub

#End Region

#End Region

#End Region

End Class
