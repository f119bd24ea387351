' Acts as the main MDI window. On load it hands its tool strip, status bar and left panel to
' shared globals and applies stored settings. It then shows a login dialog, and cancelling that
' ends the program. After login it fills the status bar. Only with an open connection does it read
' module settings, run two stored procedures and format the farm grid. Menu clicks close all child
' forms and open one form by name; some first pass the connection and user to the data-analysis or
' field-sheet code. A find/filter box over the farm grid either jumps to the next matching row or
' hides rows that don't match, and row changes pass the selected farmer ID to the shared farmer
' object.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports PMClassLib
Imports PMClassLib.SystemFunctions
Imports PMClassLib.SystemGlobals
Imports PMClassLib.UserGlobals
Imports PMClassLib.CustomFunctions
Imports PMClassLib.GridFunctions
Imports PMClassLib.LoginFunctions
Imports FDSClient.AppGlobals


Public Class frmMain

    ' Caption numbers (keys C_0093 to C_0097) of the status bar and exit texts.
    Private Enum eCaptions
        DatabaseConnected = 93
        DatabaseNotConnected = 94
        ComputerName = 95
        Version = 96
        [Exit] = 97
    End Enum

    ''' <summary>
    ''' Assigned from FarmerObj in Load, before the login dialog and grid formatting;
    ''' flexFarms_SelChange calls it, so it is Nothing until that point.
    ''' </summary>
    Dim gFarmer As FarmerMain

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Forms.SetMDIForm(Me)
        Me.WindowState = FormWindowState.Maximized
        Forms.AppToolStrip = tsMain
        Forms.AppStatusBar = sBar
        If mySettings.OptionValue("ShowStatusBar") = vbNullString Then
            mySettings.OptionValue("ShowStatusBar") = True
        End If
        sBar.Visible = mySettings.OptionValue("ShowStatusBar")

        ' The same default is set here for the background image; ResizeBackgroundImage checks it
        ' again because it also runs from the Resize event.
        If mySettings.OptionValue("BackgroundImage") = vbNullString Then
            mySettings.OptionValue("BackgroundImage") = True
        End If
        ResizeBackgroundImage()

        ' Hands the left panel, splitter and grid to shared variables for use outside this form.
        LeftPanel = pnlLeft
        LeftSplitter = splLeft
        LeftGrid = flexFarms
        gFarmer = FarmerObj
        ' Checking this raises radNone_CheckedChanged when the state actually changes; that hides
        ' the find box and Go button and runs FilterData in no-filter mode.
        radNone.Checked = True
        ' The width saved by splLeft_SplitterMoved is restored here; with no stored value the
        ' designer width stays.
        If mySettings.OptionValue("ContainerWidth") <> vbNullString Then
            pnlLeft.Width = mySettings.OptionValue("ContainerWidth")
        End If
        Dim f As New frmLogin
        If f.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            If PMdb.cnn.State = ConnectionState.Open Then
                PMdb.cnn.Close()
            End If
            ' Mono's Application.Exit raises Closing on this form (the exit question); unhooked first.
            RemoveHandler MyBase.Closing, AddressOf frmMain_Closing
            Application.Exit()
            ' Load would go on after Exit, and Mono's Application.Run would then fail on the closed form: Cancel ends the program here.
            End
        End If

        Try
            Me.Text = MyApp & " [" & mySettings.OptionValue("ServerName") & "]"
            If PMdb.cnn.State = ConnectionState.Open Then
                ' Panel 0 shows the connected or not-connected caption, then server and database;
                ' server SRV1 with database Farms gives "<caption> SRV1.Farms".
                sBar.Panels(0).Text = myCaptions.ReadCaption(eCaptions.DatabaseConnected) & " " & PMdb.Server & "." & PMdb.Database
            Else
                sBar.Panels(0).Text = myCaptions.ReadCaption(eCaptions.DatabaseNotConnected) & " " & PMdb.Server & "." & PMdb.Database
            End If

            sBar.Panels(1).Text = myCaptions.ReadCaption(eCaptions.ComputerName) & " " & Environment.MachineName
            Dim ver As Version = My.Application.Info.Version
            sBar.Panels(2).Text = myCaptions.ReadCaption(eCaptions.Version) & " " & ver.Major & "." & ver.Minor & "." & ver.Build & ", rev: " & ver.Revision
            sBar.Panels(3).Text = gCurrentCulture.DisplayName

            ' Without a connection the form stays open with only title and status bar filled: no
            ' modules, procedures or grid formatting, and menu items keep their designer
            ' visibility.
            If PMdb.cnn.State = ConnectionState.Closed Then
                Exit Sub
            End If

            ' Runs first because it sets the title warnings and menu visibility, and it closes its
            ' reader before the commands below use the same connection.
            LoadModules()
            ' The command type stays Text, so the bare procedure name runs as a parameterless
            ' call; the same command object is reused for the second procedure by changing
            ' CommandText.
            Dim cmd As New SqlCommand("APP_NewProducts", PMdb.cnn)
            cmd.ExecuteNonQuery()
            cmd.CommandText = "APP_NewCrops"
            cmd.ExecuteNonQuery()
            FormatGrid(flexFarms, False, False, True)

        Catch ex As SqlException
            ' SQL and other failures are logged the same way and the form stays open; steps after
            ' the failing one are skipped.
            ErrLog.WriteToErrLog(ex, "frmMain Load SqlException", eErrorLevel.High, "", False)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmMain Load", eErrorLevel.High, "", False)
        End Try


    End Sub

    ''' <summary>
    ''' Answering No cancels the close. Yes closes every child form and signs out, and only then
    ''' does Closed run.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If MessageBox.Show(myCaptions.ReadCaption(eCaptions.Exit), MyApp, MessageBoxButtons.YesNo, _
        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
        Else
            Forms.CloseAll()
            ' The session ends only when the user does exit.
            SignOut()
        End If
    End Sub

    ''' <summary>
    ''' Runs only after Closing has let the close go ahead; it releases the connection and settings
    ''' before exiting the application.
    ''' </summary>
    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If PMdb.cnn.State = ConnectionState.Open Then
            PMdb.cnn.Close()
        End If
        mySettings.Close()
        ' Mono's Application.Exit raises Closing on this closed form again (a second exit question); unhooked first.
        RemoveHandler MyBase.Closing, AddressOf frmMain_Closing
        Application.Exit()
    End Sub

    ''' <summary>
    ''' One handler serves every listed menu item and picks the action by comparing sender with each
    ''' item by reference.
    ''' </summary>
    Private Sub MenuAction(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        tsmViewFarmInfo.Click, tsmViewPlans.Click, tsmViewApps.Click, tsmFieldReports.Click, _
        tsmSearch.Click, tsmFormatCWData.Click, tsmSearchFilter.Click, _
        tsmSearchDictionary.Click, tsmAdminUser.Click, tsmAdminDataGroup.Click, _
        tsmAdminFarm.Click, tsmAdminCrop.Click, tsmAdminProduct.Click, _
        tsmAbout.Click, tsmViewHelp.Click, tsmFDSAdmin.Click, tsmFDSSheet.Click, _
        tsmFDSLists.Click, tsmDNSSheet.Click, tsmAdminCaptions.Click, _
        tsmCropWalkerUsers.Click, tsmProCheckData.Click, tsmProCheckAudit.Click, _
        tsmSettings.Click, tsmViewDNS.Click

        Try
            ' Every choice, About and Help included, first closes all open child forms.
            Forms.CloseAll()
            If sender Is tsmViewFarmInfo Then
                ShowContainer(True)
                ' Forms from this project pass "" as the third argument and "DMSClient" as the
                ' fourth; forms from other libraries pass the library name third and "" fourth.
                Forms.Show("frmFarmInfo", True, "", "DMSClient")
            ElseIf sender Is tsmViewPlans Then
                ShowContainer(True)
                Forms.Show("frmViewRecs", True, "", "DMSClient")
            ElseIf sender Is tsmViewApps Then
                ShowContainer(True)
                Forms.Show("frmViewApps", True, "", "DMSClient")
            ElseIf sender Is tsmFieldReports Then
                ShowContainer(True)
                Forms.Show("frmFieldReports", True, "", "DMSClient")
            ElseIf sender Is tsmProCheckAudit Then
                ShowContainer(True)
                Forms.Show("frmProCheckAudit", True, "", "DMSClient")
            Else
                ShowContainer(False)
                If sender Is tsmAdminUser Then
                    Forms.Show("frmUserAdmin", True, "", "DMSClient")
                ElseIf sender Is tsmAdminDataGroup Then
                    Forms.Show("frmDataGroups", True, "", "DMSClient")
                ElseIf sender Is tsmSearchFilter Then
                    Forms.Show("frmFilterData", True, "", "DMSClient")
                ElseIf sender Is tsmAdminProduct Then
                    Forms.Show("frmProductSync", True, "", "DMSClient")
                ElseIf sender Is tsmAdminCrop Then
                    Forms.Show("frmCropSync", True, "", "DMSClient")
                ElseIf sender Is tsmSearch Then
                    ' Copies the current connection and user into the data-analysis globals before
                    ' each of its forms opens, so a changed login is picked up.
                    InitialiseDataAnalyser()
                    Forms.Show("frmSearch", True, "DataAnalyser", "")
                ElseIf sender Is tsmSearchDictionary Then
                    InitialiseDataAnalyser()
                    Forms.Show("frmDictionary", True, "DataAnalyser", "")
                ElseIf sender Is tsmFormatCWData Then
                    Forms.Show("frmFormatCWData", True, "", "DMSClient")
                ElseIf sender Is tsmAdminFarm Then
                    Forms.Show("frmFarmOptions", True, "", "DMSClient")
                ElseIf sender Is tsmSettings Then
                    Forms.Show("frmSettings", True, "PMClassLib", "")
                ElseIf sender Is tsmFDSAdmin Then
                    ' InitialiseFDS is called before each field-sheet form opens, in the same way
                    ' as InitialiseDataAnalyser.
                    InitialiseFDS()
                    Forms.Show("frmFarmAdmin", True, "FDSClient", "")
                ElseIf sender Is tsmFDSSheet Then
                    InitialiseFDS()
                    Forms.Show("frmFDS", True, "FDSClient", "")
                ElseIf sender Is tsmFDSLists Then
                    InitialiseFDS()
                    Forms.Show("frmFDSLists", True, "FDSClient", "")
                ElseIf sender Is tsmDNSSheet Then
                    InitialiseFDS()
                    Forms.Show("frmDNS", True, "FDSClient", "")
                ElseIf sender Is tsmViewDNS Then
                    InitialiseFDS()
                    Forms.Show("frmDNSView", True, "FDSClient", "")
                ElseIf sender Is tsmAdminCaptions Then
                    Forms.Show("frmUserCaptions", True, "PMClassLib", "")
                ElseIf sender Is tsmCropWalkerUsers Then
                    Forms.Show("frmCropWalkerUsers", True, "", "DMSClient")
                ElseIf sender Is tsmProCheckData Then
                    Forms.Show("frmProCheckData", True, "", "DMSClient")
                ElseIf sender Is tsmAbout Then
                    ' About is the only form opened with False as the second argument.
                    Forms.Show("frmAbout", False, "", "DMSClient")
                ElseIf sender Is tsmViewHelp Then
                    ' The file name is appended directly to AppPath, so AppPath must end with a
                    ' path separator.
                    Help.ShowHelp(Me, AppPath & "DMSClientHelp.chm")
                Else
                    MsgBox("Function disabled!", MsgBoxStyle.Critical, MyApp)
                End If
            End If

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmMain MenuAction", eErrorLevel.High, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' The grid fills the panel above the filter group. Go sits 2 px from the group's right edge
    ''' and the find box stretches to 2 px before it; group width 200 and button width 40 give
    ''' btnGo.Left 158, and a box at Left 10 gets width 146.
    ''' </summary>
    Private Sub pnlLeft_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlLeft.Resize
        flexFarms.Top = 0
        flexFarms.Left = 0
        flexFarms.Width = pnlLeft.Width
        flexFarms.Height = grpFilter.Top

        btnGo.Left = grpFilter.Width - btnGo.Width - 2
        txtFind.Width = btnGo.Left - txtFind.Left - 2
    End Sub

    ''' <summary>
    ''' Switching to no filter reruns FilterData with type 0, which makes every row visible again.
    ''' Switching to find or filter only shows the box; nothing is searched until Enter or Go.
    ''' </summary>
    Private Sub radNone_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radNone.CheckedChanged
        If radNone.Checked = True Then
            txtFind.Visible = False
            btnGo.Visible = False
            FilterData()
        Else
            txtFind.Visible = True
            btnGo.Visible = True
        End If
    End Sub

    Private Sub FilterData()
        ' (0 = no filter; 1 = find; 2 = filter)
        Try
            ' Stays 0 when no-filter is selected or the trimmed text is blank, so blank text in
            ' find or filter mode just unhides every row.
            Dim FilterType As Byte = 0
            ' Row 0 is the header row, so data rows start at 1.
            Dim StartRow As Integer = 1
            If Not radNone.Checked Then
                Dim x As String = Trim(txtFind.Text)
                If x <> "" Then
                    If radFilter.Checked Then
                        FilterType = 2
                    Else
                        FilterType = 1
                        ' Find resumes after the current row and wraps to 1 past the end. With 10
                        ' rows (header plus 9) and current row 9, StartRow 10 is not below 10 and
                        ' becomes 1. One pass checks only StartRow to the last row.
                        StartRow = flexFarms.Row + 1
                        If StartRow >= flexFarms.Rows.Count Then StartRow = 1
                    End If
                End If
            End If

            With flexFarms
                If .Rows.Count > 0 Then
                    .Redraw = False
                    .Row = 0
                    .Col = 2
                    ' Only the blank test uses the trimmed text; the search itself keeps leading
                    ' and trailing spaces.
                    Dim FindTxt As String = UCase(txtFind.Text)
                    Dim CurrRow, c As Integer
                    Dim blnCheckRow As Boolean
                    For CurrRow = StartRow To .Rows.Count - 1
                        ' Each scanned row is unhidden first, which undoes an earlier filter; in
                        ' find mode only rows from StartRow up to the match are touched.
                        .Rows(CurrRow).Visible = True
                        blnCheckRow = True
                        ' Column 0 is skipped.
                        For c = 1 To .Cols.Count - 1
                            Select Case FilterType
                                Case 0
                                    Exit For
                                Case 1
                                    Select Case .Cols(c).Name
                                        ' Find tests only these two columns and stops at the first
                                        ' row where either contains the text.
                                        Case "FarmerCode", "FarmerName"
                                            ' Both sides are upper-cased, so the match ignores case.
                                            If InStr(UCase(.GetData(CurrRow, c)), FindTxt) > 0 Then
                                                .Row = CurrRow
                                                ' Leaves both loops with Row on the match; rows
                                                ' after it keep their current visibility.
                                                GoTo RowFound    '## Jump out of both FOR loops
                                            End If
                                    End Select
                                Case 2
                                    Select Case .Cols(c).Name
                                        ' Filter keeps a row when any of these four columns
                                        ' contains the text; "SMI" keeps a row whose FarmerName is
                                        ' "Smith" and hides one where none of the four contain it.
                                        Case "FarmerCode", "FarmerName", "Advisor", "FarmGroup"
                                            'carry on
                                        Case Else
                                            Continue For   '## carry on with next iteration of FOR loop
                                    End Select
                                    If InStr(UCase(.GetData(CurrRow, c)), FindTxt) > 0 Then
                                        blnCheckRow = False
                                        Exit For    '## Jump out of FOR loop
                                    End If
                            End Select
                        Next
                        ' blnCheckRow is still True only when no tested column matched, so the row
                        ' is hidden.
                        If (FilterType = 2) And (blnCheckRow = True) Then
                            .Rows(CurrRow).Visible = False
                        End If
                    Next
RowFound:
                    ' Row is still 0 after a failed find, a filter or no-filter. Filter selects
                    ' the first visible row and leaves 0 if none are visible; the other cases
                    ' select row 1.
                    If .Row = 0 Then
                        If FilterType = 2 Then
                            For CurrRow = 1 To .Rows.Count - 1
                                If .Rows(CurrRow).Visible = True Then
                                    .Row = CurrRow
                                    Exit For
                                End If
                            Next
                        Else
                            .Row = 1
                        End If
                    End If
                    .Redraw = True
                End If
            End With
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmMain FilterData", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Enter runs the same search as Go, so repeated presses step through matches from the current
    ''' row.
    ''' </summary>
    Private Sub txtFind_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFind.KeyUp
        If e.KeyCode = Keys.Enter Then
            FilterData()
        End If
    End Sub

    Private Sub txtFind_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.GotFocus
        txtFind.SelectAll()
    End Sub

    ''' <summary>
    ''' Row 0 or below clears the farmer with ID 0. Otherwise the row's PMFarmerID is passed on only
    ''' when it differs from the current one, so reselecting the same farmer does not change it
    ''' again.
    ''' </summary>
    Private Sub flexFarms_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexFarms.SelChange
        Dim lngFarmerID As Long
        With flexFarms
            If .Row <= 0 Then
                gFarmer.ChangeFarmer(0)
                Exit Sub
            Else
                lngFarmerID = .GetData(.Row, "PMFarmerID")
            End If
            If lngFarmerID <> gFarmer.FarmerID Then
                gFarmer.ChangeFarmer(lngFarmerID)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Unlike the menu item, this neither closes other child forms nor calls ShowContainer.
    ''' </summary>
    Private Sub flexFarms_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexFarms.DoubleClick
        Forms.Show("frmFarmInfo", True, "", "DMSClient")
    End Sub

    ''' <summary>
    ''' Saved on every splitter move and restored on the next load.
    ''' </summary>
    Private Sub splLeft_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splLeft.SplitterMoved
        mySettings.OptionValue("ContainerWidth") = pnlLeft.Width
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeBackgroundImage()
    End Sub

    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        FilterData()
    End Sub

    ''' <summary>
    ''' Stretches picBackground's image to the form width by the height minus the tool strip; a
    ''' 1024x768 form with a 25 px strip gives a 1024x743 bitmap drawn into 1023x742. A False option
    ''' removes the background.
    ''' </summary>
    Private Sub ResizeBackgroundImage()
        Try
            If mySettings.OptionValue("BackgroundImage") = vbNullString Then
                mySettings.OptionValue("BackgroundImage") = True
            End If
            If Not CBool(mySettings.OptionValue("BackgroundImage")) Then
                Me.BackgroundImage = Nothing
            Else
                Dim original As New System.Drawing.Bitmap(picBackground.Image)
                Dim copy As New System.Drawing.Bitmap(Me.Width, Me.Height - tsMain.Height)
                Dim graphic As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(copy)
                graphic.DrawImage(original, 0, 0, copy.Width - 1, copy.Height - 1)
                Me.BackgroundImage = copy
            End If
            picBackground.Invalidate()
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmMain ResizeBackgroundImage", eErrorLevel.Low, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Copies captions, the open connection object, user ID and admin flag into the data-analysis
    ''' globals, so both share one connection.
    ''' </summary>
    Private Sub InitialiseDataAnalyser()
        Try
            DataAnalyser.SystemGlobals.SetDBCaptions(myCaptions.rmdb)
            DataAnalyser.SystemGlobals.cnn = PMdb.cnn
            DataAnalyser.SystemGlobals.gUserID = PMClassLib.UserGlobals.gUserID
            DataAnalyser.SystemGlobals.blnAdmin = PMClassLib.UserGlobals.blnAdmin
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmMain InitialiseDataAnalyser", eErrorLevel.Low, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Only items tagged "Close" are handled here. Me.Close still goes through frmMain_Closing, so
    ''' the exit question is asked.
    ''' </summary>
    Private Sub tsMain_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsMain.ItemClicked
        Try
            Dim strItemName As String = ConvString(e.ClickedItem.Tag)
            Select Case strItemName
                Case "Close"
                    Forms.CloseAll()
                    Me.Close()
            End Select
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmMain tsMain_ItemClicked", eErrorLevel.Low, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds myModules from APP_Settings on each call, then applies each module's effect to the
    ''' title or menu.
    ''' </summary>
    Private Sub LoadModules()
        Dim SQL As String
        Dim rdr As SqlDataReader = Nothing
        Try
            myModules = New clsLoadedModules
            SQL = "SELECT * " & _
                  "FROM APP_Settings"

            Dim cmd As New SqlCommand(SQL, PMdb.cnn)
            rdr = cmd.ExecuteReader
            myModules.FillFromDataReader(rdr)
            Dim module1 As PMModule
            For Each module1 In myModules
                Select Case module1.ModuleID
                    Case eModule.BlackBook
                        ' A module that isn't installed adds the expired note. Otherwise days to
                        ' ExpiryDate are counted, and under 14 adds a countdown; an expiry 10 days
                        ' away gives "Expires in 10 days".
                        If myModules.ModuleInstalled(eModule.BlackBook) = False Then
                            Me.Text = Me.Text & "  ***Product has expired***"
                        Else
                            Dim lngDaystoGo As Integer = DateDiff(DateInterval.Day, Now.Date, module1.ExpiryDate)
                            If lngDaystoGo < 14 Then
                                Me.Text = Me.Text & "  ***Product Expires in " & lngDaystoGo & " days***"
                            End If
                        End If
                    Case eModule.DataManagement
                        ' Menus are chosen by position in the tool strip, index 1 and 2, so
                        ' reordering its items changes which menu each module controls.
                        Forms.AppToolStrip.Items(1).Visible = myModules.ModuleInstalled(eModule.DataManagement)
                    Case eModule.FieldDataSheet
                        Forms.AppToolStrip.Items(2).Visible = myModules.ModuleInstalled(eModule.FieldDataSheet)
                End Select
            Next
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmMain LoadModules", eErrorLevel.Medium, "", False)
        Finally
            ' The reader is closed even after an error, because a SqlConnection allows only one
            ' open reader and Load runs further commands on it.
            If rdr IsNot Nothing Then
                If rdr.IsClosed = False Then rdr.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Each keystroke resets the current row to 1, so the next find starts at row 2 (StartRow = 1 +
    ''' 1).
    ''' </summary>
    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.TextChanged
        If flexFarms.Rows.Count > 1 Then
            flexFarms.Row = 1
        End If
    End Sub
End Class
