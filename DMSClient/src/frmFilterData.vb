' Shows the current user's TEMP_Farms filter as a tree of users, each with their farms as
' children, and lets the user choose which farms to include. BuildTreeView reads the rows and sets
' each node's check state from TEMP_Farms.Selected. Parent checks cascade to their farms, the
' Select All and Deselect All buttons set every node, and choosing a data group (the group list is
' loaded only for admins) replaces the checks with that group's users and farms. SaveFilter writes
' each farm's check state back to TEMP_Farms. Node Tags hold "A_" plus the UserID for users and
' "F_" plus the PMFarmerID for farms, and SaveFilter and BindGroup both rely on these prefixes.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports PMClassLib
Imports PMClassLib.SystemFunctions
Imports PMClassLib.SystemGlobals
Imports PMClassLib.UserGlobals

Public Class frmFilterData

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Variable declarations and properties "

    ''' <summary>
    ''' While True, tvData_AfterCheck returns at once, so check changes do not cascade from a user
    ''' to its farms; BindGroup sets it back to False when it finishes binding.
    ''' </summary>
    Dim blnBinding As Boolean
    Dim GroupID As Long = 0

#End Region

#Region " Form events "

    ''' <summary>
    ''' The tree is built first, and the group combo is filled only for admins; for other users the
    ''' combo and its label stay as the designer left them.
    ''' </summary>
    Private Sub frmUserAdmin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BuildTreeView()

        If blnAdmin Then
            FillGroupCombo()
        End If
    End Sub

    Private Sub frmUserAdmin_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Stretches the group box to 5 pixels above the form's bottom edge, then fills it with the
        ' tree, leaving 5-pixel margins; e.g. a form Height of 500 with grpFilter.Top 40 gives
        ' grpFilter.Height 455.
        grpFilter.Height = Me.Height - grpFilter.Top - 5
        tvData.Height = grpFilter.Height - tvData.Top - 5
        tvData.Width = grpFilter.Width - tvData.Left - 5
    End Sub

#End Region

#Region " General subs and functions "

    ''' <summary>
    ''' Rebuilds the whole tree from the database; only farms with a TEMP_Farms row for gUserID
    ''' appear, so a user with no such farms gets no node at all.
    ''' </summary>
    Private Sub BuildTreeView()

        Dim objDataReader As SqlDataReader = Nothing

        Try
            Dim intUser As Integer = 0

            With Me.tvData
                .BeginUpdate()
                ' Clearing first stops a repeated call from adding duplicate user nodes.
                .Nodes.Clear()

                'recordstatus < 180 allows final 'processed' records, but excludes farms archived from the interface
                SQL = "SELECT PM_Users.UserID, PM_Users.FullName, CW_FarmInfo.PMFarmerID, " _
                    & "CW_FarmInfo.FarmerName, TEMP_Farms.Selected FROM PM_Users INNER JOIN " _
                    & "CW_FarmInfo ON PM_Users.UserID = CW_FarmInfo.UserID INNER JOIN " _
                    & "TEMP_Farms ON CW_FarmInfo.PMFarmerID = TEMP_Farms.PMFarmerID " _
                    & "WHERE (CW_FarmInfo.RecordStatus < 180) AND (TEMP_Farms.UserID = " & gUserID & ") " _
                    & "ORDER BY PM_Users.FullName, PM_Users.UserID, CW_FarmInfo.FarmerName"
                Dim objCommand As New SqlCommand(SQL, PMdb.cnn)

                objDataReader = objCommand.ExecuteReader()

                'Node objects
                Dim rNodeParent As TreeNode = Nothing
                Dim rNodeChild As TreeNode

                ' With no rows the tree is simply left empty.
                If objDataReader.HasRows Then
                    While objDataReader.Read

                        ' A new parent starts whenever UserID differs from the previous row, so
                        ' all rows for one user must arrive together. The ORDER BY on FullName then
                        ' UserID is what keeps them together.
                        If objDataReader("UserID") <> intUser Then         'add record for new user
                            rNodeParent = New TreeNode
                            rNodeParent.Text = ConvString(objDataReader("FullName"))
                            rNodeParent.Tag = "A_" & objDataReader("UserID")
                            ' A user's box takes the Selected value of that user's first row only;
                            ' each farm below it then carries its own value.
                            rNodeParent.Checked = objDataReader("Selected")
                            .Nodes.Add(rNodeParent)
                            intUser = objDataReader("UserID")
                        End If

                        rNodeChild = New TreeNode
                        rNodeChild.Text = ConvString(objDataReader("FarmerName"))
                        rNodeChild.Tag = "F_" & objDataReader("PMFarmerID")
                        rNodeChild.Checked = objDataReader("Selected")
                        ' The farm is attached to the most recently created user node, which is
                        ' why the grouping by UserID matters.
                        rNodeParent.Nodes.Add(rNodeChild)         'add child node to current parent
                    End While
                End If

                objDataReader.Close()
            End With

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFilterData BuildTreeView", eErrorLevel.High, "", False)
        Finally
            ' EndUpdate sits in Finally so the tree repaints even when the query or a read fails.
            tvData.EndUpdate()

            ' Closes the reader when an exception was thrown before the Close call above.
            If objDataReader IsNot Nothing Then
                If objDataReader.IsClosed = False Then objDataReader.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sends one UPDATE per farm node; user nodes are not saved themselves, because their check
    ''' state is rebuilt from their farms' rows next time.
    ''' </summary>
    Private Sub SaveFilter()

        Try
            Hourglass(True)

            Dim objCommand As SqlCommand

            With tvData
                Dim intParentNode As Integer
                Dim intFarmerID As Long
                Dim bytSelected As Byte
                Dim rChildnode As TreeNode

                ' User nodes without children are skipped, although BuildTreeView always gives
                ' each user at least one farm.
                For intParentNode = 0 To .Nodes.Count - 1
                    If .Nodes(intParentNode).Nodes.Count > 0 Then
                        For Each rChildnode In .Nodes(intParentNode).Nodes
                            ' Drops the two-character "F_" prefix from the Tag; e.g. "F_1234"
                            ' gives 1234.
                            intFarmerID = CLng(Mid$(rChildnode.Tag, 3))

                            If rChildnode.Checked Then
                                bytSelected = 1
                            Else
                                bytSelected = 0
                            End If

                            'update TEMP_Farms table
                            SQL = "UPDATE TEMP_Farms SET Selected = " & bytSelected _
                                & " WHERE (UserID = " & gUserID _
                                & ") AND (PMFarmerID = " & intFarmerID & ")"

                            objCommand = New SqlCommand(SQL, PMdb.cnn)
                            objCommand.ExecuteNonQuery()
                        Next

                    End If
                Next
            End With

            ' This confirmation is reached only when every UPDATE ran; any exception jumps
            ' straight to the handlers instead.
            MessageBox.Show(myCaptions.ReadCaption(12), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As SqlException
            ErrLog.WriteToErrLog(ex, "frmFilterData Save filter SqlException", eErrorLevel.High, "", False)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFilterData Save filter", eErrorLevel.High, "", False)
        Finally
            ' Clearing the group selection raises SelectedIndexChanged if a group was chosen, and
            ' BindGroup then only collapses the tree, keeping the saved checks.
            cboGroup.SelectedIndex = -1
            FillLeftGrid()
            Hourglass(False)
        End Try

    End Sub

    ''' <summary>
    ''' Checking or unchecking a user sets all its farms to match. Each farm change raises this
    ''' event again but stops at the child-count test, and changing a farm never changes its user.
    ''' </summary>
    Private Sub tvData_AfterCheck(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.TreeViewEventArgs) _
                Handles tvData.AfterCheck

        If blnBinding Then Exit Sub

        Dim rNode As TreeNode = e.Node

        'if parent node then check/uncheck children
        If rNode.Nodes.Count > 0 Then
            Dim intFarm As Integer

            If rNode.Checked = False Then
                For intFarm = 0 To rNode.Nodes.Count - 1
                    rNode.Nodes(intFarm).Checked = False
                Next
            Else
                For intFarm = 0 To rNode.Nodes.Count - 1
                    rNode.Nodes(intFarm).Checked = True

                Next

            End If
        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnSave.Click
        SaveFilter()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnClose.Click
        'close&remove filter window
        Forms.Remove(Me)
    End Sub

    ''' <summary>
    ''' Loads the data groups only once, on the first call. Each item keeps the group's DataGroupID
    ''' as its ID, which BindGroup reads, and the combo and label become visible only when at least
    ''' one group exists.
    ''' </summary>
    Private Function FillGroupCombo() As Boolean

        If cboGroup.Items.Count > 0 Then Exit Function

        Try
            SQL = "SELECT * FROM PM_DataGroup ORDER BY DataGroupName"
            Dim objCommand As New SqlCommand(SQL, PMdb.cnn)
            Dim objDataReader As SqlDataReader = objCommand.ExecuteReader()
            Dim cbo As RentaRio.FlatComboBoxItem

            With cboGroup
                If objDataReader.HasRows Then
                    While objDataReader.Read
                        cbo = New RentaRio.FlatComboBoxItem( _
                            objDataReader("DataGroupName"), "", "", "", objDataReader("DataGroupID"))
                        .Items.Add(cbo)
                    End While

                    .Visible = True
                    lblSelectGroup.Visible = True
                End If
            End With

            objDataReader.Close()

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFilterData FillGroupCombo", eErrorLevel.High, "", False)
        End Try

    End Function

    ''' <summary>
    ''' Sets every user and farm to the same state. Each user change also cascades through
    ''' tvData_AfterCheck, and the explicit child loop makes the farms match even while blnBinding
    ''' is set.
    ''' </summary>
    Private Sub SelectTree(ByVal blnSelect As Boolean)
        Dim rNode As TreeNode
        Dim intChild As Integer

        For Each rNode In tvData.Nodes
            rNode.Checked = blnSelect
            If rNode.Nodes.Count > 0 Then
                For intChild = 0 To rNode.Nodes.Count - 1
                    rNode.Nodes(intChild).Checked = blnSelect
                Next
            End If
        Next rNode
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        SelectTree(True)
    End Sub

    Private Sub btnDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeselectAll.Click
        SelectTree(False)
    End Sub

    ''' <summary>
    ''' Applies the chosen data group to the tree by checking the users and farms listed in
    ''' PM_DataGroupDetails.
    ''' </summary>
    Private Sub BindGroup()
        tvData.CollapseAll()

        Dim objDataReader As SqlDataReader = Nothing
        Dim i As RentaRio.FlatComboBoxItem
        Dim lngID As Long

        ' An index of -1 means the selection was cleared, as SaveFilter does, so the existing
        ' checks are left alone.
        If cboGroup.SelectedIndex < 0 Then
            lngID = 0
        Else
            ' Everything is unchecked only when a real group is chosen, so the group's entries
            ' replace the current choice rather than adding to it.
            SelectTree(False)
            'get id from combo
            i = DirectCast(cboGroup.SelectedItem, RentaRio.FlatComboBoxItem)
            lngID = i.ID
        End If

        ' A group item whose ID is 0 is treated the same as having no selection.
        If lngID = 0 Then Exit Sub

        Try
            'get users/farms for this group
            SQL = "SELECT PM_DataGroupDetails.* FROM PM_DataGroupDetails " _
                & "WHERE (DataGroupID = " & lngID & ")"
            Dim objCommand As New SqlCommand(SQL, PMdb.cnn)

            objDataReader = objCommand.ExecuteReader()

            If objDataReader.HasRows Then
                With tvData
                    Dim intParent As Integer
                    Dim rChildnode As TreeNode

                    .BeginUpdate()

                    ' For each detail row, user nodes are scanned in order. A match on "A_" plus
                    ' UserID checks that user, which cascades to all its farms, and ends the scan.
                    ' Otherwise the farms under that user are tested against "F_" plus PMFarmerID.
                    ' E.g. for UserID 7 and PMFarmerID 12, users listed before A_7 have their
                    ' farms searched for F_12, and the search stops at A_7.
                    While objDataReader.Read

                        For intParent = 0 To .Nodes.Count - 1
                            If .Nodes(intParent).Tag = "A_" & objDataReader("UserID") Then
                                .Nodes(intParent).Checked = True
                                Exit For
                            Else
                                If .Nodes(intParent).Nodes.Count > 0 Then
                                    For Each rChildnode In .Nodes(intParent).Nodes

                                        If rChildnode.Tag = "F_" & objDataReader("PMFarmerID") Then
                                            rChildnode.Checked = True
                                        End If

                                    Next

                                End If
                            End If
                        Next intParent

                    End While

                    .EndUpdate()
                End With
            End If

        Catch ex As SqlException
            ErrLog.WriteToErrLog(ex, "frmFilterData BindGroup SqlException", eErrorLevel.High, "", False)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFilterData BindGroup", eErrorLevel.High, "", False)
        Finally
            If objDataReader IsNot Nothing Then
                If objDataReader.IsClosed = False Then objDataReader.Close()
            End If
        End Try

        blnBinding = False

    End Sub

    ''' <summary>
    ''' This runs for every index change, including the programmatic reset to -1 after a save.
    ''' </summary>
    Private Sub cboGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroup.SelectedIndexChanged
        BindGroup()
    End Sub

#End Region

End Class
