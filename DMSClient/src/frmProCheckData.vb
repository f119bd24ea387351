' Lists the visible ProCheck products in one grid and, for the selected product, shows its details
' as a label/value grid and its crop approvals as a table. Load formats the three grids, fills the
' product list, then clears the loading flag and binds the current selection. After that, each row
' or column change in the product grid calls BindProduct again. BindProduct reads the product id
' from column 0 of the selected row and stores it in a form field that both detail queries use.
Imports PMClassLib

Public Class frmProCheckData
    ''' <summary>
    ''' Product id shown in the detail grids; 0 when no data row is selected, so both detail queries
    ''' then match no product.
    ''' </summary>
    Dim lngProductID As Integer
    ''' <summary>
    ''' While True, BindProduct returns at once, so grid events raised during the initial fill run
    ''' no queries.
    ''' </summary>
    Dim blnIsLoading As Boolean = False

#Region " Control Events "

    Private Sub frmProCheckData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'load the ProCheck products and approvals

        Try
            'show hourglass
            SystemFunctions.Hourglass(True)

            ' Set before the product grid is rebuilt so the AfterRowColChange events it raises are
            ' ignored.
            blnIsLoading = True

            GridFunctions.FormatGrid(flexProducts, False, False, True)
            GridFunctions.FormatGrid(flexProductData, False, False, False)
            GridFunctions.FormatGrid(flexApprovals, False, False, True)

            'fill grids
            Me.FillProductsGrid()

            ' Must be cleared before BindProduct, or that call would exit at once and leave the
            ' detail grids empty; the Finally clears it too when an exception skips this line.
            blnIsLoading = False
            BindProduct()
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmProCheckData_Load", eErrorLevel.HighPriorityError, "", False)
        Finally
            blnIsLoading = False
        End Try

        'hide hourglass
        SystemFunctions.Hourglass(False)
    End Sub

#End Region

#Region " Data Loading "

    Private Sub FillProductsGrid()
        'fill the products grid with all products
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim row As C1.Win.C1FlexGrid.Row
        Dim f As Integer

        Try
            'show hourglass
            SystemFunctions.Hourglass(True)

            ' Products sharing a name are listed by registration number from highest down.
            Dim SQL As String = "SELECT * FROM QRY_PROCHECK_Products_Visible ORDER BY ProductName, RegNo DESC"
            Dim cm As New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)

            dr = cm.ExecuteReader()

            With Me.flexProducts
                .Redraw = False
                .Clear()
                .Rows.Count = 0
                ' The column count comes from the reader, so the grid follows whatever columns the
                ' view returns.
                .Cols.Count = dr.FieldCount
                row = .Rows.Add
                For f = 0 To dr.FieldCount - 1
                    row.Item(f) = SystemGlobals.myCaptions.ReadDBCaption(dr.GetName(f))
                    ' The header shows a display caption, so the raw column name is kept in
                    ' UserData for the visibility check below.
                    .Cols(f).UserData = dr.GetName(f)

                    'set visibility of some product fields
                    Select Case .Cols(f).UserData.ToString
                        ' Hidden columns stay in the grid; BindProduct still reads column 0 by
                        ' position.
                        Case "ProdID", "DisplayAs" 'not needed
                            .Cols(f).Visible = False
                        Case Else
                            .Cols(f).DataType = GetType(String)
                    End Select
                Next

                'dock header rows
                .Rows.Fixed = 1

                'fill rows
                If dr.HasRows = True Then
                    While dr.Read = True
                        row = .Rows.Add
                        For f = 0 To dr.FieldCount - 1
                            row.Item(f) = dr.Item(f)
                        Next
                    End While
                End If

                'autosize columns
                .AutoSizeCols()
            End With
        Catch ex As SqlClient.SqlException
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmProCheckData FillProductsGrid SqlException", eErrorLevel.NormalError, "", False)
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmProCheckData FillProductsGrid", eErrorLevel.NormalError, "", False)
        Finally
            ' Runs on success or failure, so the shared connection is not left with an open reader
            ' for the next command.
            If (dr IsNot Nothing) AndAlso (dr.IsClosed = False) Then dr.Close()
            ' Restored here so an error part way through does not leave the grid with drawing
            ' switched off.
            Me.flexProducts.Redraw = True

            'hide hourglass
            SystemFunctions.Hourglass(False)
        End Try
    End Sub

    Private Sub BindProduct()
        'show ProCheck data for the currently selected product
        If blnIsLoading = True Then Exit Sub

        Dim cm As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim row As C1.Win.C1FlexGrid.Row
        Dim f As Integer

        SystemFunctions.Hourglass(True)

        'get data and show
        Try
            Me.lngProductID = 0
            ' Row 0 is the fixed header, so only a row above 0 is a product; e.g. selecting the
            ' first product (Row 1) reads GetData(1, 0).
            If Me.flexProducts.Row > 0 Then Me.lngProductID = CInt(Me.flexProducts.GetData(Me.flexProducts.Row, 0))

            ' The active ingredients are joined with " + ", skipping NULLs: Active1 'A', Active2
            ' 'B' and the rest NULL give 'A + B'.
            SQL = "SELECT ProductName, RegNo, Manufacturer, " & _
                    "(SELECT Text FROM PROCHECK_Classification1 WHERE (CID1 = PROCHECK_ProductData.CID1)) AS Classification, " & _
                    "Active1 + CASE WHEN Active2 IS NULL THEN '' ELSE N' + ' + Active2 END + CASE WHEN Active3 IS NULL THEN '' ELSE N' + ' + Active3 END + CASE WHEN Active4 IS NULL THEN '' ELSE N' + ' + Active4 END AS ActiveText, " & _
                    "AIContent, Formulation, Unit, WHOClass, ReEntryInterval, DateRegistered " & _
                    "FROM PROCHECK_ProductData WHERE (ProdID = @ProductID)"
            cm = New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)
            cm.Parameters.AddWithValue("@ProductID", Me.lngProductID)
            dr = cm.ExecuteReader

            'product data - vertical grid
            With Me.flexProductData
                .Redraw = False
                ' Each call rebuilds the grid from zero rows, so nothing from the previous product
                ' remains.
                .Rows.Count = 0
                .Cols.Count = 2

                'fill
                If dr.Read = True Then
                    For f = 0 To dr.FieldCount - 1
                        ' NULL fields get no row, so the number of rows varies from product to
                        ' product.
                        If SystemFunctions.IsNull(dr.Item(f)) = False Then
                            row = .Rows.Add
                            row.Item(0) = SystemGlobals.myCaptions.ReadDBCaption(dr.GetName(f))
                            row.Item(1) = dr.Item(f)
                        End If
                    Next
                End If
                'format
                .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                ' The fixed first column acts as the label column, right-aligned against the
                ' values.
                .Cols.Fixed = 1
                .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .TopRow = 0
                .AutoSizeCols()
            End With
        Catch ex As SqlClient.SqlException
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmProCheckData BindProduct SqlException", eErrorLevel.HighPriorityError, "", False)
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmProCheckData BindProduct", eErrorLevel.HighPriorityError, "", False)
        Finally
            If (dr IsNot Nothing) AndAlso (dr.IsClosed = False) Then dr.Close()
            Me.flexProductData.Redraw = True
        End Try

        'get approvals data
        Try
            ' A NULL rate definition shows as 'Standard', and only records with RecordStatus below
            ' 3 in both tables are kept. The inner joins drop uses that have no rates or an
            ' unmatched crop code, and a crop with several rates appears once per rate.
            SQL = "SELECT APP_Crop.Crop, PROCHECK_ProductCropUse.SOLA AS OffLabel, PROCHECK_ProductCropUse.Revocation, " & _
                    "ISNULL(PROCHECK_ProductCropRates.Definition, N'Standard') AS Definition, " & _
                    "PROCHECK_ProductCropRates.MaximumApplication, PROCHECK_ProductCropRates.MaximumRate, PROCHECK_ProductCropRates.[TotalDose/Crop] AS TotalCrop, " & _
                    "PROCHECK_ProductCropRates.DoseUnit, PROCHECK_ProductCropRates.HarvestInterval " & _
                    "FROM PROCHECK_ProductCropUse INNER JOIN PROCHECK_ProductCropRates ON PROCHECK_ProductCropUse.ApprovalID = PROCHECK_ProductCropRates.ApprovalID INNER JOIN " & _
                    "APP_Crop ON PROCHECK_ProductCropUse.CropCode = APP_Crop.CropCode " & _
                    "WHERE (PROCHECK_ProductCropRates.RecordStatus < 3) AND (PROCHECK_ProductCropUse.RecordStatus < 3) AND (PROCHECK_ProductCropUse.ProdID = @ProductID) " & _
                    "ORDER BY APP_Crop.Crop"
            cm = New SqlClient.SqlCommand(SQL, SystemGlobals.PMdb.cnn)
            cm.Parameters.AddWithValue("@ProductID", Me.lngProductID)
            ' The reader variable is reused; the product-data reader was already closed in the
            ' Finally above.
            dr = cm.ExecuteReader

            'approvals data grid - normal
            With Me.flexApprovals
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = dr.FieldCount

                'make header rows
                row = .Rows.Add
                For f = 0 To dr.FieldCount - 1
                    row.Item(f) = SystemGlobals.myCaptions.ReadDBCaption(dr.GetName(f))
                Next
                'dock header rows
                .Rows.Fixed = 1

                ' No HasRows check is needed, because Read returns False at once on an empty
                ' result and only the header row remains.
                While dr.Read = True
                    row = .Rows.Add
                    For f = 0 To dr.FieldCount - 1
                        row.Item(f) = dr.Item(f)
                    Next
                End While

                .TopRow = 0
                .AutoSizeCols()
            End With
        Catch ex As SqlClient.SqlException
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmProCheckData BindProduct Fields Approvals", eErrorLevel.HighPriorityError, "", False)
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmProCheckData BindProduct Approvals", eErrorLevel.HighPriorityError, "", False)
        Finally
            If (dr IsNot Nothing) AndAlso (dr.IsClosed = False) Then dr.Close()
            Me.flexApprovals.Redraw = True
            ' The hourglass is switched on once and switched off only here, so it covers both
            ' queries whether or not either fails.
            SystemFunctions.Hourglass(False)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Fires on column changes as well, so moving across cells in the same row runs both queries
    ''' again for the same product.
    ''' </summary>
    Private Sub flexProducts_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flexProducts.AfterRowColChange
        'changed product
        BindProduct()
    End Sub

End Class
