' Adds shared styling and a right-click menu to C1FlexGrid controls, writes edited grid rows back
' to the database, and keeps each grid's sort, frozen-column and column-order settings in the
' application's settings tables. FormatGrid styles a grid and hooks its mouse clicks. A
' right-click stores the grid in CurrentGrid and builds a menu whose print, export, filter and
' freeze items all act on that stored grid. Choosing a freeze column creates or reuses a cached
' clsGridSettings for the grid, which saves the frozen count and, through handlers it attaches,
' later sorts and column drags. LoadGridSettings reads those rows back by a name built from the
' grid's parent chain.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Collections.Generic

Public Module GridFunctions
    ''' <summary>
    ''' Grid that was right-clicked last. The print, export, filter and freeze handlers read this
    ''' field instead of their sender, so flex_MouseClick must have set it before any of them run.
    ''' </summary>
    Dim CurrentGrid As C1FlexGrid

    ' Context menu shown last; it is released before the next one is built.
    Dim mnuLastContext As ContextMenuStrip

    ' One settings object per grid, so its sort and drag handlers are attached only once.
    Private GridSettingsCache As New Dictionary(Of C1FlexGrid, clsGridSettings)

    ''' <summary>
    ''' Runs on a grid's Disposed event, so the cache drops entries for disposed grids instead of
    ''' keeping them and their settings objects alive.
    ''' </summary>
    Private Sub ForgetGridSettings(ByVal sender As Object, ByVal e As EventArgs)
        GridSettingsCache.Remove(CType(sender, C1FlexGrid))
    End Sub

    ''' <summary>
    ''' Formats a generic flex grid
    ''' </summary>
    Public Sub FormatGrid(ByVal flex As C1FlexGrid, ByVal blnCanEdit As Boolean, Optional ByVal blnCanAdd As Boolean = False, Optional ByVal AlternateBackColor As Boolean = True)
        ' The fixed-row and subtotal fonts reuse this size, so headers keep the grid's own font
        ' size while switching to bold Verdana.
        Dim sinFontSize As Single
        Try
            With flex
                .AllowEditing = blnCanEdit
                .AllowAddNew = blnCanAdd
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
                .VisualStyle = VisualStyle.Office2007Blue
                .KeyActionTab = KeyActionEnum.MoveAcrossOut

                ' Editable grids select single cells and turn off sorting and column dragging.
                ' Read-only grids select whole rows and get a custom focus colour.
                If blnCanEdit Then
                    .SelectionMode = SelectionModeEnum.Cell
                    .AllowSorting = AllowSortingEnum.None
                    .AllowDragging = AllowDraggingEnum.None
                Else
                    .SelectionMode = SelectionModeEnum.Row
                    .Styles.Focus.BackColor = Color.FromArgb(CType(118, Byte), CType(160, Byte), CType(220, Byte))
                    .Styles.Focus.ForeColor = System.Drawing.SystemColors.HighlightText
                End If

                If AlternateBackColor = True Then
                    .Styles.Alternate.BackColor = Color.FromArgb(CType(216, Byte), CType(231, Byte), CType(252, Byte))
                End If
                ' Grids that accept new rows show the area below the data in the darker workspace
                ' colour. Others blend it with the control background.
                If blnCanAdd Then
                    .Styles.EmptyArea.BackColor = System.Drawing.SystemColors.AppWorkspace
                Else
                    .Styles.EmptyArea.BackColor = System.Drawing.SystemColors.Control
                End If

                sinFontSize = flex.Font.Size

                .Styles.Fixed.Font = New Font("Verdana", sinFontSize, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                .Styles.Highlight.BackColor = Color.FromArgb(CType(50, Byte), CType(109, Byte), CType(202, Byte))
                .Styles(CellStyleEnum.Subtotal0).BackColor = Color.FromArgb(CType(144, Byte), CType(153, Byte), CType(174, Byte))
                .Styles(CellStyleEnum.Subtotal0).Font = New Font("Verdana", sinFontSize, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                .Styles(CellStyleEnum.Subtotal1).BackColor = Color.FromArgb(CType(133, Byte), CType(146, Byte), CType(181, Byte))
            End With
            ' Hooks the right-click menu. The same handler serves every grid formatted here.
            AddHandler flex.MouseClick, AddressOf flex_MouseClick
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modFlexGrid FormatGrid", eErrorLevel.Low, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' On a right-click over a grid with at least one row, this releases the previous menu and
    ''' builds a new one. The new menu has print, fit-to-width print, Excel export, filter and a
    ''' freeze submenu, and it is shown at the click point. Captions come from myCaptions by number
    ''' and icons from clsImages. Other buttons only update CurrentGrid.
    ''' </summary>
    Public Sub flex_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            CurrentGrid = CType(sender, C1FlexGrid)

            If CurrentGrid.Rows.Count > 0 AndAlso e.Button = Windows.Forms.MouseButtons.Right Then
                Dim clsImg As New clsImages
                ' Disposing the previous menu before building the next keeps menus and their items
                ' from piling up on every right-click.
                If mnuLastContext IsNot Nothing Then mnuLastContext.Dispose()
                Dim mnuContext As New ContextMenuStrip
                mnuLastContext = mnuContext
                Dim mnuOption As ToolStripMenuItem

                mnuOption = New ToolStripMenuItem(myCaptions.ReadCaption(135), clsImg.LoadResource("printer_16x16"))
                mnuContext.Items.Add(mnuOption)
                AddHandler mnuOption.Click, AddressOf PrintGrid

                mnuOption = New ToolStripMenuItem(myCaptions.ReadCaption(136), clsImg.LoadResource("printer_16x16"))
                mnuContext.Items.Add(mnuOption)
                AddHandler mnuOption.Click, AddressOf PrintGridWidth

                mnuOption = New ToolStripMenuItem(myCaptions.ReadCaption(137), clsImg.LoadResource("Excel_16x16"))
                mnuContext.Items.Add(mnuOption)
                AddHandler mnuOption.Click, AddressOf ExportGridExcel

                mnuOption = New ToolStripMenuItem(myCaptions.ReadCaption(155), clsImg.LoadResource("zoom_16x16"))
                mnuContext.Items.Add(mnuOption)
                AddHandler mnuOption.Click, AddressOf FilterGrid

                ' The freeze submenu lists the visible columns.
                If CurrentGrid.Cols.Count > 0 And CurrentGrid.Rows.Count > 0 Then
                    mnuOption = New ToolStripMenuItem(myCaptions.ReadCaption(195))
                    For intCol As Integer = 0 To CurrentGrid.Cols.Count - 1
                        If CurrentGrid.Cols(intCol).Visible Then
                            Dim mnuFrozenColOption As New SystemClasses.ToolStripMenuItemID
                            mnuFrozenColOption.ID = intCol
                            ' Each freeze item carries its column index in ID. It takes its text
                            ' from the cell in row 0, which serves as the column header.
                            mnuFrozenColOption.Text = CurrentGrid.Item(0, intCol)
                            mnuFrozenColOption.CheckOnClick = True
                            ' Frozen is a count after the fixed columns, not an index. With no
                            ' fixed columns and Frozen = 3, the item for column 2 is checked.
                            If intCol + 1 = CurrentGrid.Cols.Fixed + CurrentGrid.Cols.Frozen Then
                                mnuFrozenColOption.Checked = True
                            End If
                            AddHandler mnuFrozenColOption.Click, AddressOf ChangeFrozenCols
                            mnuOption.DropDownItems.Add(mnuFrozenColOption)
                        End If
                    Next
                    mnuContext.Items.Add(mnuOption)
                End If

                mnuContext.Show(CurrentGrid, e.X, e.Y)
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modFlexGrid flex_MouseClick", eErrorLevel.Low, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Prints CurrentGrid with page setup and print dialogs, passing MyApp as the document name.
    ''' </summary>
    Public Sub PrintGrid(ByVal sender As Object, ByVal e As EventArgs)
        CurrentGrid.PrintGrid(MyApp, PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog)
    End Sub

    Public Sub PrintGridWidth(ByVal sender As Object, ByVal e As EventArgs)
        ' Same as PrintGrid, but scaled so all columns fit the page width.
        CurrentGrid.PrintGrid(MyApp, PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog)
    End Sub

    Public Sub ExportGridExcel(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim newDialog As New SaveFileDialog
            With newDialog
                .DefaultExt = ".xls"
                ' Suggests the grid name with the text flex removed, so flexStock gives Stock.
                .FileName = Replace(CurrentGrid.Name, "flex", "")
                .Filter = "Excel workbook|*.xls"
                .FilterIndex = 1
                If .ShowDialog = DialogResult.OK Then
                    ' Writes to a sheet named PM_Export. The file includes the header cells and
                    ' uses the text as displayed rather than the raw values.
                    CurrentGrid.SaveExcel(.FileName, "PM_Export", FileFlags.IncludeFixedCells Or FileFlags.AsDisplayed)
                End If
            End With
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modFlexGrid ExportGridExcel", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    Public Sub FilterGrid(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim frmFilter As New frmFilterGrid
            ' The filter form works on the grid passed through this field, so the field must be
            ' set before ShowDialog.
            frmFilter._flexFilter = CurrentGrid
            frmFilter.ShowDialog()
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modFlexGrid FilterGrid", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Click handler for a freeze submenu item. It sets the grid's frozen count from the item's ID
    ''' and stores that count in the grid's settings. Senders of any other type are ignored.
    ''' </summary>
    Public Sub ChangeFrozenCols(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If TypeOf sender Is SystemClasses.ToolStripMenuItemID Then
                Dim menu As SystemClasses.ToolStripMenuItemID = CType(sender, SystemClasses.ToolStripMenuItemID)
                ' Turns the chosen column index into a count after the fixed columns. With no
                ' fixed columns, picking column 2 freezes columns 0 to 2, giving Frozen = 3.
                CurrentGrid.Cols.Frozen = Math.Max(0, menu.ID + 1 - CurrentGrid.Cols.Fixed)

                ' One settings object is kept per grid. Its constructor also makes sure the settings
                ' tables exist and attaches sort and drag handlers to the grid.
                Dim clsGrid As clsGridSettings = Nothing
                If Not GridSettingsCache.TryGetValue(CurrentGrid, clsGrid) Then
                    clsGrid = New clsGridSettings(CurrentGrid)
                    GridSettingsCache.Add(CurrentGrid, clsGrid)
                    ' The Disposed handler is added once, together with the cache entry it later
                    ' removes.
                    AddHandler CurrentGrid.Disposed, AddressOf ForgetGridSettings
                End If
                ' Saves the value after clamping, so choosing one of the fixed columns stores 0.
                clsGrid.SaveGridFrozenCols(CurrentGrid.Cols.Frozen)
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modFlexGrid ExportGridExcel", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the DB with the changes made on the grid
    ''' </summary>
    Public Sub UpdateDBGrid(ByVal flex As C1FlexGrid, ByVal pTableName As String, ByVal pIDFieldName As String)
        ' Walks the data rows from row 1. For each row whose column 0, passed through NullToZero,
        ' is above zero, it builds one update from the row's visible cells that are not Nothing.
        ' Each value is keyed by the field name held in its column's UserData, and the update runs
        ' on PMdb.cnn.
        Dim intRow As Integer
        Dim intCol As Integer
        Dim colFirstCol As Integer
        Dim colUpdateFields As clsColumnList

        Try
            With flex
                If .Rows.Count > 1 Then
                    ' Starts after the fixed columns, or at column 1 when there are none, so the
                    ' ID in column 0 is never written as a field. With Cols.Fixed = 2, columns 2
                    ' onward are used.
                    colFirstCol = 1
                    If .Cols.Fixed > 0 Then
                        colFirstCol = .Cols.Fixed
                    End If
                    For intRow = 1 To .Rows.Count - 1
                        If NullToZero(.Item(intRow, 0)) > 0 Then
                            ' A fresh column list per row, so one row's values never carry into
                            ' the next row's update.
                            colUpdateFields = New clsColumnList(pTableName)
                            For intCol = colFirstCol To .Cols.Count - 1
                                If .Cols(intCol).Visible Then
                                    If .Item(intRow, intCol) IsNot Nothing Then ' only update values when something is found on the grid
                                        colUpdateFields.AddFieldValue(CStr(.Cols(intCol).UserData), .Item(intRow, intCol), False)
                                    End If
                                End If
                            Next
                            If colUpdateFields.colFields.Count > 0 Then ' NOTE that it may happen that there are no updateable fields starting from the first column
                                ' The filter is the ID field equal to column 0 as a Long. With
                                ' pIDFieldName StockID and 42 in column 0, it reads StockID = 42.
                                colUpdateFields.ExecuteUpdate(PMdb.cnn, pIDFieldName & " = " & CLng(.Item(intRow, 0)), True)
                            End If
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modFlexGrid UpdateDBGrid", eErrorLevel.Medium, "", False)
        End Try
    End Sub
End Module

''' <summary>
''' Stores one grid's sort column and direction, frozen-column count and column order as rows in
''' mySettings.Options, keyed by a dotted name built from the grid's named parents. Creating an
''' instance makes sure the GridSettings and GridColumns tables exist and hooks the grid's drag and
''' sort events, so changes are saved as they happen. LoadGridSettings applies the stored values
''' back to the grid.
''' </summary>
Public Class clsGridSettings
    Private flex As C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' The table check runs before the handlers are attached, because both handlers write to those
    ''' tables.
    ''' </summary>
    Sub New(ByVal pFlexGrid As C1.Win.C1FlexGrid.C1FlexGrid)
        flex = pFlexGrid
        CheckSettings()
        AddHandler flex.AfterDragColumn, AddressOf flex_AfterDragColumn
        AddHandler flex.AfterSort, AddressOf flex_AfterSort
    End Sub

    Private Sub flex_AfterDragColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.DragRowColEventArgs)
        SaveGridColOrder()
    End Sub
    Private Sub flex_AfterSort(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.SortColEventArgs)
        SaveGridSortOrder(e)
    End Sub

    ''' <summary>
    ''' Creates the GridSettings and GridColumns tables, linked by GridID, only when GridSettings is
    ''' not already in the options DataSet. GridSettings gets an auto-numbered GridID from 1 plus
    ''' name, sort column, sort type and frozen count. GridColumns gets GridID, ColumnIndex and
    ''' ColumnName. The flag turns True when the table is found, and then nothing is created.
    ''' </summary>
    Private Sub CheckSettings()
        Dim blnCreateTable As Boolean
        Dim intTable As Integer
        Dim sqlColumn As DataColumn
        Dim sqlRelation As DataRelation
        Dim sqlTable As DataTable

        Try
            blnCreateTable = False
            For intTable = 0 To mySettings.Options.Tables.Count - 1
                If mySettings.Options.Tables(intTable).TableName = "GridSettings" Then
                    blnCreateTable = True
                    Exit For
                End If
            Next intTable
            If Not blnCreateTable Then
                sqlTable = New DataTable("GridSettings")
                sqlColumn = New DataColumn("GridID")
                sqlColumn.DataType = System.Type.GetType("System.Int32")
                sqlColumn.AutoIncrement = True
                sqlColumn.AutoIncrementSeed = 1
                sqlColumn.Unique = True
                sqlTable.Columns.Add(sqlColumn)
                sqlColumn = New DataColumn("GridName")
                sqlTable.Columns.Add(sqlColumn)
                sqlColumn = New DataColumn("GridSortCol")
                sqlTable.Columns.Add(sqlColumn)
                sqlColumn = New DataColumn("GridSortType")
                sqlTable.Columns.Add(sqlColumn)
                sqlColumn = New DataColumn("GridFrozenCols")
                sqlTable.Columns.Add(sqlColumn)
                mySettings.Options.Tables.Add(sqlTable)
                ' GridSettings is saved first, and the relation below needs both tables in the
                ' DataSet before it can be added.
                mySettings.SaveNow()

                sqlTable = New DataTable("GridColumns")
                sqlColumn = New DataColumn("GridID") : sqlColumn.DataType = System.Type.GetType("System.Int32")
                sqlTable.Columns.Add(sqlColumn)
                sqlColumn = New DataColumn("ColumnIndex") : sqlColumn.DataType = System.Type.GetType("System.Int32")
                sqlTable.Columns.Add(sqlColumn)
                sqlColumn = New DataColumn("ColumnName")
                sqlTable.Columns.Add(sqlColumn)
                mySettings.Options.Tables.Add(sqlTable)
                ' Makes GridSettings.GridID the parent key of the GridColumns rows.
                sqlRelation = New DataRelation("GridIDRelation", mySettings.Options.Tables("GridSettings").Columns.Item("GridID"), mySettings.Options.Tables("GridColumns").Columns.Item("GridID"))
                mySettings.Options.Relations.Add(sqlRelation)
                mySettings.SaveNow()
            End If

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsGridSettings CheckSettings", eErrorLevel.High, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Joins the names of all named ancestors, outermost first, then adds the grid name. A grid
    ''' flexStock on panel pnlTop on form frmMain gives frmMain.pnlTop.flexStock. Unnamed containers
    ''' are skipped, and a grid with no named parent gives .flexStock. This string is the lookup key
    ''' for every settings row.
    ''' </summary>
    Private Function GridName() As String
        Dim parent As Control
        Dim sResult As String = ""

        parent = flex.Parent
        Do Until parent Is Nothing
            If parent.Name <> "" Then
                sResult = parent.Name + IIf(sResult = "", "", "." + sResult)
            End If
            parent = parent.Parent
        Loop
        sResult = sResult + "." + flex.Name
        Return sResult
    End Function

    ''' <summary>
    ''' Finds or adds this grid's GridSettings row, then stores each column's name by index in
    ''' GridColumns. Stored rows, read in ColumnIndex order, are overwritten position by position,
    ''' and columns beyond them get new rows. With 5 stored rows and 7 columns, rows 0 to 4 are
    ''' updated and two rows are added.
    ''' </summary>
    Public Sub SaveGridColOrder()
        Dim intGridID As Integer = 0
        Dim intColumn As Integer
        Dim sqlRows() As DataRow
        Dim sqlRow As DataRow
        Dim sqlTable As DataTable

        Try
            sqlTable = mySettings.Options.Tables("GridSettings")
            sqlRows = sqlTable.Select("GridName='" + GridName() + "'")
            If sqlRows.Length = 0 Then
                sqlRow = sqlTable.NewRow
                sqlRow.Item("GridName") = GridName()
                sqlTable.Rows.Add(sqlRow)
                ' GridID is filled by the column's auto-increment when the row is created, so it
                ' can be read straight after adding.
                intGridID = CInt(sqlRow.Item("GridID"))
            Else
                intGridID = CInt(sqlRows(0).Item("GridID"))
            End If

            sqlTable = mySettings.Options.Tables("GridColumns")
            sqlRows = sqlTable.Select("GridID=" + CStr(intGridID), "ColumnIndex")

            With flex
                For intColumn = 0 To .Cols.Count - 1
                    If sqlRows.Length > intColumn Then
                        sqlRow = sqlRows(intColumn)
                        sqlRow.Item("ColumnName") = .Cols.Item(intColumn).Name
                        sqlRow.AcceptChanges()
                    Else
                        sqlRow = sqlTable.NewRow
                        sqlRow.Item("GridID") = intGridID
                        sqlRow.Item("ColumnIndex") = intColumn
                        sqlRow.Item("ColumnName") = .Cols.Item(intColumn).Name
                        sqlTable.Rows.Add(sqlRow)
                    End If
                Next
            End With
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsGridSettings SaveGridSettings", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Records the sorted column's name and the direction as DESC or ASC, creating this grid's
    ''' GridSettings row on first use. Any other sort flag leaves GridSortType as it was, or empty
    ''' on a new row.
    ''' </summary>
    Public Sub SaveGridSortOrder(ByVal e As C1.Win.C1FlexGrid.SortColEventArgs)
        Try
            Dim sqlRows() As DataRow
            Dim sqlRow As DataRow
            Dim sqlTable As DataTable

            sqlTable = mySettings.Options.Tables("GridSettings")
            sqlRows = sqlTable.Select("GridName='" + GridName() + "'")

            If sqlRows.Length = 0 Then
                sqlRow = sqlTable.NewRow
                sqlRow.Item("GridName") = GridName()
                sqlRow.Item("GridSortCol") = flex.Cols.Item(e.Col).Name
                If e.Order = C1.Win.C1FlexGrid.SortFlags.Descending Then
                    sqlRow.Item("GridSortType") = "DESC"
                ElseIf e.Order = C1.Win.C1FlexGrid.SortFlags.Ascending Then
                    sqlRow.Item("GridSortType") = "ASC"
                End If
                sqlTable.Rows.Add(sqlRow)
            Else
                sqlRow = sqlRows(0)
                sqlRow.Item("GridSortCol") = flex.Cols.Item(e.Col).Name
                If e.Order = C1.Win.C1FlexGrid.SortFlags.Descending Then
                    sqlRow.Item("GridSortType") = "DESC"
                ElseIf e.Order = C1.Win.C1FlexGrid.SortFlags.Ascending Then
                    sqlRow.Item("GridSortType") = "ASC"
                End If
                sqlRow.AcceptChanges()
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsGridSettings SaveGridSortOrder", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the frozen-column count in this grid's GridSettings row, adding the row when the grid
    ''' has none yet.
    ''' </summary>
    Public Sub SaveGridFrozenCols(ByVal iFrozenCols As Integer)
        Try
            Dim sqlRows() As DataRow
            Dim sqlRow As DataRow
            Dim sqlTable As DataTable

            sqlTable = mySettings.Options.Tables("GridSettings")
            sqlRows = sqlTable.Select("GridName='" + GridName() + "'")

            If sqlRows.Length = 0 Then
                sqlRow = sqlTable.NewRow
                sqlRow.Item("GridName") = GridName()
                sqlRow.Item("GridFrozenCols") = iFrozenCols
                sqlTable.Rows.Add(sqlRow)
            Else
                sqlRow = sqlRows(0)
                sqlRow.Item("GridFrozenCols") = iFrozenCols
                sqlRow.AcceptChanges()
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsGridSettings SaveGridSortOrder", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the saved settings when the grid has a row beyond the first. It sorts by the stored
    ''' column name and direction, where anything other than DESC sorts ascending. It restores a
    ''' positive frozen count, then moves each stored column, found by name, to its stored index in
    ''' ascending ColumnIndex order.
    ''' </summary>
    Public Sub LoadGridSettings()
        Dim sqlRows() As DataRow
        Dim sqlRow As DataRow
        Dim sqlTable As DataTable
        Dim srtDirection As C1.Win.C1FlexGrid.SortFlags
        Dim colGrid As C1.Win.C1FlexGrid.Column

        Try
            Try
                sqlTable = mySettings.Options.Tables("GridSettings")
                sqlRows = sqlTable.Select("GridName='" + GridName() + "'")
                ' Rows.Count > 1 means at least one row after the header row. With only the
                ' header, nothing is applied.
                If sqlRows.Length > 0 And flex.Rows.Count > 1 Then
                    sqlRow = sqlRows(0)
                    If Not IsNull(sqlRow.Item("GridSortCol")) And Not IsNull(sqlRow.Item("GridSortType")) Then
                        If sqlRow.Item("GridSortType") = "DESC" Then
                            srtDirection = C1.Win.C1FlexGrid.SortFlags.Descending
                        Else
                            srtDirection = C1.Win.C1FlexGrid.SortFlags.Ascending
                        End If
                        flex.Sort(srtDirection, flex.Cols.Item(sqlRow.Item("GridSortCol").ToString).Index)
                    End If

                    ' A stored value that does not give a positive number leaves the grid's
                    ' current frozen setting unchanged.
                    If NullToZero(sqlRow.Item("GridFrozenCols")) > 0 Then
                        flex.Cols.Frozen = CInt(sqlRow.Item("GridFrozenCols"))
                    End If

                    sqlTable = mySettings.Options.Tables("GridColumns")
                    sqlRows = sqlTable.Select("GridID=" & sqlRow.Item("GridID"), "ColumnIndex")
                    For Each sqlRow In sqlRows
                        colGrid = flex.Cols.Item(sqlRow.Item("ColumnName").ToString)
                        If colGrid.Index <> sqlRow.Item("ColumnIndex") Then
                            flex.Cols.Move(colGrid.Index, CInt(sqlRow.Item("ColumnIndex")))
                        End If
                    Next
                End If
            Catch ex As Exception
                ErrLog.WriteToErrLog(ex, "clsGridSettings LoadGridSettings", eErrorLevel.Medium, "", False)
            End Try
        Finally
            ' Redraw is switched on even when loading fails, so a grid whose drawing was suspended
            ' still gets repainted.
            flex.Redraw = True
        End Try
    End Sub

End Class
