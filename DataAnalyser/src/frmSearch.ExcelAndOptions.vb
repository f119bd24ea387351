' Exports the search results grid to a new Excel workbook, adding a chart built from two chosen
' grid columns when all three chart combos have a selection, and handles the results tab's display
' options. Excel is driven late-bound through CreateObject, so workbook calls are resolved at run
' time and failures fall into Catch blocks that log through WriteToErrLog and tell the user. The
' grouping, merging and freeze handlers all act on flexResults, and the grouping and chart code
' find their columns by matching combo text against the headings in grid row 0. Every
' Hourglass(True) needs a matching Hourglass(False), which the Finally block and CleanUpSearch
' supply.
Imports C1.Win.C1FlexGrid

Partial Public Class frmSearch
    Inherits System.Windows.Forms.Form

    Private Sub CreateExcelWorkbook()
        '  Creates an Excel Workbook from the data in flexResults and the graph chartResults

        Dim colSource As Integer
        Dim rowSource As Integer
        Dim xlCaptions As Integer
        Dim xlValues As Integer

        Dim xlSheet As Object

        Dim xlApp, xlWorkbook As Object

        Dim xlGraph As Object
        Dim xlRange As String

        Dim strFile As String

        'Create Excel
        Try
            ' A failure here means Excel could not be started, so the method exits before the
            ' hourglass is shown and there is nothing to restore.
            xlApp = CreateObject("Excel.Application")
        Catch ex As Exception
            MsgBox("Unable to create Excel workbook! Please check that Excel is installed on your system.", MsgBoxStyle.Critical, MyApp)
            WriteToErrLog(ex, "frmSearch CreateExcelWorkbook 1")
            Exit Sub
        End Try

        Try
            Call Hourglass(True)

            'Create a new workbook
            xlWorkbook = xlApp.Workbooks.Add

            ' The new sheet goes after the last existing one; the default sheets are deleted later
            ' by the Sheet* filter, which leaves Results as the first sheet for Sheets(1).Select.
            xlSheet = xlWorkbook.Worksheets.Add(, xlWorkbook.Sheets(xlWorkbook.Sheets.Count))
            'Give the current worksheet a name
            xlSheet.Name = "Results"
            xlSheet.Activate()

            'Put the column headings into the first row
            For colSource = 1 To Me.flexResults.Cols.Count
                ' Excel cells are 1-based and grid columns 0-based, hence colSource - 1; sheet
                ' cell (1,3) takes the caption of grid column 2.
                xlSheet.Cells(1, colSource).Value = Me.flexResults.Cols(colSource - 1).Caption
            Next

            xlSheet.Range("A1", GetExcelColName(Me.flexResults.Cols.Count) & "1").Font.Bold = True

            'Put the data in the flexResults grid (flxData) onto the worksheet starting from A2
            For rowSource = 2 To Me.flexResults.Rows.Count
                For colSource = 1 To Me.flexResults.Cols.Count
                    ' Grid row 0 holds the headings already written from the captions, so data
                    ' starts at grid row 1, which lands on sheet row 2; a 10-row grid fills sheet
                    ' rows 2 to 10.
                    xlSheet.Cells(rowSource, colSource).Value = Me.flexResults.GetData(rowSource - 1, colSource - 1)
                Next
            Next

            xlSheet.Cells.Font.Name = "Verdana"
            'Autofit the contents of the sheet
            xlSheet.Columns("A:" & GetExcelColName(Me.flexResults.Cols.Count)).EntireColumn.AutoFit()

            'Put the graph on the worksheet, if appropriate
            If cboChartCaptions.SelectedIndex <> -1 AndAlso cboChartValues.SelectedIndex <> -1 AndAlso cboChartType.SelectedIndex <> -1 Then
                'Find the index for the chart captions and values (these correspond to columns in the flexGrid)
                For colSource = 0 To Me.flexResults.Cols.Count - 1
                    ' If no heading matches, the index keeps its default of 0; on duplicate
                    ' headings the last match wins.
                    If Me.flexResults.GetData(0, colSource) = Me.cboChartCaptions.Text Then
                        xlCaptions = colSource
                    End If
                    If Me.flexResults.GetData(0, colSource) = Me.cboChartValues.Text Then
                        xlValues = colSource
                    End If
                Next
                'Set the data range for the chart
                xlRange = GetExcelColName(xlCaptions + 1) & "1:" & GetExcelColName(xlCaptions + 1) & Me.flexResults.Rows.Count & "," & GetExcelColName(xlValues + 1) & "1:" & GetExcelColName(xlValues + 1) & Me.flexResults.Rows.Count

                ' The chart is added after the Results sheet and takes its data from that sheet.
                xlGraph = xlWorkbook.Charts.Add(, xlSheet)
                'Set the chart type
                Select Case Me.cboChartType.SelectedIndex
                    Case 0 'line
                        xlGraph.ChartType = 65
                        xlGraph.HasLegend = False
                    Case 1 'pie
                        xlGraph.ChartType = 5
                        xlGraph.HasLegend = True
                        xlGraph.Legend.Position = -4131
                    Case 2 'bar
                        xlGraph.ChartType = 51
                        xlGraph.HasLegend = False
                    Case 3 'area
                        xlGraph.ChartType = 1
                        xlGraph.HasLegend = False
                    Case 4 'radar
                        xlGraph.ChartType = -4151
                        xlGraph.HasLegend = False
                End Select
                'Set the source data range
                xlGraph.SetSourceData(Source:=xlSheet.Range(xlRange), PlotBy:=2)
                'Give the sheet a name
                xlGraph.Location(Where:=1, Name:="Chart")
            End If

            ' Stops Excel from asking the user to confirm each sheet deletion.
            xlApp.DisplayAlerts = False
            'Remove any unwanted worksheets from the final workbook
            For Each xlSheet In xlWorkbook.Worksheets
                ' The Results sheet and the chart sheet do not match the pattern, so only the
                ' workbook's default sheets are removed.
                If xlSheet.Name Like "Sheet*" Then
                    xlSheet.Delete()
                End If
            Next

            xlApp.DisplayAlerts = True

            'Make the worksheet active
            xlWorkbook.Sheets(1).Select()
            'Let the user save it
            strFile = xlApp.GetSaveAsFilename("CropWalker DMS Export", "Excel file,*.xls", 1, "Save workbook", "Save it!")
            ' GetSaveAsFilename returns False on cancel, which becomes the text "False"; the
            ' upper-case test catches it, so a cancel skips saving but leaves the workbook open.
            If Not UCase(strFile) Like "FALSE*" Then
                xlWorkbook.Sheets(1).Select()
                xlWorkbook.SaveAs(strFile)
            End If

            ' The workbook is shown whether or not it was saved, so the user can still work with
            ' it.
            xlApp.Visible = True

        Catch ex As Exception
            WriteToErrLog(ex, "frmSearch CreateExcelWorkbook 2")
            MsgBox("Unable to complete the Excel workbook.", MsgBoxStyle.Critical, MyApp)
            ' Errors are swallowed here because xlApp may no longer respond; this only tries to
            ' hand Excel back with alerts on and visible.
            Try
                xlApp.DisplayAlerts = True
                xlApp.Visible = True
            Catch
            End Try
        Finally
            ' Runs on every path through the second Try, so the hourglass shown at its start is
            ' always cleared.
            Call Hourglass(False)
        End Try

    End Sub

    Private Sub chkFreeze_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFreeze.CheckedChanged
        ' Freezing locks both the data source choice and the column order.
        If chkFreeze.Checked = True Then
            Me.cboSource.Enabled = False
            Me.flexResults.AllowDragging = AllowDraggingEnum.None
        Else
            Me.cboSource.Enabled = True
            Me.flexResults.AllowDragging = AllowDraggingEnum.Columns
        End If
    End Sub

    Private Sub MergeCells(Optional ByVal blnAllow As Boolean = True)
        Dim iCol As Integer

        With Me.flexResults
            ' An empty grid is left unchanged.
            If .Rows.Count > 0 Then
                If blnAllow Then
                    ' The grid-level mode and each column's flag are set together, since both are
                    ' needed for cells to merge.
                    .AllowMerging = AllowMergingEnum.RestrictAll
                Else
                    .AllowMerging = AllowMergingEnum.None
                End If
                For iCol = 0 To .Cols.Count - 1
                    .Cols(iCol).AllowMerging = blnAllow
                Next
            End If
        End With

    End Sub

    Private Sub chkMerge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMerge.CheckedChanged
        MergeCells(Me.chkMerge.Checked)
    End Sub

    Private Sub chkGroupData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGroupData.CheckedChanged
        Me.grpGroupData.Visible = Me.chkGroupData.Checked

        If Not Me.chkGroupData.Checked Then
            ' Unchecking removes any subtotal rows added by btnGroupGrid_Click.
            Me.flexResults.Subtotal(AggregateEnum.Clear)
        End If

    End Sub


    Private Sub btnGroupGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupGrid.Click
        Dim iSum As Integer
        Dim iGroup As Integer
        Dim iCol As Integer

        Try
            With Me.flexResults
                'Set Flex to be Grouped when required
                .Redraw = False
                .Tree.Column = 0

                .Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.Lines Or C1.Win.C1FlexGrid.TreeStyleFlags.Symbols

                'Subtotal the results using the tree
                .Subtotal(AggregateEnum.Clear)
                .SubtotalPosition = SubtotalPositionEnum.AboveData

                For iCol = 0 To .Cols.Count - 1
                    ' Same heading match as the chart code: an unmatched field leaves index 0.
                    If Me.flexResults.GetData(0, iCol) = Me.cboGroupField.Text Then
                        iSum = iCol
                    End If
                    If Me.flexResults.GetData(0, iCol) = Me.cboGroupChange.Text Then
                        iGroup = iCol
                    End If
                Next

                'Subtotal the resuls as required
                Select Case Me.cboGroupType.SelectedIndex
                    Case 0 'average
                        ' Each case groups on column iGroup at tree level 0 and aggregates column
                        ' iSum with caption format "{0}"; an index outside 0 to 5 leaves the grid
                        ' ungrouped after the clear above.
                        .Subtotal(AggregateEnum.Average, 0, iGroup, iSum, "{0}")

                    Case 1 'count
                        .Subtotal(AggregateEnum.Count, 0, iGroup, iSum, "{0}")

                    Case 2 'maximum
                        .Subtotal(AggregateEnum.Max, 0, iGroup, iSum, "{0}")

                    Case 3 'minimum
                        .Subtotal(AggregateEnum.Min, 0, iGroup, iSum, "{0}")

                    Case 4 'percent
                        .Subtotal(AggregateEnum.Percent, 0, iGroup, iSum, "{0}")

                    Case 5 'sum
                        .Subtotal(AggregateEnum.Sum, 0, iGroup, iSum, "{0}")
                End Select

                ' Starts at 1 to skip the heading row; only subtotal node rows are collapsed or
                ' expanded.
                For iCol = 1 To .Rows.Count - 1
                    If .Rows(iCol).IsNode Then
                        .Rows(iCol).Node.Collapsed = Me.chkCollapseSummary.Checked
                    End If
                Next

                .AutoSizeCol(0)
            End With
        Catch ex As Exception
            WriteToErrLog(ex, "frmSearch btnGroupGrid_ClickEvent")
        Finally
            Me.flexResults.Redraw = True
            ' The results tab is shown whether grouping succeeded or failed.
            Me.tabSearch.SelectedTab = Me.tpgResults
        End Try
    End Sub

    Private Sub cboSource_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSource.SelectedIndexChanged
        If (Me.cboSource.SelectedIndex <> -1) Then
            ' SelectedItem is read late-bound for its ID, and the dictionary is rebuilt for the
            ' newly chosen source.
            iSource = Me.cboSource.SelectedItem.ID

            BuildDictionary()
        Else
            ' With no selection, the source ID falls back to 0.
            iSource = 0
        End If
    End Sub

    Private Sub flexResults_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flexResults.KeyUp
        ' Row > 0 keeps the heading row 0 from being deleted and also rules out having no current
        ' row.
        If ((e.KeyCode = Keys.Delete) And (Me.flexResults.Row > 0)) Then
            Me.flexResults.RemoveItem(Me.flexResults.Row)
        End If
    End Sub

    Private Sub CleanUpSearch()
        ' Errors are ignored so that each reset step still runs, even when an earlier one fails.
        On Error Resume Next

        Me.flexResults.Redraw = True
        Me.tabSearch.SelectedTab = Me.tpgResults
        Me.chartResults.Reset()

        tbtnGetData.Enabled = True

        Call Hourglass(False)

    End Sub

    Private Sub txtTimeout_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeout.TextChanged
        If IsNumeric(Me.txtTimeout.Text) Then
            ' Only numeric text is stored; while the box holds non-numeric text the previous
            ' timeout setting stays.
            mySettings.Item("CommandTimeout") = Me.txtTimeout.Text
        End If
    End Sub

    Private Sub cboChartType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboChartType.SelectedIndexChanged
        ' Indexes 0 and 1 both map to 0 and higher ones shift down by one (3 becomes 2); -1 passes
        ' through unchanged.
        If Me.cboChartType.SelectedIndex > 0 Then
            Me.cboChartType2.SelectedIndex = Me.cboChartType.SelectedIndex - 1
        Else
            Me.cboChartType2.SelectedIndex = Me.cboChartType.SelectedIndex
        End If
    End Sub

End Class
