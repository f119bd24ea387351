' Edits user caption overrides stored in PM_UserCaptions, one locale at a time, across three tabs
' that each have their own grid. When the locale or tab changes, a map from resource keys to
' localized text is rebuilt from the matching resource manager. The active grid is then reloaded
' from the database, with that map used as the dropdown for the ResourceID column. Edits are saved
' at once, and deletes only set RecordStatus to 201, which the load query filters out. On close,
' captions are reloaded and, when the DMS module is installed and the database name doesn't start
' with "DMS", a sync stored procedure runs.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Resources


Public Class frmUserCaptions

    ''' <summary>
    ''' Maps resource key to localized text in insertion order; it becomes the DataMap of the
    ''' ResourceID column, so the grid shows text while storing the key.
    ''' </summary>
    Private cboCaptions As Collections.Specialized.ListDictionary
    ''' <summary>
    ''' Grid of the selected tab; delete, reload and the CaptionType of new rows all act on it, and
    ''' it is reassigned on every locale or tab change.
    ''' </summary>
    Private flexCurrent As C1.Win.C1FlexGrid.C1FlexGrid = Me.flexCaptions
    '----------------------------------------------------------------------------------------------------
    Private Sub frmUserCaptions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Hourglass(True)
            ' Reloads captions so edits made on this form are picked up once it closes.
            myCaptions.LoadUserCaptions()
            If myModules.ModuleInstalled(eModule.DMS) Then
                ' Sync runs only when the connected database isn't itself the DMS one.
                If Not PMdb.Database.StartsWith("DMS") Then
                    Dim cmd As New SqlClient.SqlCommand("SP_SyncDMSUserCaptions", PMdb.cnn)
                    cmd.ExecuteNonQuery()
                End If
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmUserCaptions_FormClosing", eErrorLevel.Medium, "", False)
        End Try
        ' Kept outside the Try so the cursor is restored even after a logged error.
        Hourglass(False)
    End Sub
    '----------------------------------------------------------------------------------------------------
    Private Sub frmUserCaptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '--- fill language combo
            Dim sSQL As String = "SELECT LCID, Description FROM APP_CountryLocales ORDER BY Description"
            ' Passes the current culture's LCID along with the query that fills the locale list.
            FillComboSQL(Me.cboLocale, sSQL, True, gCurrentCulture.LCID)
            FormatGrid(Me.flexCaptions, True, False, True)
            FormatGrid(Me.flexDB, True, False, True)
            FormatGrid(Me.flexForm, False, False, True)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmUserCaptions_Load", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' The LCID of the selected locale is turned into a culture string; an empty result, or
    ''' Nothing, which VB compares equal to an empty string, falls back to the thread culture. Other
    ''' tabs exit early and keep the previous map.
    ''' </summary>
    Private Sub FillCaptionCombo()
        'combo can not be populated from sql statement cause of DataMap property of Flex Grid
        'dyn. data filter works with gridview but not with sql 
        Try
            'load resources of selected localized language
            Dim strLocale As String = PMdb.DLookup("StringCode", "APP_CountryLocales", "LCID = " & Me.cboLocale.ID)

            Dim culture As System.Globalization.CultureInfo
            If strLocale <> "" Then
                culture = New System.Globalization.CultureInfo(strLocale)
            Else
                culture = System.Threading.Thread.CurrentThread.CurrentCulture()
            End If
            Dim dt As New DataTable
            dt.Columns.Add("Key", GetType(System.String))
            dt.Columns.Add("Value", GetType(System.String))
            Dim resourceSet As System.Resources.ResourceSet = Nothing
            Select Case Me.tbcCaptions.SelectedTab.Name
                Case "tabCaptions"
                    ' With both flags True, a resource set is created if not yet loaded and falls
                    ' back to parent cultures.
                    resourceSet = myCaptions.rm.GetResourceSet(culture, True, True)
                Case "tabDB"
                    resourceSet = myCaptions.rmdb.GetResourceSet(culture, True, True)
                Case Else
                    Exit Sub
            End Select
            Dim de As System.Collections.DictionaryEntry
            Dim ds As System.Collections.IEnumerator
            Dim dre As DataRow
            If Not resourceSet Is Nothing Then
                ds = resourceSet.GetEnumerator()
                For Each de In resourceSet
                    dre = dt.NewRow
                    dre("Key") = de.Key
                    dre("Value") = de.Value
                    dt.Rows.Add(dre)
                Next
            End If

            'data from dt to sorted data row array
            Dim dr() As DataRow = dt.Select(Nothing, "Value ASC")

            'data from data row array to list dictionary to use it as source for flexgrid
            cboCaptions = New Collections.Specialized.ListDictionary
            cboCaptions.Clear()
            For Each dre In dr
                cboCaptions.Add(dre("Key"), dre("Value"))
            Next
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmUserCaptions FillCaptionCombo", eErrorLevel.Low, "", False)
        End Try
    End Sub
    ''' <summary>
    ''' Handles both locale and tab changes; the map must be rebuilt before FillCaptionGrid binds it
    ''' as a DataMap.
    ''' </summary>
    Private Sub cboLocale_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLocale.SelectedIndexChanged, tbcCaptions.SelectedIndexChanged
        FillCaptionCombo()
        Select Case Me.tbcCaptions.SelectedTab.Name
            Case "tabCaptions"
                flexCurrent = flexCaptions
            Case "tabDB"
                flexCurrent = Me.flexDB
            Case Else
                flexCurrent = Me.flexForm
        End Select
        FillCaptionGrid()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        With flexCurrent
            ' Row 0 is the fixed header row and a blank row kept for new entries has no id yet,
            ' so only data rows with an id can be deleted.
            If .Row > 0 AndAlso NullToZero(.Item(.Row, 0)) > 0 Then 'careful - header row is included
                If MessageBox.Show(myCaptions.ReadCaption("MSG_0006"), MyApp, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    'user confirmed
                    Dim cls As New clsColumnList("PM_UserCaptions")
                    ' Soft delete: 201 is exactly the status that FillCaptionGrid's "RecordStatus
                    ' < 201" filter hides.
                    cls.AddFieldValue("RecordStatus", 201, False)
                    ' Cols(0).UserData holds the column name set in FillCaptionGrid,
                    ' UserCaptionID, so the WHERE clause targets this row's id.
                    cls.ExecuteUpdate(PMdb.cnn, .Cols(0).UserData & " = " & .Item(.Row, 0), True)
                    .Rows.Remove(.Row)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The form tab reads CaptionType 3 with more columns; other tabs use the grid's Tag as
    ''' CaptionType, so a Tag of 1 gives "CaptionType = 1". Rows with a NULL LCID show under every
    ''' locale.
    ''' </summary>
    Private Sub FillCaptionGrid()
        '------------------------------------------'
        '           fill caption grid              '
        '------------------------------------------'
        'the rs to populate flexCaption
        Dim sSQL As String
        Dim rsCaption As SqlDataReader = Nothing
        Try
            Hourglass(True)
            'load all user defined captions, even the defaults 
            Select Case Me.tbcCaptions.SelectedTab.Name
                Case "tabForm"
                    sSQL = "SELECT UserCaptionID, ModuleName, FormName, ControlName, UserCaption, ControlVisible, ControlEnabled FROM PM_UserCaptions WHERE (CaptionType = 3 AND RecordStatus < 201) AND (LCID = " & Me.cboLocale.ID & " OR LCID IS NULL) ORDER BY UserCaption"
                Case Else
                    sSQL = "SELECT UserCaptionID, ResourceID, UserCaption FROM PM_UserCaptions WHERE (CaptionType = " & flexCurrent.Tag & "  AND RecordStatus < 201) AND (LCID = " & Me.cboLocale.ID & " OR LCID IS NULL) ORDER BY UserCaption"
            End Select
            Dim cmd As New SqlCommand(sSQL, PMdb.cnn)
            rsCaption = cmd.ExecuteReader
            Dim i As Integer
            With flexCurrent
                .Redraw = False
                'Populate header & fields
                .Clear()
                ' Emptied fully so the first added row becomes the single fixed header built from
                ' the reader's field names.
                .Rows.Count = 0
                .Cols.Count = rsCaption.FieldCount
                Dim rowNew As Row = .Rows.Add()
                For i = 0 To rsCaption.FieldCount - 1
                    rowNew(i) = myCaptions.ReadDBCaption(rsCaption.GetName(i))
                    ' The raw field name is kept so GridAfterEdit can update the column by name
                    ' while the header shows a translated caption.
                    .Cols(i).UserData = rsCaption.GetName(i)
                    Select Case .Cols(i).UserData.ToString
                        Case "UserCaptionID"
                            .Cols(i).Visible = False
                        Case "ResourceID"
                            .Cols(i).DataMap = cboCaptions
                    End Select
                Next
                .Rows.Fixed = 1
                'Read the data
                If rsCaption.HasRows Then
                    Do While rsCaption.Read
                        rowNew = .Rows.Add()
                        For i = 0 To rsCaption.FieldCount - 1
                            rowNew(i) = rsCaption(i)
                        Next
                    Loop
                End If
                'add a new row
                If cboLocale.SelectedIndex <> -1 And flexCurrent.AllowEditing Then
                    ' The trailing blank row, whose id column is still empty, is where
                    ' GridAfterEdit inserts new records; it is only added when a locale is chosen
                    ' and the grid is editable.
                    rowNew = .Rows.Add()
                End If
                .AutoSizeCols()
            End With
        Catch ex As SqlException
            ErrLog.WriteToErrLog(ex, "frmUserCaptions FillCaptionGrid SqlException", eErrorLevel.Low, "", False)
            ' Exit Sub still runs the Finally block below.
            Exit Sub
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmUserCaptions FillCaptionGrid", eErrorLevel.Low, "", False)
            Exit Sub
        Finally
            ' The reader shares PMdb.cnn, and an open reader blocks further commands on that
            ' connection, so it is closed on every path.
            If Not rsCaption Is Nothing Then
                If Not rsCaption.IsClosed Then
                    rsCaption.Close()
                End If
            End If
            flexCurrent.Redraw = True
            Hourglass(False)
        End Try
    End Sub
    ''' <summary>
    ''' A row with an id above zero updates only the edited column. A row without one inserts a
    ''' record once column 1 (ResourceID) has a value. For example, picking a key in the blank row
    ''' inserts it and writes back the new id, so typing a caption next in column 2 becomes an
    ''' update. Typing a caption before choosing a key saves nothing.
    ''' </summary>
    Private Sub GridAfterEdit(ByVal flex As C1.Win.C1FlexGrid.C1FlexGrid, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Try
            With flex
                .AutoSizeCol(e.Col, 2)
                Dim cls As New clsColumnList("PM_UserCaptions")
                'determine what we are editing
                If NullToZero(.Item(e.Row, 0)) > 0 Then 'update
                    cls.AddFieldValue(.Cols(e.Col).UserData, .Item(e.Row, e.Col), False)
                    cls.ExecuteUpdate(PMdb.cnn, "UserCaptionID = " & .Item(e.Row, 0), True)
                ElseIf Not IsNull(.Item(e.Row, 1)) Then 'add a new one
                    If Me.cboLocale.ID > 0 Then
                        ' LCID is left unset for a locale id of zero or less.
                        cls.AddFieldValue("LCID", Me.cboLocale.ID, False)
                    End If
                    cls.AddFieldValue("CaptionType", Me.flexCurrent.Tag, False)
                    cls.AddFieldValue("ResourceID", .Item(e.Row, 1), False)
                    If e.Col > 1 Then
                        ' Columns 0 and 1 are already covered above, so only a later edited column
                        ' is added.
                        cls.AddFieldValue(.Cols(e.Col).UserData, .Item(e.Row, e.Col), False)
                    End If
                    ' Storing the new id turns later edits of this row into updates, and the added
                    ' row gives a fresh blank entry row.
                    .Item(e.Row, 0) = cls.ExecuteAppend(PMdb.cnn, "UserCaptionID") 'return the id just inserted
                    .Rows.Add()
                End If
            End With
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmUserCaptions flex_AfterEdit", eErrorLevel.High, "", False)
        End Try
    End Sub
    ''' <summary>
    ''' Only the caption and DB grids are wired here; flexForm edits have no handler in this class.
    ''' </summary>
    Private Sub flex_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexCaptions.AfterEdit, flexDB.AfterEdit
        GridAfterEdit(CType(sender, C1.Win.C1FlexGrid.C1FlexGrid), e)
    End Sub
End Class
