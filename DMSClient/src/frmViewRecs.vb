' Shows one farmer's records of a chosen plan type within a date range in a grid. Load fills the
' plan-type list and a one-month default range while a loading flag holds off refreshes. Activated
' then selects the first plan type, which triggers the first fill. Afterwards any change of plan
' type, either date or the current farmer reruns FillGrid. FillGrid picks a stored procedure by
' list index and rebuilds the grid from whatever columns and rows it returns.
Option Explicit On 

Imports PMClassLib
Imports PMClassLib.GridFunctions
Imports PMClassLib.LocalizationFunctions
Imports PMClassLib.SystemGlobals
Imports PMClassLib.SystemFunctions

Public Class frmViewRecs
    ' Caption numbers (keys C_0087 to C_0089) of the plan types.
    Private Enum Captions
        Planning_Label = 87
        Fertilization_Label = 88
        Seeding_Label = 89
    End Enum
    ''' <summary>
    ''' Declared WithEvents so a FarmerChanged event refreshes the grid; it is cleared on close so
    ''' the closed form stops handling those events.
    ''' </summary>
    Private WithEvents gFarmer As FarmerMain
    ''' <summary>
    ''' Setting the date pickers in Load raises their ValueChanged events; this flag makes FillGrid
    ''' ignore those calls until Load finishes.
    ''' </summary>
    Private blnIsLoading As Boolean
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub frmViewRecs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnIsLoading = True
        gFarmer = FarmerObj
        Call FormatGrid(flexPlans, False, False, True)
        With cboPlanType
            ' The order of these items must match the Select Case in FillGrid: index 0 is
            ' planning, 1 fertilization and 2 seeding.
            .Items.Add(New RentaRio.FlatComboBoxItem(myCaptions.ReadCaption(Captions.Planning_Label), "", "", "", 0))
            .Items.Add(New RentaRio.FlatComboBoxItem(myCaptions.ReadCaption(Captions.Fertilization_Label), "", "", "", 0))
            .Items.Add(New RentaRio.FlatComboBoxItem(myCaptions.ReadCaption(Captions.Seeding_Label), "", "", "", 0))
        End With
        dtpTo.Value = Now.Date
        ' For example, opened on 15 March the range runs from 15 February to 15 March.
        dtpFrom.Value = DateAdd(DateInterval.Month, -1, Now.Date)
        blnIsLoading = False
    End Sub
    Private Sub frmViewRecs_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        gFarmer = Nothing
    End Sub
    Private Sub FillGrid()
        If blnIsLoading = True Then Exit Sub
        ' With no plan type selected the index is -1, and Case Else leaves the grid untouched.
        Select Case cboPlanType.SelectedIndex
            Case 0
                SQL = "QRY_Recs_Farmer"
            Case 1
                SQL = "QRY_FertRecs_Farmer"
            Case 2
                SQL = "QRY_SeedRecs_Farmer"
            Case Else
                Exit Sub
        End Select
        Hourglass(True)
        Dim dr As SqlClient.SqlDataReader = Nothing
        ' Holds the translated caption of each field by position; after the rows load, only entry
        ' 0 is read back.
        Dim strColCaptions(10) As String
        Try
            Dim cmd As New SqlClient.SqlCommand(SQL, PMdb.cnn)
            With cmd
                .CommandType = CommandType.StoredProcedure
                .Parameters.AddWithValue("@CWUserID", gFarmer.CWUserID)
                .Parameters.AddWithValue("@CWFarmerID", gFarmer.CWFarmerID)
                .Parameters.AddWithValue("@DateFrom", dtpFrom.Value)
                .Parameters.AddWithValue("@DateTo", EndOfDate(dtpTo.Value))
                ' A setting below 100 is raised to 100, otherwise it is used as is: 30 gives 100,
                ' 300 gives 300.
                If mySettings.OptionValue("CommandTimeout") < 100 Then
                    .CommandTimeout = 100
                Else
                    .CommandTimeout = CInt(mySettings.OptionValue("CommandTimeout"))
                End If
                dr = .ExecuteReader
            End With
            Dim strRow As String = ""
            Dim strFld As String
            With flexPlans
                .Redraw = False
                ' The grid is emptied and its column count taken from the reader, so the layout
                ' follows the columns the chosen procedure returns.
                .Rows.Count = 0
                .Cols.Count = dr.FieldCount
                For i As Int32 = 0 To dr.FieldCount - 1
                    If strRow = "" Then
                        strRow = myCaptions.ReadDBCaption(dr.GetName(i))
                    Else
                        strRow &= vbTab & myCaptions.ReadDBCaption(dr.GetName(i))
                    End If
                    strColCaptions(i) = myCaptions.ReadDBCaption(dr.GetName(i))
                Next
                ' The tab-joined captions become the first row, which Rows.Fixed then turns into
                ' the header.
                .AddItem(strRow)
                .Rows.Fixed = 1
                While dr.Read
                    ' Null fields become empty strings, and each row is tab-joined in field order
                    ' to line up with the header.
                    If IsNull(dr(0)) Then
                        strRow = ""
                    Else
                        strRow = CStr(dr(0))
                    End If
                    If dr.FieldCount > 1 Then
                        For i As Int32 = 1 To dr.FieldCount - 1
                            If IsNull(dr(i)) Then
                                strFld = ""
                            Else
                                strFld = CStr(dr(i))
                            End If
                            strRow &= vbTab & strFld
                        Next
                    End If
                    .AddItem(strRow)
                End While
                For i As Int32 = 0 To .Cols.Count - 1
                    .Cols(i).AllowMerging = True
                Next
                ' The first column is typed as DateTime and its header text set again from the
                ' saved caption.
                .Cols(0).DataType = GetType(DateTime)
                .Cols(0).Caption = strColCaptions(0)
                .TopRow = 0   'bring grid back to the first row
                .AutoSizeCols(0, .Cols.Count - 1, 2)
            End With
        Catch exSQL As SqlClient.SqlException
            ' Errors are only logged; the grid keeps whatever it held when the exception occurred.
            ErrLog.WriteToErrLog(exSQL, "frmViewRecs FillGrid SqlException", eErrorLevel.Err, "", False)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmViewRecs FillGrid", eErrorLevel.Err, "", False)
        Finally
            ' Runs on success or failure, so the reader is closed and the grid is never left with
            ' redraw turned off.
            If dr IsNot Nothing AndAlso dr.IsClosed = False Then dr.Close()
            flexPlans.Redraw = True
        End Try
        ' Reached after any caught exception too, so the hourglass cursor is always reset.
        Hourglass(False)
    End Sub
    Private Sub dtpFrom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFrom.ValueChanged
        Call FillGrid()
    End Sub
    Private Sub dtpTo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpTo.ValueChanged
        Call FillGrid()
    End Sub
    Private Sub gFarmer_FarmerChanged() Handles gFarmer.FarmerChanged
        Call FillGrid()
    End Sub
    Private Sub frmViewRecs_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If cboPlanType.SelectedIndex = -1 Then
            cboPlanType.SelectedIndex = 0   ' done in activate so the current Farmer is set before the initial FillGrid poss occurrs
        End If
    End Sub
    Private Sub frmViewRecs_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the close button 5 pixels inside the right edge of the selection group as the form
        ' resizes.
        btnClose.Left = grpSelect.Width - btnClose.Width - 5
    End Sub
    Private Sub cboPlanType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPlanType.SelectedIndexChanged
        Call FillGrid()
    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        PMClassLib.SystemGlobals.Forms.Remove(Me)
    End Sub
End Class
