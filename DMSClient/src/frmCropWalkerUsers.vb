' Lists the current CropWalker license users in a grid when the form opens. The load handler
' formats the grid and then calls FillGrid. FillGrid runs one query on the shared PMdb connection,
' writes the reader's column names as a fixed heading row, and copies each record into its own
' row. Errors are written to the error log and are not shown to the user.
Imports PMClassLib
Imports System.Data.SqlClient

Public Class frmCropWalkerUsers

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub frmCropWalkerUsers_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            PMClassLib.GridFunctions.FormatGrid(flexUsers, False, False, True)
            FillGrid()
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropWalkerUsers_Load", eErrorLevel.medium, "", False)
        End Try
    End Sub
    Private Sub FillGrid()
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim cmd As SqlCommand
        Dim sql As String
        Dim IX As Integer
        Dim row As C1.Win.C1FlexGrid.Row

        SystemFunctions.Hourglass(True)
        Try

            ' Only users flagged as CropWalker users who have not left the company are listed,
            ' sorted by name. ProgramID 3 and 2 get their own names, and any other value,
            ' including NULL, shows as plain CropWalker.
            sql = "SELECT FullName AS [License user], " & _
                    "LicenseNumber As [License no], " & _
                    "CASE " & _
                        "WHEN ProgramID = 3 THEN 'CropWalkerFM' " & _
                        "WHEN ProgramID = 2 THEN 'CropWalkerFM Plus' " & _
                        "ELSE 'CropWalker' " & _
                    "END AS Program, " & _
                    "CWVersion As Version, " & _
                    "LastImport As [Last imported], " & _
                    "LastUpdate As [Last data update] " & _
                  "FROM PM_Users " & _
                  "WHERE (CWUser = 1) AND (LeftCompany = 0) " & _
                  "ORDER BY FullName"
            cmd = New SqlCommand(sql, SystemGlobals.PMdb.cnn)
            dr = cmd.ExecuteReader()

            With flexUsers
                .Redraw = False
                ' Clearing every row first makes the headings land in row 0, so the heading row is
                ' never stacked under old data.
                .Rows.Count = 0
                .Cols.Count = dr.FieldCount

                'set the headings
                row = .Rows.Add
                For IX = 0 To dr.FieldCount - 1
                    row(IX) = dr.GetName(IX)
                Next
                'column formats
                .Cols(.Cols.Count - 2).DataType = GetType(Date)
                .Cols(.Cols.Count - 2).Format = LocalizationFunctions.DateTimeFormat
                .Cols(.Cols.Count - 1).DataType = GetType(Date)
                .Cols(.Cols.Count - 1).Format = LocalizationFunctions.DateTimeFormat

                ' One fixed row keeps the headings visible while the data scrolls.
                .Rows.Fixed = 1

                'populate
                While dr.Read
                    row = .Rows.Add
                    For IX = 0 To dr.FieldCount - 1
                        row(IX) = dr(IX)
                    Next
                End While


                .TopRow = 0
                .AutoSizeCols()
            End With
        Catch ex As SqlClient.SqlException
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropWalkerUsers FillGrid SqlException", eErrorLevel.high, "", False)
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmCropWalkerUsers FillGrid", eErrorLevel.high, "", False)
        Finally
            ' The reader is still Nothing if the query failed before ExecuteReader returned.
            If Not dr Is Nothing Then
                If Not dr.IsClosed Then
                    dr.Close()
                End If
            End If
            ' Redraw is switched back on even after an error, so the grid does not stay frozen.
            flexUsers.Redraw = True
            SystemFunctions.Hourglass(False)
        End Try
    End Sub


End Class
