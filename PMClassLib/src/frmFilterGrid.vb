''' <summary>
''' Shows a read-only copy of another grid so the user can search it and jump to a row. The caller
''' assigns _flexFilter, then Load formats the local grid and CopyData copies the source's display
''' text, fixed-row count and column visibility before dropping hidden columns. Each change to
''' txtSearch runs SearchData, which hides rows with no matching cell. Double-clicking a data row
''' moves the source grid to the same row index and closes the form.
''' </summary>
Public Class frmFilterGrid

    ''' <summary>
    ''' Source grid to copy from; it must be set before the form loads, because Load reads it at
    ''' once.
    ''' </summary>
    Public _flexFilter As C1.Win.C1FlexGrid.C1FlexGrid

    Private Sub frmFilterGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '----------------------------------------------------------------
        ' frmFilterGrid form load
        '----------------------------------------------------------------
        GridFunctions.FormatGrid(flex, False, False, False)
        flex.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        CopyData()
    End Sub
    Private Sub CopyData()
        '----------------------------------------------------------------
        ' copy data from filter grid to LocalFilterGrid
        '----------------------------------------------------------------
        Try
            With flex
                .Cols.Count = _flexFilter.Cols.Count
                For Each rowCopy As C1.Win.C1FlexGrid.Row In _flexFilter.Rows
                    Dim rowPaste As C1.Win.C1FlexGrid.Row = .Rows.Add
                    For c As Integer = 0 To .Cols.Count - 1
                        ' GetDataDisplay copies the formatted text rather than raw values, so the
                        ' search matches what the user saw in the source grid.
                        rowPaste(c) = _flexFilter.GetDataDisplay(rowCopy.Index, c)
                    Next
                    'Hide comment nodes
                    If rowCopy.IsNode AndAlso rowCopy.Style IsNot Nothing Then
                        ' Subtotal node rows get UserData "HIDE", which makes SearchData skip them
                        ' so a search never shows them again.
                        If rowCopy.Style.Name.StartsWith("Subtotal") Then
                            rowPaste.UserData = "HIDE"
                            rowPaste.Visible = False
                        End If
                    End If
                Next
                ' Set after the rows are added, so the first copied rows become the header rows.
                .Rows.Fixed = _flexFilter.Rows.Fixed

                ' When the source allows editing, its last row is left out of the copy; the Count
                ' check keeps at least one row.
                If _flexFilter.AllowEditing Then
                    If .Rows.Count > 1 Then
                        'delete last row
                        .Rows.Remove(.Rows.Count - 1)
                    End If
                End If

                For Each colCopy As C1.Win.C1FlexGrid.Column In _flexFilter.Cols
                    .Cols(colCopy.Index).Visible = colCopy.Visible
                    .Cols(colCopy.Index).DataType = colCopy.DataType
                    ' Columns named Fixed or Select are hidden whatever their visibility in the
                    ' source.
                    Select Case SystemFunctions.ConvString(_flexFilter.Cols(colCopy.Index).Name)
                        Case "Fixed", "Select"
                            .Cols(colCopy.Index).Visible = False
                    End Select
                Next

ExitColLoop:
                ' Removing a column while For Each runs would break the enumeration, so each
                ' removal jumps back to the label and restarts the scan. The loop ends when a full
                ' pass finds no hidden column. Column indexes then no longer match the source, but
                ' row indexes still do.
                For Each col As C1.Win.C1FlexGrid.Column In .Cols
                    If col.Visible = False Then
                        .Cols.Remove(col)
                        GoTo ExitColLoop
                    End If
                Next
                .AutoSizeCols()
            End With
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFilterGrid.CopyData", eErrorLevel.Low, "", False)
        End Try
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        '----------------------------------------------------------------
        ' close form
        '----------------------------------------------------------------
        Me.Close()
    End Sub
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '----------------------------------------------------------------
        ' search data
        '----------------------------------------------------------------
        SearchData()
    End Sub

    Private Sub SearchData()
        '----------------------------------------------------------------
        ' search data in grid
        '----------------------------------------------------------------
        Try
            Dim searchTxt As String
            Dim r As Integer
            Dim c As Integer
            Try
                searchTxt = txtSearch.Text.Trim.ToUpper
                With flex
                    ' Redraw stays off while rows are toggled; the outer Finally turns it back on
                    ' even after an error.
                    .Redraw = False
                    If .Rows.Count > 1 Then
                        ' Scanning starts at row 1, so row 0 is never hidden.
                        For r = 1 To .Rows.Count - 1
                            If .Rows(r).UserData = "HIDE" Then Continue For
                            ' An empty search shows every row except those marked HIDE.
                            If searchTxt = "" Then
                                .Rows(r).Visible = True
                            Else
                                If .Cols.Count > 0 Then
                                    ' The row is hidden first and shown again on the first
                                    ' matching cell. Both sides are upper-cased, so "abc" matches
                                    ' the cell "xABCy".
                                    .Rows(r).Visible = False
                                    For c = 0 To .Cols.Count - 1
                                        If .GetData(r, c) IsNot Nothing AndAlso .GetData(r, c).ToString.ToUpper.Contains(searchTxt) Then
                                            .Rows(r).Visible = True
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End With
            Catch ex As Exception
                SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFilterGrid.SearchData", eErrorLevel.Low, "", False)
            End Try
        Finally
            flex.Redraw = True
        End Try

    End Sub

    ''' <summary>
    ''' Selecting all the text makes new typing replace the previous search.
    ''' </summary>
    Private Sub txtSearch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.GotFocus
        '----------------------------------------------------------------
        ' get focus in text box txtSearch
        '----------------------------------------------------------------
        txtSearch.SelectAll()
    End Sub

    ''' <summary>
    ''' Every keystroke filters the grid again.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        '----------------------------------------------------------------
        ' search data
        '----------------------------------------------------------------
        SearchData()
    End Sub

    Private Sub flex_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flex.DoubleClick
        '----------------------------------------------------------------
        ' select one row
        '----------------------------------------------------------------
        With flex
            If .Row >= .Rows.Fixed Then ' any data row, the first included
                ' CopyData adds one row per source row in the same order and may remove only the
                ' last one, so this index points to the same row in the source. Setting TopRow
                ' scrolls that row to the top.
                _flexFilter.Row = .Row
                _flexFilter.TopRow = .Row
                Me.Close()
            End If
        End With
    End Sub

End Class
