' Saves the current search and its field grid to the database, rebuilds the list of saved
' searches, exports results to CSV, JPEG or Excel, and refreshes or prints the chart. A save first
' settles SearchID: in update mode it is looked up by name if not already known, and in new mode
' it is reset to 0. It then calls BuildSQL and goes on only if GridSQL is non-empty. Inside one
' transaction it writes the header row, gets the new ID or clears the old item rows, and writes
' the grid rows. After the commit it calls FillLoadSearchCombo so the saved search shows in the
' list. SearchID, SQL, cnn, bIsChart and gUserID are shared with the rest of the form.
Imports System.Data
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports RentaRio

Partial Public Class frmSearch
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Save Search Code"

    Private Sub btnSaveSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSearch.Click
        ' A blank name stops the save before any database work.
        If txtSaveName.Text = "" Then
            MsgBox(myCaptions.ReadCaption(45), MsgBoxStyle.Exclamation, MyApp)
            Exit Sub
        End If

        ' In update mode a SearchID already set, for example by a loaded search, is reused.
        ' Otherwise the ID is found by name, and the save stops if no row matches.
        If radSaveUpdate.Checked Then
            'Update
            'first get id of record to update
            If SearchID = 0 Then
                SQL = "SELECT SearchID " & _
                    "FROM PM_SavedSearch " & _
                    "WHERE (SearchName = @SearchName)"
                Dim cmd As New SqlCommand(SQL, cnn)
                cmd.Parameters.AddWithValue("@SearchName", txtSaveName.Text)
                ' The reader is closed before another command runs on cnn, because an open reader
                ' blocks further commands on the same connection unless multiple active result
                ' sets are enabled.
                Dim rdr As SqlDataReader = cmd.ExecuteReader()
                If rdr.Read Then
                    ' If several searches share the name, the first row read is used. The query
                    ' has no ORDER BY, so which row that is is not fixed.
                    SearchID = rdr.Item("SearchID")
                End If
                rdr.Close()
                If SearchID = 0 Then
                    'cannot be updated as dosen't exist
                    MsgBox(myCaptions.ReadCaption(79), MsgBoxStyle.Exclamation, MyApp)
                    Exit Sub
                End If
            End If
        Else
            'save as new
            SearchID = 0
        End If

        Hourglass(True)
        Dim blnWriteToDB As Boolean
        ' The search, the removal of its old fields and the new fields are written together or
        ' not at all.
        Dim trn As SqlTransaction = Nothing
        ' Both Catch blocks roll back only when a transaction was started and still has a
        ' connection. The Connection property is Nothing once a transaction has been committed or
        ' rolled back.
        Try
            'added to save search
            BuildSQL()
            ' An empty GridSQL after BuildSQL means there is nothing to save. Message 44 is shown
            ' and nothing is written.
            If GridSQL <> "" Then
                trn = cnn.BeginTransaction
                ' The check box becomes 0 or 1 so it can be joined directly into the SQL text.
                Dim intGlobal As Byte = 0
                If chkGlobalSearch.Checked Then
                    intGlobal = 1
                End If

                ' There are four statement shapes: update or insert, each with or without chart
                ' settings. The chart forms also store the caption text, the values text and the
                ' chart type's list index.
                If SearchID <> 0 Then
                    'update
                    If bIsChart Then
                        SQL = "UPDATE PM_SavedSearch SET SearchName = @SearchName" & _
                            ", DictionarySourceID = " & cboSource.SelectedItem.ID & _
                            ", UserID = " & gUserID & _
                            ", GlobalSearch = " & intGlobal & _
                            ", ChartCaption = @ChartCaption" & _
                            ", ChartValues = @ChartValues" & _
                            ", ChartType = " & cboChartType.SelectedIndex & _
                            " WHERE (SearchID = " & SearchID & ")"
                    Else
                        ' A non-chart update leaves the stored chart columns and the Updated time
                        ' unchanged.
                        SQL = "UPDATE PM_SavedSearch SET SearchName = @SearchName" & _
                            ", DictionarySourceID = " & cboSource.SelectedItem.ID & _
                            ", UserID = " & gUserID & _
                            ", GlobalSearch = " & intGlobal & _
                            "  WHERE (SearchID = " & SearchID & ")"
                    End If
                Else
                    'add
                    If bIsChart Then
                        ' The INSERT ... SELECT form supplies literal values. Updated is stamped
                        ' only here, from SQLDate(Now).
                        SQL = "INSERT INTO PM_SavedSearch (SearchName, DictionarySourceID, UserID, GlobalSearch, Updated, ChartCaption, ChartValues, ChartType) " & _
                            "SELECT @SearchName AS Name, " & _
                            cboSource.SelectedItem.ID & " AS SourceID, " & _
                            gUserID & " AS UserID, " & _
                            intGlobal & " AS GlobalSearch, " & _
                            SQLDate(Now) & " AS TimeStamp, " & _
                            "@ChartCaption AS Caption, " & _
                            "@ChartValues AS ChartValues, " & _
                            cboChartType.SelectedIndex & " AS ChartType"
                    Else
                        SQL = "INSERT INTO PM_SavedSearch (SearchName, DictionarySourceID, UserID, GlobalSearch, Updated) " & _
                            "SELECT @SearchName AS Name, " & _
                            cboSource.SelectedItem.ID & " AS SourceID, " & _
                            gUserID & " AS UserID, " & _
                            intGlobal & " AS GlobalSearch, " & _
                            SQLDate(Now) & " AS TimeStamp"
                    End If
                End If

                ' @SearchName is always added. The chart parameters are added only when bIsChart
                ' is set, which matches the statements that refer to them.
                Dim cmd As New SqlCommand(SQL, cnn, trn)
                cmd.Parameters.AddWithValue("@SearchName", txtSaveName.Text)
                If bIsChart Then
                    cmd.Parameters.AddWithValue("@ChartCaption", cboChartCaptions.Text)
                    cmd.Parameters.AddWithValue("@ChartValues", cboChartValues.Text)
                End If
                cmd.ExecuteNonQuery()

                'get search id if add
                If SearchID = 0 Then
                    'get new search id, the newest of any searches with that name
                    SQL = "SELECT SearchID " & _
                        "FROM PM_SavedSearch " & _
                        "WHERE (SearchName = @SearchName) ORDER BY SearchID DESC"
                    ' Sorting newest first returns the highest SearchID with this name. The query
                    ' runs inside the same transaction, so it sees the row just inserted.
                    cmd = New SqlCommand(SQL, cnn, trn)
                    cmd.Parameters.AddWithValue("@SearchName", txtSaveName.Text)
                    Dim rdr As SqlDataReader = cmd.ExecuteReader()
                    If rdr.Read Then
                        SearchID = rdr.Item("SearchID")
                    End If
                    rdr.Close()
                Else
                    'delete existing search items
                    SQL = "DELETE FROM PM_SavedSearchItems " & _
                        "WHERE (SearchID = " & SearchID & ")"
                    ' Clearing the old item rows lets the loop below rewrite the full set, so
                    ' fields dropped from the grid do not linger.
                    cmd = New SqlCommand(SQL, cnn, trn)
                    cmd.ExecuteNonQuery()
                End If

                'add each field to db
                Dim strCriteria, strEquals, strSummary As String
                Dim intSelected As Byte
                With flexSelect
                    ' Row 0 is the grid header. Column 1 is the selected check box, 2 the data
                    ' field, 3 the criteria, 4 the equals value and 8 the summary. A row is saved
                    ' when it is checked or any of columns 3, 4 or 8 has a value. For example, an
                    ' unchecked row with criteria ">5" is stored with Selected = 0.
                    For iRow As Integer = 1 To .Rows.Count - 1
                        blnWriteToDB = False
                        If .GetData(iRow, 1) = True Then
                            blnWriteToDB = True
                            intSelected = 1
                        Else
                            intSelected = 0
                        End If

                        'check if don't need colums
                        If Not .GetData(iRow, 3) = Nothing Then
                            blnWriteToDB = True
                            strCriteria = .GetData(iRow, 3)
                        Else
                            strCriteria = Nothing
                        End If
                        If Not .GetData(iRow, 4) = Nothing Then
                            blnWriteToDB = True
                            strEquals = .GetData(iRow, 4)
                        Else
                            strEquals = Nothing
                        End If
                        If Not .GetData(iRow, 8) = Nothing Then
                            blnWriteToDB = True
                            strSummary = .GetData(iRow, 8)
                        Else
                            strSummary = Nothing
                        End If

                        If blnWriteToDB Then
                            SQL = "INSERT INTO PM_SavedSearchItems (SearchID, DataField, Selected, Criteria, Equals, Summary) " & _
                                "SELECT " & SearchID & " AS SearchID, " & _
                                "@DataField AS DataField, " & _
                                intSelected & " AS Selected, " & _
                                "@Criteria AS Criteria, " & _
                                "@Equals AS Equals, " & _
                                "@Summary AS Summary"
                            cmd = New SqlCommand(SQL, cnn, trn)
                            ' Appending "" turns a missing field name into an empty string rather
                            ' than Nothing.
                            cmd.Parameters.AddWithValue("@DataField", .GetData(iRow, 2) & "")
                            ' Empty values are sent as DBNull.Value so the column is stored as SQL
                            ' NULL.
                            cmd.Parameters.AddWithValue("@Criteria", If(strCriteria Is Nothing, DBNull.Value, CObj(strCriteria)))
                            cmd.Parameters.AddWithValue("@Equals", If(strEquals Is Nothing, DBNull.Value, CObj(strEquals)))
                            cmd.Parameters.AddWithValue("@Summary", If(strSummary Is Nothing, DBNull.Value, CObj(strSummary)))
                            cmd.ExecuteNonQuery()
                        End If
                    Next
                End With
                ' The commit happens only after every item row is written. The list is then
                ' refilled so a new or renamed search appears in it.
                trn.Commit()
                MsgBox(myCaptions.ReadCaption(47), MsgBoxStyle.Information, MyApp)
                FillLoadSearchCombo()
            Else
                MsgBox(myCaptions.ReadCaption(44), MsgBoxStyle.Exclamation, MyApp)
            End If
        Catch sqlEx As SqlException
            WriteToErrLog(sqlEx, "frmSearch SaveSearch SqlException")
            ' Rolling back also undoes the header write and any item deletion already done in this
            ' save.
            If trn IsNot Nothing AndAlso trn.Connection IsNot Nothing Then trn.Rollback()
            MsgBox(sqlEx.Message, MsgBoxStyle.Critical, MyApp)
        Catch ex As Exception
            WriteToErrLog(ex, "frmSearch SaveSearch")
            If trn IsNot Nothing AndAlso trn.Connection IsNot Nothing Then trn.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Critical, MyApp)
        Finally
            Hourglass(False)
        End Try

    End Sub

    ''' <summary>
    ''' Fills tcboLoad with saved searches, each shown with its SearchID as the item value. Admins
    ''' get the QRY_SavedSearch query and other users get QRY_SavedSearch_User with their gUserID.
    ''' Errors are only logged, with no message box.
    ''' </summary>
    Private Sub FillLoadSearchCombo()
        Dim cmd As SqlCommand
        Dim rdr As SqlDataReader = Nothing

        Hourglass(True)
        Try
            If blnAdmin Then
                'get all saved searches
                cmd = New SqlCommand("QRY_SavedSearch", cnn)
            Else
                'get saved searches for logged in user and global searches
                cmd = New SqlCommand("QRY_SavedSearch_User", cnn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.Add("@UserID", SqlDbType.Int)
                cmd.Parameters("@UserID").Value = gUserID
            End If
            rdr = cmd.ExecuteReader()

            With tcboLoad
                .BeginUpdate()
                .Items.Clear()
                Dim cboItem As ComboBoxItem
                Do While rdr.Read
                    ' Item text is the name, the source caption translated through myDBCaptions,
                    ' the user name and the Updated value, as in "Name (Source) by User on Date".
                    cboItem = New ComboBoxItem(rdr("SearchName") & " (" & myDBCaptions.ReadCaption(rdr("CaptionName")) & ") by " & rdr("UserName") & " on " & rdr("Updated"), CInt(rdr("SearchID")))
                    .Items.Add(cboItem)
                Loop
                .EndUpdate()
            End With
        Catch sqlEx As SqlException
            WriteToErrLog(sqlEx, "frmSearch FillLoadSearchCombo SqlException")
        Catch ex As Exception
            WriteToErrLog(ex, "frmSearch FillLoadSearchCombo")
        Finally
            ' The reader is closed whether or not the fill succeeded.
            If Not rdr Is Nothing Then
                If Not rdr.IsClosed Then
                    rdr.Close()
                End If
            End If
            Hourglass(False)
        End Try
    End Sub

#End Region

#Region "Export to File Code"

    Private Sub btnExportToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportToFile.Click
        Dim strFileExtension As String = ""
        Dim strFileDescription As String = ""

        ' The Excel option builds a workbook through CreateExcelWorkbook and skips the save
        ' dialog. The other options choose an extension and a dialog filter.
        If radExportExcel.Checked Then
            CreateExcelWorkbook()
            Exit Sub
        End If

        If radExportText.Checked Then

            strFileExtension = "csv"
            strFileDescription = "Comma seperated text file (*.csv)"
        ElseIf radExportImage.Checked Then

            strFileExtension = "jpg"
            strFileDescription = "JPEG image (*.jpg)"
        ElseIf radExportExcelFile.Checked Then

            strFileExtension = "xls"
            strFileDescription = "Excel file (*.xls)"
        End If

        'save results

        With sfdExport
            ' If no option is checked, the extension stays "". The dialog still opens, but no Case
            ' below matches, so nothing is saved.
            .Filter = strFileDescription & "|*." & strFileExtension
            .FilterIndex = 0
            .DefaultExt = strFileExtension
            .OverwritePrompt = True
            .CheckPathExists = True
            .RestoreDirectory = False
            .ValidateNames = True
            ' The suggested name uses the chosen extension, for example DMS_Export.csv.
            .FileName = "DMS_Export." & strFileExtension

            Dim strFullPath As String
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                strFullPath = .FileName
                Select Case strFileExtension
                    Case "csv"
                        ' The CSV keeps cell text as the grid displays it. The Excel branch
                        ' includes fixed header cells, and the JPEG branch saves the chart rather
                        ' than the grid.
                        flexResults.SaveGrid(strFullPath, C1.Win.C1FlexGrid.FileFormatEnum.TextComma, C1.Win.C1FlexGrid.FileFlags.AsDisplayed)
                        MsgBox(myCaptions.ReadCaption(56), MsgBoxStyle.Information, MyApp)
                    Case "jpg"
                        Dim FileFormat As System.Drawing.Imaging.ImageFormat = Nothing
                        FileFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                        chartResults.SaveImage(strFullPath, FileFormat)
                        MsgBox(myCaptions.ReadCaption(56), MsgBoxStyle.Information, MyApp)
                    Case "xls"
                        flexResults.SaveExcel(strFullPath, "DMS Export", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                        MsgBox(myCaptions.ReadCaption(56), MsgBoxStyle.Information, MyApp)
                End Select
            End If
        End With
    End Sub

#End Region

#Region "Refresh/Print Chart Code"

    Private Sub btnRefreshChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshChart.Click

        ' The chart rebuild itself is done in RefreshChart.
        RefreshChart()

    End Sub

    Private Sub btnPrintChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintChart.Click
        Dim strTitle As String = ""

        ' The default title is the chart's current header, or the save name when the header is
        ' empty.
        Dim strCaption As String
        If Not chartResults.Header.Text = "" Then
            strCaption = chartResults.Header.Text
        Else
            strCaption = txtSaveName.Text
        End If

        ' InputBox returns "" on Cancel, so cancelling or clearing the box shows the prompt again.
        ' The loop ends only with a non-empty title.
        Do While strTitle = ""
            strTitle = InputBox(myCaptions.ReadCaption(55), MyApp, strCaption)
        Loop
        chartResults.Header.Text = strTitle
        ' The header font is set here and stays on the chart after printing. PrintDialogUsage
        ' shows the print dialog first, and ScaleToFit fits the chart to the page.
        chartResults.Header.Style.Font = New Font("Verdana", 10, FontStyle.Bold Or FontStyle.Underline)
        chartResults.PrintDialogUsage = True
        chartResults.PrintChart(C1.Win.C1Chart.PrintScaleEnum.ScaleToFit)
    End Sub

#End Region

End Class
