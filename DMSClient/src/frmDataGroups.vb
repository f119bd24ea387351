' Lets the user define named data groups made of users and their farms, stored in PM_DataGroup and
' PM_DataGroupDetails. On load it builds a two-level tree with user parent nodes tagged "A_" plus
' UserID and farm child nodes tagged "F_" plus PMFarmerID, then fills the group combo. Picking a
' group in the combo checks the tree nodes recorded for it, and saving rewrites the group's detail
' rows from the checked nodes. GroupID is shared between binding, saving and deleting, with 0
' meaning a new group. Every query goes through the shared SQL string and the shared connection
' PMdb.cnn.
Option Explicit On

Imports RentaRio
Imports PMClassLib
Imports PMClassLib.SystemGlobals
Imports PMClassLib.SystemFunctions

Public Class frmDataGroups
    Inherits System.Windows.Forms.Form

    '*** Form level variables ***'
    Private blnBinding As Boolean
    ''' <summary>
    ''' DataGroupID of the group being edited; 0 makes SaveGroup insert a new group instead of
    ''' updating one.
    ''' </summary>
    Private GroupID As Long = 0


    Private Sub frmUserAdmin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Build treeview
        BuildTreeView()

        ' Fill combos
        FillGroupCombo()

    End Sub


    ''' <summary>
    ''' Stretches the details group to the form's bottom and the tree to fill the group, leaving a
    ''' 5-pixel margin; the group's width is left as it is, so the tree width follows it.
    ''' </summary>
    Private Sub frmUserAdmin_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        grpDetails.Height = Me.Height - grpDetails.Top - 5
        tvData.Height = grpDetails.Height - tvData.Top - 5
        tvData.Width = grpDetails.Width - tvData.Left - 5
    End Sub

    ''' <summary>
    ''' Rows are ordered by user name and then UserID, so each user's farms arrive together; a new
    ''' parent starts whenever UserID differs from the previous row. Example: rows (7,A), (7,B),
    ''' (3,C) give parent 7 with farms A and B, then parent 3 with farm C.
    ''' </summary>
    Private Sub BuildTreeView()

        ' UserID of the previous row; the starting value 0 lets the first row with any nonzero
        ' UserID open a parent node.
        Dim lngLastUser As Integer = 0

        With tvData

            ' Suspends repainting while nodes are added; EndUpdate below resumes it.
            .BeginUpdate()
            .Nodes.Clear()

            ' List all users with farms
            SQL = "SELECT PM_Users.UserID, PM_Users.FullName, CW_FarmInfo.PMFarmerID, CW_FarmInfo.FarmerName " & _
                  "FROM PM_Users INNER JOIN CW_FarmInfo ON PM_Users.UserID = CW_FarmInfo.UserID " & _
                  "WHERE (PM_Users.LeftCompany = 0) AND (PM_Users.CWUser = 1) AND (CW_FarmInfo.RecordStatus < 180) " & _
                  "ORDER BY PM_Users.FullName, PM_Users.UserID, CW_FarmInfo.FarmerName"

            Dim myCommand As New SqlClient.SqlCommand(SQL, PMdb.cnn)
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            Dim current As TreeNode
            Dim node As TreeNode = Nothing
            If myReader.HasRows Then
                While myReader.Read()
                    If myReader("UserID") <> lngLastUser Then
                        node = New TreeNode
                        node.Text = ConvString(myReader("FullName"))
                        ' The two-character prefix marks a user node; SaveGroup strips it with
                        ' Mid(..., 3) to get the ID, and BindGroup matches on the same text.
                        node.Tag = "A_" & myReader("UserID")
                        .Nodes.Add(node)
                        lngLastUser = CType(myReader("UserID"), Integer)
                    End If
                    current = New TreeNode
                    current.Text = ConvString(myReader("FarmerName"))
                    ' "F_" marks a farm node, read back the same way as the user tag.
                    current.Tag = "F_" & myReader("PMFarmerID")
                    node.Nodes.Add(current)
                End While
            End If

            ' Close reader
            myReader.Close()

            .EndUpdate()
        End With

    End Sub

    ''' <summary>
    ''' Loads only when the combo is empty, so callers clear Items first to force a reload. Item 0
    ''' is a placeholder with ID 0, and real groups follow sorted by name with DataGroupID as the
    ''' item ID.
    ''' </summary>
    Private Function FillGroupCombo() As Boolean

        With cboGroup
            If .Items.Count <= 0 Then
                SQL = "SELECT * FROM PM_DataGroup ORDER BY DataGroupName"
                Dim myCommand As New SqlClient.SqlCommand(SQL, PMdb.cnn)
                Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader

                ' Add select item
                .Items.Add(New FlatComboBoxItem("(" & myCaptions.ReadCaption(9) & ")", "", "", "", 0))
                Dim myCBI As FlatComboBoxItem

                ' Fill combo
                If myReader.HasRows Then
                    While myReader.Read()
                        myCBI = New FlatComboBoxItem(myReader("DataGroupName"), "", "", "", myReader("DataGroupID"))
                        .Items.Add(myCBI)
                    End While
                End If

                ' Moving the selection to the placeholder raises SelectedIndexChanged, which runs
                ' BindGroup, unchecks the tree and sets GroupID to 0.
                .SelectedIndex = 0

                ' Close reader
                myReader.Close()

            End If
        End With

    End Function


    ''' <summary>
    ''' Requires a nonblank name, writes the name, finds GroupID, deletes the old detail rows and
    ''' inserts new ones from the tree. Failures are logged, not shown, and no transaction wraps
    ''' these statements, so statements run before a failure stay applied.
    ''' </summary>
    Private Sub SaveGroup()

        If Trim(txtGroupName.Text) = "" Then
            MessageBox.Show(myCaptions.ReadCaption(11), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtGroupName.Focus()
            Exit Sub
        End If

        Dim blnChanged As Boolean
        Dim myCommand As SqlClient.SqlCommand
        Dim lngGroupUserID As Long
        Dim xx As Integer
        Dim myReader As SqlClient.SqlDataReader

        Try

            ' Update or insert group name
            If GroupID <> 0 Then
                ' The name goes in as a parameter, while GroupID is a number built into the text.
                SQL = "UPDATE PM_DataGroup SET DataGroupName = @GroupName WHERE (DataGroupID = " & GroupID & ")"
            Else
                SQL = "INSERT INTO PM_DataGroup (DataGroupName) SELECT @GroupName AS Name"
            End If

            myCommand = New SqlClient.SqlCommand(SQL, PMdb.cnn)
            myCommand.Parameters.AddWithValue("@GroupName", txtGroupName.Text)
            myCommand.ExecuteNonQuery()

            ' Get new GroupID if exit
            If GroupID = 0 Then
                ' After an insert, the highest DataGroupID with this name is taken as the new
                ' group; if no row is read, GroupID stays 0.
                SQL = "SELECT DataGroupID FROM PM_DataGroup WHERE (DataGroupName = @GroupName) ORDER BY DataGroupID DESC"
                myCommand = New SqlClient.SqlCommand(SQL, PMdb.cnn)
                myCommand.Parameters.AddWithValue("@GroupName", txtGroupName.Text)
                myReader = myCommand.ExecuteReader
                If myReader.Read Then
                    GroupID = CType(myReader("DataGroupID"), Long)
                End If
                myReader.Close()
            Else
                ' Delete existing group
                SQL = "DELETE FROM PM_DataGroupDetails WHERE (DataGroupID = " & GroupID & ")"
                myCommand = New SqlClient.SqlCommand(SQL, PMdb.cnn)
                myCommand.ExecuteNonQuery()
            End If

            ' Add farms to group
            With tvData
                ' blnChanged ends False only when a user node is checked and all of its farms are
                ' checked. Then a single UserID row is stored; otherwise each checked farm gets
                ' its own row. Example: farms A, B and C all checked give one user row, while B
                ' unchecked gives rows for A and C.
                For xx = 0 To .Nodes.Count - 1

                    ' Is all selected
                    blnChanged = True

                    ' For users
                    If .Nodes(xx).Checked Then
                        If .Nodes(xx).Nodes.Count > 0 Then
                            blnChanged = False
                            Dim node As TreeNode
                            For Each node In .Nodes(xx).Nodes
                                If node.Checked = False Then
                                    blnChanged = True
                                    Exit For
                                End If
                            Next node
                        End If
                    Else
                        ' First level not checked - entire level needs updating
                        blnChanged = True
                    End If

                    ' If changed check for all
                    If blnChanged = False Then

                        ' Add user to group
                        lngGroupUserID = CType(Mid(.Nodes(xx).Tag, 3), Long)
                        ' Stores the whole user rather than its farms, so BindGroup later checks
                        ' the parent node and the check cascades to its farms.
                        SQL = "INSERT INTO PM_DataGroupDetails (DataGroupID, UserID) SELECT " & GroupID & " AS GroupID, " & lngGroupUserID & " AS UserID"
                        myCommand = New SqlClient.SqlCommand(SQL, PMdb.cnn)
                        myCommand.ExecuteNonQuery()

                    Else

                        ' Add farms to group
                        Dim node As TreeNode
                        For Each node In .Nodes(xx).Nodes

                            If node.Checked Then
                                ' Add user to group
                                lngGroupUserID = CType(Mid(node.Tag, 3), Long)
                                SQL = "INSERT INTO PM_DataGroupDetails (DataGroupID, PMFarmerID) SELECT " & GroupID & " AS GroupID, " & lngGroupUserID & " AS FarmerID"
                                myCommand = New SqlClient.SqlCommand(SQL, PMdb.cnn)
                                myCommand.ExecuteNonQuery()
                            End If

                        Next node

                    End If

                Next xx
            End With

            ' Shown only after every insert has run without an exception.
            MessageBox.Show(myCaptions.ReadCaption(10), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Refill combo
            cboGroup.Items.Clear()
            FillGroupCombo()

        Catch SqlEx As SqlClient.SqlException
            ' Errors are logged as critical, so the user sees no message on failure.
            ErrLog.WriteToErrLog(SqlEx, "frmDataGroups Save group SqlException", eErrorLevel.Critical, "", False)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmDataGroups Save group", eErrorLevel.Critical, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the tree and the name, then takes GroupID from the selected combo item, with none or
    ''' the placeholder giving 0 and disabling Delete. For a real group it checks the nodes named by
    ''' its detail rows.
    ''' </summary>
    Private Sub BindGroup()

        Dim myReader As SqlClient.SqlDataReader
        Dim xx As Integer
        Dim myCBI As FlatComboBoxItem

        txtGroupName.Text = ""
        tvData.CollapseAll()

        ' Reset all nodes
        Dim current As TreeNode
        ' Unchecking a parent raises AfterCheck, which also unchecks its children when blnBinding
        ' is False.
        For Each current In tvData.Nodes
            current.Checked = False
            If current.Nodes.Count > 0 Then
                For xx = 0 To current.Nodes.Count - 1
                    current.Nodes(xx).Checked = False
                Next xx
            End If
        Next current

        ' Get group ID
        If cboGroup.SelectedIndex <= 0 Then
            btnDelete.Enabled = False
            GroupID = 0
        Else
            btnDelete.Enabled = True
            myCBI = CType(cboGroup.SelectedItem, FlatComboBoxItem)
            GroupID = myCBI.ID
        End If

        myReader = Nothing

        ' Set group name and check checkboxes
        If GroupID <> 0 Then

            Try

                ' The group name comes from the combo's display text, not from the database.
                txtGroupName.Text = cboGroup.Text

                SQL = "SELECT PM_DataGroupDetails.* FROM PM_DataGroupDetails WHERE (DataGroupID = " & GroupID & ")"
                Dim myCommand As New SqlClient.SqlCommand(SQL, PMdb.cnn)
                myReader = myCommand.ExecuteReader

                ' Bind group
                If myReader.HasRows Then

                    ' Read all selected farms
                    With tvData
                        .BeginUpdate()
                        ' Each detail row is compared with every user node; a UserID match checks
                        ' that parent and ends the scan for that row. Otherwise the row's
                        ' PMFarmerID is compared with that parent's farm nodes.
                        While myReader.Read
                            For xx = 0 To .Nodes.Count - 1
                                If .Nodes(xx).Tag = "A_" & myReader("UserID") Then
                                    ' User selected - exit
                                    .Nodes(xx).Checked = True
                                    Exit For
                                Else
                                    ' Check individual farms
                                    If .Nodes(xx).Nodes.Count > 0 Then
                                        For Each current In .Nodes(xx).Nodes
                                            If current.Tag = "F_" & myReader("PMFarmerID") Then
                                                current.Checked = True
                                            End If
                                        Next current
                                    End If
                                End If
                            Next xx
                        End While
                        .EndUpdate()
                    End With

                End If

            Catch SqlEx As SqlClient.SqlException
                ErrLog.WriteToErrLog(SqlEx, "frmDataGroups BindGroup SqlException", eErrorLevel.Warning, "", False)
            Catch ex As Exception
                ErrLog.WriteToErrLog(ex, "frmDataGroups BindGroup", eErrorLevel.Warning, "", False)
            Finally
                ' Close reader
                If myReader IsNot Nothing Then
                    If myReader.IsClosed = False Then
                        myReader.Close()
                    End If
                End If
            End Try

            blnBinding = False

        End If

    End Sub

    ''' <summary>
    ''' Copies a user node's new check state onto all its farms. Setting a child raises this handler
    ''' again, but farm nodes have no children, so it goes no deeper; checking a farm never changes
    ''' its parent.
    ''' </summary>
    Private Sub tvData_AfterCheck(ByVal sender As System.Object, ByVal e As TreeViewEventArgs) Handles tvData.AfterCheck

        ' Don't want to recurse here if at binding time
        If blnBinding = True Then Exit Sub

        Dim thisNode As TreeNode = CType(e.Node, TreeNode)

        If thisNode.Nodes.Count > 0 Then
            Dim xx As Integer
            If thisNode.Checked = False Then
                For xx = 0 To thisNode.Nodes.Count - 1
                    thisNode.Nodes(xx).Checked = False
                Next xx
            Else
                For xx = 0 To thisNode.Nodes.Count - 1
                    thisNode.Nodes(xx).Checked = True
                Next xx
            End If
        End If

    End Sub


    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveGroup()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Forms.Remove(Me)
    End Sub

    ''' <summary>
    ''' Fires on user selection and also when FillGroupCombo sets index 0.
    ''' </summary>
    Private Sub cboGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGroup.SelectedIndexChanged
        BindGroup()
    End Sub

    ''' <summary>
    ''' Delete is enabled only while BindGroup has a real group selected, so GroupID names that
    ''' group. After the PM_DataGroup row is deleted, reloading the combo returns the form to the
    ''' placeholder.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If MessageBox.Show(myCaptions.ReadCaption(70), MyApp, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' Delete group
            SQL = "DELETE FROM PM_DataGroup WHERE (DataGroupID = " & GroupID & ")"
            Dim myCommand As New SqlClient.SqlCommand(SQL, PMdb.cnn)
            myCommand.ExecuteNonQuery()
            cboGroup.Items.Clear()
            FillGroupCombo()
        End If
    End Sub
End Class
