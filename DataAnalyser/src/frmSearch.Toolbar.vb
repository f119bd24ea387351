' Toolbar handlers of the search form: run or clear the search, close, load a saved search, delete
' one with the Delete key, and print the results. Loading reads the header row from PM_SavedSearch
' and restores source, chart type and name. It then copies each PM_SavedSearchItems row into the
' matching flexSelect row and offers to run the search. All queries share the global connection
' cnn, which this code never opens, and each reader is closed before the next command uses it.
Imports System.Data.SqlClient
Imports RentaRio

Partial Public Class frmSearch
    Inherits System.Windows.Forms.Form

    Private Sub tbtnGetData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnGetData.Click
        'fill the results grid
        RunFillGrid()
    End Sub

    Private Sub tbtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnClear.Click
        ClearSelection()
    End Sub

    Private Sub tbtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnClose.Click
        Me.Close()
    End Sub


    Private Sub tbtnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtnLoad.Click
        'load the params from a previous search
        With tcboLoad
            'is there anything there?
            If Not .SelectedIndex = -1 Then
                ' Confirm first, since ClearSelection discards the choices on screen before
                ' anything is loaded.
                If MsgBox(myCaptions.ReadCaption(52), MsgBoxStyle.Question + MsgBoxStyle.YesNo, MyApp) = MsgBoxResult.Yes Then
                    'clear the current selection
                    ClearSelection()

                    'get the current selection
                    Dim SourceID As Integer = 0
                    Dim ChartType As Integer = 0
                    Dim SearchName As String = ""
                    ' The load combo's items carry the SearchID in their ID field.
                    Dim cbi As ComboBoxItem = .SelectedItem
                    Dim item As Long
                    Dim sqlSearch As String, cmdSearch As SqlCommand, rsSearch As SqlDataReader = Nothing
                    Try
                        'get search source
                        sqlSearch = "SELECT * FROM PM_SavedSearch WHERE (SearchID = @SearchID)"
                        cmdSearch = New SqlCommand(sqlSearch, cnn)
                        cmdSearch.Parameters.AddWithValue("@SearchID", cbi.ID)
                        rsSearch = cmdSearch.ExecuteReader


                        ' Only the first row is read; with none, the source stays 0, the chart
                        ' type 0 and the name empty.
                        If rsSearch.Read Then
                            SourceID = rsSearch("DictionarySourceID")
                            'and chart
                            radSaveUpdate.Checked = True
                            ' A null chart type leaves 0, which below means the chart combo keeps
                            ' its current selection.
                            If Not IsNull(rsSearch("ChartType")) Then ChartType = rsSearch("ChartType")
                            'and chart name here
                            SearchName = "" & rsSearch("SearchName")
                            Me.chkGlobalSearch.Checked = rsSearch("GlobalSearch")
                        End If
                        ' Closed before the items query, as a SqlConnection allows one open reader
                        ' at a time unless multiple active result sets are enabled.
                        rsSearch.Close()

                        'select the source
                        For item = 0 To cboSource.Items.Count - 1
                            Dim FlatItem As FlatComboBoxItem = cboSource.Items.Item(item)
                            If FlatItem.ID = SourceID Then
                                cboSource.SelectedItem = FlatItem
                                Exit For
                            End If
                        Next


                        ' The stored chart type is used directly as the combo index.
                        If Not ChartType = 0 Then cboChartType.SelectedIndex = ChartType

                        'write the search name
                        txtSaveName.Text = SearchName
                    Catch ex As Exception
                        ' Closing here frees the connection, so the items query below still runs
                        ' after a failure in this block.
                        If rsSearch IsNot Nothing AndAlso Not rsSearch.IsClosed Then rsSearch.Close()
                        WriteToErrLog(ex, "frmSearch LoadSearch 1")
                    End Try

                    'read the saved search items for the given ID
                    Dim rsSearchItems As SqlDataReader = Nothing
                    Try
                        SQL = "SELECT * FROM PM_SavedSearchItems WHERE (SearchID = @SearchID)"
                        Dim cmdSearchItems As New SqlCommand(SQL, cnn)
                        cmdSearchItems.Parameters.AddWithValue("@SearchID", cbi.ID)
                        Dim i As Integer

                        rsSearchItems = cmdSearchItems.ExecuteReader
                        If rsSearchItems.HasRows Then
                            Do While rsSearchItems.Read
                                'find the matching row
                                For i = 1 To flexSelect.Rows.Count - 1
                                    If flexSelect.GetData(i, 2) = rsSearchItems("DataField") Then
                                        'this row matches - populate the values
                                        If Not IsNull(rsSearchItems("Selected")) Then flexSelect.SetData(i, 1, rsSearchItems("Selected"), True)
                                        If Not IsNull(rsSearchItems("Criteria")) Then flexSelect.SetData(i, 3, rsSearchItems("Criteria"), True)
                                        If Not IsNull(rsSearchItems("Equals")) Then flexSelect.SetData(i, 4, rsSearchItems("Equals"), True)
                                        If Not IsNull(rsSearchItems("Summary")) Then flexSelect.SetData(i, 8, rsSearchItems("Summary"), True)

                                        Exit For
                                    End If
                                Next
                            Loop
                        End If
                        ' Resizes every column to the loaded content, with an extra space of 2.
                        flexSelect.AutoSizeCols(0, flexSelect.Cols.Count - 1, 2)
                        rsSearchItems.Close()

                        ' The user chooses whether to run the loaded search now or adjust it
                        ' first.
                        If MessageBox.Show(myCaptions.ReadCaption(64), MyApp, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            RunFillGrid()
                        End If
                    Catch ex As Exception
                        If rsSearchItems IsNot Nothing AndAlso Not rsSearchItems.IsClosed Then rsSearchItems.Close()
                        WriteToErrLog(ex, "frmSearch LoadSearch 2")
                    End Try

                End If
            End If

        End With


    End Sub

    Private Sub tcboLoad_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tcboLoad.KeyUp
        'if we press del, delete the saved search
        If e.KeyCode = Keys.Delete Then
            With Me.tcboLoad
                If Not .SelectedIndex = -1 Then
                    If MsgBox(myCaptions.ReadCaption(71), MsgBoxStyle.Question + MsgBoxStyle.YesNo, MyApp) = MsgBoxResult.Yes Then
                        Dim cbi As ComboBoxItem = .SelectedItem

                        ' Only PM_SavedSearch is touched here; the reload afterwards drops the
                        ' entry from the load list.
                        SQL = "DELETE FROM PM_SavedSearch WHERE (SearchID = @SearchID)"
                        Dim cmdDeleteSaved As New SqlCommand(SQL, cnn)
                        cmdDeleteSaved.Parameters.AddWithValue("@SearchID", cbi.ID)
                        cmdDeleteSaved.ExecuteNonQuery()

                        FillLoadSearchCombo()

                    End If
                End If
            End With
        End If
    End Sub

    Private Sub btnPreviewGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewGrid.Click
        'display a print preview
        If Me.flexResults.Rows.Count > 1 Then
            Select Case Me.cboPrintMode.SelectedIndex
                ' Is <= 0 also catches -1, when no mode is chosen, and prints at natural size; 1
                ' fits the whole page, 2 the page width, and any other index does nothing.
                Case Is <= 0 'print all
                    Me.flexResults.PrintGrid(MyApp, C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog)
                Case 1
                    Me.flexResults.PrintGrid(MyApp, C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog)
                Case 2
                    Me.flexResults.PrintGrid(MyApp, C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog)
            End Select

        End If
    End Sub

End Class
