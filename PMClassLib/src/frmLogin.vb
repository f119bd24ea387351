Option Explicit On

Imports TMGDevelopment.Security
Imports RentaRio


Partial Public Class frmLogin

    ''' <summary>
    ''' Stays False until frmLogin_Paint has moved focus to the password box once, so later repaints
    ''' do not keep pulling focus back from whatever control the user has chosen.
    ''' </summary>
    Private blnFocusSet As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs only while the combo is empty, so calling it again never adds duplicates. It lists
    ''' users who have not left the company and have a password, sorted by name, and stores each
    ''' UserID as the item ID that Login later reads. It returns True only when the remembered user
    ''' was found and selected; otherwise, including after a logged exception, it returns the
    ''' default False.
    ''' </summary>
    Private Function FillUserCombo() As Boolean

        If cboUser.Items.Count <= 0 Then

            Try

                Dim cmd As SqlClient.SqlCommand
                Dim dtrPmUser As SqlClient.SqlDataReader
                Dim LastUserID As Integer

                Dim strSQL As String = "SELECT * FROM PM_User WHERE " & _
                        "(LeftCompany = 0) AND (Password IS NOT NULL) ORDER BY UserName"
                cmd = New SqlClient.SqlCommand(strSQL, PMdb.cnn)
                LastUserID = 0
                ' The remembered user comes from the LastUser setting that Login saves after a
                ' successful sign-in; in debug mode with nothing stored, user 1 is the default and
                ' the password box is pre-filled by decrypting a constant with encPassword.
                If mySettings("LastUser") <> Nothing Then
                    LastUserID = mySettings("LastUser")
                ElseIf blnDebug Then
                    LastUserID = 1
                    txtPassword.Text = enc.DecryptW(encPassword, "ENCRYPTED_DEBUG_PASSWORD")
                End If
                dtrPmUser = cmd.ExecuteReader
                If dtrPmUser.HasRows Then
                    While dtrPmUser.Read()
                        With cboUser
                            Dim oFCBI As New FlatComboBoxItem(dtrPmUser("UserName"), "", "", "", dtrPmUser("UserID"))
                            .Items.Add(oFCBI)
                            ' Preselection needs both an ID match and a ticked Remember box, so
                            ' frmLogin_Load must set chkRememberUser before calling this method;
                            ' with the box cleared, the list loads but nothing is selected.
                            If dtrPmUser("UserID") = LastUserID And chkRememberUser.Checked Then
                                .SelectedItem = oFCBI
                                If blnDebug Then
                                    txtPassword.Text = enc.DecryptW(encPassword, dtrPmUser("Password"))
                                End If
                                FillUserCombo = True
                            End If
                        End With
                    End While
                End If
                dtrPmUser.Close()

            Catch ex As Exception

                ErrLog.WriteToErrLog(ex, "frmLogin FillUserCombo", eErrorLevel.Medium)

            End Try

        End If

    End Function


    ''' <summary>
    ''' The typed password is checked against the decrypted stored password of the selected user.
    ''' When that user has a ParentUserID, the admin flag, user level and locale are taken from the
    ''' parent's row instead. After a match, the method sets the culture, calls SignIn, saves
    ''' LastUser, sets the global user state and closes the form.
    ''' </summary>
    Private Sub Login(ByVal sender As Object, ByVal e As EventArgs) Handles btnLogin.Click
        'Validate Login

        Dim dtrPmUser As SqlClient.SqlDataReader = Nothing

        Try

            ' SelectedIndex is -1 when nothing is selected; the Text check also rejects a blank
            ' entry.
            If cboUser.SelectedIndex = -1 Or cboUser.Text = "" Then
                MessageBox.Show(myCaptions.ReadCaption("MSG_0007"), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboUser.Focus()
                Exit Sub
            End If

            Dim itm As FlatComboBoxItem = CType(cboUser.SelectedItem, FlatComboBoxItem)
            Dim curUserID As Integer = itm.ID
            Dim blnOK As Boolean = False
            Dim LocaleID As Integer = 0

            'Get this user
            Dim cmd As SqlClient.SqlCommand
            Dim SQL As String = "SELECT * FROM PM_User WHERE (UserID = @UserID)"
            cmd = New SqlClient.SqlCommand(SQL, PMdb.cnn)
            cmd.Parameters.AddWithValue("@UserID", curUserID)

            dtrPmUser = cmd.ExecuteReader()
            If dtrPmUser.HasRows Then
                dtrPmUser.Read()

                'Compare password
                If txtPassword.Text = enc.DecryptW(encPassword, dtrPmUser("Password")) Then

                    blnOK = True

                    'Save remember username setting
                    mySettings("RememberUsername") = chkRememberUser.Checked

                    'Check parent usergroup
                    Try
                        ' The Catch covers a failed read of the column, so gUserGroupID always
                        ' holds a number before the parent check.
                        gUserGroupID = NullToZero(dtrPmUser("ParentUserID"))
                    Catch ex As Exception
                        gUserGroupID = 0
                    End Try

                    Dim blnUserFound As Boolean = True
                    If gUserGroupID > 0 Then
                        'Load Parent USER
                        dtrPmUser.Close()
                        cmd = New SqlClient.SqlCommand(SQL, PMdb.cnn)
                        cmd.Parameters.AddWithValue("@UserID", gUserGroupID)

                        dtrPmUser = cmd.ExecuteReader()
                        ' If the parent row is missing, the group, admin flag and level are
                        ' cleared, but blnOK stays True. Login then goes ahead at level 0 with no
                        ' locale.
                        If Not dtrPmUser.Read() Then
                            gUserGroupID = 0
                            blnUserFound = False
                            blnAdmin = False : gUserLevel = 0
                        End If

                    End If

                    ' At this point dtrPmUser is positioned on the parent's row when a parent was
                    ' loaded, so UserLevel and PMLocaleID describe the group, not the user who
                    ' signed in. Only a UserLevel of exactly 1 grants admin.
                    If blnUserFound Then

                        'Set Admin here
                        If dtrPmUser("UserLevel") = 1 Then
                            blnAdmin = True
                        Else
                            blnAdmin = False
                        End If

                        gUserLevel = NullToZero(dtrPmUser("UserLevel"))
                        If IsNumeric(dtrPmUser("PMLocaleID")) Then
                            LocaleID = dtrPmUser("PMLocaleID")
                        End If

                    End If

                End If

            End If
            ' The reader is closed on every non-exception path before the locale lookup and
            ' sign-in. Finally closes it only if an exception left it open.
            dtrPmUser.Close()

            If blnOK Then
                If LocaleID > 0 Then
                    ' LocaleID is an Integer, so the filter is only digits; for example, 3 gives
                    ' "PMLocaleID=3".
                    SetCurrentCulture(PMdb.DLookup("StringCode", "APP_CountryLocales", "PMLocaleID=" & LocaleID))
                End If

                ' If SignIn returns False, the form stays open with no message, and gUserID and
                ' blnLoggedIn stay unset.
                If LoginFunctions.SignIn(curUserID) Then

                    ' This is the value FillUserCombo reads to preselect the user on the next
                    ' start.
                    mySettings("LastUser") = curUserID
                    mySettings.SaveNow()

                    gUserID = curUserID
                    blnLoggedIn = True

                    Me.Close()
                End If

            Else

                MessageBox.Show(myCaptions.ReadCaption("MSG_0008"), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtPassword.Focus()

            End If

        Catch ex As Exception

            ErrLog.WriteToErrLog(ex, "frmLogin btnLogin_Click", eErrorLevel.High)

        Finally

            If dtrPmUser IsNot Nothing Then
                If Not dtrPmUser.IsClosed Then
                    dtrPmUser.Close()
                End If
            End If

        End Try

    End Sub


    Private Sub txtPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
        ' Enter in the password box runs the same validation as the button; the event arguments
        ' are passed through unused.
        If e.KeyChar = Chr(13) Then
            Login(sender, e)
        End If
    End Sub


    ''' <summary>
    ''' Closing the login window without signing in closes the shared connection and ends the whole
    ''' application.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If PMdb.cnn.State = ConnectionState.Open Then
            PMdb.cnn.Close()
        End If
        Application.Exit()
    End Sub


    ''' <summary>
    ''' Order matters here: the encryption settings must be in place before FillUserCombo's debug
    ''' decryption and before Login compares passwords. RememberUsername defaults to True when unset
    ''' and must be loaded into the checkbox before FillUserCombo, which reads it.
    ''' </summary>
    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Text = MyApp & " Logon"
            enc.HighEncryption = True
            enc.Algorithm = CryptoText.AlgorithmEnum.Rijndael
            Hourglass(True)
            If mySettings("RememberUsername") = Nothing Then mySettings("RememberUsername") = True
            chkRememberUser.Checked = mySettings("RememberUsername")
            FillUserCombo()
            blnLoggedIn = False
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmLogin_Load", eErrorLevel.Medium)
        Finally
            Hourglass(False)
        End Try

    End Sub


    Private Sub frmLogin_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Focus moves only when a user was preselected; otherwise the combo keeps focus so a user
        ' can be chosen first.
        If Not blnFocusSet AndAlso Not cboUser.SelectedItem Is Nothing Then
            blnFocusSet = True
            txtPassword.Focus()
        End If
    End Sub


    Private Sub ctrl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtPassword.GotFocus, cboUser.GotFocus
        ' Late-bound BackColor works for both the combo and the text box; selecting all text lets
        ' typing replace any pre-filled password.
        sender.BackColor = Color.Yellow
        If TypeOf sender Is TextBox Then
            Dim c As TextBox = CType(sender, TextBox)
            c.SelectAll()
        End If
    End Sub

    Private Sub ctrl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtPassword.LostFocus, cboUser.LostFocus
        sender.BackColor = System.Drawing.SystemColors.Window
    End Sub


End Class
