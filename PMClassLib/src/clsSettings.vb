' Keeps application options in AppSettings.xml beside the assembly, loaded into the Options
' DataSet as one table of title, value and user name rows. The constructor creates the file if it
' is missing, loads it, then runs CheckSettings. CheckSettings upgrades older files and, in
' terminal server mode, sets UserName so that later lookups use that Windows user's own rows. The
' default property and Item change only the DataSet in memory; the file is written by SaveNow or
' Close.
Imports System.Data

Public Class clsSettings
    Public Options As New DataSet
    Public XmlFile As String
    Public TerminalServerMode As Boolean = False
    ''' <summary>
    ''' Nothing selects rows with a null UserName; otherwise only rows for this exact name are used.
    ''' </summary>
    Public UserName As String
    Private rowOption As DataRow
    Private iRow As Integer

#Region " Class Events "
    ''' <summary>
    ''' errorLog is created first so that the later steps can log. blnNewSettings is True only while
    ''' a new file is being created and checked.
    ''' </summary>
    Sub New()
        Try
            errorLog = New clsErrorLog
            AppPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            If Not AppPath.EndsWith("\") Then AppPath += "\"
            XmlFile = AppPath & "AppSettings.xml"

            If Not System.IO.File.Exists(XmlFile) Then
                blnNewSettings = True
                CreateSettings() ' If AppSetting.xml file does not exist, then create it
            End If
            ' This must precede CheckSettings, which reads the table that the load fills.
            RefreshOptions()
            CheckSettings() ' Load and check settings
            blnNewSettings = False
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "AppSettings New", eErrorLevel.Medium)
        End Try
    End Sub

    ''' <summary>
    ''' The empty table is written with its schema, so a later ReadXml still knows all three columns
    ''' before any option rows exist. Outside a service, frmServer is then shown modally with a new
    ''' clsDatabase.
    ''' </summary>
    Sub CreateSettings()
        Try
            Dim dsOptions As New DataSet("AppSettings")
            Dim dtOptions As New DataTable("Options")
            dtOptions.Columns.Add("OptionTitle", GetType(System.String))
            dtOptions.Columns.Add("OptionValue", GetType(System.String))
            dtOptions.Columns.Add("UserName", GetType(System.String))
            dsOptions.Tables.Add(dtOptions)
            dsOptions.WriteXml(XmlFile, XmlWriteMode.WriteSchema)
            If Not IsService Then
                Dim frm As New frmServer
                Dim db As New clsDatabase(False)
                frm.myDb = db
                frm.ShowDialog()
            End If
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "AppSettings CreateSettings", eErrorLevel.High)
        End Try
    End Sub

    Private Sub CheckSettings()
        Try
            Dim blnUserNameField As Boolean = False
            Dim intIndex As Integer
            Dim col As DataColumn
            Dim tblOptions As DataTable = Options.Tables("Options")

            ' Files written without the UserName column get it added and saved at once, since both
            ' branches of the default property filter on it.
            For intIndex = 0 To tblOptions.Columns.Count - 1
                If tblOptions.Columns(intIndex).ColumnName = "UserName" Then
                    blnUserNameField = True
                    Exit For
                End If
            Next
            If Not blnUserNameField Then
                col = New DataColumn("UserName")
                tblOptions.Columns.Add(col)
                SaveNow()
            End If
            ' UserName is still Nothing here, so ApplicationName and TSMode come from the shared
            ' rows. Services stop after this line, keeping TerminalServerMode False.
            MyApp = Me("ApplicationName")
            If IsService Then Exit Sub
            ' A missing or empty TSMode is stored as False and saved, since VB treats Nothing and
            ' an empty string as equal here. The stored text is converted to Boolean on the next
            ' line.
            If Me("TSMode") = Nothing Then Me("TSMode") = False : SaveNow()
            TerminalServerMode = Me("TSMode")
            If TerminalServerMode Then
                My.User.InitializeWithWindowsUser()
                UserName = My.User.Name
                ' With UserName now set, this default is written to the user's own rows and stays
                ' unsaved until SaveNow.
                If Me("BackgroundImage") = Nothing Then Me("BackgroundImage") = False
            Else
                UserName = Nothing
            End If
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "clsGridSettings CheckSettings", eErrorLevel.High)
        End Try
    End Sub

    Public Sub RefreshOptions()
        Try
            ' Clear removes rows but keeps the tables, so rereading the file does not duplicate
            ' rows; unsaved changes are lost.
            Options.Clear()
            Options.ReadXml(XmlFile)
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "clsSettings.RefreshOptions", eErrorLevel.Low)
        End Try
    End Sub

    Public Sub Close()
        Try
            SaveNow()
            Me.Finalize()
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "clsSettings.Close", eErrorLevel.Low)
        End Try
    End Sub

    Public Sub Backup()
        Try
            Dim strBackup As String
            ' The text after the last dot is replaced, so AppSettings.xml becomes AppSettings.bak.
            ' The old backup is deleted first because File.Copy is called without overwrite.
            strBackup = Mid(XmlFile, 1, InStrRev(XmlFile, ".")) & "bak"
            If System.IO.File.Exists(XmlFile) Then
                If System.IO.File.Exists(strBackup) Then System.IO.File.Delete(strBackup)
                System.IO.File.Copy(XmlFile, strBackup)
            End If
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "clsSettings.Backup", eErrorLevel.Low)
        End Try
    End Sub

    Sub SaveNow()
        Try
            If Options.Tables.Count > 0 Then
                Options.WriteXml(XmlFile, XmlWriteMode.WriteSchema)
            End If
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "clsSettings.SaveNow", eErrorLevel.Low)
        End Try
    End Sub
#End Region

#Region " Options Methods and Properties "
    ''' <summary>
    ''' Matches the title together with either a null UserName or the current one, with no fallback
    ''' from a user's rows to the shared rows. Apostrophes are doubled for the Select syntax, so
    ''' "User's" becomes 'User''s'. The getter returns Nothing when no row matches or the lookup
    ''' fails.
    ''' </summary>
    Default Public Property [OptionValue](ByVal pOptionTitle As String) As String
        Get
            Dim aOptions() As DataRow
            Dim tblOptions As DataTable
            Try
                tblOptions = Options.Tables("Options")
                If UserName = Nothing Then
                    aOptions = tblOptions.Select("OptionTitle='" & Replace(pOptionTitle, "'", "''") & "' AND UserName IS NULL")
                Else
                    aOptions = tblOptions.Select("OptionTitle='" & Replace(pOptionTitle, "'", "''") & "' AND UserName = '" & Replace(UserName, "'", "''") & "'")
                End If

                If aOptions.Length > 0 Then
                    rowOption = aOptions(0)
                    ' A null OptionValue comes back as an empty string, because DBNull converts to
                    ' an empty string.
                    Return rowOption("OptionValue").ToString
                Else
                    Return Nothing
                End If
            Catch Ex As Exception
                ErrLog.WriteToErrLog(Ex, "clsSettings.OptionValue Get", eErrorLevel.Medium)
                Return Nothing
            End Try
        End Get
        Set(ByVal Value As String)
            Dim aOptions() As DataRow
            Dim tblOptions As DataTable
            Try
                tblOptions = Options.Tables("Options")
                If UserName = Nothing Then
                    aOptions = tblOptions.Select("OptionTitle='" & Replace(pOptionTitle, "'", "''") & "' AND UserName IS NULL")
                Else
                    aOptions = tblOptions.Select("OptionTitle='" & Replace(pOptionTitle, "'", "''") & "' AND UserName = '" & Replace(UserName, "'", "''") & "'")
                End If

                ' An existing row is updated in place. Otherwise a new row is added for the
                ' current user, or with a null UserName so that the IS NULL filter finds it again.
                If aOptions.Length > 0 Then
                    rowOption = aOptions(0)
                    rowOption("OptionValue") = Value
                    rowOption.AcceptChanges()
                Else
                    rowOption = tblOptions.NewRow
                    rowOption("OptionTitle") = pOptionTitle
                    rowOption("OptionValue") = Value
                    If UserName = Nothing Then
                        rowOption("UserName") = DBNull.Value
                    Else
                        rowOption("UserName") = UserName
                    End If
                    tblOptions.Rows.Add(rowOption)
                End If
            Catch Ex As Exception
                errorLog.WriteToErrLog(Ex, "clsSettings.OptionValue Set", eErrorLevel.Medium)
            End Try
        End Set
    End Property

    ''' <summary>The same option as OptionValue.</summary>
    Public Property Item(ByVal pOptionTitle As String) As String
        Get
            Return OptionValue(pOptionTitle)
        End Get
        Set(ByVal Value As String)
            OptionValue(pOptionTitle) = Value
        End Set
    End Property

    ''' <summary>
    ''' Sorting by UserName places equal names side by side, so comparing each with the last name
    ''' kept adds it only once. For example, rows for u2, u1, u2 give {"u1", "u2"}, and no per-user
    ''' rows give one empty string.
    ''' </summary>
    Public Function UserNameList() As String()
        Try
            Dim aOptions() As DataRow
            Dim oRow As DataRow
            Dim tblOptions As DataTable
            Dim strNames As String
            Dim strLastName As String
            tblOptions = Options.Tables("Options")
            aOptions = tblOptions.Select("UserName IS NOT NULL", "UserName")
            strNames = ""
            strLastName = ""
            For Each oRow In aOptions
                If oRow("UserName") <> strLastName Then
                    If strNames = "" Then
                        strNames = oRow("UserName")
                    Else
                        strNames += ";" + oRow("UserName")
                    End If
                    strLastName = oRow("UserName")
                End If
            Next
            Return strNames.Split(";")
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "clsSettings.UserNameList", eErrorLevel.Low)
            Return Nothing
        End Try
    End Function

#End Region

End Class
