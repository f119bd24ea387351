' Maps local product names and pack sizes to reference product and unit records, and lets the user
' hide reference products, using four tabs that each hold a grid. Each Fill method picks a query
' from a mode byte, reads it through a SqlDataReader on PMDB.cnn and rebuilds its grid, with a
' caption row fixed as the header. Editing the one editable column fires AfterEdit, which calls a
' Save method that writes that row back straight away with an UPDATE, so nothing waits for a
' separate save. Every method assigns the shared SQL variable just before using it, so its value
' from an earlier call never carries over. Errors are written to SystemGlobals.ErrLog and not
' rethrown, and a failed load can leave a grid partly filled.
Option Strict Off
Option Explicit On 

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports PMClassLib
Imports PMClassLib.SystemGlobals
Imports PMClassLib.SystemFunctions
Imports C1.Win.C1FlexGrid

Public Class frmProductSync

    ''' <summary>
    ''' Maps ProdID to DisplayAs text and serves as the DataMap for column 1 of flexProducts, so the
    ''' grid stores the ID but shows the name. It must be filled before FillGrid runs.
    ''' </summary>
    Dim cboProducts As New System.Collections.Specialized.ListDictionary
    ''' <summary>
    ''' Maps UnitID to UnitText and serves as the DataMap for column 1 of flexUnits. It is filled
    ''' only at Load, so units added while the form is open are not shown until it is opened again.
    ''' </summary>
    Dim cboUnits As New System.Collections.Specialized.ListDictionary

    Private Sub frmProductSync_Load(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles MyBase.Load
        
        ' Format grid
        GridFunctions.FormatGrid(flexProducts, True, False, True)
        ' The product dictionary is filled before FillGrid(0) so that the DataMap FillGrid
        ' attaches already has entries when the first rows are drawn.
        FillProductCombo()
        FillGrid(0)
        ' The other three grids are only formatted here. Their data loads when their tab is
        ' selected, in tabProducts_SelectedIndexChanged.
        GridFunctions.FormatGrid(flexProductUnits, True, False, True)
        FillUnitsCombo()
        GridFunctions.FormatGrid(flexUnits, True, False, True)
        GridFunctions.FormatGrid(flexHide, True, False, True)


    End Sub

    ''' <summary>
    ''' Keeps the tab control and the first tab's grid filling the form with a 5-pixel margin. For
    ''' example, a form 800 wide with the tab at Left 10 gives a tab width of 785. Only flexProducts
    ''' is sized here; flexUnits is sized when its tab is selected.
    ''' </summary>
    Private Sub frmProductSync_Resize(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles MyBase.Resize

        ' Make form full size.
        tabProducts.Width = Me.Width - tabProducts.Left - 5
        tabProducts.Height = Me.Height - tabProducts.Top - 5
        flexProducts.Width = tpgSync.Width - flexProducts.Left - 5
        flexProducts.Height = tpgSync.Height - flexProducts.Top - 5
        btnClose.Left = Me.Width - btnClose.Width - 5

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, _
                              ByVal e As System.EventArgs) Handles btnClose.Click

        ' The form does not call Close itself. It only removes itself from the SystemGlobals.Forms
        ' collection.
        SystemGlobals.Forms.Remove(Me)

    End Sub

    ''' <summary>
    ''' Rebuilds flexProducts with one row per distinct pair of local product name and mapped
    ''' reference ID. All three queries inner-join CW_Products to PM_SyncProducts on UserID and
    ''' ProductCode, so products with no sync row never appear. Because DISTINCT covers both
    ''' columns, a name mapped to two different IDs shows as two rows.
    ''' </summary>
    Private Sub FillGrid(ByVal iMode As Byte)
        ' Purpose:      Call appropriate sub to fill in grid.
        '
        ' Parameter(s): iMode = options displayed (0 = all,
        '               1 = unsynchronised, 2 = different)
        ' Returns:      None
        ' Date:         7/3/2010

        Select Case iMode
            Case 0
                SQL = "SELECT DISTINCT " & _
                        "CW_Products.Product, " & _
                        "PM_SyncProducts.ProCheckID " & _
                      "FROM CW_Products " & _
                      "INNER JOIN PM_SyncProducts " & _
                      "ON CW_Products.UserID = PM_SyncProducts.UserID " & _
                      "AND CW_Products.ProductCode = PM_SyncProducts.ProductCode " & _
                      "ORDER BY CW_Products.Product"
            ' Mode 1 keeps only rows whose sync record has no reference ID yet.
            Case 1
                SQL = "SELECT DISTINCT " & _
                        "CW_Products.Product, " & _
                        "PM_SyncProducts.ProCheckID " & _
                      "FROM CW_Products " & _
                      "INNER JOIN PM_SyncProducts " & _
                      "ON CW_Products.UserID = PM_SyncProducts.UserID " & _
                      "AND CW_Products.ProductCode = PM_SyncProducts.ProductCode " & _
                      "WHERE (PM_SyncProducts.ProCheckID IS NULL) " & _
                      "ORDER BY CW_Products.Product"
            ' Mode 2 inner-joins the reference data and keeps only rows where the local name
            ' differs from the mapped reference name. Unmapped rows, whose ID is NULL, fail that
            ' join, so they are left out.
            Case 2
                SQL = "SELECT DISTINCT " & _
                        "CW_Products.Product, " & _
                        "PM_SyncProducts.ProCheckID " & _
                      "FROM CW_Products " & _
                      "INNER JOIN PM_SyncProducts " & _
                      "ON CW_Products.UserID = PM_SyncProducts.UserID " & _
                      "AND CW_Products.ProductCode = PM_SyncProducts.ProductCode " & _
                      "INNER JOIN PROCHECK_ProductData " & _
                      "ON PM_SyncProducts.ProCheckID = PROCHECK_ProductData.ProdID " & _
                      "AND CW_Products.Product <> PROCHECK_ProductData.ProductName " & _
                      "ORDER BY CW_Products.Product"
        End Select
        With flexProducts
            Dim sCaption As String
            Dim myReader As SqlClient.SqlDataReader = Nothing

            Try
                Hourglass(True)
                ' The reader holds PMDB.cnn until it is closed. The Finally block closes it so the
                ' next command on the same connection can run.
                Dim cmdGeneric As New SqlClient.SqlCommand(SQL, PMDB.cnn)
                myReader = cmdGeneric.ExecuteReader()
                .Redraw = False
                ' Clearing all rows and then adding a single caption puts the header text in
                ' column 0 only. Rows.Fixed = 1 turns that first row into the header.
                .Rows.Count = 0
                .Cols.Count = 2
                sCaption = SystemGlobals.myCaptions.ReadCaption(13)
                .AddItem(sCaption)
                .Rows.Fixed = 1
                ' With the DataMap set, column 1 holds the ID while the cell shows the matching
                ' DisplayAs text from cboProducts.
                CType(.Cols(1), C1.Win.C1FlexGrid.Column).DataMap = cboProducts
                .Cols(1).Caption = SystemGlobals.myCaptions.ReadCaption(14)
                Do While myReader.Read
                    sCaption = myReader.Item(0)
                    .AddItem(sCaption)
                    ' AddItem appends the name as a new last row, so Rows.Count - 1 is that row.
                    ' The ID, or DBNull when unmapped, is written into column 1 with coercion on.
                    .SetData(.Rows.Count - 1, 1, myReader.Item(1), True)
                Loop
                ' Format columns.
                CType(.Cols(1), C1.Win.C1FlexGrid.Column).DataType = GetType(Integer)
                ' Sets left alignment so the mapped text lines up like the name column and does
                ' not follow the numeric data type.
                CType(.Cols(1), C1.Win.C1FlexGrid.Column).TextAlign = TextAlignEnum.LeftCenter
                ' Size columns.
                .AutoSizeCols(0, 1, 2)
                .Row = 0
                .Redraw = True
            Catch exSQL As Exception
                ' Any failure, including an unknown mode that leaves SQL unchanged, is only
                ' logged. The grid keeps whatever rows were added before the error.
                SystemGlobals.ErrLog.WriteToErrLog(exSQL, "frmProductSync FillGrid", eErrorLevel.Warning)
            Finally
                If Not myReader Is Nothing Then
                    If Not myReader.IsClosed Then
                        myReader.Close()
                    End If
                End If
                Hourglass(False)
            End Try

        End With

    End Sub

    ''' <summary>
    ''' A single handler serves four buttons and chooses an action by the sender's Name, read
    ''' late-bound under Option Strict Off. A renamed button matches no Case and then does nothing.
    ''' </summary>
    Private Sub RefreshGrid(ByVal sender As Object, ByVal e As System.EventArgs) _
                            Handles btnShowUnsync.Click, btnAutoMatch.Click, btnShowAll.Click, btnShowDifferent.Click
        ' Purpose:      Unsynchronised or all products, depending on which button is clicked.
        '               All unknown products are synchronised.
        ' Parameters:   sender = object which sent message, e = arguments from sender
        ' Returns:      None
        ' Date:         7/3/2010

        Dim sButtonName As String
        Dim cmdSync As SqlCommand

        sButtonName = sender.name.ToString
        Select Case sButtonName
            Case "btnShowUnsync"
                ' Show unknown products
                FillGrid(1)
            Case "btnAutoMatch"
                ' Automatically match all products
                cmdSync = New SqlCommand("UP_AutoMatchProducts", PMDB.cnn)
                cmdSync.ExecuteNonQuery()
                FillGrid(0)
            Case "btnShowAll"
                ' Show all products
                FillGrid(0)
            Case "btnShowDifferent"
                ' Show all misspelled products
                FillGrid(2)
        End Select

    End Sub

    ''' <summary>
    ''' Reloads cboProducts from QRY_PROCHECK_Products. Clear runs first so that calling it again
    ''' does not add duplicate keys. A repeated ProdID in the results makes ListDictionary.Add
    ''' throw, and the dictionary is left filled up to that row.
    ''' </summary>
    Private Sub FillProductCombo()
        ' Purpose:		Fill in the product combobox
        ' Parameters:	None
        ' Returns:		None

        Dim dtrProductData As SqlDataReader = Nothing

        Try
            Hourglass(True)
            Dim cmdProductData As New SqlCommand("QRY_PROCHECK_Products", PMDB.cnn)
            dtrProductData = cmdProductData.ExecuteReader

            cboProducts.Clear()
            Do While dtrProductData.Read
                cboProducts.Add(dtrProductData("ProdID"), dtrProductData("DisplayAs"))
            Loop
            ' The explicit Close releases the connection on success. The Finally block covers the
            ' case where an exception skipped it.
            dtrProductData.Close()

        Catch sqlError As SqlException
            SystemGlobals.ErrLog.WriteToErrLog(sqlError, "frmProductSync FillProductCombo SqlException", eErrorLevel.Normal)
        Catch exError As Exception
            SystemGlobals.ErrLog.WriteToErrLog(exError, "frmProductSync FillProductCombo", eErrorLevel.Normal)
        Finally
            If Not dtrProductData Is Nothing Then
                If Not dtrProductData.IsClosed Then
                    dtrProductData.Close()
                End If
            End If
            Hourglass(False)
        End Try

    End Sub

    Private Sub flexProducts_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) _
                                        Handles flexProducts.BeforeEdit

        ' Column 0 holds the local product name, which is the key SaveRow updates by, so it is
        ' read-only. Only the mapping column can be edited.
        Select Case e.Col
            Case 0
                ' Column 0
                e.Cancel = True
        End Select

    End Sub

    Private Sub flexProducts_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) _
                                       Handles flexProducts.AfterEdit
        ' Each edit is saved at once, and only for the edited row.
        SaveRow(e.Row)
    End Sub

    Private Sub flexProducts_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles flexProducts.KeyUp

        ' Pressing Delete clears the mapping. The cell is set to DBNull without coercion, and
        ' SaveRow then writes NULL.
        If e.KeyCode = Keys.Delete Then
            flexProducts.SetData(flexProducts.Row, 1, DBNull.Value, False)
            SaveRow(flexProducts.Row)
        End If
        
    End Sub

    ''' <summary>
    ''' Writes the ID in column 1 of the given row back through the view VW_UpdateSyncProducts. The
    ''' row is matched by its local product name, so every sync record with that name gets the same
    ''' ID.
    ''' </summary>
    Private Sub SaveRow(ByVal iRow As Integer)

        Dim sProduct As String
        Dim oProCheckID As Object
        Dim ucmdUpdate As SqlCommand

        Try
            Hourglass(True)
            With flexProducts
                ' Columns are resized first so that the new mapped text, which may be longer,
                ' fits.
                .AutoSizeCols(0, 1, 2)
                ' If deleted, set to NULL
                If IsNull(.GetData(iRow, 1)) Then
                    oProCheckID = DBNull.Value
                Else
                    ' The ID is sent as a string parameter. An empty cell becomes DBNull, so the
                    ' column is set to NULL.
                    oProCheckID = CStr(.GetData(iRow, 1))
                End If
                sProduct = .GetData(iRow, 0)
                ' Parameters carry both values, so a product name containing quotes needs no
                ' escaping.
                SQL = "UPDATE VW_UpdateSyncProducts SET ProCheckID = @ProCheckID" & _
                       " WHERE (CWProduct = @Product)"
                ucmdUpdate = New SqlCommand(SQL, PMDB.cnn)
                ucmdUpdate.Parameters.AddWithValue("@ProCheckID", oProCheckID)
                ucmdUpdate.Parameters.AddWithValue("@Product", sProduct)
                ucmdUpdate.ExecuteNonQuery()
            End With
        Catch exUpdate As Exception
            ' Report the error and continue
            SystemGlobals.ErrLog.WriteToErrLog(exUpdate, "frmProductSync SaveRow", eErrorLevel.Warning)
        Finally
            Hourglass(False)
        End Try

    End Sub

    Private Sub tabProducts_SelectedIndexChanged(ByVal sender As Object, _
                                                 ByVal e As System.EventArgs) _
                                                 Handles tabProducts.SelectedIndexChanged
        ' Purpose:  Update the grids
        ' Date:     5/3/2010

        Select Case tabProducts.SelectedTab.Name
            ' The sync tab has no action here. Its grid loads at startup and through its buttons.
            Case "tpgSync"
            Case "tpgMissingUnits"
                ' Every tab except the sync tab reloads its grid each time it is selected. Because
                ' edits are saved immediately, a reload loses no changes.
                FillMissingUnitsGrid()
            Case "tpgUnits"
                ' flexUnits is sized here rather than in the Resize handler, so it only fits the
                ' tab when the tab is selected.
                flexUnits.Width = tpgUnits.Width - flexUnits.Left - 5
                flexUnits.Height = tpgUnits.Height - flexUnits.Top - 5
                FillUnitsGrid(0)
            Case "tpgHide"
                FillHiddenGrid(0)
        End Select

    End Sub

    ''' <summary>
    ''' Works in two steps. First it builds a drop-down list of unit texts from APP_Units. Then it
    ''' lists products that have no pack size, so the user can pick one for each.
    ''' </summary>
    Private Sub FillMissingUnitsGrid()
        ' Purpose:      Select distinct units not in APP_Units where there is no pack size.
        ' Date:         9/1/2003 (not exact)

        Dim sSaveUnitID As String = ""
        ' Collects unit texts as a pipe-separated ComboList string, each text preceded by "|". For
        ' example, units Bag and Box give "|Bag|Box". A leading pipe makes the C1 editor a combo
        ' that also accepts typed text.
        Dim sUnits As String = ""
        Dim myReader As SqlClient.SqlDataReader = Nothing

        ' Get all existing units.
        SQL = "SELECT * FROM APP_Units WHERE (UnitType=1)"
        ' If this query fails, sUnits stays empty and the grid is still filled, but with an empty
        ' list.
        Try
            Dim cmdUnit As New SqlClient.SqlCommand(SQL, PMDB.cnn)
            myReader = cmdUnit.ExecuteReader
            Do While myReader.Read
                sUnits &= "|"
                sUnits &= myReader.Item("UnitText")
            Loop
        Catch exAdmin As Exception
            SystemGlobals.ErrLog.WriteToErrLog(exAdmin, "frmProductSync FillMissingUnitsGrid Units", eErrorLevel.Warning)
        Finally
            ' The same reader variable is used for the second query, so it has to be closed here
            ' before the connection can run another command.
            If Not myReader Is Nothing Then
                If Not myReader.IsClosed Then
                    myReader.Close()
                End If
            End If
        End Try

        ' Get all records in CW_Products with no pack size.
        SQL = "SELECT DISTINCT Product, PackSize FROM CW_Products " & _
                "WHERE (PackSize IS NULL) AND (RecordStatus < 180) " & _
                "ORDER BY Product"
        ' The query returns one row per product name. PackSize is always NULL because of the WHERE
        ' clause, so DISTINCT collapses duplicate names, and only records with RecordStatus below
        ' 180 are listed.
        With flexProductUnits
            Dim sCaption As String
            Try
                Hourglass(True)
                Dim cmdUnit As New SqlClient.SqlCommand(SQL, PMDB.cnn)
                myReader = cmdUnit.ExecuteReader
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = 2
                sCaption = SystemGlobals.myCaptions.ReadCaption(13)
                .AddItem(sCaption)
                .Rows.Fixed = 1
                ' Column 1 uses the plain text list rather than a DataMap, so the chosen unit text
                ' itself is what gets saved.
                CType(.Cols(1), C1.Win.C1FlexGrid.Column).ComboList = sUnits
                .Cols(1).Caption = SystemGlobals.myCaptions.ReadCaption(16)
                Do While myReader.Read
                    ' The tab separator makes AddItem put the pack size field into column 1 of the
                    ' new row.
                    sCaption = myReader.Item(0) & vbTab & myReader.Item(1)
                    .AddItem(sCaption)
                Loop
                ' Size columns.
                .AutoSizeCols(0, 1, 2)
                .Row = 0
                .Redraw = True
            Catch exUnit As Exception
                SystemGlobals.ErrLog.WriteToErrLog(exUnit, "frmProductSync FillMissingUnitsGrid Products", eErrorLevel.Warning)
            Finally
                If Not myReader Is Nothing Then
                    If Not myReader.IsClosed Then
                        myReader.Close()
                    End If
                End If
                Hourglass(False)
            End Try
        End With

    End Sub

    Private Sub flexProductUnits_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexProductUnits.BeforeEdit
        ' Column 0 is the product name used as the update key, so only column 1 can be edited.
        Select Case e.Col
            Case 0
                ' Column 0
                e.Cancel = True
            Case Else
                ' Column >0
                ' Do nothing
        End Select
    End Sub

    ''' <summary>
    ''' Writes the chosen unit text straight into CW_Products.PackSize for the product named in
    ''' column 0.
    ''' </summary>
    Private Sub SaveMissingUnitRow(ByVal iRow As Integer)

        Dim sProduct As String
        Dim oUnit As Object
        Dim ucmdUpdate As SqlCommand

        Try
            Hourglass(True)
            With flexProductUnits
                .AutoSizeCols(0, 1, 2)
                ' If deleted, set to NULL
                If IsNull(.GetData(iRow, 1)) Then
                    oUnit = DBNull.Value
                Else
                    oUnit = CStr(.GetData(iRow, 1))
                End If
                sProduct = .GetData(iRow, 0)
                ' AND binds tighter than OR, so this reads (Product = @Product AND PackSize IS
                ' NULL) OR (Product = @Product AND PackSize = N''). Only records of that product
                ' still without a pack size change, and existing pack sizes are kept. Once saved,
                ' the product no longer meets the list query and drops off on the next reload.
                SQL = "UPDATE CW_Products SET PackSize = @Unit" & _
                       " WHERE (Product = @Product)" & _
                            " AND (PackSize IS NULL)" & _
                           " OR (Product = @Product)" & _
                            " AND (PackSize = N'')"
                ucmdUpdate = New SqlCommand(SQL, PMDB.cnn)
                ucmdUpdate.Parameters.AddWithValue("@Unit", oUnit)
                ucmdUpdate.Parameters.AddWithValue("@Product", sProduct)
                ucmdUpdate.ExecuteNonQuery()
            End With
        Catch exUpdate As Exception
            ' Report the error and continue
            SystemGlobals.ErrLog.WriteToErrLog(exUpdate, "frmProductSync SaveMissingUnitRow", eErrorLevel.Warning)
        Finally
            Hourglass(False)
        End Try

    End Sub

    Private Sub flexProductUnits_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) _
                                           Handles flexProductUnits.AfterEdit

        ' Saves at once, and only the edited row.
        SaveMissingUnitRow(e.Row)

    End Sub

    ''' <summary>
    ''' Loads the same APP_Units rows as FillMissingUnitsGrid but keyed by UnitID, for use as the
    ''' flexUnits DataMap. It is called only from Load.
    ''' </summary>
    Private Sub FillUnitsCombo()
        ' Purpose:		Fill in the units combobox
        ' Parameters:	None
        ' Returns:		None
        ' Date:         8/1/2003

        Dim dtrUnitData As SqlDataReader = Nothing

        Try
            Hourglass(True)
            SQL = "SELECT * FROM APP_Units WHERE (UnitType=1)"
            Dim cmdUnitData As New SqlCommand(SQL, PMDB.cnn)
            dtrUnitData = cmdUnitData.ExecuteReader

            cboUnits.Clear()
            Do While dtrUnitData.Read
                cboUnits.Add(dtrUnitData("UnitID"), dtrUnitData("UnitText"))
            Loop
            dtrUnitData.Close()

        Catch sqlError As SqlException
            SystemGlobals.ErrLog.WriteToErrLog(sqlError, "frmProductSync FillUnitsCombo SqlException", eErrorLevel.Normal)
        Catch exError As Exception
            SystemGlobals.ErrLog.WriteToErrLog(exError, "frmProductSync FillUnitsCombo", eErrorLevel.Normal)
        Finally
            If Not dtrUnitData Is Nothing Then
                If Not dtrUnitData.IsClosed Then
                    dtrUnitData.Close()
                End If
            End If
            Hourglass(False)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds flexUnits with one row per distinct pair of local pack size text and mapped UnitID.
    ''' Products with no sync row, or with a NULL pack size, are left out. As with FillGrid, a pack
    ''' size mapped to two IDs appears twice.
    ''' </summary>
    Private Sub FillUnitsGrid(ByVal iMode As Byte)
        ' Purpose:      Load list of all almost identical pack sizes
        '               for display. E.g. < Bag >, <BAG> and <bag>.
        '
        ' Parameter(s): iMode = options displayed (0 = all,1 = unsynchronised)
        ' Returns:      None
        ' Date:         9/1/2003 (not exact)

        Select Case iMode
            Case 0
                SQL = "SELECT DISTINCT " & _
                        "CW_Products.PackSize, " & _
                        "PM_SyncProducts.UnitID " & _
                      "FROM CW_Products " & _
                      "INNER JOIN PM_SyncProducts " & _
                      "ON CW_Products.UserID = PM_SyncProducts.UserID " & _
                      "AND CW_Products.ProductCode = PM_SyncProducts.ProductCode " & _
                      "WHERE (CW_Products.PackSize IS NOT NULL) " & _
                      "ORDER BY CW_Products.PackSize"
            ' Mode 1 keeps only pack sizes whose sync records have no UnitID yet.
            Case 1
                SQL = "SELECT DISTINCT " & _
                        "CW_Products.PackSize, " & _
                        "PM_SyncProducts.UnitID " & _
                      "FROM CW_Products " & _
                      "INNER JOIN PM_SyncProducts " & _
                      "ON CW_Products.UserID = PM_SyncProducts.UserID " & _
                      "AND CW_Products.ProductCode = PM_SyncProducts.ProductCode " & _
                      "WHERE (CW_Products.PackSize IS NOT NULL) " & _
                      "AND (PM_SyncProducts.UnitID IS NULL) " & _
                      "ORDER BY CW_Products.PackSize"
        End Select
        With flexUnits
            Dim sCaption As String
            Dim myReader As SqlClient.SqlDataReader = Nothing
            Try
                Hourglass(True)
                Dim cmdUnit As New SqlClient.SqlCommand(SQL, PMDB.cnn)
                myReader = cmdUnit.ExecuteReader
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = 2
                sCaption = SystemGlobals.myCaptions.ReadCaption(15)
                .AddItem(sCaption)
                .Rows.Fixed = 1
                ' Column 1 stores the UnitID but shows the UnitText from cboUnits.
                CType(.Cols(1), C1.Win.C1FlexGrid.Column).DataMap = cboUnits
                .Cols(1).Caption = SystemGlobals.myCaptions.ReadCaption(16)
                Do While myReader.Read
                    sCaption = myReader.Item(0)
                    .AddItem(sCaption)
                    ' Writes the UnitID, or DBNull, into the row AddItem has just appended.
                    .SetData(.Rows.Count - 1, 1, myReader.Item(1), True)
                Loop
                ' Format columns.
                CType(.Cols(1), C1.Win.C1FlexGrid.Column).DataType = GetType(Integer)
                CType(.Cols(1), C1.Win.C1FlexGrid.Column).TextAlign = TextAlignEnum.LeftCenter
                ' Size columns.
                .AutoSizeCols(0, 1, 2)
                .Row = 0
                .Redraw = True
            Catch exUnit As Exception
                SystemGlobals.ErrLog.WriteToErrLog(exUnit, "frmProductSync FillUnitsGrid", eErrorLevel.Warning)
            Finally
                If Not myReader Is Nothing Then
                    If Not myReader.IsClosed Then
                        myReader.Close()
                    End If
                End If
                Hourglass(False)
            End Try
        End With

    End Sub

    ''' <summary>
    ''' Chooses an action by the sender's Name, just as RefreshGrid does. Auto match runs
    ''' UP_AutoMatchUnits and then shows all units so the results can be checked.
    ''' </summary>
    Private Sub RefreshUnitGrid(ByVal sender As Object, ByVal e As System.EventArgs) _
                        Handles btnUnitShowUnsync.Click, btnUnitAutoMatch.Click, btnUnitsShowAll.Click
        ' Purpose:      Unsynchronised or all units, depending on which button is clicked.
        ' Parameters:   sender = object which sent message, e = arguments from sender
        ' Returns:      None
        ' Date:         4/3/2010

        Dim sButtonName As String
        Dim cmdSync As SqlCommand

        sButtonName = sender.name.ToString
        Select Case sButtonName
            Case "btnUnitAutoMatch"
                'Automatic match - match using known pack sizes.
                cmdSync = New SqlCommand("UP_AutoMatchUnits", PMDB.cnn)
                cmdSync.ExecuteNonQuery()
                FillUnitsGrid(0)
            Case "btnUnitShowUnsync"
                ' Show new units
                FillUnitsGrid(1)
            Case "btnUnitsShowAll"
                ' Show all units.
                FillUnitsGrid(0)
        End Select

    End Sub

    Private Sub flexUnits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexUnits.Click

    End Sub

    Private Sub flexUnits_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexUnits.BeforeEdit
        ' The pack size text in column 0 is the key SaveUnitRow updates by, so it is read-only.
        Select Case e.Col
            Case 0
                ' Column 0
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Writes the UnitID in column 1 back through the view VW_UpdateSyncUnits, matched on the pack
    ''' size text. For example, mapping "Bag" to a unit sets that UnitID for every sync record whose
    ''' pack size is "Bag".
    ''' </summary>
    Private Sub SaveUnitRow(ByVal iRow As Integer)

        Dim sUnit As String
        Dim oUnitID As Object
        Dim ucmdUpdate As SqlCommand

        Try
            Hourglass(True)
            With flexUnits
                .AutoSizeCols(0, 1, 2)
                ' If deleted, set to NULL
                If IsNull(.GetData(iRow, 1)) Then
                    oUnitID = DBNull.Value
                Else
                    oUnitID = CStr(.GetData(iRow, 1))
                End If
                sUnit = .GetData(iRow, 0)
                SQL = "UPDATE VW_UpdateSyncUnits SET UnitID = @UnitID" & _
                       " WHERE (CWUnit = @Unit)"
                ucmdUpdate = New SqlCommand(SQL, PMDB.cnn)
                ucmdUpdate.Parameters.AddWithValue("@UnitID", oUnitID)
                ucmdUpdate.Parameters.AddWithValue("@Unit", sUnit)
                ucmdUpdate.ExecuteNonQuery()
            End With
        Catch exUpdate As Exception
            ' Report the error and continue
            SystemGlobals.ErrLog.WriteToErrLog(exUpdate, "frmProductSync SaveUnitRow", eErrorLevel.Warning)
        Finally
            Hourglass(False)
        End Try

    End Sub

    Private Sub flexUnits_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) _
                                    Handles flexUnits.AfterEdit
        SaveUnitRow(e.Row)
    End Sub

    Private Sub flexUnits_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                               Handles flexUnits.KeyUp
        ' Pressing Delete clears column 1 without coercion and saves the row, which writes a NULL
        ' UnitID.
        If e.KeyCode = Keys.Delete Then
            flexUnits.SetData(flexUnits.Row, 1, DBNull.Value, False)
            SaveUnitRow(flexUnits.Row)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds flexHide from the reference product table. Records are limited to RecordStatus
    ''' below 3, and mode 1 adds Hide = 0 while mode 2 adds Hide = 1. The LEFT OUTER JOIN keeps
    ''' products that are never used, with an empty LastRec.
    ''' </summary>
    Private Sub FillHiddenGrid(ByVal iMode As Byte)
        ' Purpose:      Fill in a grid of hideable products.
        '               It is a deprecated Procheck product.
        '
        ' Parameter(s): iMode = options displayed (0 = all, 1 = visible, 2 = hidden)
        ' Returns:      None
        ' Date:         22/8/2011 

        Select Case iMode
            Case 0
                SQL = "SELECT PROCHECK_ProductData.ProdID, " & _
                        "PROCHECK_ProductData.RegNo, " & _
                        "PROCHECK_ProductData.ProductName, " & _
                        "PROCHECK_ProductData.Manufacturer, " & _
                        "QRY_UsedProducts.LastRec, " & _
                        "PROCHECK_ProductData.Hide " & _
                      "FROM PROCHECK_ProductData " & _
                      "LEFT OUTER JOIN QRY_UsedProducts ON " & _
                        "PROCHECK_ProductData.ProdID = QRY_UsedProducts.ProCheckID " & _
                      "WHERE (PROCHECK_ProductData.RecordStatus < 3) " & _
                      "ORDER BY PROCHECK_ProductData.ProductName"
            Case 1
                SQL = "SELECT PROCHECK_ProductData.ProdID, " & _
                        "PROCHECK_ProductData.RegNo, " & _
                        "PROCHECK_ProductData.ProductName, " & _
                        "PROCHECK_ProductData.Manufacturer, " & _
                        "QRY_UsedProducts.LastRec, " & _
                        "PROCHECK_ProductData.Hide " & _
                      "FROM PROCHECK_ProductData " & _
                      "LEFT OUTER JOIN QRY_UsedProducts ON " & _
                        "PROCHECK_ProductData.ProdID = QRY_UsedProducts.ProCheckID " & _
                      "WHERE (PROCHECK_ProductData.RecordStatus < 3) " & _
                      "AND (Hide = 0) " & _
                      "ORDER BY PROCHECK_ProductData.ProductName"
            Case 2
                SQL = "SELECT PROCHECK_ProductData.ProdID, " & _
                        "PROCHECK_ProductData.RegNo, " & _
                        "PROCHECK_ProductData.ProductName, " & _
                        "PROCHECK_ProductData.Manufacturer, " & _
                        "QRY_UsedProducts.LastRec, " & _
                        "PROCHECK_ProductData.Hide " & _
                      "FROM PROCHECK_ProductData " & _
                      "LEFT OUTER JOIN QRY_UsedProducts ON " & _
                        "PROCHECK_ProductData.ProdID = QRY_UsedProducts.ProCheckID " & _
                      "WHERE (PROCHECK_ProductData.RecordStatus < 3) " & _
                      "AND (Hide = 1) " & _
                      "ORDER BY PROCHECK_ProductData.ProductName"
        End Select
        With flexHide
            Dim sCaption As String
            Dim myReader As SqlClient.SqlDataReader = Nothing
            Try
                Dim i As Integer
                Hourglass(True)
                Dim cmdHidden As New SqlClient.SqlCommand(SQL, PMDB.cnn)
                myReader = cmdHidden.ExecuteReader
                .Redraw = False

                .Rows.Count = 0
                ' The six columns follow the SELECT order: ID, RegNo, ProductName, Manufacturer,
                ' LastRec and Hide. The header string sets only the first four captions. The last
                ' two are set after the loop.
                .Cols.Count = 6
                sCaption = "ID" & vbTab & SystemGlobals.myCaptions.ReadDBCaption("RegNo") & vbTab & _
                           SystemGlobals.myCaptions.ReadDBCaption("ProductName") & vbTab & _
                           SystemGlobals.myCaptions.ReadDBCaption("Manufacturer")
                .AddItem(sCaption)
                .Rows.Fixed = 1

                Do While myReader.Read
                    sCaption = myReader.Item(0)
                    ' Joins every field of the record with tabs, so AddItem spreads them across
                    ' the six columns in order.
                    For i = 1 To myReader.FieldCount - 1
                        sCaption &= vbTab & myReader.Item(i)
                    Next
                    .AddItem(sCaption)
                    ' Column 4 is written again with the reader's raw value, without coercion, so
                    ' LastRec holds the date value or DBNull and not the text AddItem put there.
                    .SetData(.Rows.Count - 1, 4, myReader.Item(4), False)
                Loop
                ' The ID column is hidden but still holds the ProdID that SaveHiddenRow reads.
                CType(.Cols(0), C1.Win.C1FlexGrid.Column).Visible = False

                ' Format variable length columns.
                CType(.Cols(1), C1.Win.C1FlexGrid.Column).TextAlign = TextAlignEnum.LeftCenter
                CType(.Cols(2), C1.Win.C1FlexGrid.Column).TextAlign = TextAlignEnum.LeftCenter
                CType(.Cols(4), C1.Win.C1FlexGrid.Column).DataType = GetType(DateTime)
                .Cols(4).Caption = SystemGlobals.myCaptions.ReadDBCaption("LastRec")
                ' With a Boolean data type, the Hide column is shown as a check box, which is the
                ' only cell the user can change.
                CType(.Cols(5), C1.Win.C1FlexGrid.Column).DataType = GetType(Boolean)
                .Cols(5).Caption = SystemGlobals.myCaptions.ReadDBCaption("Hide")
                ' Size variable length columns.
                .AutoSizeCols(0, .Cols.Count - 1, 2)
                .Row = 0
                .Redraw = True
            Catch exHidden As Exception
                SystemGlobals.ErrLog.WriteToErrLog(exHidden, "frmProductSync FillHiddenGrid", eErrorLevel.Warning)
            Finally
                If Not myReader Is Nothing Then
                    If Not myReader.IsClosed Then
                        myReader.Close()
                    End If
                End If
                Hourglass(False)
            End Try
        End With

    End Sub

    Private Sub btnHiddenShowAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHiddenShowAll.Click
        FillHiddenGrid(0)
    End Sub

    Private Sub btnHiddenShowVisible_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHiddenShowVisible.Click
        FillHiddenGrid(1)
    End Sub

    Private Sub btnHiddenShowHidden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHiddenShowHidden.Click
        FillHiddenGrid(2)
    End Sub

    Private Sub flexHide_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) _
                              Handles flexHide.BeforeEdit
        ' Purpose:      If column is 'hide', allow the value to be edited.
        '               If not, disallow it.
        '
        ' Parameter(s): None
        ' Returns:      None
        ' Date:         22/8/2011

        Select Case e.Col
            ' Only the Hide check box, column 5, can be edited. Every other column is read-only.
            Case 5
                ' Column 5
                e.Cancel = False
            Case Else
                ' All other columns
                e.Cancel = True
        End Select
    End Sub

    Private Sub SaveHiddenRow(ByVal iRow As Integer)
        ' Purpose:      Save this amended row.
        '
        ' Parameter(s): None
        ' Returns:      None
        ' Date:         22/8/2011

        Dim bHide As Byte
        Dim iHideID As Integer
        Dim ucmdUpdate As SqlCommand

        Try
            Hourglass(True)
            With flexHide
                ' The comparison is late-bound under Option Strict Off. A checked box stores 1 and
                ' anything else stores 0.
                If .GetData(iRow, 5) = True Then
                    bHide = 1
                Else
                    bHide = 0
                End If
                ' The ProdID comes from hidden column 0. A value that is not numeric makes CInt
                ' throw, and the error is logged.
                iHideID = CInt(.GetData(iRow, 0))
                ' Both values are numbers converted in code before they are joined into the text.
                ' For example, ID 42 when checked gives "UPDATE PROCHECK_ProductData SET Hide = 1
                ' WHERE (ProdID = 42)".
                SQL = "UPDATE PROCHECK_ProductData SET Hide = " & bHide & _
                       " WHERE (ProdID = " & iHideID & ")"

                ucmdUpdate = New SqlCommand(SQL, PMDB.cnn)
                ucmdUpdate.ExecuteNonQuery()
            End With
        Catch exUpdate As Exception
            ' Report the error and continue
            SystemGlobals.ErrLog.WriteToErrLog(exUpdate, "frmProductSync SaveHiddenRow", eErrorLevel.Warning)
        Finally
            Hourglass(False)
        End Try

    End Sub

    Private Sub flexHide_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) _
                                         Handles flexHide.AfterEdit
        ' Saves at once, and only the row whose check box changed.
        SaveHiddenRow(e.Row)
    End Sub

    ''' <summary>
    ''' Hides, in one UPDATE, every visible reference product whose ProdID does not appear among the
    ''' ProCheckID values in QRY_UsedProducts. Products already hidden are not touched.
    ''' </summary>
    Private Sub btnHiddenHideUnused_Click(sender As System.Object, e As System.EventArgs) Handles btnHiddenHideUnused.Click
        ' Purpose:      Hide all products not currently used - do not show
        '               in product choices list for adding to Products.
        '
        ' Parameter(s): None
        ' Returns:      None
        ' Date:         28/3/2014

        Dim ucmdUpdate As SqlCommand

        ' The grid refresh after this Try block runs even when the update fails. It always uses
        ' mode 0, whatever filter was shown before.
        Try
            Hourglass(True)
            SQL = "UPDATE PROCHECK_ProductData SET Hide = 1 WHERE " & _
                    "(NOT (ProdID IN (SELECT ProCheckID FROM QRY_UsedProducts))) " & _
                    "AND (Hide = 0)"
            ucmdUpdate = New SqlCommand(SQL, PMDB.cnn)
            ucmdUpdate.ExecuteNonQuery()
        Catch exUpdate As Exception
            ' Report the error and continue
            SystemGlobals.ErrLog.WriteToErrLog(exUpdate, "frmProductSync btnHiddenHideUnused_ClickEvent", eErrorLevel.Warning)
        Finally
            Hourglass(False)
        End Try
        ' Refresh grid.
        FillHiddenGrid(0)
    End Sub
End Class
