' Displays the current farmer's farm details, the list of fields and the cropping records of one
' selected field, all read from the database. Load formats the three grids, fills the season
' filter and calls BindFarm. BindFarm fills the details and fields grids and empties the cropping
' grid. Picking a field row stores its ID in lngFieldID, and FillCropping then queries that
' field's cropping for the chosen season. The FarmerChanged event of the shared farmer object
' triggers a full rebind, and bIsBinding keeps selection events raised during a rebind from
' loading cropping data.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports PMClassLib
Imports MyData = DMSClient.modGlobals
Imports RentaRio
Public Class frmFarmInfo
    ''' <summary>
    ''' Declared WithEvents so that FarmerChanged on the shared farmer object reaches this form;
    ''' setting it to Nothing detaches that handler.
    ''' </summary>
    Private WithEvents gFarmer As MyData.FarmerMain
    ''' <summary>
    ''' ID of the field whose cropping is shown; 0 means no field is selected, and BindFarm resets
    ''' it to 0.
    ''' </summary>
    Private lngFieldID As Long
    ''' <summary>
    ''' True while BindFarm rebuilds the grids, so flexFields_SelChange ignores the selection
    ''' changes this causes.
    ''' </summary>
    Private bIsBinding As Boolean
    Private flexCropping_Settings As clsGridSettings

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmFarmInfo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            gFarmer = FarmerObj

            Call FormatGrid(flexFarmInfo, False, False, False)
            Call FormatGrid(flexFields, False, False, True)
            Call FormatGrid(flexCropping, False, False, True)
            ' Created before the combo selection is set because FillCropping, reached through the
            ' combo's SelectedIndexChanged handler, calls LoadGridSettings on it.
            flexCropping_Settings = New clsGridSettings(flexCropping)

            With cboCropping
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption(21), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption(22), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption(23), "", "", "", 0))
                .Items.Add(New FlatComboBoxItem(myCaptions.ReadCaption(24), "", "", "", 0))
                ' Index 1 is the default filter; FillCropping maps it to Season 2.
                .SelectedIndex = 1
            End With

            Call BindFarm()

        Catch ex As Exception
            Call ErrLog.WriteToErrLog(ex, "frmFarmInfo Load", eErrorLevel.ProjectError, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the details grid and the fields grid for gFarmer, each in its own Try block so a
    ''' failure in one still lets the other load. It also cuts the cropping grid back to its heading
    ''' row because the old field selection no longer applies.
    ''' </summary>
    Private Sub BindFarm()

        Dim DR As SqlDataReader = Nothing
        Dim cmd As SqlCommand

        Dim S As String
        Dim i As Integer
        Dim fontsize As Single

        bIsBinding = True
        lngFieldID = 0

        Hourglass(True)
        'Populate Farm Information
        Try
            cmd = New SqlCommand("QRY_FarmDetails", PMdb.cnn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@PMFarmerID", gFarmer.FarmerID)

            DR = cmd.ExecuteReader

            With flexFarmInfo
                .Redraw = False 'Stop drawing of the grid until all is rendered
                .Rows.Count = 0

                ' The single result row is turned sideways: each non-null column becomes one grid
                ' row of caption and value, which AddItem splits on the tab. A null column is
                ' skipped, so it shows no row.
                If DR.Read() Then   'Should only be one row
                    For i = 0 To DR.FieldCount - 1
                        If Not IsNull(DR.Item(i)) Then
                            'For each value : Heading<tab>value
                            S = myCaptions.ReadDBCaption(DR.GetName(i)) & ControlChars.Tab & DR.Item(i)
                            .AddItem(S)
                        End If
                    Next i
                End If

                .Cols(0).TextAlign = TextAlignEnum.RightCenter

                fontsize = .Font.Size

                ' The caption column is made fixed so it acts as a row header beside the values.
                .Cols.Fixed = 1
                .Cols(1).TextAlign = TextAlignEnum.LeftCenter

                .TopRow = 0 ' fix for a multiline cell getting the focus when new grid loaded !!
                .AutoSizeCols(0, 1, 2)
            End With

        Catch SQLex As SqlException
            Call ErrLog.WriteToErrLog(SQLex, "frmFarmInfo BindFarm SqlException", eErrorLevel.ProjectError, "", False)
        Catch ex As Exception
            Call ErrLog.WriteToErrLog(ex, "frmFarmInfo BindFarm", eErrorLevel.ProjectError, "", False)
        Finally
            If DR IsNot Nothing Then
                If Not DR.IsClosed Then DR.Close()
            End If
            flexFarmInfo.Redraw = True  'Draw changes to the grid
        End Try


        'Populate Fields grid

        Try
            SQL = "SELECT * FROM QRY_Fields WHERE (PMFarmerID = @PMFarmerID) ORDER BY FieldName"
            cmd = New SqlCommand(SQL, PMdb.cnn)
            cmd.Parameters.AddWithValue("@PMFarmerID", gFarmer.FarmerID)

            DR = cmd.ExecuteReader

            With flexFields
                .Redraw = False 'Stop drawing of the grid until all is rendered
                .Rows.Count = 0
                ' Five columns: the hidden field ID followed by four visible values, matching the
                ' tab-separated heading and data strings below.
                .Cols.Count = 5

                S = "ID" & ControlChars.Tab & _
                    myCaptions.ReadDBCaption("FieldName") & ControlChars.Tab & _
                    myCaptions.ReadDBCaption("FieldBlock") & ControlChars.Tab & _
                    myCaptions.ReadDBCaption("Area") & ControlChars.Tab & _
                    myCaptions.ReadDBCaption("AreaUnit")

                .AddItem(S)
                .Rows.Fixed = 1
                ' Column 0 stays hidden but keeps PMFieldID so flexFields_SelChange can read the
                ' ID back from the selected row.
                .Cols(0).Visible = False 'field id
                .Cols(1).DataType = GetType(System.String)
                .Cols(3).DataType = GetType(System.Double)
                .Cols(3).Format = NumberFormat(2)
                .Cols(3).Caption = myCaptions.ReadDBCaption("Area")

                While DR.Read()
                    S = DR("PMFieldID") & ControlChars.Tab & DR("FieldName") & ControlChars.Tab & _
                        DR("FieldBlock") & ControlChars.Tab & DR("Area") & ControlChars.Tab & _
                        DR("AreaUnit")
                    .AddItem(S)
                End While

                ' Selection is moved to the heading row while bIsBinding is still True, so no
                ' field counts as chosen and no cropping is loaded.
                .Row = 0
                .TopRow = 0
                .AutoSizeCols()

                ' Keeps only the heading row so cropping from the previous farmer's field is not
                ' left on screen.
                If flexCropping.Rows.Count > 1 Then
                    flexCropping.Rows.Count = 1
                End If

            End With

        Catch SQLex As SqlException
            Call ErrLog.WriteToErrLog(SQLex, "frmFarmInfo BindFarm Fields SqlException", eErrorLevel.ProjectError, "", False)
        Catch ex As Exception
            Call ErrLog.WriteToErrLog(ex, "frmFarmInfo BindFarm Fields", eErrorLevel.ProjectError, "", False)
        Finally
            If DR IsNot Nothing Then
                If Not DR.IsClosed Then DR.Close()
            End If
            flexFields.Redraw = True  'Draw changes to the grid
            Hourglass(False)
        End Try

        bIsBinding = False

    End Sub

    ''' <summary>
    ''' Farmer changed in the main form - so reload the new farm info.
    ''' </summary>
    Private Sub gFarmer_FarmerChanged() Handles gFarmer.FarmerChanged
        Call BindFarm()
    End Sub

    ''' <summary>
    ''' Keeps the close button 5 pixels from the right edge and splits the space below between the
    ''' two groups. Example: Width 1000 and grpFields.Left 10 give (990 / 2.5) - 5 = 391 for
    ''' grpFields. grpCropping then starts at 406 and is 589 wide.
    ''' </summary>
    Private Sub frmFarmInfo_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        btnClose.Left = Width - btnClose.Width - 5
        grpFarmInfo.Width = btnClose.Left - grpFarmInfo.Left - 5

        Dim lngFieldWidth As Long

        ' The Double result is converted to Long implicitly, which Option Strict Off allows.
        lngFieldWidth = (Width - grpFields.Left) / 2.5 - 5
        grpFields.Width = lngFieldWidth
        grpCropping.Left = grpFields.Left + grpFields.Width + 5
        grpCropping.Width = Width - grpCropping.Left - 5

        cboCropping.Width = grpCropping.Width - cboCropping.Left - 5

        grpFields.Height = Height - grpFields.Top - 5
        grpCropping.Height = Height - grpCropping.Top - 5

        ' The cropping grid fills the group below the season combo with a 5 pixel margin.
        flexCropping.Height = grpCropping.Height - cboCropping.Top - cboCropping.Height - 5

    End Sub

    Private Sub frmFarmInfo_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        gFarmer = Nothing ' clear this to ensure we deallocate the correct item in EventHandler and stop unexpected farmer change messages.
    End Sub

    ''' <summary>
    ''' Rebuilds the cropping grid from scratch for lngFieldID and the season chosen in cboCropping.
    ''' Columns, names and headings come from the query's own field list, so a change to the SELECT
    ''' list changes the grid without further code.
    ''' </summary>
    Private Sub FillCropping()

        Dim DR As SqlDataReader = Nothing
        Dim cmd As SqlCommand

        Dim SQL As String
        Dim i As Integer
        Dim Rw As Row

        'Create SQL statement for chosen season - from qryFieldCropping

        Hourglass(True)

        Try
            SQL = "SELECT PMFieldCroppingID, PMCrop, PMVariety, Split, CropBlock, Area, RowWidth, DrillDate, HarvestDate, CropRef, Notes FROM QRY_FieldCropping"
            ' Index 1 filters Season 2, index 2 filters Season 1 and index 3 filters Season 3.
            ' Index 0, or no selection, applies no season filter.
            Select Case cboCropping.SelectedIndex
                Case 1
                    SQL = SQL & " WHERE (PMFieldID = @FieldID AND Season = 2) ORDER BY DrillDate DESC"
                Case 2
                    SQL = SQL & " WHERE (PMFieldID = @FieldID AND Season = 1) ORDER BY DrillDate DESC"
                Case 3
                    SQL = SQL & " WHERE (PMFieldID = @FieldID AND Season = 3) ORDER BY DrillDate DESC"
                Case Else
                    SQL = SQL & " WHERE (PMFieldID = @FieldID) ORDER BY DrillDate DESC"
            End Select

            cmd = New SqlCommand(SQL, PMdb.cnn)
            cmd.Parameters.AddWithValue("@FieldID", lngFieldID)
            DR = cmd.ExecuteReader

            With flexCropping
                .Redraw = False 'Stop drawing of the grid until all is rendered
                .Rows.Count = 0 'Clear all previous rows
                ' Columns are cleared before being recreated so that settings from the previous
                ' fill do not carry over.
                .Cols.Count = 0

                '# columns in query
                ' using field names in query as column headings
                .Cols.Count = DR.FieldCount

                'Setup column headings as grid's heading row

                Rw = .Rows.Add()

                For i = 0 To .Cols.Count - 1
                    ' Each column is named after its database field, and the heading row shows
                    ' that field's caption instead.
                    .Cols(i).Name = DR.GetName(i)
                    Rw(i) = myCaptions.ReadDBCaption(DR.GetName(i))
                    Select Case DR.GetName(i)
                        Case "Area"
                            .Cols(i).DataType = GetType(System.Double)
                            .Cols(i).Format = NumberFormat(2)
                        ' Typed columns sort and format as dates rather than as text.
                        Case "DrillDate", "HarvestDate"
                            .Cols(i).DataType = GetType(System.DateTime)
                    End Select
                Next i

                .Rows.Fixed = 1
                Do While DR.Read()
                    'Add a new row here
                    Rw = .Rows.Add()
                    For i = 0 To .Cols.Count - 1
                        Rw(i) = DR.Item(i)
                    Next i
                Loop

                .TopRow = 0
                .AutoSizeCols()
            End With

            ' Called after the columns are rebuilt so the stored settings are applied to the new
            ' columns.
            Call flexCropping_Settings.LoadGridSettings()

        Catch SQLex As SqlException
            Call ErrLog.WriteToErrLog(SQLex, "frmFarmInfo BindFarm Fields SqlException", eErrorLevel.ProjectError, "", False)
        Catch ex As Exception
            Call ErrLog.WriteToErrLog(ex, "frmFarmInfo BindFarm Fields", eErrorLevel.ProjectError, "", False)
        Finally
            If DR IsNot Nothing Then
                If Not DR.IsClosed Then DR.Close()
            End If
            flexCropping.Redraw = True  'Draw changes to the grid
            Hourglass(False)
        End Try

    End Sub

    Private Sub flexFields_SelChange(ByVal sender As Object, ByVal e As EventArgs) Handles flexFields.SelChange
        ' Ignores selection changes raised while BindFarm clears and refills the fields grid.
        If bIsBinding Then Exit Sub
        With flexFields
            ' A row of 0 is the heading row and -1 means no selection; both give field ID 0.
            If .Row <= 0 Then
                lngFieldID = 0
            Else
                lngFieldID = .GetData(.Row, 0)
            End If
        End With

        Call FillCropping()

    End Sub

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        ' The form is taken out of the shared SystemGlobals.Forms collection instead of being
        ' closed directly.
        SystemGlobals.Forms.Remove(Me)
    End Sub

    Private Sub cboCropping_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCropping.SelectedIndexChanged
        ' A new season filter reloads the cropping records for the current lngFieldID.
        FillCropping()
    End Sub
End Class
