' Lets an administrator view, create and edit rows of PM_Users, including user groups, and view
' recent session logs. SetupDataAdapter loads PM_Users into dsUsers through daUsers and attaches
' hand-built insert and update commands. Each control in grpDetails names its column in Tag, so
' BindUser copies the selected row into the controls and SaveUser copies the controls back before
' daUsers.Update. The permission tree is built from the application toolstrip, and checked node
' texts are stored as ';'-terminated lists. blnBinding is raised while BindUser sets check marks
' so that tvPermissions_AfterCheck does not cascade them.
Option Strict Off
Option Explicit On

Imports TMGDevelopment.Security
Imports RentaRio
Imports PMClassLib
Imports PMClassLib.SystemClasses
Imports PMClassLib.SystemGlobals
Imports PMClassLib.LocalizationFunctions
Imports PMClassLib.SystemFunctions

Public Class frmUserAdmin

    ''' <summary>
    ''' Built once in SetupDataAdapter. SaveUser reuses it to push changes and to refill dsUsers.
    ''' </summary>
    Dim daUsers As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Scratch reference used only while the adapter's command parameters are created.
    ''' </summary>
    Dim paramUser As SqlClient.SqlParameter
    ''' <summary>
    ''' Holds the "PM_Users" table with its primary key. BindUser and SaveUser depend on that key
    ''' for Rows.Find.
    ''' </summary>
    Dim dsUsers As DataSet
    ''' <summary>
    ''' True while BindUser is loading controls. tvPermissions_AfterCheck does nothing while it is
    ''' set.
    ''' </summary>
    Dim blnBinding As Boolean
    ''' <summary>
    ''' Set by BindUser from the selected combo item and read by SaveUser. 0 means the form holds a
    ''' new record that will be inserted.
    ''' </summary>
    Dim UserID As Long = 0

    ''' <summary>
    ''' The tree and the group combos are filled first. The user combo is filled only after dsUsers
    ''' exists, because FillUserCombo reads the table and its selection change leads to BindUser.
    ''' </summary>
    Private Sub frmUserAdmin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BuildTreeView()
        FillGroupCombo()
        ' SetupDataAdapter reaches its Return True only after Fill succeeds. On an exception it
        ' falls through with the Boolean default False, so the user combo stays empty.
        If SetupDataAdapter() Then FillUserCombo()
        PMClassLib.GridFunctions.FormatGrid(flexLog, False, False, True)
    End Sub

    ''' <summary>
    ''' Adds one top-level node per ToolStripDropDownButton on the shared toolstrip. Each
    ''' ToolStripMenuItem in that button's drop-down becomes a child node, and other item types such
    ''' as separators are skipped. Node Text is the key stored in the permission strings, so
    ''' renaming a toolstrip item breaks the link to previously saved permissions.
    ''' </summary>
    Private Sub BuildTreeView()
        With tvPermissions
            .BeginUpdate()
            .Nodes.Clear()
            Dim objTBClick As ToolStripDropDownButton
            Dim objMFClick As ToolStripMenuItem
            Dim myBtnID As TreeNodeID

            ' Only drop-down buttons produce nodes; plain toolstrip buttons and other items are
            ' not listed.
            For Each obj As ToolStripItem In PMClassLib.SystemGlobals.Forms.AppToolStrip.Items
                If TypeOf obj Is System.Windows.Forms.ToolStripDropDownButton Then
                    objTBClick = CType(obj, ToolStripDropDownButton)
                    If objTBClick.DropDownItems.Count = 0 Then
                        ' There's no menu attached to this toolbar button, so just add it
                        myBtnID = New TreeNodeID
                        myBtnID.Text = objTBClick.Text
                        ' Tag "Button" is what BindUser and SaveUser test when walking top-level
                        ' nodes.
                        myBtnID.Tag = "Button"
                        myBtnID.ID = 0
                        .Nodes.Add(myBtnID)
                    Else
                        ' There's a menu attached, so loop through and add the menu items as child-nodes of the toolbar button
                        myBtnID = New TreeNodeID
                        myBtnID.Text = objTBClick.Text
                        myBtnID.Tag = "Button"
                        myBtnID.ID = 0
                        .Nodes.Add(myBtnID)
                        ' Only one level of drop-down items is read. Sub-menus under a menu item
                        ' get no nodes.
                        For intCount As Integer = 0 To objTBClick.DropDownItems.Count - 1
                            If TypeOf objTBClick.DropDownItems(intCount) Is ToolStripMenuItem Then
                                objMFClick = CType(objTBClick.DropDownItems(intCount), ToolStripMenuItem)
                                Dim myMnuID As New TreeNodeID
                                myMnuID.Text = objMFClick.Text
                                myMnuID.Tag = "Menu"
                                myMnuID.ID = 0
                                myBtnID.Nodes.Add(myMnuID)
                            End If
                        Next intCount
                    End If
                End If
            Next
            .EndUpdate()
        End With
    End Sub

    Private Function SetupDataAdapter() As Boolean
        Try
            Hourglass(True)
            ' Outside debug mode the row with UserID 1 is left out of the query. It then never
            ' reaches the combo and cannot be edited or overwritten from this form.
            If blnDebug Then
                SQL = "SELECT * FROM PM_Users ORDER BY FullName"
            Else
                SQL = "SELECT * FROM PM_Users WHERE (UserID <> 1) ORDER BY FullName"
            End If
            ' The SELECT becomes the adapter's select command on the shared PMdb.cnn connection,
            ' and it is reused when SaveUser refills.
            daUsers = New SqlClient.SqlDataAdapter(SQL, PMdb.cnn)
            ' Setup data adapter commands
            SQL = "INSERT INTO PM_Users (FullName, UserName, Password, Position, EMail, " & _
                "LeftCompany, Administrator, ButtonPermissions, ButtonMenuPermissions, " & _
                "DataGroupID, CWUser, IsUserGroup, ParentUserID, CropGroupID, FDSDeletePermission) " & _
                "VALUES (@FullName,@UserName,@Password,@Position,@EMail,@LeftCompany,@Administrator," & _
                "@ButtonPermissions,@ButtonMenuPermissions,@DataGroupID,@CWUser,@IsUserGroup,@ParentUserID,@CropGroupID,@FDSDeletePermission)"
            ' Each parameter below maps a SourceColumn with the Current version. When Update
            ' processes an Added row, it reads these values straight from the row's edited fields.
            daUsers.InsertCommand = New SqlClient.SqlCommand(SQL, PMdb.cnn)
            ' Add parameters
            paramUser = daUsers.InsertCommand.Parameters.Add("@FullName", SqlDbType.NVarChar, 255)
            paramUser.SourceColumn = "FullName"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@UserName", SqlDbType.NVarChar, 255)
            paramUser.SourceColumn = "UserName"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@Password", SqlDbType.NVarChar, 255)
            paramUser.SourceColumn = "Password"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@Position", SqlDbType.NVarChar, 255)
            paramUser.SourceColumn = "Position"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@EMail", SqlDbType.NVarChar, 255)
            paramUser.SourceColumn = "EMail"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@LeftCompany", SqlDbType.Bit)
            paramUser.SourceColumn = "LeftCompany"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@Administrator", SqlDbType.Bit)
            paramUser.SourceColumn = "Administrator"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@ButtonPermissions", SqlDbType.NVarChar, 4000)
            paramUser.SourceColumn = "ButtonPermissions"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@ButtonMenuPermissions", SqlDbType.NVarChar, 4000)
            paramUser.SourceColumn = "ButtonMenuPermissions"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@DataGroupID", SqlDbType.Int)
            paramUser.SourceColumn = "DataGroupID"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@CWUser", SqlDbType.Bit)
            paramUser.SourceColumn = "CWUser"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@IsUserGroup", SqlDbType.Bit)
            paramUser.SourceColumn = "IsUserGroup"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@ParentUserID", SqlDbType.Int)
            paramUser.SourceColumn = "ParentUserID"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@CropGroupID", SqlDbType.Int)
            paramUser.SourceColumn = "CropGroupID"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.InsertCommand.Parameters.Add("@FDSDeletePermission", SqlDbType.Bit)
            paramUser.SourceColumn = "FDSDeletePermission"
            paramUser.SourceVersion = DataRowVersion.Current

            ' The UPDATE sets every column of the INSERT except CWUser, so CWUser keeps whatever
            ' value it was given when the row was inserted.
            SQL = "UPDATE PM_Users SET FullName = @FullName, UserName = @UserName, Password = @Password, " & _
                "Position = @Position, EMail = @EMail, LeftCompany = @LeftCompany, Administrator = @Administrator, " & _
                "ButtonPermissions = @ButtonPermissions, ButtonMenuPermissions = @ButtonMenuPermissions, DataGroupID = @DataGroupID, " & _
                "IsUserGroup = @IsUserGroup, ParentUserID = @ParentUserID, CropGroupID = @CropGroupID, FDSDeletePermission = @FDSDeletePermission " & _
                "WHERE (UserID = @UserID)"
            daUsers.UpdateCommand = New SqlClient.SqlCommand(SQL, PMdb.cnn)
            ' Add parameters
            paramUser = daUsers.UpdateCommand.Parameters.Add("@UserID", SqlDbType.Int)
            paramUser.SourceColumn = "UserID"
            ' Original version makes the WHERE clause match the key the row had when fetched, even
            ' if the Current value were changed.
            paramUser.SourceVersion = DataRowVersion.Original
            paramUser = daUsers.UpdateCommand.Parameters.Add("@FullName", SqlDbType.NVarChar, 255)
            paramUser.SourceColumn = "FullName"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@UserName", SqlDbType.NVarChar, 255)
            paramUser.SourceColumn = "UserName"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@Password", SqlDbType.NVarChar, 255)
            paramUser.SourceColumn = "Password"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@Position", SqlDbType.NVarChar, 255)
            paramUser.SourceColumn = "Position"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@EMail", SqlDbType.NVarChar, 255)
            paramUser.SourceColumn = "EMail"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@LeftCompany", SqlDbType.Bit)
            paramUser.SourceColumn = "LeftCompany"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@Administrator", SqlDbType.Bit)
            paramUser.SourceColumn = "Administrator"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@ButtonPermissions", SqlDbType.NVarChar, 4000)
            paramUser.SourceColumn = "ButtonPermissions"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@ButtonMenuPermissions", SqlDbType.NVarChar, 4000)
            paramUser.SourceColumn = "ButtonMenuPermissions"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@DataGroupID", SqlDbType.Int)
            paramUser.SourceColumn = "DataGroupID"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@IsUserGroup", SqlDbType.Bit)
            paramUser.SourceColumn = "IsUserGroup"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@ParentUserID", SqlDbType.Int)
            paramUser.SourceColumn = "ParentUserID"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@CropGroupID", SqlDbType.Int)
            paramUser.SourceColumn = "CropGroupID"
            paramUser.SourceVersion = DataRowVersion.Current
            paramUser = daUsers.UpdateCommand.Parameters.Add("@FDSDeletePermission", SqlDbType.Bit)
            paramUser.SourceColumn = "FDSDeletePermission"
            paramUser.SourceVersion = DataRowVersion.Current
            ' Load datasets:
            dsUsers = New DataSet
            ' AddWithKey brings the primary key into the DataTable. Without it, Rows.Find in
            ' BindUser and SaveUser throws because the table has no key.
            daUsers.MissingSchemaAction = MissingSchemaAction.AddWithKey
            daUsers.Fill(dsUsers, "PM_Users")

            Return True
        Catch exSQL As SqlClient.SqlException
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(exSQL, "frmUserAdmin SetupDataAdapter SqlException")
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmUserAdmin SetupDataAdapter")
        Finally
            Hourglass(False)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds cboUser from dsUsers and rebuilds cboUserGroup straight from the database. It is
    ''' called at load and again after each save.
    ''' </summary>
    Private Sub FillUserCombo()
        Try
            Hourglass(True)

            With cboUser
                .Items.Clear()
                ' Placeholder at index 0 carries ID 0. Selecting it is how the form enters
                ' new-user mode, because BindUser treats index 0 as UserID 0.
                .Items.Add(New FlatComboBoxItem("(" & PMClassLib.SystemGlobals.myCaptions.ReadCaption(5) & ")", "", "", "", 0))
                Dim dRow As DataRow
                Dim itmBox As FlatComboBoxItem
                ' Fill combobox with items from the dataset
                For lngCount As Long = 0 To dsUsers.Tables("PM_Users").Rows.Count - 1
                    dRow = dsUsers.Tables("PM_Users").Rows(lngCount)
                    ' The item ID carries UserID, which BindUser later passes to Rows.Find. Rows
                    ' follow the query's FullName order.
                    itmBox = New FlatComboBoxItem(dRow.Item("FullName"), "", "", "", dRow.Item("UserID"))
                    .Items.Add(itmBox)
                Next lngCount
                ' Select first item and display record
                .SelectedIndex = 0
            End With

            ' Fill comboboxes from groups file
            Dim SQL As String = "SELECT UserID, FullName " & _
                "FROM PM_Users " & _
                "WHERE (IsUserGroup = 1) AND (LeftCompany = 0) " & _
                "ORDER BY FullName"
            ' Only group rows (IsUserGroup = 1) that have not left are offered as parents. The
            ' placeholder with ID 0 is then put in front and selected.
            FillComboSQL(cboUserGroup, SQL)
            Dim newItem As New FlatComboBoxItem(PMClassLib.SystemGlobals.myCaptions.ReadCaption("C_0101"), "", "", "", 0)
            cboUserGroup.Items.Insert(0, newItem)
            cboUserGroup.SelectedItem = newItem

        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmUserAdmin FillUserCombo")
        Finally
            Hourglass(False)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two phases. First it blanks every tagged control type and unticks the whole tree.
    ''' Then, for an existing user, it fills the controls from the dsUsers row and ticks nodes found
    ''' in the stored permission lists.
    ''' </summary>
    Private Sub BindUser()
        blnBinding = True
        ' Clear all controls
        Dim ctlObject As Control
        For Each ctlObject In grpDetails.Controls
            If TypeOf ctlObject Is TextBox Then
                Dim temp As TextBox = ctlObject
                temp.Text = ""
            ElseIf TypeOf ctlObject Is CheckBox Then
                Dim temp As CheckBox = ctlObject
                temp.Checked = False
            ElseIf TypeOf ctlObject Is FlatComboBox Then
                Dim temp As FlatComboBox = ctlObject
                ClearCombo(temp)
            End If
        Next
        ' Every node is unchecked here, so a new user or a null stored list leaves no ticks from
        ' the previous user.
        tvPermissions.CollapseAll()
        Dim nodNode As TreeNode
        For Each nodNode In tvPermissions.Nodes
            nodNode.Checked = False
            For Each nodChild As TreeNode In nodNode.Nodes
                nodChild.Checked = False
            Next nodChild
        Next nodNode

        ' Get user ID - if its 0 then its a new user
        If cboUser.SelectedIndex <= 0 Then
            UserID = 0
        Else
            UserID = cboUser.SelectedItem.ID
        End If

        If UserID <> 0 Then
            Try
                ' Load details
                Dim dRow As DataRow = dsUsers.Tables("PM_Users").Rows.Find(UserID)
                ' Load controls
                For Each ctlObject In grpDetails.Controls
                    ' The Tag is used as the column name. Controls with an empty Tag are skipped
                    ' in both loading and saving.
                    If ctlObject.Tag <> "" Then
                        If TypeOf ctlObject Is TextBox Then
                            Dim temp As TextBox = ctlObject
                            If temp.Tag = "Password" Then
                                ' Passwords are stored encrypted with encPassword. A null column
                                ' leaves the box blank from the clearing pass.
                                If Not PMClassLib.SystemFunctions.IsNull(dRow.Item(temp.Tag)) Then
                                    temp.Text = "" & enc.DecryptW(encPassword, dRow.Item(temp.Tag))
                                End If
                            Else
                                temp.Text = "" & dRow.Item(temp.Tag)
                            End If
                        ElseIf TypeOf ctlObject Is CheckBox Then
                            Dim temp As CheckBox = ctlObject
                            ' Late-bound conversion from the column value. A DBNull here throws,
                            ' which is logged and stops loading the remaining controls and the
                            ' tree.
                            temp.Checked = dRow.Item(temp.Tag)
                        ElseIf TypeOf ctlObject Is FlatComboBox Then
                            Dim temp As FlatComboBox = ctlObject
                            If Not PMClassLib.SystemFunctions.IsNull(dRow.Item(temp.Tag.ToString)) Then
                                ' Selects the entry whose ID equals the column value. A null
                                ' column falls back to the placeholder at index 0.
                                PMClassLib.SystemFunctions.SelectComboItem(temp, CInt(dRow.Item(temp.Tag.ToString)))
                            Else
                                temp.SelectedIndex = 0
                            End If
                        End If
                    End If
                Next
                ' Load tree
                With tvPermissions
                    Dim intCount As Integer
                    ' Only top-level nodes tagged "Button" are examined. Their children are
                    ' matched against the separate menu list.
                    For intCount = 0 To .Nodes.Count - 1
                        If .Nodes(intCount).Tag = "Button" Then
                            ' Example: stored "Reports;Admin;" is searched as ";Reports;Admin;".
                            ' The node "Admin" looks for ";Admin;", which is found, so the node is
                            ' ticked. "Adm" looks for ";Adm;", which is not found. A null list
                            ' leaves the nodes unticked from the clearing pass.
                            If Not PMClassLib.SystemFunctions.IsNull(dRow.Item("ButtonPermissions")) Then
                                ' The node text is looked for as a whole entry of the stored
                                ' ';'-terminated list written by SaveUser.
                                If InStr(1, ";" & dRow.Item("ButtonPermissions"), ";" & .Nodes(intCount).Text & ";") <> 0 Then
                                    .Nodes(intCount).Checked = True
                                Else
                                    .Nodes(intCount).Checked = False
                                End If
                            End If
                            If .Nodes(intCount).Nodes.Count > 0 Then
                                For Each nodNode In .Nodes(intCount).Nodes
                                    If Not PMClassLib.SystemFunctions.IsNull(dRow.Item("ButtonMenuPermissions")) Then
                                        ' Menu entries are matched by text alone across one flat
                                        ' list. Menu items with the same text under different
                                        ' buttons are therefore ticked or unticked together.
                                        If InStr(1, ";" & dRow.Item("ButtonMenuPermissions"), ";" & nodNode.Text & ";") <> 0 Then
                                            nodNode.Checked = True
                                        Else
                                            nodNode.Checked = False
                                        End If
                                    End If
                                Next nodNode
                            End If
                        End If
                    Next
                End With

            Catch exSQL As SqlClient.SqlException
                PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(exSQL, "frmUserAdmin BindUser SqlException")
            Catch ex As Exception
                PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmUserAdmin BindUser")
            End Try
        End If
        ' Reached on both the normal and the error path, because the Try above catches every
        ' exception.
        blnBinding = False
    End Sub

    ''' <summary>
    ''' Fills the data-group and crop-group combos from their tables, each headed by an ID 0
    ''' placeholder that SaveUser writes as null.
    ''' </summary>
    Private Function FillGroupCombo() As Boolean
        Try
            Dim SQL As String = "SELECT DataGroupID, DataGroupName FROM PM_DataGroup ORDER BY DataGroupName"
            FillComboSQL(cboDataGroup, SQL)
            Dim newItem As New FlatComboBoxItem(PMClassLib.SystemGlobals.myCaptions.ReadCaption("C_0101"), "", "", "", 0)
            cboDataGroup.Items.Insert(0, newItem)
            cboDataGroup.SelectedItem = newItem

            SQL = "SELECT CropGroupID, CropGroupName FROM PM_CropGroup ORDER BY CropGroupName"
            FillComboSQL(cboCropGroup, SQL)
            ' The same placeholder object created above is inserted at the top of both combos.
            cboCropGroup.Items.Insert(0, newItem)
            cboCropGroup.SelectedItem = newItem
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmUserAdmin FillGroupCombo")
        End Try
    End Function

    ''' <summary>
    ''' Keeps the children of a toolbar node in step with it when the user clicks. Unticking a
    ''' parent unticks all of its menus. Ticking a collapsed parent ticks all of them. Ticking an
    ''' expanded parent leaves the children for the user to pick individually.
    ''' </summary>
    Private Sub tvPermissions_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvPermissions.AfterCheck
        ' BindUser sets Checked from the stored lists, and cascading then would overwrite the
        ' saved menu choices.
        If blnBinding Then Exit Sub
        Dim nodCurr As TreeNode = e.Node
        Dim intCount As Integer
        If nodCurr.Nodes.Count > 0 Then
            If Not nodCurr.Checked Then
                For intCount = 0 To nodCurr.Nodes.Count - 1
                    ' Setting Checked on a child raises AfterCheck again for that child. Children
                    ' have no nodes, so the handler ends there.
                    nodCurr.Nodes(intCount).Checked = False
                Next intCount
            Else
                If Not nodCurr.IsExpanded Then
                    For intCount = 0 To nodCurr.Nodes.Count - 1
                        nodCurr.Nodes(intCount).Checked = True
                    Next intCount
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the form, copies tagged controls and the permission tree into a dsUsers row, and
    ''' writes it through daUsers. It then reloads the table and the combos.
    ''' </summary>
    Private Sub SaveUser()
        If Trim(txtFullName.Text) = "" Then
            MessageBox.Show(PMClassLib.SystemGlobals.myCaptions.ReadCaption(7), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtFullName.Focus()
            Exit Sub
        End If
        ' A user name is required only for real users. Groups may leave it blank, and
        ' chkUserGroup_CheckedChanged empties and disables it for them.
        If txtUserName.Text.Trim = "" And Not chkUserGroup.Checked Then
            MessageBox.Show(PMClassLib.SystemGlobals.myCaptions.ReadCaption(8), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtUserName.Focus()
            Exit Sub
        End If
        Try
            Dim strField As String, intCount As Int32
            ' First get the record, or add a blank row
            Dim dRow As DataRow
            ' Existing users are edited in place in dsUsers. A new row stays detached until it is
            ' added to the table just before Update.
            If UserID <> 0 Then
                dRow = dsUsers.Tables("PM_Users").Rows.Find(UserID)
            Else
                dRow = dsUsers.Tables("PM_Users").NewRow
            End If
            ' Load up values from controls
            Dim ctlObject As Control
            For Each ctlObject In grpDetails.Controls
                If ctlObject.Tag <> "" Then
                    strField = CStr(ctlObject.Tag)
                    If TypeOf ctlObject Is TextBox Then
                        Dim temp As TextBox = ctlObject
                        ' Blank or whitespace-only text is stored as DBNull. Clearing the password
                        ' box therefore removes the stored password instead of encrypting an empty
                        ' string.
                        If Trim(temp.Text) = "" Then
                            dRow.Item(strField) = DBNull.Value
                        Else
                            If temp.Tag = "Password" Then
                                dRow.Item(strField) = enc.EncryptW(encPassword, temp.Text)
                            Else
                                dRow.Item(strField) = temp.Text
                            End If
                        End If
                    ElseIf TypeOf ctlObject Is CheckBox Then
                        Dim temp As CheckBox = ctlObject
                        If temp.Checked Then
                            ' Checkbox columns receive 1 or 0, so these columns never receive null
                            ' from this form.
                            dRow.Item(strField) = 1
                        Else
                            dRow.Item(strField) = 0
                        End If
                    ElseIf TypeOf ctlObject Is FlatComboBox Then
                        Dim temp As FlatComboBox = ctlObject
                        ' The ID 0 placeholder, or any non-positive ID, is saved as null. BindUser
                        ' in turn maps null back to the placeholder.
                        If temp.ID > 0 Then
                            dRow.Item(strField) = temp.ID
                        Else
                            dRow.Item(strField) = DBNull.Value
                        End If
                    End If
                End If
            Next
            ' Example: with "File" ticked and its "Open" child ticked, strButtons becomes "File;"
            ' and strMenus becomes "Open;". Ticked menus under an unticked button are not saved.
            Dim strButtons As String = "", strMenus As String = ""
            With tvPermissions
                For intCount = 0 To .Nodes.Count - 1
                    If .Nodes(intCount).Checked AndAlso .Nodes(intCount).Tag = "Button" Then
                        strButtons &= .Nodes(intCount).Text & ";"
                        If .Nodes(intCount).Nodes.Count > 0 Then
                            Dim nodNode As TreeNode
                            For Each nodNode In .Nodes(intCount).Nodes
                                If nodNode.Checked Then
                                    strMenus &= nodNode.Text & ";"
                                End If
                            Next nodNode
                        End If
                    End If
                Next intCount
            End With
            ' An empty list is stored as DBNull. BindUser skips the tree comparison for null,
            ' leaving every node unticked.
            If strButtons <> "" Then
                dRow.Item("ButtonPermissions") = strButtons
            Else
                dRow.Item("ButtonPermissions") = DBNull.Value
            End If
            If strMenus <> "" Then
                dRow.Item("ButtonMenuPermissions") = strMenus
            Else
                dRow.Item("ButtonMenuPermissions") = DBNull.Value
            End If
            ' Add the row to the table if its a new one
            If UserID = 0 Then dsUsers.Tables("PM_Users").Rows.Add(dRow)
            ' Finally update the changes and refresh combo and current recordset
            daUsers.Update(dsUsers, "PM_Users")
            dsUsers.Clear() : daUsers.Fill(dsUsers, "PM_Users") ' the recordset again, with the UserID the database gave a new user
            MessageBox.Show(PMClassLib.SystemGlobals.myCaptions.ReadCaption("MSG_0019"), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Information) ' the saved message
            FillUserCombo()
        Catch exSQL As SqlClient.SqlException
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(exSQL, "frmUserAdmin SaveUser SqlException", eErrorLevel.medium)
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmUserAdmin SaveUser", eErrorLevel.medium)
        End Try
    End Sub

    ''' <summary>
    ''' The form is handed to the shared Forms collection's Remove rather than closed directly.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        PMClassLib.SystemGlobals.Forms.Remove(Me)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveUser()
    End Sub

    ''' <summary>
    ''' Every selection change, including the programmatic one in FillUserCombo, reloads the form
    ''' from dsUsers and discards unsaved edits.
    ''' </summary>
    Private Sub cboUser_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUser.SelectedIndexChanged
        BindUser()
    End Sub

    ''' <summary>
    ''' Marks the focused input yellow and selects all of a text box's contents so typing replaces
    ''' them. ctrl_LostFocus restores the normal window colour.
    ''' </summary>
    Private Sub ctrl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFullName.GotFocus, txtUserName.GotFocus, txtPassword.GotFocus, txtPosition.GotFocus, txtEmail.GotFocus, cboDataGroup.GotFocus, cboUserGroup.GotFocus, cboCropGroup.GotFocus
        Dim temp As Control = CType(sender, Control)
        temp.BackColor = Color.Yellow
        If TypeOf temp Is TextBox Then
            Dim temp1 As TextBox = CType(temp, TextBox)
            temp1.SelectAll()
        End If
    End Sub

    Private Sub ctrl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFullName.LostFocus, txtUserName.LostFocus, txtPassword.LostFocus, txtPosition.LostFocus, txtEmail.LostFocus, cboDataGroup.LostFocus, cboUserGroup.LostFocus, cboCropGroup.LostFocus
        Dim temp As Control = CType(sender, Control)
        temp.BackColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' Ticking the group flag empties and disables every text box except the one tagged FullName,
    ''' and clears and disables the ParentUserID combo. Unticking only re-enables them; the cleared
    ''' values are not restored.
    ''' </summary>
    Private Sub chkUserGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUserGroup.CheckedChanged
        Try
            Dim ctlObject As Control
            For Each ctlObject In grpDetails.Controls
                If TypeOf ctlObject Is TextBox Then
                    Dim temp As TextBox = CType(ctlObject, TextBox)
                    If temp.Tag <> "FullName" Then
                        If chkUserGroup.Checked = True Then temp.Text = ""
                        temp.Enabled = Not chkUserGroup.Checked
                    End If
                ElseIf TypeOf ctlObject Is FlatComboBox Then
                    Dim temp As FlatComboBox = CType(ctlObject, FlatComboBox)
                    If temp.Tag = "ParentUserID" Then
                        If chkUserGroup.Checked = True Then PMClassLib.SystemFunctions.ClearCombo(temp)
                        temp.Enabled = Not chkUserGroup.Checked
                    End If
                End If
            Next
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmUserAdmin chkUserGroup_CheckedChanged", eErrorLevel.low)
        End Try
    End Sub

    ''' <summary>
    ''' Choosing a parent group (index above the placeholder) disables the data group, crop group,
    ''' permission tree, group flag, admin and FDS delete controls. Returning to the placeholder
    ''' enables them again.
    ''' </summary>
    Private Sub cboUserGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUserGroup.SelectedIndexChanged
        Try
            Dim blnEnabled As Boolean = cboUserGroup.SelectedIndex > 0
            cboDataGroup.Enabled = Not blnEnabled
            cboCropGroup.Enabled = Not blnEnabled
            tvPermissions.Enabled = Not blnEnabled
            chkUserGroup.Enabled = Not blnEnabled
            chkAdmin.Enabled = Not blnEnabled
            chkDeleteFDS.Enabled = Not blnEnabled
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmUserAdmin cboUserGroup_SelectedIndexChanged", eErrorLevel.low)
        End Try
    End Sub

    Private Sub tbcUser_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbcUser.SelectedIndexChanged
        ' Opening the log tab selects the active-sessions view. CheckedChanged fires only when the
        ' value changes, so if that view is already selected the grid is not refreshed.
        If tbcUser.SelectedTab Is tabLog Then radLogActive.Checked = True
    End Sub

    ''' <summary>
    ''' Fires both when this option becomes ticked and when another option unticks it. Both views
    ''' therefore load through here, and FillLogGrid reads radLogActive.Checked to choose its query.
    ''' </summary>
    Private Sub radLogActive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radLogActive.CheckedChanged
        FillLogGrid()
    End Sub

    ''' <summary>
    ''' Loads PM_UserLog joined with PM_Users into flexLog. The active view lists sessions flagged
    ''' Active, oldest login first. The other view lists logins from the past seven days, newest
    ''' first, with logout and status columns. The grid is rebuilt with one fixed caption row, then
    ''' one row per reader record.
    ''' </summary>
    Private Sub FillLogGrid()
        Dim cmd As SqlClient.SqlCommand
        Dim drUserLog As SqlClient.SqlDataReader = Nothing
        Try
            Hourglass(True)

            Dim SQL As String
            If radLogActive.Checked Then
                SQL = "SELECT PM_Users.FullName AS [DMS User], PM_UserLog.WindowsUser AS [Windows user], " & _
                "PM_UserLog.Workstation, PM_UserLog.AppName AS Application, PM_UserLog.AppVersion AS Version, " & _
                "PM_UserLog.LoggedIn AS [Logged in] FROM PM_UserLog INNER JOIN " & _
                "PM_Users ON PM_UserLog.UserID = PM_Users.UserID WHERE (PM_UserLog.Active = 1) ORDER BY PM_UserLog.LoggedIn"
            Else
                SQL = "SELECT PM_Users.FullName AS [DMS User], PM_UserLog.WindowsUser AS [Windows user], " & _
                "PM_UserLog.Workstation, PM_UserLog.AppName AS Application, PM_UserLog.AppVersion AS Version, " & _
                "PM_UserLog.LoggedIn AS [Logged in], PM_UserLog.LoggedOut AS [Logged out], PM_UserLog.Active, PM_UserLog.Terminate AS Terminated " & _
                "FROM PM_UserLog INNER JOIN " & _
                "PM_Users ON PM_UserLog.UserID = PM_Users.UserID WHERE (PM_UserLog.LoggedIn >= DATEADD(day, - 7, GETDATE())) ORDER BY PM_UserLog.LoggedIn DESC"
            End If
            cmd = New SqlClient.SqlCommand(SQL, PMdb.cnn)
            drUserLog = cmd.ExecuteReader

            With flexLog
                .Redraw = False
                .Clear()
                .Rows.Count = 0
                .Cols.Count = drUserLog.FieldCount
                ' This first row becomes the fixed header. It holds translated captions, while
                ' UserData keeps the raw alias for type checks.
                Dim bindrow As C1.Win.C1FlexGrid.Row = .Rows.Add()
                ' Add the column names to the columns collection
                For intCount As Integer = 0 To drUserLog.FieldCount - 1
                    bindrow.Item(intCount) = PMClassLib.SystemGlobals.myCaptions.ReadDBCaption(drUserLog.GetName(intCount))
                    .Cols(intCount).UserData = drUserLog.GetName(intCount)

                    ' Matched on the untranslated alias, so renaming an alias in either query also
                    ' needs the case labels changed.
                    Select Case .Cols(intCount).UserData.ToString()
                        Case "Active", "Terminated"
                            .Cols(intCount).DataType = GetType(System.Boolean)
                        Case "Logged in", "Logged out" ' the aliases selected above
                            .Cols(intCount).DataType = GetType(System.DateTime)
                            .Cols(intCount).Format = DateTimeFormat()
                    End Select

                Next intCount
                .Rows.Fixed = 1

                If drUserLog.HasRows Then
                    ' Fetch logs from DB and add to the grid
                    Do While drUserLog.Read
                        bindrow = .Rows.Add
                        For intCount As Integer = 0 To drUserLog.FieldCount - 1
                            ' Values are copied as read, so typed columns get Boolean and DateTime
                            ' values rather than text.
                            bindrow.Item(intCount) = drUserLog(intCount)
                        Next intCount
                    Loop
                End If
                .AutoSizeCols()
            End With
        Catch exSQL As SqlClient.SqlException
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(exSQL, "frmUserAdmin FillLogGrid SqlException", eErrorLevel.low)
        Catch ex As Exception
            PMClassLib.SystemGlobals.ErrLog.WriteToErrLog(ex, "frmUserAdmin FillLogGrid", eErrorLevel.low)
        Finally
            ' The reader is closed on every path. An open reader would block other commands on the
            ' shared PMdb.cnn connection.
            If Not drUserLog Is Nothing Then
                If Not drUserLog.IsClosed Then drUserLog.Close()
            End If
            flexLog.Redraw = True
            Hourglass(False)
        End Try

    End Sub

End Class
