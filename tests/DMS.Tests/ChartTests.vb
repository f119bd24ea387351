' DataAnalyser search screen (frmSearch): RefreshChart charts the results grid in the chosen type;
' a second value column goes into the same group when its type matches, else into group 1.
Imports C1.Win.C1Chart

Public Class ChartTests

    <Fact>
    Public Sub RefreshChartChartsTheResultsGridInEachTypeAndASecondSeries()
        TestDatabase.Open() ' the program's globals and settings file, without the new-install server dialog
        Using frm As New DataAnalyser.frmSearch
            Dim find = Function(n As String) frm.Controls.Find(n, True)(0)
            Dim flex = CType(find("flexResults"), C1.Win.C1FlexGrid.C1FlexGrid)
            Dim data(,) As Object = {{"Field", "Area", "Yield"}, {"North", 4, 8.5}, {"South", 2.5, 9}, {"East", 6, 7}}
            flex.Cols.Count = 3 : flex.Rows.Count = 4 : flex.Rows.Fixed = 1
            For r = 0 To 3 : For c = 0 To 2 : flex.SetData(r, c, data(r, c)) : Next : Next
            For Each n In {"cboChartCaptions", "cboChartValues", "cboChartValues2"}
                For c = 0 To 2 : CType(find(n), ComboBox).Items.Add(New RentaRio.FlatComboBoxItem(CStr(data(0, c)))) : Next
            Next
            Dim type1 = CType(find("cboChartType"), ComboBox), type2 = CType(find("cboChartType2"), ComboBox)
            For Each t In {"Line", "Bar", "Area", "Radar"} : type2.Items.Add(New RentaRio.FlatComboBoxItem(t)) : Next
            For Each t In {"Line", "Pie", "Bar", "Area", "Radar"} : type1.Items.Add(New RentaRio.FlatComboBoxItem(t)) : Next
            CType(find("cboChartCaptions"), ComboBox).SelectedIndex = 0
            CType(find("cboChartValues"), ComboBox).SelectedIndex = 1
            Dim chart = CType(find("chartResults"), C1Chart)
            Dim refresh As Action = Sub() GetType(DataAnalyser.frmSearch).GetMethod("RefreshChart", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, Nothing)

            Dim types = {Chart2DTypeEnum.XYPlot, Chart2DTypeEnum.Pie, Chart2DTypeEnum.Bar, Chart2DTypeEnum.Area, Chart2DTypeEnum.Radar}
            For i = 0 To 4
                type1.SelectedIndex = i
                refresh()
                Dim g0 = chart.ChartGroups.Group0
                Assert.Equal(types(i), g0.ChartType)
                If i = 1 Then ' one slice per row, labelled with caption and value
                    Assert.Equal(3, g0.ChartData.SeriesList.Count)
                    Assert.Equal(New Drawing.PointF(1, 2.5), g0.ChartData.SeriesList(1).PointData(0))
                    Assert.Equal("South (2.5)", chart.ChartLabels.LabelsCollection(1).Text)
                Else
                    Dim s = g0.ChartData.SeriesList.Single()
                    Assert.Equal({4.0F, 2.5F, 6.0F}, Enumerable.Range(0, 3).Select(Function(k) CSng(s.Y(k))))
                    Assert.Equal("East", chart.ChartArea.AxisX.ValueLabels(3.0))
                    Assert.Equal("Area", chart.ChartArea.AxisY.Text)
                End If
            Next

            type1.SelectedIndex = 2 ' bar, and bar again for the second series: same group
            CType(find("cboChartValues2"), ComboBox).SelectedIndex = 2
            refresh()
            Assert.Equal(2, chart.ChartGroups.Group0.ChartData.SeriesList.Count)
            type2.SelectedIndex = 0 ' line: its own group on the second axis
            refresh()
            Assert.Equal(Chart2DTypeEnum.XYPlot, chart.ChartGroups.Group1.ChartType)
            Assert.Equal(9.0F, CSng(chart.ChartGroups.Group1.ChartData.SeriesList.Single().Y(1)))
            Assert.Equal("Yield", chart.ChartArea.AxisY2.Text)
            Assert.True(chart.Legend.Visible)

            CType(find("cboChartValues"), ComboBox).SelectedIndex = 0 ' text as the values: the error is shown, the chart painted
            Assert.Single(Answering(refresh))
            Assert.True(chart.Repaint)
        End Using
    End Sub

End Class
