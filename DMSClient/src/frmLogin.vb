' Presents a login dialog that lists active users who have a password in PM_Users, preselects the
' last user kept in settings, and checks the typed password against the decrypted stored one. On
' success it stores the user in settings and globals and enables toolbar drop-down buttons and
' menu items whose text appears in the permission lists of the user or its parent group. It then
' rebuilds that user's TEMP_Farms rows. The combo is filled on activation. Pressing Enter in the
' password box and clicking Login run the same check. The dialog result is OK only after a full
' login and Cancel when closed.
Imports System.Data.SqlClient
Imports RentaRio
Imports PMClassLib
Imports PMClassLib.LoginFunctions
Imports PMClassLib.UserGlobals
Public Class frmLogin
   ''' <summary>
   ''' Activated fires each time the form regains focus, so this flag makes a failure to fill the
   ''' user list appear only once.
   ''' </summary>
   Private blnUserListErrorShown As Boolean


#Region " Windows Form Designer generated code "
   Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      'Startup procedure

   End Sub
#End Region

   Private Sub frmLogin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

      ' Database errors are not thrown here; they stay in Err and are shown after the hourglass
      ' has been turned off.
      On Error Resume Next
      SystemFunctions.Hourglass(True)
      ' Focus moves to the password only when the last user was found and preselected; otherwise a
      ' name must be picked first.
      If FillUserCombo() = True Then txtPassword.Focus()
      SystemFunctions.Hourglass(False)
      If Err.Number <> 0 And Not blnUserListErrorShown Then
         blnUserListErrorShown = True
         MessageBox.Show(Err.Description, MyApp, MessageBoxButtons.OK, MessageBoxIcon.Stop)
      End If
   End Sub

   Private Function FillUserCombo() As Boolean
      '************************************************************************************************
      'Description:   Fills the user list and selects the last logged in user.
      'Returns:       True if the last user was found in the list.
      '************************************************************************************************
      Dim cmdLoad As SqlCommand
      Dim dr As SqlDataReader
      Dim fci As FlatComboBoxItem
      Dim Index As Integer
      Dim UserID As Integer
      Dim blnFound As Boolean

      ' Once the list holds items, later activations return False at once, so entries are not
      ' added twice and the current selection is kept.
      If cboUser.Items.Count > 0 Then Return False

      ' Only users still with the company who have a password are listed, sorted by name.
      SQL = "SELECT * FROM PM_Users WHERE (LeftCompany = 0) AND (Password IS NOT NULL) ORDER BY UserName"
      cmdLoad = New SqlCommand(SQL, PMClassLib.SystemGlobals.PMdb.cnn)
      UserID = 0
      ' A stored LastUser takes priority; in debug mode without one, user 1 is chosen and the
      ' password box is filled through enc.DecryptW.
      If mySettings.OptionValue("LastUser") <> Nothing Then
         UserID = mySettings.OptionValue("LastUser")
      ElseIf blnDebug Then
         UserID = 1
         txtPassword.Text = enc.DecryptW(PMClassLib.SystemGlobals.encPassword, "2867C75D47C7CB8E6BDD6D9C83E31AA6")
      End If
      dr = cmdLoad.ExecuteReader()
      If dr.HasRows Then
         'Loop through datarows to add first column into list
         Do While dr.Read()
            With cboUser
               ' Each item shows the user name and carries UserID as its ID, which Login reads
               ' back from the selected item.
               fci = New FlatComboBoxItem(dr.Item("UserName"), "", "", "", dr.Item("UserID"))
               .Items.Add(fci)
               ' With UserID still 0 (no setting and not debug), nothing matches, so no item is
               ' selected and False is returned.
               If dr.Item("UserID") = UserID Then ' select Last created item
                  .SelectedItem = fci
                  If blnDebug Then txtPassword.Text = enc.DecryptW(PMClassLib.SystemGlobals.encPassword, dr.Item("Password"))
                  blnFound = True
               End If
            End With
         Loop
      End If
      dr.Close()
      Return blnFound
   End Function

   Private Sub Login(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogin.Click
      '*****************************************************************************************************
      'Routine to do the login procedures.
      '********************************************************************************************************

      On Error Resume Next

      Dim blnPassword As Boolean
      Dim strStoredPassword As String = Nothing
      Dim cmdOrd As SqlCommand
      Dim UserID As Long
      Dim drOrd As SqlDataReader
      Dim astrButtons As String
      Dim astrMenuButtons As String
      Dim DataGroupID As Long
      Dim UserGroupID As Integer = 0

      ' A name typed into the combo that matches no item leaves SelectedIndex at -1, so a real
      ' list selection is required.
      If cboUser.SelectedIndex = -1 Or cboUser.Text = "" Then
         MessageBox.Show(myCaptions.ReadCaption(2), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Stop)
         cboUser.Focus()
         Return
      End If
      Dim fci As FlatComboBoxItem = cboUser.SelectedItem
      UserID = fci.ID

      'get password for given userid and check match with entered password
      blnPassword = False

      Dim sSection As String = ""
      Dim sField As String = ""
      DataGroupID = 0
      'get permissions from group if necessary
      SQL = "SELECT * FROM PM_Users WHERE (UserID = @UserID)"
      cmdOrd = New SqlCommand(SQL, PMdb.cnn)
      cmdOrd.Parameters.AddWithValue("@UserID", UserID)
      drOrd = cmdOrd.ExecuteReader
      If drOrd.HasRows Then
         drOrd.Read()
         strStoredPassword = enc.DecryptW(SystemGlobals.encPassword, drOrd.Item("Password"))
         If strStoredPassword IsNot Nothing AndAlso txtPassword.Text = strStoredPassword Then
            blnPassword = True
            ' A positive ParentUserID names a group row in PM_Users whose Administrator,
            ' permission and DataGroupID fields replace the user's own. For example, user 7 with
            ' ParentUserID 3 gets the fields of row 3.
            UserGroupID = NullToZero(drOrd.Item("ParentUserID"))
            If UserGroupID > 0 Then 'Override user permissions with user group permissions
               cmdOrd = New SqlCommand(SQL, PMdb.cnn)
               cmdOrd.Parameters.AddWithValue("@UserID", UserGroupID)
               drOrd.Close()
               drOrd = cmdOrd.ExecuteReader
               ' If the group row is missing, the permission step is skipped: sSection and sField
               ' stay empty, DataGroupID stays 0 and blnAdmin keeps its earlier value.
               If drOrd.Read() = False Then
                  UserGroupID = 0  'Data Error - Parent UserGroup does not exist
                  GoTo DoLogin
               End If
            End If
            blnAdmin = drOrd.Item("Administrator")
            ' Concatenating with "" turns a DBNull field into an empty string, so the checks below
            ' only need to test for "".
            sSection = "" & drOrd.Item("ButtonPermissions")
            sField = "" & drOrd.Item("ButtonMenuPermissions")
            'Check group level
            If Not IsNull(drOrd.Item("DataGroupID")) Then
               DataGroupID = drOrd.Item("DataGroupID")
            End If
         End If
      End If
DoLogin:
      drOrd.Close()
      If blnPassword = True Then
         ' If SignIn reports failure, the form stays open and no settings or globals have been
         ' changed.
         If PMClassLib.LoginFunctions.SignIn(UserID) = False Then Exit Sub
         mySettings.OptionValue("LastUser") = UserID
         mySettings.SaveNow()
         gUserID = UserID
         'Added User Group 
         gUserGroupID = UserGroupID
         'First set permissions for pms.
         If Not blnAdmin Then 'Set permissions if not administrator.
            Dim Ts As ToolStripDropDownButton
            Dim Ti As ToolStripItem
            Dim fSubItem As ToolStripMenuItem

            ' Only drop-down buttons are handled. Each one is disabled first and enabled again
            ' only when its text is listed, so an empty list leaves all of them disabled.
            For Each Ti In PMClassLib.SystemGlobals.Forms.AppToolStrip.Items
               If TypeOf Ti Is ToolStripDropDownButton Then
                  Ts = CType(Ti, ToolStripDropDownButton)
               Else
                  Continue For
               End If
               Ts.Enabled = False
               If sSection <> "" Then
                  ' A button is enabled only when its text is a whole entry of the ';'-terminated
                  ' list, so "Farm" is not enabled by "Farms;".
                  If InStr(1, ";" & sSection, ";" & Ts.Text & ";") Then
                     Ts.Enabled = True
                  End If
               End If
               If Ts.DropDownItems.Count > 0 Then
                  For index As Integer = 0 To Ts.DropDownItems.Count - 1
                     If TypeOf Ts.DropDownItems(index) Is ToolStripMenuItem Then
                        fSubItem = CType(Ts.DropDownItems(index), ToolStripMenuItem)
                        fSubItem.Enabled = False
                        If sField <> "" Then
                           ' Menu items use the same whole-entry match against the menu list. For
                           ' example, "Reports;Export;" enables "Export" but not "Exp". Items are
                           ' matched by their text alone, whatever button they sit under.
                           If InStr(1, ";" & sField, ";" & fSubItem.Text & ";") Then
                              fSubItem.Enabled = True
                           End If
                        End If
                     End If
                  Next index
               End If
            Next
         End If

         'Load initial data for this user
         Err.Clear()
         ' Err is cleared first so that only errors from the farm loading decide whether login
         ' stops. Deleting the user's rows before inserting means a repeated login rebuilds the
         ' list instead of adding to it.
         SQL = "DELETE FROM TEMP_Farms WHERE (UserID = " & UserID & ")"
         cmdOrd = New SqlCommand(SQL, PMdb.cnn)
         cmdOrd.ExecuteNonQuery()

         'Load available Farms
         If DataGroupID = 0 Then
            ' Without a data group, every farm with RecordStatus below 180 and Hide = 0 is added,
            ' and each one is marked as selected.
            SQL = "INSERT INTO TEMP_Farms (PMFarmerID, UserID, Selected) SELECT PMFarmerID, " & UserID & " AS UserID, 1 AS Selected FROM CW_FarmInfo WHERE (RecordStatus < 180) AND (Hide = 0)"
            cmdOrd = New SqlCommand(SQL, PMdb.cnn)
            cmdOrd.ExecuteNonQuery()
         Else  'User in DataGroup, load only in group
            ' With a data group, only farms linked to that group in PM_DataGroupDetails are added
            ' at this step.
            SQL = "INSERT INTO TEMP_Farms (PMFarmerID, UserID, Selected) SELECT CW_FarmInfo.PMFarmerID, " & UserID & " AS UserID, 1 AS Selected FROM CW_FarmInfo INNER JOIN PM_DataGroupDetails ON CW_FarmInfo.PMFarmerID = PM_DataGroupDetails.PMFarmerID WHERE (CW_FarmInfo.RecordStatus < 180) AND (CW_FarmInfo.Hide = 0) AND (PM_DataGroupDetails.DataGroupID = " & DataGroupID & ")"
            cmdOrd = New SqlCommand(SQL, PMdb.cnn)
            cmdOrd.ExecuteNonQuery()
            ' Adds farms owned by users in the same data group; a farm already added by the first
            ' insert is skipped.
            SQL = "INSERT INTO TEMP_Farms (PMFarmerID, UserID, Selected) SELECT CW_FarmInfo.PMFarmerID, " & UserID & " AS UserID, 1 AS Selected FROM CW_FarmInfo INNER JOIN PM_DataGroupDetails ON CW_FarmInfo.UserID = PM_DataGroupDetails.UserID WHERE (CW_FarmInfo.RecordStatus < 180) AND (CW_FarmInfo.Hide = 0) AND (PM_DataGroupDetails.DataGroupID = " & DataGroupID & ") AND (CW_FarmInfo.PMFarmerID NOT IN (SELECT PMFarmerID FROM TEMP_Farms WHERE UserID = " & UserID & "))"
            cmdOrd = New SqlCommand(SQL, PMdb.cnn)
            cmdOrd.ExecuteNonQuery()
         End If
         ' A failure in the delete or the inserts shows the error and keeps the form open. gUserID
         ' is already set at this point, but gDataGroupID is not.
         If Err.Number <> 0 Then
            MessageBox.Show(Err.Description, MyApp, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
         End If
         gDataGroupID = DataGroupID

         ' Setting OK before closing tells the caller that login and farm loading both finished.
         DialogResult = DialogResult.OK
         Me.Close()
         Exit Sub
      End If
      MessageBox.Show(myCaptions.ReadCaption(3), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Stop)
      txtPassword.Focus()

   End Sub

   Private Sub txtPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
      ' Enter (character 13) runs the same handler as the Login button.
      If e.KeyChar = Chr(13) Then Login(sender, e)
   End Sub

   Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus
      With txtPassword
         ' Selecting existing text lets a retyped password replace it instead of adding to it.
         If Not .Text = "" Then .SelectAll()
      End With

   End Sub

   Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
      'Exits forms i.e. user is not logged in.
      DialogResult = Windows.Forms.DialogResult.Cancel
      ' The Cancel result lets the caller tell this close apart from a successful login.
      Me.Close()
   End Sub
End Class
