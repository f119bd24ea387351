' Starts the client and holds the shared state behind the farm list grid. Main sets up encryption
' and captions, loads settings, reads command-line switches and fills in default connection
' options. It then opens the database and runs the main form only if the connection succeeds.
' LeftPanel, LeftSplitter and LeftGrid must be assigned before ShowContainer or FillLeftGrid runs.
' FillLeftGrid loads the user's farms from a stored procedure and then passes the selected row's
' farmer ID to the shared FarmerObj, which looks up the related IDs and raises FarmerChanged.
Option Strict Off
Option Explicit On

Imports PMClassLib
Imports PMClassLib.SystemFunctions
Imports PMClassLib.SystemGlobals
Imports PMClassLib.UserGlobals
Imports PMClassLib.LocalizationFunctions
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient

Module modGlobals

    Public MyApp As String
    Public SQL As String
    Public gDataGroupID As Long

    'Left Grid
    Public LeftPanel As Panel
    Public LeftSplitter As Splitter
    Public LeftGrid As C1FlexGrid
    Public FarmerObj As New FarmerMain

    Public Sub Main()
        Hourglass(True)
        Try
            enc.HighEncryption = True
            enc.Algorithm = TMGDevelopment.Security.CryptoText.AlgorithmEnum.TripleDES
            ' Captions come first: on the first start the server dialog opens from clsSettings and reads them.
            myCaptions = New clsCaptions("DMSClient.Captions", System.Reflection.Assembly.GetExecutingAssembly())
            'Load the global settings file
            mySettings = New clsSettings
            MyApp = "CropWalker DMS Client"
            ErrLog = New clsErrorLog   'Initialize the error log
            ' On the first run the option is only stored as True, so the log is not cleared on
            ' that start; on later starts it is cleared whenever the stored value converts to
            ' True.
            If mySettings.OptionValue("ClearErrorLogOnStartup") = Nothing Then
                mySettings.OptionValue("ClearErrorLogOnStartup") = True
            ElseIf CBool(mySettings.OptionValue("ClearErrorLogOnStartup")) Then
                ErrLog.Clear()
            End If
        Catch ex As Exception
            ' Any failure in this first block ends Main before the database is opened, and it is
            ' shown in a message box rather than written to the error log.
            MsgBox("Error starting application!" & vbCrLf & ex.Message, MsgBoxStyle.Critical, MyApp)
            Exit Sub
        End Try

        Try
            Dim blnSetup As Boolean = False
            For Each Arg As String In My.Application.CommandLineArgs
                ' Switches are matched case-insensitively, so "/setup" also sets blnSetup, which
                ' is passed to clsDatabase below; any other argument is ignored.
                Select Case UCase(Arg)
                Case "/DEBUG"
                    blnDebug = True
                Case "/SETUP"
                    blnSetup = True
                End Select
            Next

            SetCurrentCulture("")

            MyApp = myCaptions.ReadCaption("1")
            'Some default values that this app needs that aren't in Settings.xml
            If mySettings.OptionValue("ServerName") = Nothing Then mySettings.OptionValue("ServerName") = mySettings.OptionValue("Server")
            If mySettings.OptionValue("DatabaseName") = Nothing Then mySettings.OptionValue("DatabaseName") = mySettings.OptionValue("Database")
            If mySettings.OptionValue("ConnectionTimeout") = Nothing Then mySettings.OptionValue("ConnectionTimeout") = 30

            mySettings.Close()

            'Initialize database object and open database
            Application.EnableVisualStyles()
            PMdb = New clsDatabase(blnSetup)
            PMdb.AppName = "CropWalker DMS Client"
            PMdb.AppVersion = My.Application.Info.Version.ToString
            ' If OpenConnection returns False, Main simply returns and no form is shown.
            If PMdb.OpenConnection(True) Then
                'Get bulk captions and load them into memory
                myCaptions.LoadUserCaptions()
                mySettings = New clsSettings
                Application.DoEvents()
                Application.Run(New frmMain)
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "modGlobals Main", eErrorLevel.Critical, "", False)
        Finally
            ' Because Application.Run blocks, this runs only after the main form closes or an
            ' error is logged.
            Hourglass(False)
        End Try
    End Sub

    ''' <summary>
    ''' GetProcessesByName includes the current process, so with two instances running the array's
    ''' upper bound is 1 and the result is True; otherwise it keeps its default of False.
    ''' </summary>
    Private Function PrevInstance() As Boolean
        If UBound(System.Diagnostics.Process.GetProcessesByName( _
          System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 Then PrevInstance = True
    End Function

    Public Sub ShowContainer(ByVal bShow As Boolean)
        ' Returns at once when the panel already matches the request, and the grid is filled only
        ' when it is shown with no rows.
        If LeftPanel.Visible = bShow Then Exit Sub

        If bShow Then
            LeftSplitter.Visible = True
            LeftPanel.Visible = True
            If LeftGrid.Rows.Count = 0 Then FillLeftGrid()
        Else
            LeftPanel.Visible = False
            LeftSplitter.Visible = False
        End If
    End Sub

    Public Sub FillLeftGrid()
        'Populates LeftGrid with DMSData customer info and sets pointers to the current customer.
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim Customer As FarmerMain = FarmerObj
        Hourglass(True)
        Try
            ' If the command fails, the error is logged and dr stays Nothing, so the grid block
            ' below ends in its own Catch, which restores Redraw.
            cmd = New SqlCommand("QRY_FarmList", PMdb.cnn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@UserID", gUserID)
            dr = cmd.ExecuteReader
        Catch ex As SqlException
            ErrLog.WriteToErrLog(ex, "clsForms FillLeftGrid GetData SqlException", eErrorLevel.Error, "", False)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsForms FillLeftGrid GetData", eErrorLevel.Error, "", False)
        End Try

        Try
            With LeftGrid
                .Redraw = False
                .Rows.Count = 0
                .Cols.Count = 0
                ' Column 0 is the fixed column, and data column X mirrors reader field X-1; for
                ' example, a query with 3 fields gives 4 columns.
                .Cols.Count = dr.FieldCount + 1
                Dim r As Row = .Rows.Add

                'HeaderCaptions
                .Cols(0).Name = "Fixed"
                r("Fixed") = " "
                Dim X As Integer
                For X = 1 To .Cols.Count - 1
                    ' Columns keep the raw field names, while the header row shows localized
                    ' captions, so the query must return a PMFarmerID column for the lookups by
                    ' name to work.
                    .Cols(X).Name = dr.GetName(X - 1)
                    r(X) = myCaptions.ReadDBCaption(dr.GetName(X - 1))
                    .Cols(X).DataType = dr.GetFieldType(X - 1)
                Next

                .Cols("PMFarmerID").Visible = False

                .Rows.Fixed = 1
                .Cols.Fixed = 1

                Do While dr.Read
                    ' The first data row's farm is taken, so .Row = 1 below finds no change
                    ' to load while this reader is still open; ChangeFarmer runs after it is closed.
                    If .Rows.Count = 1 Then Customer.FarmerID = dr("PMFarmerID")
                    r = .Rows.Add
                    For X = 1 To .Cols.Count - 1
                        r(X) = dr(X - 1)
                    Next
                Loop
                .AutoSizeCols()
                If .Rows.Count > 1 Then .Row = 1
                ' Column 1 is switched to String only after all rows are loaded.
                .Cols(1).DataType = GetType(String)
                .Redraw = True
            End With
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsForms FillLeftGrid", eErrorLevel.Error, "", False)
            LeftGrid.Redraw = True
        End Try
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        ' This runs only after the reader is closed, so ChangeFarmer's lookups never share the
        ' connection with an open reader.
        If LeftGrid.Row > 0 Then FarmerObj.ChangeFarmer(LeftGrid.Rows(LeftGrid.Row).Item("PMFarmerID"))
        Hourglass(False)
    End Sub

    Public Class FarmerMain
        Event FarmerChanged()
        Public FarmerID As Long = 0
        Public CWFarmerID As Long = 0
        Public CWUserID As Long = 0
        Public Sub ChangeFarmer(ByVal pFarmerID As Long)
            FarmerID = pFarmerID
            ' A zero or negative ID only resets FarmerID, so the CW IDs keep their earlier values
            ' and no event is raised.
            If pFarmerID > 0 Then
                ' Each value comes from a separate lookup on CW_FarmInfo, using the Long ID
                ' concatenated into the criteria text.
                CWFarmerID = CType(PMdb.DLookup("FarmerID", "CW_FarmInfo", "PMFarmerID=" & pFarmerID), Long)
                CWUserID = CType(PMdb.DLookup("UserID", "CW_FarmInfo", "PMFarmerID=" & pFarmerID), Long)
                RaiseEvent FarmerChanged()
            End If
        End Sub
    End Class

End Module
