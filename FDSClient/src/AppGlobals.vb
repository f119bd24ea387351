' Holds application-wide state for the field data sheet client and sets it up through
' InitialiseFDS. That routine builds the settings and error log, applies the clear-on-startup
' option, then loads captions from embedded resources and sets blnCanDelete. Each stage has its
' own handler, so a failure in the first still lets the second run.
Imports System.Data.SqlClient
Imports PMClassLib
Imports PMClassLib.SystemGlobals
Imports PMClassLib.SystemFunctions
Imports PMClassLib.UserGlobals

Public Module AppGlobals
    'Global variables

    Public MyApp As String

#Region "FDS Class"
    Public gFarmerID As Integer
#End Region

    'Application wide objects
    Public FDSCaptions As clsCaptions

    'Database objects
    Public SQL As String
    Public dr As SqlDataReader
    Public blnCanDelete As Boolean = False

    Public Sub InitialiseFDS()
        Hourglass(True)

        'Create the settings class and log
        Try

            MyApp = "Contoso Field Data Sheet Client"
            mySettings = New clsSettings

            ErrLog = New clsErrorLog

            ' A blank option is stored as False so later startups find a value; only a true value
            ' clears the log.
            If mySettings.OptionValue("ClearErrorLogOnStartup") = vbNullString Then
                mySettings.OptionValue("ClearErrorLogOnStartup") = CStr(False)
            ElseIf CBool(mySettings.OptionValue("ClearErrorLogOnStartup")) Then
                ErrLog.Clear()
            End If
        Catch ex As Exception
            MsgBox("Error initilising FDS", MsgBoxStyle.Critical, MyApp)
        End Try

        Try

            'Create the captions class
            FDSCaptions = New clsCaptions("FDSClient.Captions", System.Reflection.Assembly.GetExecutingAssembly)

            'OK so run the app
            If blnAdmin Then
                blnCanDelete = True
            Else
                ' Admins can always delete. Others are looked up in PM_Users by group ID when it
                ' is positive, else by user ID, e.g. group 0 and user 7 gives UserID=7.
                blnCanDelete = CBool(PMdb.DLookup("FDSDeletePermission", "PM_Users", CStr("UserID=" & IIf(gUserGroupID > 0, gUserGroupID, gUserID))))
            End If

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modGlobals.InitialiseFDS", eErrorLevel.Critical, "", False)
        End Try
    End Sub
End Module
