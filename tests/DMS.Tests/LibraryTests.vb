' PMClassLib calls that no DMS screen reaches, through the library's own code on the database stand-in: its login dialog and
' sessions, screen and table permissions, data sync, the notification queue, APP_Config, recent items and e-mail.
' Sample users: admin/admin (UserID 1), user/user (UserID 3, in group 2 "Field staff"), former (left the company).
Imports PMClassLib
Imports TMGDevelopment.Security.CryptoText

''' <summary>
''' xUnit makes a new instance for each test, so the constructor and Dispose run around every test,
''' resetting the shared encoder, the open forms and the signed-in user globals that the tests
''' change in place.
''' </summary>
Public Class LibraryTests
    Implements IDisposable

    Public Sub New()
        ' Dispose is called here as well, so each test starts as the administrator even if an
        ' earlier run left other values.
        TestDatabase.Open()
        Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        enc.Algorithm = AlgorithmEnum.TripleDES ' frmLogin switches the shared encoder to Rijndael
        SystemGlobals.Forms.CloseAll()
        ' Back to UserID 1 at level 1 as administrator, which the permission and mail tests start
        ' from unless they set their own values.
        UserGlobals.gUserID = 1 : UserGlobals.gUserGroupID = 0 : UserGlobals.gUserLevel = 1 : UserGlobals.blnAdmin = True
    End Sub

    ' --- L1 login and sessions ---------------------------------------------------------------------------------------

    ' Runs a call while a timer deals with the modal windows it opens: the first time each is handed to handle, later
    ' ticks close whatever is still open, so no dialog is left open when a step fails.
    Private Shared Function WithDialogs(Of T)(handle As Action(Of Form), [call] As Func(Of T)) As T
        ' The ticks counter only advances on ticks that find at least one modal form, so empty
        ' ticks before the first dialog appears don't use up the first turn.
        Dim ticks = 0, tm As New Timer With {.Interval = 300}
        AddHandler tm.Tick, Sub()
                                ' Only modal forms are taken, so the non-modal forms that a call
                                ' shows are left open.
                                Dim open = Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToArray()
                                If open.Length > 0 Then ticks += 1
                                For Each f In open
                                    ' BeginInvoke posts the handler to the dialog's own message
                                    ' loop instead of running it inside the tick. Every modal form
                                    ' seen on the first such tick goes to handle, while a dialog
                                    ' that first appears on a later tick is closed unhandled.
                                    If ticks = 1 Then f.BeginInvoke(handle, f) Else f.Close()
                                Next
                            End Sub
        tm.Start()
        Try
            ' The call runs on this thread, and a modal dialog's loop still dispatches the timer's
            ' ticks, which is what lets the handler reach it.
            Return [call]()
        Finally
            ' Disposing stops the timer, so it cannot close windows that later tests open.
            tm.Dispose()
        End Try
    End Function

    <Fact>
    Public Sub PMLoginSignsTheChosenUserInWithGroupLevelCultureAndASession()
        ' Filled inside the dialog handler, so the user list can still be checked after the login
        ' dialog has gone.
        Dim users As String() = Nothing
        Exec("UPDATE PM_Users SET PMLocaleID = 3 WHERE UserID = 2") ' de-DE for the group: level and culture come from it
        Try
            ' The handler picks "user" in the combo, types its password and clicks login;
            ' PMLogin's Boolean result is what is asserted.
            Assert.True(WithDialogs(Sub(f)
                                        Dim cbo = Find(Of RentaRio.FlatComboBox)(f, "cboUser")
                                        users = cbo.Items.Cast(Of RentaRio.FlatComboBoxItem)().Select(Function(i) i.Text).ToArray()
                                        cbo.SelectedItem = cbo.Items.Cast(Of RentaRio.FlatComboBoxItem)().Single(Function(i) i.Text = "user")
                                        Find(Of TextBox)(f, "txtPassword").Text = "user"
                                        Find(Of Button)(f, "btnLogin").PerformClick()
                                    End Sub, AddressOf LoginFunctions.PMLogin))
            Assert.DoesNotContain("former", users) ' left the company
            Assert.Equal({3, 2, 2}, {UserGlobals.gUserID, UserGlobals.gUserGroupID, UserGlobals.gUserLevel})
            Assert.False(UserGlobals.blnAdmin)
            Assert.Equal("de-DE", SystemGlobals.gCurrentCulture.Name)
            Assert.True(LoginFunctions.SessionActive())
        Finally
            ' This cleanup runs even when an assertion fails, so the session, the group's locale
            ' and the culture don't carry over into other tests.
            LoginFunctions.SignOut()
            Exec("UPDATE PM_Users SET PMLocaleID = NULL WHERE UserID = 2")
            LocalizationFunctions.SetCurrentCulture("")
        End Try
    End Sub

    <Fact>
    Public Sub ASecondSignInOfTheSameUserEndsTheFirstSessionAndCountsOnce()
        Assert.True(LoginFunctions.SignIn(3))
        ' The active-user count is taken with the first session open, as the baseline for the
        ' later checks.
        Dim first = SystemGlobals.SessionID, count = LoginFunctions.GetActiveUserCount()
        Assert.True(LoginFunctions.SessionActive())
        Assert.True(LoginFunctions.SignIn(3))
        Dim second = SystemGlobals.SessionID
        Assert.NotEqual(first, second)
        Assert.Equal(count, LoginFunctions.GetActiveUserCount())
        ' SessionActive reads SystemGlobals.SessionID, so pointing it back at the first session
        ' shows that the second sign-in ended it.
        SystemGlobals.SessionID = first
        Assert.False(LoginFunctions.SessionActive())
        SystemGlobals.SessionID = second
        Assert.True(LoginFunctions.SignOut())
        Assert.False(LoginFunctions.SessionActive())
        ' SignOut ends the current session, so the count falls by one from the value taken after
        ' the first sign-in.
        Assert.Equal(count - 1, LoginFunctions.GetActiveUserCount())
    End Sub

    <Fact>
    Public Sub SigningInWhileAnotherWorkstationHasASessionAsksBeforeEndingIt()
        ' This is an open session row for user 3 under this application's name, on a different
        ' workstation, which SignIn has to notice.
        Exec("INSERT INTO PM_UserLog (UserID, Workstation, WindowsUser, AppName, LoggedIn, Active) VALUES (3, 'OTHER-PC', 'sam', '" & PMdb.AppName & "', NOW(), 1)")
        ' Read straight after the insert, so the largest ID is taken as that row's.
        Dim other = CInt(Scalar("SELECT MAX(UserLogID) FROM PM_UserLog"))
        Try
            ' Answering No makes SignIn return False.
            Assert.False(SignInAnswering("No"))
            Assert.Equal(other, CInt(Scalar("SELECT MAX(UserLogID) FROM PM_UserLog WHERE Active = 1"))) ' declined: left as it was
            Assert.True(SignInAnswering("Yes"))
            ' Yes sets the other row's Active to 0 and Terminate to 1. Adding 0 turns the flags
            ' into numbers, so CONCAT gives "0 1".
            Assert.Equal("0 1", Scalar("SELECT CONCAT(Active + 0, ' ', Terminate + 0) FROM PM_UserLog WHERE UserLogID = " & other))
            Assert.True(LoginFunctions.SessionActive())
        Finally
            LoginFunctions.SignOut()
            ' This also covers the path where the No answer left the row active.
            Exec("UPDATE PM_UserLog SET Active = 0 WHERE UserLogID = " & other)
        End Try
    End Sub

    ' Signs user 3 in, answering the question about the other workstation's session with the given button.
    Private Shared Function SignInAnswering(answer As String) As Boolean
        ' Buttons are matched on their text with "&" removed, since an access-key mark would
        ' otherwise stop "Yes" or "No" from matching.
        Return WithDialogs(Sub(box) box.Controls.OfType(Of Button)().First(Function(x) x.Text.Replace("&", "") = answer).PerformClick(),
                           Function() LoginFunctions.SignIn(3))
    End Function

    ' --- L2 permissions ----------------------------------------------------------------------------------------------

    <Fact>
    Public Sub ScreenRightsComeFromTheGroupsAllowedRowsForThatScreen()
        ' The test acts as user 3 in group 2 at level 2, not at administrator level 1.
        UserGlobals.gUserID = 3 : UserGlobals.gUserGroupID = 2 : UserGlobals.gUserLevel = 2
        ' HasPermission answers from the set loaded here for one application and screen.
        UserGlobals.LoadFormPermissions(eApplication.PMClient, 1)
        Assert.True(UserGlobals.HasPermission(ePermissionType.ClientScreenAdd, False))
        Assert.False(UserGlobals.HasPermission(ePermissionType.ClientScreenEdit, False))
        UserGlobals.LoadFormPermissions(eApplication.PMKiosk, 1)
        Assert.True(UserGlobals.HasPermission(ePermissionType.KioskScreenAdd, False))
    End Sub

    <Fact>
    Public Sub RightsOfAnotherScreenOrARevokedRowAreDeniedAndAdministratorsHaveAll()
        UserGlobals.gUserID = 3 : UserGlobals.gUserGroupID = 2 : UserGlobals.gUserLevel = 2
        ' This is a deny row (PermissionAllow 0) for group entry 2, title 2 and type 12, which
        ' later shows as ClientScreenEdit revoked on screen 2.
        Exec("INSERT INTO PM_UserPermissions (UserID, PermissionTitle, PermissionType, PermissionAllow) VALUES (2, 2, 12, 0)")
        Try
            UserGlobals.LoadFormPermissions(eApplication.PMClient, 1)
            ' Add is denied right after screen 1 allowed it, so each load replaces the set loaded
            ' before it.
            UserGlobals.LoadFormPermissions(eApplication.PMClient, 3) ' no rows for screen 3
            Assert.False(UserGlobals.HasPermission(ePermissionType.ClientScreenAdd, False))
            UserGlobals.LoadFormPermissions(eApplication.PMClient, 2)
            Assert.True(UserGlobals.HasPermission(ePermissionType.ClientScreenAdd, False))
            Assert.False(UserGlobals.HasPermission(ePermissionType.ClientScreenEdit, False)) ' revoked
            ' Level 1 gets every right, even on screen 3, which has no rows.
            UserGlobals.gUserLevel = 1
            UserGlobals.LoadFormPermissions(eApplication.PMClient, 3)
            Assert.True(UserGlobals.HasPermission(ePermissionType.ClientScreenDelete, False))
        Finally
            Exec("DELETE FROM PM_UserPermissions WHERE UserID = 2 AND PermissionTitle = 2 AND PermissionType = 12")
        End Try
    End Sub

    <Fact>
    Public Sub TableRightsFollowTheDataSyncControlRow()
        ' CW_FarmInfo is readable only, while CW_RecAps is readable, addable and editable,
        ' following each table's sync control row.
        Dim downOnly As New clsTablePermission(PMdb.cnn, "CW_FarmInfo"), both As New clsTablePermission(PMdb.cnn, "CW_RecAps")
        ' A table with no control row gets all three rights.
        Dim unlisted As New clsTablePermission(PMdb.cnn, "PM_Notification")
        Assert.Equal({True, False, False}, {downOnly.AllowRead, downOnly.AllowAdd, downOnly.AllowEdit})
        Assert.Equal({True, True, True}, {both.AllowRead, both.AllowAdd, both.AllowEdit})
        Assert.Equal({True, True, True}, {unlisted.AllowRead, unlisted.AllowAdd, unlisted.AllowEdit})
    End Sub

    ' --- L3 data sync (the table version is tested in DatabaseTests) ------------------------------------------------

    <Fact>
    Public Sub TableDataIsTaggedWithTheMachineAndItsColumnsMakeANewTable()
        Try
            ' Every row read is tagged with this machine ID in a MachineID column.
            SystemGlobals.gMachineID = "PC-01"
            ' A day count of 0 returns every row, as the comparison with COUNT(*) shows.
            Dim all = DataSyncFunctions.GetTableData(PMdb.cnn, "CW_Field", 0)
            Assert.Equal(CInt(Scalar("SELECT COUNT(*) FROM CW_Field")), all.Rows.Count)
            Assert.All(all.Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal("PC-01", r("MachineID")))
            ' Seven days keeps only the rows whose Updated falls within the last seven days.
            Dim recent = DataSyncFunctions.GetTableData(PMdb.cnn, "CW_FarmInfo", 7)
            Assert.Equal(CInt(Scalar("SELECT COUNT(*) FROM CW_FarmInfo WHERE Updated >= NOW() - INTERVAL 7 DAY")), recent.Rows.Count)

            Assert.True(DataSyncFunctions.CreateSQLTempTableFromDataTable(PMdb.cnn, all, "TEMP_LibrarySync"))
            Assert.True(DataSyncFunctions.CreateSQLTempTableFromDataTable(PMdb.cnn, all, "TEMP_LibrarySync")) ' dropped and made again
            ' The table made from all keeps all's columns, MachineID included, and holds no rows,
            ' as the checks below show.
            SystemGlobals.gMachineID = Nothing
            Dim made = DataSyncFunctions.GetTableData(PMdb.cnn, "TEMP_LibrarySync", 0)
            Assert.Equal(all.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName), made.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
            Assert.Equal(0, made.Rows.Count)
        Finally
            SystemGlobals.gMachineID = Nothing
            Exec("DROP TABLE IF EXISTS TEMP_LibrarySync")
        End Try
    End Sub

    ' --- L4 notifications, configuration, recent items, e-mail ------------------------------------------------------

    <Fact>
    Public Sub ANotificationIsQueuedWithItsAttachment()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "LibraryTests report.pdf")
        ' The byte 250 checks that a value above 127 comes back unchanged from the blob column.
        IO.File.WriteAllBytes(file, {1, 2, 3, 250})
        Assert.True(SystemFunctions.AddNotification("admin@example.com", "user@example.com", "Field report", "See attached", file))
        Dim id = CInt(Scalar("SELECT MAX(NotificationID) FROM PM_Notification"))
        ' AttachmentTitle holds the file's name without its directory.
        Assert.Equal("Field report|LibraryTests report.pdf", Scalar("SELECT CONCAT(Subject, '|', AttachmentTitle) FROM PM_Notification WHERE NotificationID = " & id))
        Assert.Equal(New Byte() {1, 2, 3, 250}, CType(Scalar("SELECT Attachment FROM PM_Notification WHERE NotificationID = " & id), Byte()))
        Exec("DELETE FROM PM_Notification WHERE NotificationID = " & id)
    End Sub

    <Fact>
    Public Sub ConfigurationOptionsComeFromAppConfigAndAMissingOneIsZero()
        Dim cfg As New clsConfig
        ' A stored option comes back as its text, so the first check compares with "0", while
        ' LabelPerCrate comes back as the number 0.
        Assert.Equal("0", cfg.GetSetting(clsConfig.eOptionID.HasDataSyncService))
        Assert.Equal(0, cfg.GetSetting(clsConfig.eOptionID.LabelPerCrate))
    End Sub

    <Fact>
    Public Sub GridFormatsKeepTwoHourDigitsAndTheFormatPlaceholdersAndSqlNumbersKeepTheirDigits()
        Dim saved = SystemGlobals.gCurrentCulture
        Try
            ' The culture is cloned because a culture from GetCultureInfo is read-only, and
            ' setting its pattern would throw.
            SystemGlobals.gCurrentCulture = CType(Globalization.CultureInfo.GetCultureInfo("de-DE").Clone(), Globalization.CultureInfo)
            SystemGlobals.gCurrentCulture.DateTimeFormat.ShortTimePattern = "hh:mm tt"
            ' Even with the 12-hour pattern "hh:mm tt", the format comes out as 24-hour "HH:mm "
            ' with the mask "##:## ", and two decimals give "#,##0.00".
            Assert.Equal({"##:## ", "HH:mm ", "#,##0.00"}, {LocalizationFunctions.TimeMask(), LocalizationFunctions.TimeFormat(), LocalizationFunctions.NumberFormat(2)})
        Finally
            SystemGlobals.gCurrentCulture = saved
        End Try
        Dim cols As New clsColumnList("PM_ErrorLog")
        cols.AddFieldValue("LoggedUserID", 123456789)
        ' The number is written as plain digits, without German grouping such as 123.456.789.
        Assert.Equal("INSERT INTO PM_ErrorLog (LoggedUserID) VALUES (123456789)", cols.BuildInsertCommand())
    End Sub

    <Fact>
    Public Sub RecentItemsKeepOneRowPerFormNewestFirstAndReopenIt()
        Dim items = SystemGlobals.Forms.RecentItems
        items.AddForm("frmFilterGrid", False, "Filter", "PMClassLib")
        items.AddForm("frmSettings", True, "Settings", "PMClassLib")
        items.AddForm("frmSettings", True, "", "PMClassLib") ' again: one row, title kept
        Dim rows = New clsRecentItems().DataRowRecentItems() ' read back from RecentItems.xml
        ' Newest first, so row 0 is frmSettings, keeping the title "Settings" from its first add.
        Assert.Equal({"frmSettings", "Settings"}, {rows(0)("FormName"), rows(0)("FormTitle")})
        Assert.Single(rows.Where(Function(r) CStr(r("FormName")) = "frmSettings"))
        ' OpenItem looks the row up by RecentID, and Dispose's CloseAll closes the opened form
        ' afterwards.
        items.OpenItem(CInt(rows(0)("RecentID")))
        Assert.NotNull(Application.OpenForms("frmSettings"))
    End Sub

    <Fact>
    Public Sub AMailGoesFromTheUsersNameAndAddressWithItsAttachment()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "LibraryTests.csv")
        IO.File.WriteAllText(file, "Field,Area")
        Dim text = MailSent(Sub()
                                Dim s = SystemGlobals.mySettings
                                s("SmtpServer") = "127.0.0.1" : s("SmtpDefaultCred") = False : s("SMTPAuth") = False
                                Dim mail As New clsEmailMessage With {.SendTo = "user@example.com", .Subject = "Field list", .MessageText = "Attached"}
                                ' From is filled for the current user, UserID 1 after Dispose, as
                                ' "Name <address>".
                                mail.LookupUserDetails()
                                Assert.Equal("Administrator <admin@example.com>", mail.From)
                                mail.Attachments.Add(file)
                                Assert.True(mail.SendEmail())
                            End Sub)
        Assert.Contains("Subject: Field list", text)
        Assert.Contains("LibraryTests.csv", text)
    End Sub

End Class
