' Resolves display text: custom captions from the PM_UserCaptions table take precedence, and
' embedded resource strings are the fallback. LoadUserCaptions must run before the lookups for
' database overrides to apply. Until then dtUserCaptions is Nothing and every lookup goes straight
' to the resources. CaptionType separates the rows: 1 is read by ReadDBCaption, 2 by ReadCaption,
' and 3 is applied to form controls by LookupFormCaptions. Errors are logged and swallowed.
Imports System.Data
Imports System.Data.SqlClient
Public Class clsCaptions
    Public rm As System.Resources.ResourceManager  'Application captions stored in resource file
    Public rmdb As System.Resources.ResourceManager 'Database captions stored in resource file
    Public dtUserCaptions As DataTable 'Custom captions stored in database

    ''' <summary>
    ''' An empty CaptionsName selects the embedded PMClassLib.Captions set of this assembly;
    ''' otherwise the named set in assm is used. Both managers are built in one Try, so a failure
    ''' building rm also leaves rmdb unset.
    ''' </summary>
    Sub New(Optional ByVal CaptionsName As String = "", Optional ByVal assm As Reflection.Assembly = Nothing)
        Try
            If CaptionsName = "" Then
                rm = New Global.System.Resources.ResourceManager("PMClassLib.Captions", Me.GetType().Assembly)
            Else
                rm = New Global.System.Resources.ResourceManager(CaptionsName, assm)
            End If

            rmdb = New Global.System.Resources.ResourceManager("PMClassLib.DBCaptions", Me.GetType().Assembly)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsCaptions.New", eErrorLevel.High)
        End Try
    End Sub

    Public Sub LoadUserCaptions()
        Try
            If PMdb.cnn Is Nothing Then Exit Sub
            If PMdb.OpenConnection(True) = False Then Exit Sub
            ' Only rows for the current culture and culture-neutral rows are loaded. Sorting LCID
            ' descending places the NULL-LCID rows after the culture-specific ones.
            Dim strSQL As String = "SELECT * FROM PM_UserCaptions WHERE (LCID = " & gCurrentCulture.LCID & " OR LCID IS NULL) AND (RecordStatus < 201) ORDER BY LCID DESC"
            Dim dbCommand As New SqlClient.SqlCommand(strSQL, PMdb.cnn)
            dtUserCaptions = OpenDataTable(dbCommand)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsCaptions.LoadUserCaptions", eErrorLevel.Medium)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first cached override for a CaptionType and resource ID, or an empty string when
    ''' there is none, the cache is empty, or the filter fails. Callers read an empty string as "use
    ''' the resource"; for example, (2, "C_0267") filters CaptionType = 2 AND ResourceID = 'C_0267'.
    ''' </summary>
    Public Function LookupUserCaption(ByVal pType As Integer, ByVal pResName As String) As String
        Dim dRows() As DataRow
        LookupUserCaption = ""
        Try
            If dtUserCaptions IsNot Nothing AndAlso dtUserCaptions.Rows.Count > 0 Then
                dRows = dtUserCaptions.Select("CaptionType = " & pType & " AND ResourceID = '" & pResName & "'")
                If dRows.Length > 0 Then
                    LookupUserCaption = ConvString(dRows(0)("UserCaption"))
                End If
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsCaptions.LookupUserCaption", eErrorLevel.Low)
            LookupUserCaption = ""
        End Try
    End Function

    ''' <summary>
    ''' ControlName is a semicolon path from the form, where each segment is a child of the previous
    ''' one, and Panel1 or Panel2 picks a SplitContainer panel. For example, "split1;Panel2;txtName"
    ''' finds split1, takes its Panel2 at index 1, advances the index to 2, and looks up txtName
    ''' inside Panel2.
    ''' </summary>
    Public Sub LookupFormCaptions(ByVal strModule As String, ByVal frm As Form)
        Dim ctl As Control
        Dim dRow As DataRow
        Dim strControl As String
        Dim strControls() As String
        Dim dRows() As DataRow
        Dim intIndex As Integer

        Try
            dRows = Nothing
            If dtUserCaptions IsNot Nothing AndAlso dtUserCaptions.Rows.Count > 0 Then
                dRows = dtUserCaptions.Select("CaptionType = 3 AND FormName = '" & frm.Name & "' AND ModuleName = '" & strModule & "'")
            End If
            If dRows Is Nothing Then Exit Sub
            If dRows.Length = 0 Then Exit Sub
            For Each dRow In dRows
                ctl = Nothing

                strControl = ConvString(dRow("ControlName"))
                strControls = strControl.Split(";")
                If strControls.Length > 1 Then
                    ctl = frm.Controls(strControls(0))
                    For intIndex = 1 To strControls.Length - 1
                        If TypeOf ctl Is SplitContainer Then
                            Dim c As SplitContainer = ctl
                            If strControls(intIndex) = "Panel1" Then
                                ctl = c.Panel1
                            ElseIf strControls(intIndex) = "Panel2" Then
                                ctl = c.Panel2
                            End If
                            If strControls.Length > intIndex + 1 Then
                                intIndex += 1
                            End If
                        End If
                        ' If a segment is not found, ctl becomes Nothing and the row is skipped.
                        If ctl IsNot Nothing Then ctl = ctl.Controls(strControls(intIndex))

                    Next
                Else
                    ctl = frm.Controls(strControls(0))
                End If

                ' A row either sets the text or, when UserCaption is null, sets visibility and the
                ' enabled state, never both.
                If ctl IsNot Nothing Then
                    If IsNull(dRow("UserCaption")) = False Then
                        ctl.Text = dRow("UserCaption")
                    Else
                        ctl.Visible = dRow("ControlVisible")
                        ctl.Enabled = dRow("ControlEnabled")

                    End If

                End If
            Next
        Catch ex As Exception
            errorLog.WriteToErrLog(ex, "clsResources LookupFormCaptions", eErrorLevel.Low)
        End Try
    End Sub

    Public Function ReadCaption(ByVal ResName As String) As String
        ReadCaption = ""
        Try
            '   fix resource tags for numbers, every number has a tag that is prefixed with C_ and the number has 4 digits (e.g. C_0267)
            If IsNumeric(ResName) = True Then
                ResName = "C_" & Format(CInt(ResName), "0000")
            End If
            ' The resource lookup runs only when no CaptionType 2 override exists. GetString
            ' yields Nothing for an unknown name, which the concatenation turns into an empty
            ' string, so a missing caption is logged and returned as empty.
            ReadCaption = LookupUserCaption(2, ResName)
            If ReadCaption = "" Then
                ReadCaption = "" & rm.GetString(ResName)
                If ReadCaption = "" Then
                    errorLog.WriteToErrLog(Nothing, "clsCaptions ReadCaption", eErrorLevel.Low, ResName & " not found!")
                End If
            End If
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "clsResources ReadCaption", eErrorLevel.Low)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same override-then-resource order, with CaptionType 1 and the database resource set
    ''' and without the numeric renaming. The Finally block returns ResName itself when nothing is
    ''' found or an error occurs, so "CustomerNo" with no caption shows as "CustomerNo".
    ''' </summary>
    Public Function ReadDBCaption(ByVal ResName As String) As String
        ReadDBCaption = ""
        Try
            Dim strCaption As String
            strCaption = LookupUserCaption(1, ResName)
            If strCaption = "" Then
                ReadDBCaption = "" & rmdb.GetString(ResName)
            Else
                ReadDBCaption = strCaption
            End If
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "clsResources ReadDBCaption", eErrorLevel.Low)
        Finally
            If ReadDBCaption = "" Then
                ReadDBCaption = ResName
            End If
        End Try
    End Function

End Class
