' Holds the logged-in user's identity and three shared screen flags for add, edit and delete.
' LoadFormPermissions sets the flags for one client menu item or kiosk, and HasPermission reads
' them. The flags therefore describe the most recent load call, and every screen that checks
' permissions depends on that call having run for it first.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Security.Cryptography

Public Module UserGlobals

    Public gUserID As Integer
    Public gUserGroupID As Integer
    Public gUserLevel As Integer
    Public blnLoggedIn As Boolean
    Public blnAdmin As Boolean
    Public blnScreenAdd As Boolean
    Public blnScreenEdit As Boolean
    Public blnScreenDelete As Boolean

    ''' <summary>
    ''' User levels 1 and 3 get all three flags with no query. For every other level, all flags are
    ''' reset to False first, so a failed query leaves nothing granted. The client query joins on
    ''' the menu table with types 11 to 13, and the kiosk query joins on the kiosk table with types
    ''' 21 to 23. The query runs on PMdb.cnn without opening it here. For any other application
    ''' value, strSQL stays "", ExecuteReader fails, and the error is logged with all flags left
    ''' False.
    ''' </summary>
    Public Sub LoadFormPermissions(ByVal pApp As eApplication, ByVal pID As Integer)

        Select Case gUserLevel
            Case 1, 3   'System admin and supervisors
                blnScreenAdd = True
                blnScreenEdit = True
                blnScreenDelete = True
            Case Else
                blnScreenAdd = False
                blnScreenEdit = False
                blnScreenDelete = False
                ' Declared outside the Try so the Finally block can reach it.
                Dim dr As SqlDataReader = Nothing
                Try
                    Dim cmd As SqlCommand
                    Dim strSQL As String = ""
                    Select Case pApp
                        Case eApplication.PMClient
                            strSQL = "SELECT dbo.PM_UserPermissions.PermissionType, dbo.PM_UserPermissions.PermissionAllow" & _
                                     " FROM dbo.APP_Menu INNER JOIN" & _
                                          " dbo.PM_UserPermissions ON dbo.APP_Menu.MenuID = dbo.PM_UserPermissions.PermissionTitle" & _
                                     " WHERE (dbo.APP_Menu.MenuID = @MenuID) AND" & _
                                          " (dbo.PM_UserPermissions.UserID = @UserID) AND" & _
                                          " (dbo.PM_UserPermissions.PermissionType = 11 OR" & _
                                          " dbo.PM_UserPermissions.PermissionType = 12 OR" & _
                                          " dbo.PM_UserPermissions.PermissionType = 13) AND" & _
                                          " (dbo.PM_UserPermissions.PermissionAllow = 1)"
                        Case eApplication.PMKiosk
                            strSQL = "SELECT dbo.PM_UserPermissions.PermissionType, dbo.PM_UserPermissions.PermissionAllow" & _
                                     " FROM dbo.PM_UserPermissions INNER JOIN" & _
                                          " dbo.APP_Kiosk ON dbo.PM_UserPermissions.PermissionTitle = dbo.APP_Kiosk.KioskID" & _
                                     " WHERE (dbo.PM_UserPermissions.UserID = @UserID) AND" & _
                                          " (dbo.PM_UserPermissions.PermissionType = 21 OR" & _
                                          " dbo.PM_UserPermissions.PermissionType = 22 OR" & _
                                          " dbo.PM_UserPermissions.PermissionType = 23) AND" & _
                                          " (dbo.PM_UserPermissions.PermissionAllow = 1)" & _
                                          " AND (dbo.APP_Kiosk.KioskID = @MenuID)"
                    End Select
                    cmd = New SqlCommand(strSQL, PMdb.cnn)
                    ' When the user is in a group, the group ID replaces the user ID, so the
                    ' group's permission rows are used instead of the user's own.
                    If gUserGroupID > 0 Then
                        cmd.Parameters.AddWithValue("@UserID", gUserGroupID)
                    Else
                        cmd.Parameters.AddWithValue("@UserID", gUserID)
                    End If
                    cmd.Parameters.AddWithValue("@MenuID", pID)
                    dr = cmd.ExecuteReader
                    While dr.Read
                        ' Each returned row grants one flag. Codes 11 and 21 grant add, 12 and 22
                        ' grant edit, and 13 and 23 grant delete. Duplicate rows simply set the
                        ' same flag again.
                        Select Case CInt(dr("PermissionType"))
                            Case 11, 21
                                blnScreenAdd = True
                            Case 12, 22
                                blnScreenEdit = True
                            Case 13, 23
                                blnScreenDelete = True
                        End Select
                    End While
                    dr.Close()
                Catch ex As Exception
                    ErrLog.WriteToErrLog(ex, "modUser LoadFormPermissions", eErrorLevel.Medium, "", False)
                Finally
                    ' Closes the reader when an exception was thrown before the normal close.
                    If dr IsNot Nothing Then
                        If Not dr.IsClosed Then dr.Close()
                    End If
                End Try
        End Select

    End Sub

    ''' <summary>
    ''' The client and kiosk variants of each action map to the same shared flag. A type not listed
    ''' here returns False. When access is denied and pShowMessage is True, the caption MSG_0099 is
    ''' shown in a warning box.
    ''' </summary>
    Public Function HasPermission(ByVal pCheckType As ePermissionType, Optional ByVal pShowMessage As Boolean = True) As Boolean

        Dim blnReturn As Boolean = False
        Try
            Select Case pCheckType
                Case ePermissionType.ClientScreenAdd, ePermissionType.KioskScreenAdd
                    blnReturn = blnScreenAdd
                Case ePermissionType.ClientScreenEdit, ePermissionType.KioskScreenEdit
                    blnReturn = blnScreenEdit
                Case ePermissionType.ClientScreenDelete, ePermissionType.KioskScreenDelete
                    blnReturn = blnScreenDelete
            End Select

            If pShowMessage = True And blnReturn = False Then
                MessageBox.Show(myCaptions.ReadCaption("MSG_0099"), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modUser HasPermission", eErrorLevel.Medium, "", False)
        End Try

        Return blnReturn

    End Function

End Module
