' Lists the dictionary sources from APP_DictionarySource in a combo. Choosing one loads that
' source's items from APP_DictionaryItems into a FlexGrid, where the user can change Show, Major
' and position. Choosing a source sets iSource and rebuilds the grid. Each finished edit flags its
' row in hidden column 5, and Save writes back only flagged rows, one UPDATE each, keyed by the
' hidden ID in column 2. The combo must be filled before its index is set, because that selection
' triggers the first grid build.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports MuddyBoots

Public Class frmDictionary
    '****************************************************************************************************************************
    'PURPOSE: to show a summary dictionary of search fields related to any one data source (e.g.tbl_Company)
    '****************************************************************************************************************************
    Private iSource As Integer

    ''' <summary>
    ''' Setting SelectedIndex to 0 fires cboSource_SelectedIndexChanged, which builds the first
    ''' grid; if the combo is empty this throws and is only logged.
    ''' </summary>
    Private Sub frmDictionary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            InitialiseClass()
            FormatGrid(flexSelect, True, False, True)
            FillSourceCombo()
            cboSource.SelectedIndex = 0
        Catch ex As Exception
            WriteToErrLog(ex, "DataAnalyser frmDictionary Form_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the button group on the right edge with a 5 pixel margin and lets the select group
    ''' take the rest; resizing grpSelect then resizes the grid through grpSelect_Resize.
    ''' </summary>
    Private Sub frmDictionary_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        grpButtons.Left = Me.Width - grpButtons.Width - 5
        grpSelect.Width = grpButtons.Left - grpSelect.Left - 5
        cboSource.Width = grpSelect.Width - cboSource.Left - 5
        grpSelect.Height = Me.Height - grpSelect.Top - 5
    End Sub

    Private Sub grpSelect_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpSelect.Resize
        'flex under combo
        flexSelect.Height = grpSelect.Height - cboSource.Top - cboSource.Height - 5
    End Sub

    ''' <summary>
    ''' The early exit stops a second load from adding the sources twice. Each item keeps the
    ''' DictionarySourceID as its ID, which the selection handler later reads back.
    ''' </summary>
    Private Sub FillSourceCombo()
        If cboSource.Items.Count > 0 Then Exit Sub
        Dim rs As SqlDataReader = Nothing
        Dim cmd As SqlCommand
        Dim cmbItem As FlatComboBoxItem

        Try
            SQL = "SELECT * FROM APP_DictionarySource ORDER BY PositionInList"
            cmd = New SqlCommand(SQL, cnn)
            rs = cmd.ExecuteReader
            With cboSource
                If rs.HasRows Then
                    Do While rs.Read
                        cmbItem = New FlatComboBoxItem(myDBCaptions.ReadCaption(rs.Item("CaptionName"), False), "", "", "", rs.Item("DictionarySourceID"))
                        .Items.Add(cmbItem)
                    Loop
                End If
            End With
            rs.Close()
        Catch sqlex As SqlException
            WriteToErrLog(sqlex, "DataAnalyser frmDictionary FillSourceCombo SqlException")
        Catch ex As Exception
            WriteToErrLog(ex, "DataAnalyser frmDictionary FillSourceCombo")
        Finally
            ' Closes the reader even when reading failed, so the shared connection is free for
            ' later commands.
            If Not rs Is Nothing Then
                If Not rs.IsClosed Then rs.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Grid layout: column 0 holds the field caption (fixed), 1 Show, 2 item ID (hidden), 3
    ''' position, 4 Major, 5 edited flag (hidden). The header text uses placeholder names, and
    ''' captions are set on the columns afterwards.
    ''' </summary>
    Private Sub BuildDictionary()
        Dim cmd As SqlClient.SqlCommand
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim sData As String
        Hourglass(True)
        Try
            SQL = "SELECT APP_DictionaryItems.*, APP_DictionarySource.FunctionName " & _
                  "FROM APP_DictionaryItems INNER JOIN APP_DictionarySource " & _
                  "ON APP_DictionaryItems.SourceID = APP_DictionarySource.DictionarySourceID " & _
                  "WHERE (APP_DictionarySource.DictionarySourceID = @SourceID) " & _
                  "ORDER BY APP_DictionaryItems.PositionInList"
            cmd = New SqlCommand(SQL, cnn)
            cmd.Parameters.AddWithValue("@SourceID", iSource)
            rs = cmd.ExecuteReader
            With flexSelect
                .Redraw = False
                ' Clearing the rows and then adding the header as row 0 means data always starts
                ' at row 1, which SaveData's loop relies on.
                .Rows.Count = 0
                .Cols.Count = 6

                ' column headings
                sData = myCaptions.ReadCaption(26, False) & vbTab & _
                        "Select1" & vbTab & _
                        "DictionaryItemID" & vbTab & _
                        "Position1" & vbTab & _
                        "Major1" & vbTab & _
                        "Editted"
                .AddItem(sData)
                .Rows.Fixed = 1

                ' Each data line has only five tab fields, so the edited flag in column 5 starts
                ' empty until flexSelect_AfterEdit sets it.
                While rs.Read
                    'add readed data to flex
                    sData = myDBCaptions.ReadCaption(rs.Item("FieldName"), True) & vbTab & _
                            rs.Item("Show") & vbTab & _
                            rs.Item("DictionaryItemID") & vbTab & _
                            rs.Item("PositionInList") & vbTab & _
                            rs.Item("Major")
                    .AddItem(sData)
                End While

                .Cols(2).Visible = False
                .Cols.Fixed = 1

                ' Boolean typing makes the Show and Major cells hold true or false, which SaveData
                ' compares with True.
                .Cols(1).DataType = GetType(Boolean)
                .Cols(1).Caption = myCaptions.ReadCaption(74, False) ' "Select"

                .Cols(3).DataType = GetType(Integer)
                .Cols(3).Caption = myCaptions.ReadCaption(72, False) ' "Position"

                .Cols(4).DataType = GetType(Boolean)
                .Cols(4).Caption = myCaptions.ReadCaption(73, False) ' "Major"

                .Cols(5).Visible = False

                .Row = 0
                .TopRow = 0 'set cell carett to the first row
                .AutoSizeCols(0, .Cols.Count - 1, 2)
            End With
        Catch sqlex As SqlException
            WriteToErrLog(sqlex, "DataAnalyser frmDictionary BuildDictionary SqlException")
        Catch fex As FormatException
            WriteToErrLog(fex, "DataAnalyser frmDictionary BuildDictionary FormatException")
        Catch ex As Exception
            WriteToErrLog(ex, "DataAnalyser frmDictionary BuildDictionary")
        Finally
            If Not rs Is Nothing Then
                If Not rs.IsClosed Then rs.Close()
            End If
            ' Restores drawing and the cursor whether or not the load failed.
            flexSelect.Redraw = True
            Hourglass(False)
        End Try
    End Sub

    ''' <summary>
    ''' A cleared selection (index -1) sets iSource back to 0, so saving is refused until a source
    ''' is chosen again.
    ''' </summary>
    Private Sub cboSource_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSource.SelectedIndexChanged
        If Me.cboSource.SelectedIndex <> -1 Then
            iSource = Me.cboSource.SelectedItem.ID
            BuildDictionary()
        Else
            iSource = 0
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any finished edit marks the row for saving, even one that leaves the value unchanged.
    ''' </summary>
    Private Sub flexSelect_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexSelect.AfterEdit
        With flexSelect
            .AutoSizeCols(e.Col, e.Col, 2)
            .SetData(e.Row, 5, 1) 'set editted flag
        End With
    End Sub

    ''' <summary>
    ''' For example, typing "12" in the position column is accepted, while "abc" is rejected.
    ''' </summary>
    Private Sub flexSelect_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles flexSelect.ValidateEdit
        'positions accept numerics only
        With flexSelect
            If e.Col = 3 Then
                If Not IsNumeric(.Editor.Text) Then
                    e.Cancel = True
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' iSource is above 0 only after a source has been chosen in the combo.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If iSource > 0 Then
            SaveData()
        Else
            MsgBox(myCaptions.ReadCaption(31, False), MsgBoxStyle.Exclamation, MyApp)
            cboSource.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub SaveData()
        Dim i As Integer
        Dim sData As String
        Dim cmd As SqlCommand

        Try
            ' Opens the shared connection if needed, since the commands below run on it.
            If cnn.State = ConnectionState.Closed Then cnn.Open()
            With flexSelect
                For i = 1 To .Rows.Count - 1
                    'updated edited
                    If .GetData(i, 5) = 1 Then
                        sData = "UPDATE APP_DictionaryItems SET "

                        If .GetData(i, 1) = True Then
                            sData = sData & "Show = 1, "
                        Else
                            sData = sData & "Show = 0, "
                        End If

                        If .GetData(i, 4) = True Then
                            sData = sData & "Major = 1, "
                        Else
                            sData = sData & "Major = 0, "
                        End If

                        If IsNumeric(.GetData(i, 3)) Then
                            sData = sData & "PositionInList = @Position"
                        Else
                            sData = sData & "PositionInList = 0"
                        End If

                        'where
                        sData = sData & " WHERE (DictionaryItemID = @ItemID)"

                        'save changes
                        cmd = New SqlCommand(sData, cnn)
                        ' @Position is added only in the same case in which the SQL text refers to
                        ' it, keeping the parameters and the statement in step.
                        If IsNumeric(.GetData(i, 3)) Then cmd.Parameters.AddWithValue("@Position", .GetData(i, 3))
                        cmd.Parameters.AddWithValue("@ItemID", .GetData(i, 2))
                        cmd.ExecuteNonQuery()
                    End If
                Next

                ' The success message shows once after the loop, even when no row was flagged; any
                ' failure skips it and is logged instead.
                MsgBox(myCaptions.ReadCaption(68, False), MsgBoxStyle.Information, MyApp)
            End With
        Catch ex As Exception
            WriteToErrLog(ex, "DataAnalyser frmDictionary SaveData")
        End Try
    End Sub

End Class
