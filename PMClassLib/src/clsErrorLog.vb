' Appends one tab-separated line per call to ErrorLog.log in AppPath. For exceptions it also
' decides, from severity and the ErrorLevel setting, whether to show a message box, and can insert
' a row into PM_ErrorLog. Option Strict Off lets settings values be compared directly as numbers
' and booleans. The constructor fixes the file path and reads ErrorLevel, and Clear deletes the
' file.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO

Public Class clsErrorLog
	Public sErrorLog As String
	
	Public ErrorLevel As eErrorLevel

	''' <summary>
	''' When True, exception entries are also inserted into PM_ErrorLog, but only while PMdb.cnn is
	''' open.
	''' </summary>
	Public LogToDB As Boolean = False
	
	''' <summary>
	''' A line holds the time, the source, and either sMessage (when err is Nothing) or err.Message
	''' with the stack trace. Calls without an exception go to the file only. Low prompts only when
	''' the setting is 3, Medium when it is 2 or more, and High always; blnSuppressMsg overrides all
	''' three. Example: with the setting at 2, Medium prompts and Low does not.
	''' </summary>
	Public Sub WriteToErrLog(ByVal err As Exception, ByVal sSource As String, Optional ByVal iSeverity As eErrorLevel = eErrorLevel.Medium, Optional ByVal sMessage As String = "", Optional ByVal blnSuppressMsg As Boolean = False)
		
		Dim oLogFile As StreamWriter
		Dim blnPromptUser As Boolean
		Dim sErrorLevel As String

        Dim oColLst As clsColumnList
		
        Try

            ' Append mode creates the file if it is missing and otherwise adds to its end.
            oLogFile = New StreamWriter(sErrorLog, True)
            If err Is Nothing Then
                oLogFile.WriteLine(Now.ToString & vbTab & sSource & vbTab & sMessage)
            Else
                oLogFile.WriteLine(Now.ToString & vbTab & sSource & vbTab & err.Message & vbTab & err.StackTrace)

                blnPromptUser = False
                sErrorLevel = "Unknown"
                Select Case iSeverity
                    Case eErrorLevel.Low
                        If mySettings("ErrorLevel") = 3 Then blnPromptUser = True
                        sErrorLevel = myCaptions.ReadCaption("EL_01")
                    Case eErrorLevel.Medium
                        If mySettings("ErrorLevel") >= 2 Then blnPromptUser = True
                        sErrorLevel = myCaptions.ReadCaption("EL_02")
                    Case eErrorLevel.High
                        sErrorLevel = myCaptions.ReadCaption("EL_03")
                        blnPromptUser = True
                End Select

                If blnSuppressMsg Then blnPromptUser = False

                'Write to the DB file
                If LogToDB = True Then
                    If PMdb.cnn.State = ConnectionState.Open Then

                        oColLst = New clsColumnList("PM_ErrorLog")
                        Call oColLst.AddFieldValue("ErrorSource", sSource, False)

                        If err Is Nothing Then
                            Call oColLst.AddFieldValue("ErrorDescription", sMessage, False)
                        Else
                            Call oColLst.AddFieldValue("ErrorDescription", err.Message, False)
                            Call oColLst.AddFieldValue("StackTrace", err.StackTrace, False)
                        End If

                        Call oColLst.AddFieldValue("AppName", PMdb.AppName, False)
                        Call oColLst.AddFieldValue("AppVersion", PMdb.AppVersion, False)
                        Call oColLst.AddFieldValue("Workstation", My.Computer.Name, False)
                        Call oColLst.AddFieldValue("LoggedUserID", UserGlobals.gUserID, False)

                        ' Inserts the collected fields as one new row, with ErrorLogID as the key
                        ' column.
                        Call oColLst.ExecuteAppend(PMdb.cnn, "ErrorLogID")

                    End If
                End If

                If blnPromptUser Then
                    ' No box is shown when IsService is set.
                    If Not IsService Then MsgBox(myCaptions.ReadCaption("MSG_0001") & vbCrLf & vbCrLf & myCaptions.ReadCaption("MSG_0025") & ": " & sErrorLevel & vbCrLf & err.Message, MsgBoxStyle.Critical, mySettings("ApplicationName"))
                End If

            End If
            ' The empty Catch swallows every failure, including file errors, so logging never
            ' throws to callers. The Finally Close is harmless on a writer that is already closed.
            oLogFile.Close()

        Catch ex As Exception

        Finally
            If oLogFile IsNot Nothing Then oLogFile.Close()
        End Try


	End Sub
	
	Public Sub Clear()
        ' Errors such as a missing or locked file are ignored.
        On Error Resume Next
        Call File.Delete(sErrorLog)
    End Sub


	Public Sub New()
		
		sErrorLog = AppPath & "ErrorLog.log"
		
		Try
			
            If mySettings Is Nothing Then
                ErrorLevel = eErrorLevel.Low
                Exit Sub
            End If

			' An empty setting is written back as Low, so later reads in WriteToErrLog find a
			' value.
			If mySettings("ErrorLevel") = vbNullString Then mySettings("ErrorLevel") = eErrorLevel.Low
			ErrorLevel = mySettings("ErrorLevel")
			
		Catch ex As Exception
			
			ErrorLevel = eErrorLevel.Low
			
		End Try

    End Sub
End Class
