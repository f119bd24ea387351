' A settings dialog for the database connection held in myDb, which the caller must assign before
' the form loads because Load and the radio handlers read from it. The Test and Save buttons share
' one handler. It validates the fields, builds a connection string for the chosen authentication
' mode and opens a real connection. Save then writes the values back through
' myDb.UpdateConnectionSettings and closes with OK. Cancel closes normally, while Quit, or a close
' with no result set, ends the whole application in FormClosing.
Imports System.Data.SqlClient

Public Class frmServer
    Public myDb As clsDatabase

    Private Sub frmServer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Abort comes from btnQuit, and None means the window was closed without any button
        ' setting a result. OK and Cancel skip this block and let the form close normally.
        If Me.DialogResult = System.Windows.Forms.DialogResult.Abort _
        Or Me.DialogResult = System.Windows.Forms.DialogResult.None Then
            ' Mono's Application.Exit raises FormClosing on this form again; unhooked first so it runs once.
            RemoveHandler Me.FormClosing, AddressOf frmServer_FormClosing
            Application.Exit()
            ' Exit alone does not end a program that is still starting (Main would go on to the login), so Quit ends it here.
            Environment.Exit(0)
        End If
    End Sub

    Private Sub frmServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtServerName.Text = myDb.Server
        txtDatabaseName.Text = myDb.Database
        txtTimeout.Text = myDb.Timeout
        ' Any mode other than SQLAuth selects Windows authentication. Checking a radio button
        ' raises its CheckedChanged handler, which fills or clears the username and password
        ' boxes.
        If myDb.AuthMode = eAuthenticationMode.SQLAuth Then
            radSQLAuth.Checked = True
        Else
            radWinAuth.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the server and database names are non-blank. On the first blank field
    ''' it shows MSG_0098, focuses that box and leaves with Exit Try, so bResult stays False. An
    ''' exception is logged and also yields False.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim bResult As Boolean = False

        Try

            If txtServerName.Text.Trim = "" Then
                System.Windows.Forms.MessageBox.Show(SystemGlobals.myCaptions.ReadCaption("MSG_0098"), AppGlobals.MyApp, _
                                                     System.Windows.Forms.MessageBoxButtons.OK, _
                                                     System.Windows.Forms.MessageBoxIcon.Warning)
                txtServerName.Focus()
                Exit Try
            End If

            If txtDatabaseName.Text.Trim = "" Then
                System.Windows.Forms.MessageBox.Show(SystemGlobals.myCaptions.ReadCaption("MSG_0098"), AppGlobals.MyApp, _
                                                     System.Windows.Forms.MessageBoxButtons.OK, _
                                                     System.Windows.Forms.MessageBoxIcon.Warning)
                txtDatabaseName.Focus()
                Exit Try
            End If

            ' Setting radSQLAuth here raises its CheckedChanged handler, which loads the stored
            ' username and password before the connection is built.
            If radSQLAuth.Checked = False And radWinAuth.Checked = False Then
                radSQLAuth.Checked = True
            End If
            bResult = True

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmServer ValidateData", eErrorLevel.Low, "", False)
        End Try

        Return bResult
    End Function

    ''' <summary>
    ''' Both buttons run the same connection attempt. The late-bound sender.name then picks the
    ''' follow-up, so renaming either button silently skips its branch.
    ''' </summary>
    Private Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTest.Click, btnSave.Click
        If ValidateData() = False Then Exit Sub
        Dim cnn As New SqlConnection
        Dim iAuth As eAuthenticationMode
        Try
            Hourglass(True)
            With cnn
                If radSQLAuth.Checked Then
                    ' The builder supplies the user ID and password part, and the timeout, catalog
                    ' and server keywords are appended after it. For example, Windows mode with
                    ' server SRV1, database PM and timeout 30 gives "Data Source=SRV1;Initial
                    ' Catalog=PM;Integrated Security=True;Connection Timeout=30".
                    Dim csb As New SqlConnectionStringBuilder
                    csb.Password = txtPassword.Text
                    csb.PersistSecurityInfo = True
                    csb.UserID = txtUsername.Text
                    .ConnectionString = csb.ConnectionString & ";Connection Timeout=" & _
                     txtTimeout.Text & ";Initial Catalog=" & txtDatabaseName.Text & _
                     ";Data Source=" & txtServerName.Text
                    iAuth = eAuthenticationMode.SQLAuth
                Else
                    .ConnectionString = "Data Source=" & txtServerName.Text & ";Initial Catalog=" & txtDatabaseName.Text & _
                    ";Integrated Security=True;Connection Timeout=" & txtTimeout.Text
                    iAuth = eAuthenticationMode.WindowsAuth
                End If

                ' A failed open throws. A SqlException, such as an unreachable server, and any
                ' other exception, such as a malformed connection string, are reported the same
                ' way.
                .Open()
                If .State = ConnectionState.Open Then
                    .Close()
                    Select Case sender.name
                        Case "btnTest"
                            MsgBox("Connection successfull!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, AppGlobals.MyApp)
                        Case "btnSave"
                            ' The server name is stored in upper case, and a blank timeout becomes
                            ' 0 through NullToZero before CInt.
                            myDb.UpdateConnectionSettings(UCase(txtServerName.Text), txtDatabaseName.Text, CInt(SystemFunctions.NullToZero(txtTimeout.Text)), iAuth, txtUsername.Text, txtPassword.Text, True)
                            Me.DialogResult = System.Windows.Forms.DialogResult.OK
                            Me.Close()
                    End Select
                End If
            End With

        Catch SqlEx As SqlException
            MsgBox("Unable to connect to SQL server on: " & txtServerName.Text & vbNewLine & SqlEx.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, AppGlobals.MyApp)
        Catch ex As Exception
            MsgBox("Unable to connect to SQL server on: " & txtServerName.Text & vbNewLine & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, AppGlobals.MyApp)
        End Try
        ' This runs after the Try on both success and failure, so the cursor is always restored.
        Hourglass(False)
    End Sub

    Sub Hourglass(ByVal bShow As Boolean)
        'display hourglass cursor
        If bShow = True Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Highlights the focused box and selects its text so that typing replaces it. txt_LostFocus
    ''' restores the normal window color.
    ''' </summary>
    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServerName.GotFocus, txtDatabaseName.GotFocus, txtUsername.GotFocus, txtPassword.GotFocus, txtTimeout.GotFocus
        With CType(sender, TextBox)
            .BackColor = Color.Yellow
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Enter in the server or database box acts as Save. It first moves focus to the first blank
    ''' required box, the same checks as ValidateData but without a message.
    ''' </summary>
    Private Sub txt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtServerName.KeyUp, txtDatabaseName.KeyUp
        If e.KeyCode = Keys.Enter Then
            If txtServerName.Text.Trim = "" Then
                txtServerName.Focus()
                Exit Sub
            End If
            If txtDatabaseName.Text.Trim = "" Then
                txtDatabaseName.Focus()
                Exit Sub
            End If
            If radSQLAuth.Checked = False And radWinAuth.Checked = False Then
                radSQLAuth.Checked = True
            End If
            btnSave.PerformClick()
        End If
    End Sub

    Private Sub txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsername.LostFocus, txtPassword.LostFocus, txtServerName.LostFocus, txtDatabaseName.LostFocus, txtTimeout.LostFocus
        sender.BackColor = SystemColors.Window
    End Sub
    ''' <summary>
    ''' Reloads the stored credentials, discarding anything typed while Windows mode was selected.
    ''' </summary>
    Private Sub radSQLAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSQLAuth.CheckedChanged
        If radSQLAuth.Checked Then
            txtUsername.Enabled = True
            txtUsername.Text = myDb.Username
            txtPassword.Enabled = True
            txtPassword.Text = myDb.Password
        End If
    End Sub
    ''' <summary>
    ''' Shows the current Windows user name in the disabled box and clears the password. btn_Click
    ''' still passes this name to UpdateConnectionSettings when saving.
    ''' </summary>
    Private Sub radWinAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radWinAuth.CheckedChanged
        If radWinAuth.Checked Then
            txtUsername.Enabled = False
            My.User.InitializeWithWindowsUser()
            txtUsername.Text = My.User.Name
            txtPassword.Enabled = False
            txtPassword.Text = ""
        End If
    End Sub

    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Abort makes FormClosing end the application instead of returning to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub
End Class
