' Lists farms from QRY_FarmInfo in a grid and lets the user switch each farm's Hide flag on or
' off. On load, and from the three filter buttons, FillHiddenGrid rebuilds the grid in a mode that
' picks all, visible-only or hidden-only farms. Editing the Hide check box column calls
' SaveHiddenRow, which writes just that row back to CW_FarmInfo. Both methods build their command
' from the shared SQL variable on the shared PMdb.cnn connection.
#Region " Imports "
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports PMClassLib
#End Region

Public Class frmFarmOptions

#Region " Form Code "

    Private Sub frmFarmOptions_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the grid filling the form with a 5-pixel margin; for example, a width of 800 with
        ' the grid at left 10 gives a grid width of 785.
        tabFarms.Width = Me.Width - tabFarms.Left - 5
        tabFarms.Height = Me.Height - tabFarms.Top - 5

        btnClose.Left = Me.Width - btnClose.Width - 5
    End Sub

    Private Sub frmFarmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GridFunctions.FormatGrid(flexHideFarms, True, False, True)
        Call FillHiddenGrid(0)
    End Sub
#End Region

#Region " Farm hide/unhide "
    ''' <summary>
    ''' Mode 0 selects every farm, 1 selects rows with Hide=0, and 2 selects rows with Hide=1; the
    ''' column list is the same in all three queries.
    ''' </summary>
    Private Sub FillHiddenGrid(ByVal iMode As Byte)
        Select Case iMode
            Case 0
                'all farms
                SQL = "SELECT PMFarmerID, FarmerCode, FarmerName, Advisor, Hide FROM QRY_FarmInfo ORDER BY FarmerName"
            Case 1
                'visible only
                SQL = "SELECT PMFarmerID, FarmerCode, FarmerName, Advisor, Hide FROM QRY_FarmInfo WHERE (QRY_FarmInfo.Hide=0) ORDER BY FarmerName"
            Case 2
                'hidden only
                SQL = "SELECT PMFarmerID, FarmerCode, FarmerName, Advisor, Hide FROM QRY_FarmInfo WHERE (QRY_FarmInfo.Hide=1) ORDER BY FarmerName"
        End Select

        Dim myGrid As C1.Win.C1FlexGrid.C1FlexGrid = flexHideFarms
        Dim strRowText As String
        Dim rdr As SqlDataReader = Nothing
        Dim myCommand As SqlCommand
        Dim i As Int32

        Try
            Call SystemFunctions.Hourglass(True)

            myCommand = New SqlCommand(SQL, PMdb.cnn)
            rdr = myCommand.ExecuteReader

            ' Redraw is off while rows are cleared and re-added, and the first added row becomes
            ' the fixed header; it carries four captions, and the Hide caption is set later on
            ' column 4.
            myGrid.Redraw = False
            myGrid.Rows.Count = 0
            myGrid.Cols.Count = 5

            strRowText = "ID" & vbTab & myCaptions.ReadDBCaption("FarmerCode") & vbTab & myCaptions.ReadDBCaption("FarmerName") & vbTab & myCaptions.ReadDBCaption("Advisor")
            myGrid.AddItem(strRowText)
            myGrid.Rows.Fixed = 1

            While rdr.Read
                ' Each row joins all reader fields with tabs in SELECT order, so grid column 0 is
                ' the farmer ID and column 4 is Hide, the indices SaveHiddenRow reads.
                strRowText = rdr(0)
                For i = 1 To rdr.FieldCount - 1
                    strRowText = strRowText & vbTab & rdr(i)
                Next
                myGrid.AddItem(strRowText)

            End While

            'format the columns to look neat.
            myGrid.Cols(0).Visible = False
            myGrid.Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            ' Typing column 4 as Boolean shows it as a check box, and GetData then returns the
            ' True/False value that SaveHiddenRow tests.
            myGrid.Cols(4).DataType = GetType(Boolean)
            myGrid.Cols(4).Caption = myCaptions.ReadDBCaption("Hide")

            myGrid.AutoSizeCols(0, myGrid.Cols.Count - 1, 2)
            myGrid.Row = 0
            myGrid.Redraw = True

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFarmOptions FillHiddenGrid", eErrorLevel.Medium, "", False)
        Finally
            ' The reader is closed even after an error, because later commands run on the same
            ' shared connection.
            If rdr IsNot Nothing Then
                If rdr.IsClosed = False Then
                    rdr.Close()
                End If
            End If
            ' Redraw is restored here too, so a failed load does not leave the grid frozen.
            myGrid.Redraw = True
            Call SystemFunctions.Hourglass(False)
        End Try

        myGrid = Nothing
    End Sub

    Private Sub SaveHiddenRow(ByVal iRow As Int32)
        Dim myCommand As SqlCommand
        Dim iFarmerID As Int32
        Dim hide_it As Byte


        Try
            Call SystemFunctions.Hourglass(True)


            With flexHideFarms
                ' The check state becomes 1 or 0 for the Hide parameter.
                If .GetData(iRow, 4) = True Then
                    hide_it = 1
                Else
                    hide_it = 0
                End If
                iFarmerID = .GetData(iRow, 0)

                SQL = "UPDATE CW_FarmInfo SET Hide = @Hide WHERE (PMFarmerID = @PMFarmerID)"
                myCommand = New SqlCommand(SQL, PMdb.cnn)
                myCommand.Parameters.AddWithValue("@Hide", hide_it)
                myCommand.Parameters.AddWithValue("@PMFarmerID", iFarmerID)
                myCommand.ExecuteNonQuery()

            End With
        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmFarmOptions SaveHiddenRow", eErrorLevel.Medium, "", False)
            If iFarmerID <> 0 Then
                ' On failure the check box is set to the opposite of the value tried, which puts
                ' back its earlier state. For example, hide_it = 1 gives False. This only happens
                ' once the row's ID has been read.
                flexHideFarms.SetData(iRow, 4, hide_it = 0)
            End If
            MessageBox.Show(ex.Message)
        Finally
            Call SystemFunctions.Hourglass(False)
        End Try


    End Sub

    Private Sub flexHideFarms_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexHideFarms.BeforeEdit
        ' Only the Hide column can be edited; edits to every other column are cancelled.
        Select Case e.Col
            Case 4
                e.Cancel = False
            Case Else
                e.Cancel = True
        End Select
    End Sub

    Private Sub flexHideFarms_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexHideFarms.AfterEdit
        ' Each completed edit is saved at once, as a single UPDATE for that row.
        Call SaveHiddenRow(e.Row)
    End Sub
#End Region

#Region " Buttons "

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        SystemGlobals.Forms.Remove(Me)
    End Sub

    Private Sub btnShowHidden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowHidden.Click
        Call FillHiddenGrid(2)
    End Sub

    Private Sub btnShowVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowVisible.Click
        Call FillHiddenGrid(1)
    End Sub

    Private Sub btnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAll.Click
        Call FillHiddenGrid(0)
    End Sub

#End Region

End Class
