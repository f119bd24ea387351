' A settings form that shows the stored values of `mySettings` in its controls and writes each
' change straight back. On load, the error-level list gets three captioned entries, then
' `LoadSettings` copies the stored values into the controls. While it does this, `blnLoading`
' silences `SaveSettings`, which handles every control's change event. Once loading ends, one call
' to `SaveSettings` with no sender saves the settings. Separate buttons view or clear the error
' log and send a test e-mail.
Imports RentaRio

Public Class frmSettings

    ''' <summary>
    ''' True only while `LoadSettings` fills the controls, so the change events that raises do not
    ''' write settings back one control at a time.
    ''' </summary>
    Private blnLoading As Boolean

    Private Sub frmSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        With cboErrorLevel
            .Items.Clear()
            ' The items carry values 1 to 3, and the stored `ErrorLevel` maps to index `ErrorLevel
            ' - 1`. For example, `ErrorLevel` 2 selects index 1, and `SaveSettings` adds the 1
            ' back.
            Dim oItem As New FlatComboBoxItem(myCaptions.ReadCaption("EL_01"), "", "", "", 1)
            .Items.Add(oItem)
            oItem = New FlatComboBoxItem(myCaptions.ReadCaption("EL_02"), "", "", "", 2)
            .Items.Add(oItem)
            oItem = New FlatComboBoxItem(myCaptions.ReadCaption("EL_03"), "", "", "", 3)
            .Items.Add(oItem)
        End With
        ' This must come after the items are added, or setting `SelectedIndex` from `ErrorLevel`
        ' would fall outside the list.
        LoadSettings()
    End Sub

    Private Sub LoadSettings()
        Try
            blnLoading = True
            If mySettings("ShowStatusBar") = Nothing Then
                mySettings("ShowStatusBar") = True
            End If
            chkShowStatus.Checked = mySettings("ShowStatusBar")

            chkBackground.Checked = mySettings("BackgroundImage")
            chkClearErrorLog.Checked = mySettings("ClearErrorLogOnStartup")
            cboErrorLevel.SelectedIndex = mySettings("ErrorLevel") - 1

            txtSmtpServer.Text = mySettings("SmtpServer")
            ' With no stored value, the checkbox's current state is written as the setting.
            ' Otherwise the checkbox takes the stored value, and the advanced SMTP group shows
            ' only when default credentials are off.
            If mySettings("SmtpDefaultCred") = Nothing Then
                mySettings("SmtpDefaultCred") = chkSmtpDefaultCredentials.Checked
            Else
                chkSmtpDefaultCredentials.Checked = mySettings("SmtpDefaultCred")
                grpSMTPAdv.Visible = (Not chkSmtpDefaultCredentials.Checked)
            End If
            If mySettings("SMTPAuth") = Nothing Then
                mySettings("SMTPAuth") = chkSmtpAuth.Checked
            Else
                ' The user and password boxes can be edited only while SMTP authentication is
                ' checked, matching the rule `SaveSettings` applies.
                chkSmtpAuth.Checked = mySettings("SMTPAuth")
                txtSmtpUser.Enabled = chkSmtpAuth.Checked
                txtSmtpPwd.Enabled = chkSmtpAuth.Checked
            End If
            txtSmtpUser.Text = mySettings("SMTPUser")
            ' The password is stored encrypted with `encPassword` and is decrypted only when a
            ' value exists. `SaveSettings` encrypts it with the same key.
            If mySettings("SMTPPwd") <> Nothing Then
                txtSmtpPwd.Text = enc.DecryptW(encPassword, mySettings("SMTPPwd"))
            End If

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmSettings LoadSettings", eErrorLevel.Medium, "", False)
        Finally
            ' The flag is cleared in `Finally`, so a load error cannot leave later edits ignored.
            ' The call with a `Nothing` sender skips the dispatch and only saves, so defaults
            ' written above are saved.
            blnLoading = False
            SaveSettings(Nothing, Nothing)
        End Try
    End Sub

    Private Sub frmSettings_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the button group 15 pixels from the form's right edge as the form resizes.
        grpButtons.Left = Me.Width - grpButtons.Width - 15
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As EventArgs) Handles btnSave.Click
        ' Settings are already saved after each change, so this saves again and confirms.
        mySettings.SaveNow()
        MessageBox.Show(myCaptions.ReadCaption("MSG_0019"), ConvString(MyApp), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub SaveSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles chkBackground.CheckedChanged, chkClearErrorLog.CheckedChanged, chkShowStatus.CheckedChanged, _
                cboErrorLevel.SelectedIndexChanged, txtSmtpServer.TextChanged, txtSmtpUser.TextChanged, txtSmtpPwd.TextChanged, _
                chkSmtpAuth.CheckedChanged, chkSmtpDefaultCredentials.CheckedChanged
        Try
            ' Control changes made by `LoadSettings` end here without writing anything.
            If blnLoading Then Exit Sub
            If Not sender Is Nothing Then
                ' The dispatch is by control name through late binding, so renaming a control
                ' means changing its `Case` string too.
                Dim strControl As String = sender.name
                Select Case strControl
                    Case "chkShowStatus"
                        mySettings("ShowStatusBar") = chkShowStatus.Checked
                        ' The application's status bar is shown or hidden at once, not at the next
                        ' start.
                        Forms.AppStatusBar.Visible = mySettings("ShowStatusBar")
                    Case "chkBackground"
                        mySettings("BackgroundImage") = chkBackground.Checked
                    Case "chkClearErrorLog"
                        mySettings("ClearErrorLogOnStartup") = chkClearErrorLog.Checked
                    Case "cboErrorLevel"
                        mySettings("ErrorLevel") = cboErrorLevel.SelectedIndex + 1
                    Case "txtSmtpServer"
                        mySettings("SmtpServer") = txtSmtpServer.Text
                    Case "chkSmtpDefaultCredentials"
                        mySettings("SmtpDefaultCred") = chkSmtpDefaultCredentials.Checked
                        grpSMTPAdv.Visible = (Not chkSmtpDefaultCredentials.Checked)
                    Case "chkSmtpAuth"
                        mySettings("SMTPAuth") = chkSmtpAuth.Checked
                        txtSmtpUser.Enabled = chkSmtpAuth.Checked
                        txtSmtpPwd.Enabled = chkSmtpAuth.Checked
                    Case "txtSmtpUser"
                        mySettings("SMTPUser") = txtSmtpUser.Text
                    Case "txtSmtpPwd"
                        ' Each keystroke encrypts and stores the whole password again.
                        mySettings("SMTPPwd") = enc.EncryptW(encPassword, txtSmtpPwd.Text)
                End Select
            End If
            ' This runs for any sender, including the `Nothing` sender from `LoadSettings`.
            mySettings.SaveNow()
        Catch ex As Exception
            ' The logged context includes the control name when there is a sender.
            ErrLog.WriteToErrLog(ex, "frmSettings SaveSettings " & If(sender Is Nothing, "", CStr(sender.name)), eErrorLevel.Medium, "", False)
        End Try
    End Sub

    Private Sub btnErrorLogView_Click(sender As System.Object, e As System.EventArgs) Handles btnErrorLogView.Click
        ' Any error in the file check or in starting Notepad is skipped without a message.
        On Error Resume Next
        If IO.File.Exists(ErrLog.sErrorLog) Then
            ' The path is quoted so that a log path with spaces opens as one argument.
            Shell("notepad.exe """ & ErrLog.sErrorLog & """", AppWinStyle.NormalFocus)
        Else
            MsgBox(myCaptions.ReadCaption("MSG_0020"), MsgBoxStyle.Exclamation, MyApp)
        End If
    End Sub

    Private Sub btnErrorLogClear_Click(sender As System.Object, e As System.EventArgs) Handles btnErrorLogClear.Click
        On Error Resume Next
        If IO.File.Exists(ErrLog.sErrorLog) Then
            ErrLog.Clear()
            ' Clear ignores a locked file, so the file is looked for again.
            If Not IO.File.Exists(ErrLog.sErrorLog) Then
                MsgBox(myCaptions.ReadCaption("MSG_0021"), MsgBoxStyle.Information, MyApp)
            Else
                MsgBox("Unable to clear the error log.", MsgBoxStyle.Exclamation, MyApp)
            End If
        Else
            MsgBox(myCaptions.ReadCaption("MSG_0020"), MsgBoxStyle.Exclamation, MyApp)
        End If
    End Sub

    Private Sub btnSmtpTest_Click(sender As System.Object, e As System.EventArgs) Handles btnSmtpTest.Click
        ' The test message goes to the sender's own address as filled in by `LookupUserDetails`.
        ' Only a successful send shows a message here.
        Dim oEmail As New clsEmailMessage
        oEmail.LookupUserDetails()
        oEmail.SendTo = oEmail.From
        oEmail.Subject = "Produce Manager test e-mail"
        oEmail.MessageText = "---This is a test e-mail---"
        If oEmail.SendEmail() Then
            MessageBox.Show(myCaptions.ReadCaption("MSG_0034"), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
