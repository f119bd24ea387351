' Manages user sessions through the PM_UserLog table: showing the login dialog, recording a
' sign-in as an Active row, closing that row at sign-out, checking whether it is still active, and
' counting active users. SignIn stores the new row's key in SessionID, and SignOut and
' SessionActive act on that value. Each of those two returns without querying when SessionID is
' not above zero, so SignIn must write a row first. Each method catches its own exceptions, logs
' them through ErrLog and returns a default value.
Imports System.Windows.Forms

Public Module LoginFunctions

    ''' <summary>
    ''' Clears blnLoggedIn before showing the modal form so a leftover True cannot pass through,
    ''' then returns whatever the flag holds once the dialog closes. If an exception is caught, the
    ''' function returns False.
    ''' </summary>
    Public Function PMLogin() As Boolean

        Try
            'Read global properties
            blnLoggedIn = False

            Dim frm As New frmLogin
            frm.ShowDialog()
            Return blnLoggedIn
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "LoginFunctions PMLogin")
        End Try

    End Function

    Public Function SignIn(ByVal pUserID As Integer) As Boolean
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim bProceed As Boolean

        Try
            'Every record in the userlog table with the Active flag = True 
            'represents a user who is logged in to the system.
            'If the current user has Active records on other workstations,
            'the user is asked whether those sessions can be terminated.
            'Otherwise we can proceed with adding a new record flagged as Active.

            If Not PMdb.TableExists("PM_UserLog") Then
                ' A missing log table is logged as a high-level error, but the login still goes
                ' ahead: True is returned and no session row is written.
                ErrLog.WriteToErrLog(Nothing, "LoginFunctions.SignIn", eErrorLevel.High, "PM_UserLog table does not exist")
                Return True
            End If

            ' Finds this user's Active rows for the same application on any other workstation. The
            ' current machine is excluded here because its own stale rows are dealt with later.
            Dim cmd As New SqlClient.SqlCommand("SELECT * FROM PM_UserLog WHERE (UserID = @UserID) AND " & _
                                                "(AppName = @AppName) AND " & _
                                                "(Workstation <> @ComputerName) AND " & _
                                                "(Active = 1)", PMdb.cnn)
            cmd.Parameters.AddWithValue("@UserID", pUserID)
            cmd.Parameters.AddWithValue("@AppName", PMdb.AppName)
            cmd.Parameters.AddWithValue("@ComputerName", My.Computer.Name)

            dr = cmd.ExecuteReader
            'If it has rows then there is at least one user logged in from another workstation
            If dr.HasRows Then
                ' If the user answers No below, bProceed stays False, so no session row is written
                ' and SignIn returns False.
                bProceed = False
                'Prepare the text for the message box
                Dim ustr As String = ""

                Do While dr.Read()
                    If ustr <> "" Then ustr &= vbNewLine
                    ' Builds one line per session, for example "WS2 (LoggedIn value)", so the
                    ' message lists every other workstation.
                    ustr += dr.Item("Workstation") & " (" & dr.Item("LoggedIn") & ")"
                Loop

                'Ask if we can terminate the other workstations
                If MessageBox.Show(SystemGlobals.myCaptions.ReadCaption("MSG_0058") + vbNewLine + _
                        ustr + vbNewLine + vbNewLine + _
                        SystemGlobals.myCaptions.ReadCaption("MSG_0059"), _
                        AppGlobals.MyApp, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, _
                        MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    'Pressed Yes
                    bProceed = True
                    ' The reader is closed first because the same connection cannot run the UPDATE
                    ' while this reader is still open.
                    dr.Close()
                    'Terminate all other active workstations
                    cmd = New SqlClient.SqlCommand("UPDATE PM_UserLog SET Terminate = 1, " & _
                                                        "Active = 0 WHERE " & _
                                                        "(UserID = @UserID) AND " & _
                                                        "(AppName = @AppName) AND " & _
                                                        "(Workstation <> @ComputerName) AND " & _
                                                        "(Active = 1)", PMdb.cnn)
                    cmd.Parameters.AddWithValue("@UserID", pUserID)
                    cmd.Parameters.AddWithValue("@AppName", PMdb.AppName)
                    cmd.Parameters.AddWithValue("@ComputerName", My.Computer.Name)

                    cmd.ExecuteNonQuery()
                End If
            Else
                bProceed = True
            End If

            ' This covers both the No answer and the case with no rows, where the reader is still
            ' open.
            If Not dr.IsClosed Then
                dr.Close()
            End If

            'Log in - First deactivate any previously active records for the current workstation
            If bProceed Then

                ' Loads the Windows identity so that My.User.Name holds the Windows account used
                ' in the WHERE clause and in the new row.
                My.User.InitializeWithWindowsUser()

                'Terminate previous active record for this windows user and workstation,
                'in case the system crashed/closed before the user logged out.
                cmd = New SqlClient.SqlCommand("UPDATE PM_UserLog SET Terminate = 1, " & _
                                                        "Active = 0 WHERE " & _
                                                        "(UserID = @UserID) AND " & _
                                                        "(Workstation = @ComputerName) AND " & _
                                                        "(AppName = @AppName) AND " & _
                                                        "(WindowsUser = @WindowsUser)" & _
                                                        " AND (Active = 1)", PMdb.cnn)
                cmd.Parameters.AddWithValue("@UserID", pUserID)
                cmd.Parameters.AddWithValue("@AppName", PMdb.AppName)
                cmd.Parameters.AddWithValue("@ComputerName", My.Computer.Name)
                cmd.Parameters.AddWithValue("@WindowsUser", My.User.Name)

                cmd.ExecuteNonQuery()

                ' In debug mode, stale rows are still deactivated, but no new row is written, so
                ' SessionID is not assigned by this call.
                If Not SystemGlobals.blnDebug Then
                    'Now add a new record
                    Dim cl As New clsColumnList("PM_UserLog")
                    With cl
                        .AddFieldValue("UserID", pUserID)
                        .AddFieldValue("Workstation", My.Computer.Name)
                        .AddFieldValue("WindowsUser", My.User.Name)
                        .AddFieldValue("AppName", PMdb.AppName)
                        .AddFieldValue("AppVersion", PMdb.AppVersion)
                        .AddFieldValue("LoggedIn", Date.Now)

                        'Write record and get autonumber value
                        SessionID = .ExecuteAppend(PMdb.cnn, "UserLogID")
                    End With
                End If

            End If

        Catch ex As Exception
            ' The function then returns whatever bProceed held when the exception occurred.
            ErrLog.WriteToErrLog(ex, "LoginFunctions.SignIn", eErrorLevel.Medium)
        Finally
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
        End Try
        Return bProceed
    End Function


    ''' <summary>
    ''' Closes this session's row and stamps LoggedOut with the current time. It returns True even
    ''' when SessionID is 0 and nothing is updated, and returns False only when an exception is
    ''' caught.
    ''' </summary>
    Public Function SignOut() As Boolean
        Try
            SignOut = False
            If SessionID > 0 Then
                Dim cmd As New SqlClient.SqlCommand("UPDATE PM_UserLog SET Active = 0, " & _
                    "LoggedOut = " & SQLDate(Now, True) & _
                    " WHERE (UserLogID = " & SessionID & ")", PMdb.cnn)
                cmd.ExecuteNonQuery()
            End If
            Return True
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "LoginFunctions.SignOut", eErrorLevel.Medium)
        End Try
    End Function

    ''' <summary>
    ''' Reads the Active column as text and treats only "True" as active. A row deactivated by
    ''' SignIn on another workstation therefore reads as inactive here, as does a missing row or a
    ''' SessionID of 0.
    ''' </summary>
    Public Function SessionActive() As Boolean
        Try
            Dim bActive As String
            SessionActive = False
            If SessionID > 0 Then
                bActive = PMdb.DLookup("Active", "PM_UserLog", "UserLogID=" & SessionID)
                If bActive = "True" Then
                    Return True
                End If
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "LoginFunctions.SessionActive", eErrorLevel.Medium)
        End Try
    End Function

    ''' <summary>
    ''' Counts distinct (UserID, Workstation, WindowsUser) combinations across all applications,
    ''' since there is no AppName filter. For example, user 5 with two Active rows on WS1 and one on
    ''' WS2 counts as 2.
    ''' </summary>
    Public Function GetActiveUserCount() As Integer
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim iCount As Integer

        Try
            'Check if any user is logged in
            iCount = 0
            dr = PMdb.OpenDataReader("SELECT DISTINCT UserID, Workstation, WindowsUser FROM PM_UserLog WHERE (Active = 1)")
            If dr.HasRows Then
                Do While dr.Read
                    iCount += 1
                Loop
            End If
            ' The reader is closed on the normal path, and the Finally block closes it only if an
            ' exception left it open.
            dr.Close()
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "LoginFunctions.GetActiveUserCount", eErrorLevel.Medium)
        Finally
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
        End Try
        Return iCount
    End Function

End Module
