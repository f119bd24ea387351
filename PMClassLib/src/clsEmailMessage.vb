' Builds and sends a plain-text email with System.Net.Mail, taking the server and credentials from
' mySettings. LookupUserDetails fills From from the current user's database record, so call it
' before SendEmail unless From is set directly. SendEmail attaches the file paths queued in
' Attachments and always clears that queue afterwards, so each message needs its attachments
' queued again.
Imports System.Data.SqlClient

Public Class clsEmailMessage
		
	Public SendTo As String
	Public From As String

	Public Subject As String
    Public MessageText As String
		
	''' <summary>
	''' File paths to attach; a path that does not exist at send time is skipped without notice.
	''' </summary>
	Public Attachments As New Collection
	
	''' <summary>
	''' Returns True only when Send completes; any failure is logged at High level and returns
	''' False.
	''' </summary>
	Public Function SendEmail() As Boolean
		Dim m As System.Net.Mail.MailMessage = Nothing
        Dim sFilename As String
		Dim oMailer As System.Net.Mail.SmtpClient
		
        Try

            Call SystemFunctions.Hourglass(True)

            SendEmail = False

            ' In debug mode every message is redirected to one fixed recipient.
            If SystemGlobals.blnDebug Then SendTo = "developer@software.example"

            m = New System.Net.Mail.MailMessage(From, SendTo, Subject, MessageText)
            m.IsBodyHtml = False
            m.Body = MessageText & vbCrLf & vbCrLf & "Copyright Example Software Limited 2005-" & Now.Year

            'Add any attachments 
            For Each sFilename In Attachments

                If System.IO.File.Exists(sFilename) = True Then
                    m.Attachments.Add(New System.Net.Mail.Attachment(sFilename))
                End If

            Next

            oMailer = New System.Net.Mail.SmtpClient(SystemGlobals.mySettings("SmtpServer"))

            ' Three cases. With SmtpDefaultCred True, default credentials are used. With it False
            ' and SMTPAuth True, SMTPUser is sent with a password that enc.DecryptW decrypts from
            ' SMTPPwd. With both False, no credentials are set.
            If mySettings("SmtpDefaultCred") = False Then
                'Uses net credentials
                If mySettings("SMTPAuth") = True Then
                    'Requires authentication
                    oMailer.UseDefaultCredentials = False
                    oMailer.Credentials = New System.Net.NetworkCredential(mySettings("SMTPUser"), enc.DecryptW(encPassword, mySettings("SMTPPwd")))
                End If
            Else
                'Use default credentials
                oMailer.UseDefaultCredentials = True
            End If

            ' Timeout is in milliseconds.
            oMailer.Timeout = 30000 '30 second time out
            oMailer.Send(m)

            SendEmail = True

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsEmailMessage.SendEmail", eErrorLevel.High)
        Finally
            ' The attachments are disposed first, as Mono's MailMessage.Dispose leaves their files open.
            If Not m Is Nothing Then m.Attachments.Dispose() : m.Dispose()
            ' The queue is cleared on success and on failure alike.
            If Attachments.Count > 0 Then Attachments.Clear()
        End Try

        Call SystemFunctions.Hourglass(False)

    End Function
		
	
	''' <summary>
	''' Sets From for UserGlobals.gUserID from PM_User, or from PM_Users when PM_User is absent. A
	''' non-null FullName gives "FullName &lt;EMail&gt;"; otherwise From is the email alone. If
	''' neither table exists or no row matches, From is left unchanged.
	''' </summary>
	Public Sub LookupUserDetails()
		Dim rstRecord As SqlDataReader = Nothing
        Dim cmdTemp As SqlClient.SqlCommand

		Dim sSQL As String
		
		Call SystemFunctions.Hourglass(True)

        Try

            sSQL = ""
            If PMdb.TableExists("PM_User") Then
                sSQL = "SELECT * FROM PM_User WHERE (UserID = @UserID)"
            ElseIf PMdb.TableExists("PM_Users") Then
                sSQL = "SELECT * FROM PM_Users WHERE (UserID = @UserID)"
            Else
                ' Exit Try skips to after End Try, and the Finally block still runs.
                Exit Try
            End If

            cmdTemp = New SqlClient.SqlCommand(sSQL, PMdb.cnn)
            cmdTemp.Parameters.AddWithValue("@UserID", UserGlobals.gUserID)
            rstRecord = cmdTemp.ExecuteReader

            If rstRecord.Read Then
                If SystemFunctions.IsNull(rstRecord("FullName")) Then
                    From = SystemFunctions.ConvString(rstRecord("EMail"))
                Else
                    From = rstRecord("FullName") & " <" & rstRecord("EMail") & ">"
                End If
            End If

            rstRecord.Close()

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsEmailMessage.LookupUserDetails", eErrorLevel.Low)
        Finally
            ' Closes the reader if a step after ExecuteReader threw before the explicit Close.
            If Not rstRecord Is Nothing Then
                If rstRecord.IsClosed = False Then rstRecord.Close()
            End If
        End Try

        Call SystemFunctions.Hourglass(False)

	End Sub
	
End Class
