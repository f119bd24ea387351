' Grids through the program's own code: DataAnalyser's grouping of search results (frmSearch: subtotal
' node rows, collapse, clear) and the grid filter that FormatGrid's right-click menu opens (frmFilterGrid).
Imports C1.Win.C1FlexGrid
Imports PMClassLib

Public Class GridTests

    Private Shared Function Find(frm As Form, name As String) As Control
        Return frm.Controls.Find(name, True)(0)
    End Function

    <Fact>
    Public Sub GroupingSearchResultsTotalsEachGroupCollapsesAndClears()
        TestDatabase.Open() ' the program's globals and settings file, without the new-install server dialog
        Using frm As New DataAnalyser.frmSearch
            Dim flex = CType(Find(frm, "flexResults"), C1FlexGrid)
            flex.Cols.Count = 2 : flex.Rows.Count = 1 : flex.Rows.Fixed = 1
            flex(0, 0) = "Crop" : flex(0, 1) = "Area"
            For Each line In {"Wheat" & vbTab & "4", "Wheat" & vbTab & "6", "Barley" & vbTab & "2.5"}
                flex.AddItem(line)
            Next
            For Each n In {"cboGroupField", "cboGroupChange"}
                For Each t In {"Crop", "Area"} : CType(Find(frm, n), ComboBox).Items.Add(New RentaRio.FlatComboBoxItem(t)) : Next
            Next
            CType(Find(frm, "cboGroupField"), ComboBox).SelectedIndex = 1  ' total Area
            CType(Find(frm, "cboGroupChange"), ComboBox).SelectedIndex = 0 ' on each change of Crop
            Dim type = CType(Find(frm, "cboGroupType"), ComboBox)
            For Each t In {"Average", "Count", "Maximum", "Minimum", "Percent", "Sum"} : type.Items.Add(New RentaRio.FlatComboBoxItem(t)) : Next
            Dim group As Action = Sub() GetType(DataAnalyser.frmSearch).GetMethod("btnGroupGrid_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {Nothing, EventArgs.Empty})

            type.SelectedIndex = 5
            group()
            ' a node row above each group, captioned with the group value; the collapsed groups hide their rows
            Assert.Equal({True, False, False, True, False}, Enumerable.Range(1, 5).Select(Function(r) flex.Rows(r).IsNode))
            Assert.Equal({"Wheat", "10", "Barley", "2.5"}, {flex(1, 0), CStr(flex(1, 1)), flex(4, 0), CStr(flex(4, 1))})
            Assert.Equal({False, False, False}, {flex.Rows(2).Visible, flex.Rows(3).Visible, flex.Rows(5).Visible})

            type.SelectedIndex = 4 ' regrouping replaces the nodes: Wheat is 80 % of the total area
            group()
            Assert.Equal(6, flex.Rows.Count)
            Assert.Equal({80.0, 20.0}, {CDbl(flex(1, 1)), CDbl(flex(4, 1))})

            Dim chk = CType(Find(frm, "chkGroupData"), CheckBox)
            chk.Checked = True : chk.Checked = False ' grouping off removes the nodes
            Assert.Equal(4, flex.Rows.Count)
            Assert.True(flex.Rows.Cast(Of Row).All(Function(r) r.Visible AndAlso Not r.IsNode))
        End Using
    End Sub

    <Fact>
    Public Sub FilterGridCopiesTheShownCellsWithoutKeyColumnsAndHidesTotals()
        TestDatabase.Open() ' the program's globals, without the new-install server dialog
        Using host As New Form, src As New C1FlexGrid
            host.Controls.Add(src)
            GridFunctions.FormatGrid(src, False)
            src.Rows.Count = 0 : src.Cols.Count = 3
            src.AddItem("ID" & vbTab & "Fertiliser" & vbTab & "N")
            src.Rows.Fixed = 1
            src.Cols(0).Name = "Fixed"
            src.Cols(2).DataType = GetType(Decimal) : src.Cols(2).Format = "#,##0.00#"
            src.AddItem("1" & vbTab & "Urea" & vbTab & "40")
            src.AddItem("2" & vbTab & "Nitram" & vbTab & "60.5")
            src.SubtotalPosition = SubtotalPositionEnum.BelowData
            src.Subtotal(AggregateEnum.Sum, 0, -1, 2)

            Using frm As New frmFilterGrid
                frm._flexFilter = src
                frm.Show() ' Load copies the grid
                Dim flex = CType(Find(frm, "flex"), C1FlexGrid)
                Assert.Equal({"Fertiliser", "N"}, {flex(0, 0), flex(0, 1)})
                Assert.Equal({"Urea", "40.00", "60.50", "100.50"}, {flex(1, 0), flex(1, 1), flex(2, 1), flex(3, 1)})
                Assert.False(flex.Rows(3).Visible)
                Assert.Equal("HIDE", flex.Rows(3).UserData)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FrozenColumnsStayInPlaceWhenTheGridScrollsSideways()
        TestDatabase.Open()
        Using host As New Form With {.Width = 300}, flex As New C1FlexGrid With {.Name = "flexFrozen", .Dock = DockStyle.Fill}
            host.Controls.Add(flex) : host.Show()
            GridFunctions.FormatGrid(flex, False)
            flex.Cols.Count = 6
            For c = 0 To 5 : flex(0, c) = "Col" & c : Next
            flex.AddItem("Brook Farm" & vbTab & "North" & vbTab & "12" & vbTab & "Wheat" & vbTab & "2024" & vbTab & "Yes")
            Dim view = flex.Controls.OfType(Of DataGridView).Single()
            Dim own = view.Controls.OfType(Of HScrollBar).Single() ' the grid scrolled sideways before the freeze, as a click on its arrow
            Application.DoEvents() : own.Value = 100
            GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(own, {New ScrollEventArgs(ScrollEventType.SmallIncrement, 0, 100)})
            GridFunctions.flex_MouseClick(flex, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            GridFunctions.ChangeFrozenCols(New SystemClasses.ToolStripMenuItemID With {.ID = 1}, EventArgs.Empty) ' Freeze › Col1
            Application.DoEvents()
            Dim bar = flex.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control).Concat({c})).OfType(Of HScrollBar).First(Function(b) b.Visible) ' the grid's sideways scroll bar
            bar.Value = 1 ' scrolled one column sideways
            Application.DoEvents()
            Dim at = Function(c As Integer) view.GetColumnDisplayRectangle(c, False), w = view.Columns(0).Width
            ' the frozen columns where they were, the first column after them scrolled out of view, the next one beside them
            Assert.Equal({1, 1 + w, 0, 1 + w + view.Columns(1).Width}, {at(0).X, at(1).X, at(2).Width, at(3).X})
        End Using
    End Sub

End Class
