' FillGrid runs the query in GridSQL on the shared connection cnn and loads the results into
' flexResults. RefreshChart then reads that grid back into chartResults. In the grid, row 0 is the
' fixed row that holds the column captions, and data rows start at 1. RefreshChart finds its
' columns by matching row 0 against the chart combo texts and skips node rows. FillGrid therefore
' has to run first, and it leaves the chart combos preselected for RefreshChart. The chkFreeze
' check box decides whether a new result replaces the grid or is appended beneath the earlier one.
#Region " Imports "

Imports RentaRio

Imports System.Data
Imports System.Data.SqlClient

#End Region

Partial Public Class frmSearch
	Inherits System.Windows.Forms.Form

#Region " frmSearch Declarations "

#End Region

#Region " frmSearch Private "

    ''' <summary>
    ''' Opens the connection if needed and runs the query. Unless frozen, it rebuilds the columns
    ''' first, then appends each record as one row and sets the captions. After that it merges,
    ''' autosizes and resets the chart combos. The Finally block closes the reader and calls
    ''' CleanUpSearch on every path, including after an error.
    ''' </summary>
    Private Sub FillGrid()

        Dim rdr As SqlDataReader = Nothing

        Try

            ' The connection is opened only when it is Closed, and it is not closed here, so later
            ' calls reuse it.
            If cnn.State = ConnectionState.Closed Then
                cnn.Open()
            End If

            Dim myCmd As SqlCommand = New SqlCommand(GridSQL, cnn)
            myCmd.Prepare()
            ' The timeout is in seconds. A numeric setting such as "30" gives 30, and any
            ' non-numeric value falls back to 100.
            If IsNumeric(mySettings("CommandTimeout")) Then
                myCmd.CommandTimeout = CInt(mySettings("CommandTimeout"))
            Else
                myCmd.CommandTimeout = 100
            End If

            rdr = myCmd.ExecuteReader

            With flexResults
                ' Painting is suspended while the rows are added one by one.
                .Redraw = False

                ' Setup flexgrid header
                Dim GridColumns(rdr.FieldCount - 1) As String
                Dim iCol As Integer

                ' If first entry, then put headings in array
                If Not chkFreeze.Checked Then

                    ' When frozen, this block is skipped. The old columns, types and rows stay,
                    ' new rows are added below them, and iRecords keeps counting up from the
                    ' earlier total.
                    iRecords = 0
                    .Rows.Count = 0
                    ' The grid gets one column per reader field, so reader field n fills grid
                    ' column n.
                    .Cols.Count = rdr.FieldCount

                    For iCol = 0 To rdr.FieldCount - 1
                        GridColumns(iCol) = rdr.GetName(iCol)
                        ' Set data types
                        With .Cols(iCol)
                            ' GridDataTypes is a 1-based Collection, hence iCol + 1. Codes not
                            ' listed here leave the column type as it was. The column may be kept
                            ' from an earlier run, so its number format is cleared first.
                            .Format = ""
                            Select Case Val(GridDataTypes(iCol + 1))
                                Case 1 ' bit
                                    .DataType = GetType(Boolean)
                                Case 3 ' int
                                    .DataType = GetType(Long)
                                    ' Integers show without thousands separators, so 12345 shows
                                    ' as 12345.
                                    .Format = "0"
                                Case 5 ' money
                                    .DataType = GetType(Double)
                                    ' Money and real share a format with two to three decimals, so
                                    ' 1234.5 shows as 1,234.50 and 1234.5678 as 1,234.568.
                                    .Format = "#,##0.00#"
                                Case 6 ' real
                                    .DataType = GetType(Double)
                                    .Format = "#,##0.00#"
                                Case 8 ' datetime 
                                    .DataType = GetType(DateTime)
                                Case 10 ' varchar
                                    .DataType = GetType(String)
                                Case 12 ' image
                                    .DataType = GetType(String)
                            End Select
                        End With
                    Next

                    ' This empty row becomes the single fixed header row, so data rows begin at
                    ' index 1, which RefreshChart's loops rely on.
                    .AddItem("")
                    .Rows.Fixed = 1

                End If

                Dim sString As String
                Dim sColumnContent As String

                ' With no rows, only the message is shown. The grid keeps just its header, or the
                ' earlier rows when frozen, and the counters are left as they were.
                If rdr.HasRows Then
                    Do While rdr.Read
                        ' A null field becomes an empty cell, so the later fields keep their
                        ' column positions.
                        If IsNull(rdr.Item(0)) Then
                            sString = ""
                        Else
                            sString = CStr(rdr.Item(0))
                        End If
                        If rdr.FieldCount > 1 Then
                            For iCol = 1 To rdr.FieldCount - 1
                                If IsNull(rdr.Item(iCol)) Then
                                    sColumnContent = ""
                                Else
                                    sColumnContent = CStr(rdr.Item(iCol))
                                End If

                                ' AddItem splits the string on tabs into cells, so the values "A",
                                ' null and 5 become "A" & vbTab & vbTab & "5" and fill three
                                ' cells.
                                sString = sString & vbTab & sColumnContent
                            Next
                        End If
                        .AddItem(sString)
                        iRecords = iRecords + 1
                    Loop

                    ' Update counters
                    lblTime.Text = myCaptions.ReadCaption(34, False) & ": " & DateDiff(DateInterval.Second, StartTime, Now) & "s"
                    ' The elapsed time is whole seconds since StartTime, and the count shows
                    ' iRecords, which is cumulative while frozen.
                    lblCount.Text = myCaptions.ReadCaption(35, False) & ": " & iRecords

                Else

                    MsgBox(myCaptions.ReadCaption(66, False), MsgBoxStyle.Critical, MyApp)

                End If

                ' GridColumns is only filled in the unfrozen branch, so the captions are rewritten
                ' only then. These captions in row 0 are what RefreshChart matches against.
                If Not chkFreeze.Checked Then
                    For iCol = 0 To .Cols.Count - 1
                        .Cols(iCol).Caption = GridColumns(iCol)
                    Next iCol
                End If

                ' The grid scrolls back to the top, and merging follows the current state of the
                ' merge check box.
                .TopRow = 0
                MergeCells(chkMerge.Checked)

                ' Resize
                .AutoSizeCols(0, .Cols.Count - 1, 2)

            End With

            ' The first entry in each chart combo is selected, if there is one, so RefreshChart's
            ' checks can pass without further input.
            If cboChartCaptions.Items.Count > 0 Then
                cboChartCaptions.SelectedIndex = 0
            End If
            If cboChartValues.Items.Count > 0 Then
                cboChartValues.SelectedIndex = 0
            End If

            ' Clearing the second value selection makes the next chart draw a single series.
            cboChartValues2.SelectedItem = Nothing
            cboChartValues2.Text = ""

        Catch myException As SqlException
            WriteToErrLog(myException, "frmSearch FillGrid SqlException")
            ' SqlClient reports a command timeout as error number -2, so the message also shows
            ' the configured timeout.
            If myException.Number = -2 Then
				MsgBox(myCaptions.ReadCaption("Err_SQLTimeout", False) & vbCrLf & vbCrLf & "Timeout = " & mySettings("CommandTimeout"), MsgBoxStyle.Critical, MyApp)
			Else
                MsgBox(myCaptions.ReadCaption("Err_SQLError", False), MsgBoxStyle.Critical, MyApp)
            End If

        Catch myException As Exception
            WriteToErrLog(myException, "frmSearch FillGrid")
            MsgBox(myException.Message, MsgBoxStyle.Critical, MyApp)

        Finally
            ' The reader is closed here even if filling the grid failed part way.
            If rdr IsNot Nothing Then
                If Not rdr.IsClosed Then
                    rdr.Close()
                End If
            End If
            CleanUpSearch()
        End Try

    End Sub

    ''' <summary>
    ''' The selections are checked in this order: captions, chart type, values, and the second chart
    ''' type when a second value column is chosen. The first one missing shows its message, takes
    ''' focus and exits before anything is drawn. It then rebuilds the chart from the grid, as a pie
    ''' with one series per row or as a single series over the rows. An optional second series can
    ''' be added on another group, and bIsChart is set on success.
    ''' </summary>
    Private Sub RefreshChart()

        ' Build chart
        ' Assume that first column is the point labels and second column is values

        ' Configure chart

        If cboChartCaptions.SelectedIndex = -1 Then
            MsgBox(myCaptions.ReadCaption(39, False), MsgBoxStyle.Critical, MyApp)
            cboChartCaptions.Focus()
            Exit Sub
        End If

        If cboChartType.SelectedIndex = -1 Then
            MsgBox(myCaptions.ReadCaption(40, False), MsgBoxStyle.Critical, MyApp)
            cboChartType.Focus()
            Exit Sub
        End If

        If cboChartValues.SelectedIndex = -1 Then
            MsgBox(myCaptions.ReadCaption(41, False), MsgBoxStyle.Critical, MyApp)
            cboChartValues.Focus()
            Exit Sub
        End If

        If cboChartValues2.SelectedIndex <> -1 Then
            If cboChartType2.SelectedIndex = -1 Then
                MsgBox(myCaptions.ReadCaption(40, False), MsgBoxStyle.Critical, MyApp)
                cboChartType2.Focus()
                Exit Sub
            End If
        End If

        Hourglass(True)

        ' These default to 0, so if no caption matches a combo text, column 0 is used.
        Dim iXColumn, iYColumn As Integer
        Dim iCol As Integer
        Dim iRow As Integer
        Try
            With chartResults
                .Repaint = False
                ' Reset drops the settings from the previous chart, so each call builds from
                ' scratch.
                .Reset()
                .BackColor = Color.White

                ' Indexes follow this combo's item order. Only this combo offers pie, at index 1.
                Select Case cboChartType.SelectedIndex
                    Case 0 ' line
                        .ChartGroups.Group0.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
                    Case 1 ' pie
                        .ChartGroups.Group0.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Pie
                        ' The 3D depth and elevation are set only for pie charts.
                        .ChartArea.PlotArea.View3D.Depth = 30
                        .ChartArea.PlotArea.View3D.Elevation = 50
                    Case 2 ' bar
                        .ChartGroups.Group0.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
                    Case 3 ' area
                        .ChartGroups.Group0.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
                    Case 4 ' radar
                        .ChartGroups.Group0.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Radar
                End Select

                .Font = New Font("Verdana", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

                .Interaction.Enabled = True

                ' Get column numbers
                iCol = 0
                ' If two columns share a caption, the later column wins.
                For iCol = 0 To flexResults.Cols.Count - 1
                    If flexResults.GetData(0, iCol) = CStr(cboChartCaptions.Text) Then
                        iXColumn = iCol
                    End If
                    If flexResults.GetData(0, iCol) = CStr(cboChartValues.Text) Then
                        iYColumn = iCol
                    End If
                Next

                ' Create chart data
                If chartResults.ChartGroups.Group0.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Pie Then

                    Dim myData As C1.Win.C1Chart.ChartData = .ChartGroups.Group0.ChartData
                    ' Any earlier series are removed, because each data row adds one more below.
                    myData.SeriesList.Clear()

                    Dim myDataSeries As C1.Win.C1Chart.ChartDataSeries
                    Dim myLabel As C1.Win.C1Chart.Label
                    Dim myMethodData As C1.Win.C1Chart.AttachMethodData


                    ' Pie chart headings + values combined
                    For iRow = 1 To flexResults.Rows.Count - 1
                        ' Skip node rows
                        If Not flexResults.Rows(iRow).IsNode Then
                            ' Each data row becomes its own one-point series. Its x is 1 and its y
                            ' is the value column, and the X column gives the legend text. A row
                            ' "North" with 120 gives the series "North" with the slice label
                            ' "North (120)".
                            myDataSeries = myData.SeriesList.AddNewSeries
                            myDataSeries.PointData.Length = 1

                            ' Add one point
                            myDataSeries.PointData.Length = 1
                            ' CSng throws on a non-numeric cell, which ends in the Catch below.
                            myDataSeries.PointData(0) = New System.Drawing.PointF(1, CSng(flexResults.GetData(iRow, iYColumn)))

                            ' Set legend text
                            myDataSeries.Label = CStr(flexResults.GetData(iRow, iXColumn))


                            ' Add label to slice
                            myLabel = .ChartLabels.LabelsCollection.AddNewLabel()
                            ' The label is pinned by data index to point 0 of that row's series in
                            ' group 0.
                            myLabel.AttachMethod = C1.Win.C1Chart.AttachMethodEnum.DataIndex
                            myMethodData = myLabel.AttachMethodData
                            myMethodData.GroupIndex = 0
                            myMethodData.PointIndex = 0
                            ' The label attaches to the series just added for this row.
                            myMethodData.SeriesIndex = myData.SeriesList.Count - 1
                            myLabel.Text = CStr(myDataSeries.Label & " (" & flexResults.GetData(iRow, iYColumn) & ")")
                            ' The label sits radially outside the slice, 20 units out, with a
                            ' connecting line.
                            myLabel.Compass = C1.Win.C1Chart.LabelCompassEnum.Radial
                            myLabel.Connected = True
                            myLabel.Offset = 20
                            myLabel.Visible = True
                        End If
                    Next iRow

                Else

                    ' Axis charts use the grid row index as x, and value labels put the X column's
                    ' text at those positions.
                    Dim myXLabels As C1.Win.C1Chart.Axis = .ChartArea.AxisX
                    ' Clear current labels
                    myXLabels.ValueLabels.Clear()
                    ' Reapply
                    myXLabels.Text = cboChartCaptions.Text
                    Dim iPoints As Integer = 0
                    For iRow = 1 To flexResults.Rows.Count - 1
                        If Not flexResults.Rows(iRow).IsNode Then
                            iPoints = iPoints + 1
                            ' With a node row at 3 between data rows 1, 2 and 4, labels sit at x =
                            ' 1, 2 and 4, leaving a gap at 3.
                            myXLabels.ValueLabels.Add(iRow, flexResults(iRow, iXColumn).ToString)
                        End If
                    Next iRow
                    ' The axis shows only these value labels, turned 90 degrees so long texts fit.
                    myXLabels.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
                    myXLabels.AnnotationRotation = 90

                    ' Create data series for y values
                    Dim myDataSeries As New C1.Win.C1Chart.ChartDataSeries
                    myDataSeries.Label = cboChartValues.Text
                    .ChartArea.AxisY.Text = cboChartValues.Text
                    ' The loop above counted the data rows. For example, 10 data rows make the
                    ' arrays run 0 to 9. With no data rows, the arrays are empty.
                    Dim xData(iPoints - 1) As Long
                    Dim yData(iPoints - 1) As Single

                    iPoints = 0
                    For iRow = 1 To flexResults.Rows.Count - 1
                        ' Skip node rows
                        If Not flexResults.Rows(iRow).IsNode Then
                            ' x is the grid row index, so each point lines up with its value
                            ' label.
                            xData(iPoints) = iRow
                            yData(iPoints) = CSng(flexResults(iRow, iYColumn))
                            iPoints = iPoints + 1
                        End If
                    Next iRow

                    ' Assign data values
                    myDataSeries.X.CopyDataIn(xData)
                    ' The whole arrays are copied into the series. With no data rows they are
                    ' empty and the series has no points.
                    myDataSeries.Y.CopyDataIn(yData)

                    ' Add the data series to the chart data series list
                    .ChartGroups.Group0.ChartData.SeriesList.Add(myDataSeries)

                End If

                ' Dual axis
                If cboChartValues2.SelectedIndex <> -1 Then

                    Dim myChartGroup As C1.Win.C1Chart.ChartGroup
                    ' When both type texts match, the second series joins Group0. Otherwise it
                    ' goes into Group1 with its own type.
                    If cboChartType2.Text = cboChartType.Text Then
                        myChartGroup = .ChartGroups.Group0
                    Else
                        myChartGroup = .ChartGroups.Group1
                    End If
                    ' This combo has no pie, so its indexes differ from the first: 1 here is bar,
                    ' where it is pie there.
                    Select Case cboChartType2.SelectedIndex
                        Case 0 ' line
                            myChartGroup.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
                        Case 1 ' bar
                            myChartGroup.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
                        Case 2 ' area
                            myChartGroup.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
                        Case 3 ' radar
                            myChartGroup.ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Radar
                    End Select

                    ' Get column number
                    For iCol = 0 To flexResults.Cols.Count - 1
                        If flexResults.GetData(0, iCol) = CStr(cboChartValues2.Text) Then
                            iYColumn = iCol
                        End If
                    Next

                    ' Create data series for y values
                    Dim myDataSeries2 As New C1.Win.C1Chart.ChartDataSeries
                    myDataSeries2.Label = cboChartValues2.Text
                    ' The second series' caption goes on the second Y axis.
                    .ChartArea.AxisY2.Text = cboChartValues2.Text

                    ' As for the first series, only the data rows are counted and plotted.
                    Dim iPoints As Integer = 0
                    For iRow = 1 To flexResults.Rows.Count - 1
                        If Not flexResults.Rows(iRow).IsNode Then iPoints = iPoints + 1
                    Next iRow
                    Dim xData(iPoints - 1) As Long
                    Dim yData(iPoints - 1) As Single

                    iPoints = 0
                    For iRow = 1 To flexResults.Rows.Count - 1
                        ' Skip node rows
                        If Not flexResults.Rows(iRow).IsNode Then
                            ' As for the first series, x is the grid row index, matching the X
                            ' axis value labels.
                            xData(iPoints) = iRow
                            yData(iPoints) = CSng(flexResults(iRow, iYColumn))
                            iPoints = iPoints + 1
                        End If
                    Next iRow

                    ' Assign data values
                    myDataSeries2.X.CopyDataIn(xData)
                    myDataSeries2.Y.CopyDataIn(yData)

                    ' Add the data series to the chart data series list
                    myChartGroup.ChartData.SeriesList.Add(myDataSeries2)

                    ' Display legend
                    .Legend.Orientation = C1.Win.C1Chart.LegendOrientationEnum.Vertical
                    .Legend.Style.Border.BorderStyle = C1.Win.C1Chart.BorderStyleEnum.None
                    .Legend.Visible = True
                    Dim myPoint As System.Drawing.Point = New System.Drawing.Point(25, .Height - 25)
                    .Legend.Location = myPoint
                End If

                ' Painting resumes only after all series and labels are in place.
                .Repaint = True
            End With

            ' This is only reached after the chart is fully built. On an exception, such as a
            ' value column whose cells are not numbers, the error is logged and shown, and the
            ' chart is painted again.
            bIsChart = True

        Catch myException As Exception
            ' The chart is painted again, since Repaint was turned off when the error occurred.
            WriteToErrLog(myException, "frmSearch RefreshChart")
            chartResults.Repaint = True
            MsgBox(myException.Message, MsgBoxStyle.Critical, MyApp)
        End Try

    End Sub

#End Region

End Class
