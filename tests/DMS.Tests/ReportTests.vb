' Field reports (DMS > Field Reports): clsReports reads the definitions embedded in DMSClient.exe,
' fills them from RPT_ApplicationAnalysis / RPT_FieldHistory and renders them; frmReports previews them.
' The preview needs an installed printer (README: CUPS with a PDF printer).
Imports System.Data.SqlClient
Imports PMClassLib

Public Class ReportTests

    <Theory>
    <InlineData("RPT_ApplicationAnalysis", "rptApplicationAnalysis")>
    <InlineData("RPT_FieldHistory", "rptFieldHistory")>
    Public Sub EachFieldReportRendersFromSampleDataToAPdfWithPages(proc As String, report As String)
        TestDatabase.Open()
        ' User 1 keys both the selection rows and the procedure's parameter.
        gUserID = 1
        ' Deleting first drops any earlier selection for this user, then every field cropping is
        ' selected.
        Dim sel As New SqlCommand("DELETE FROM TEMP_ReportSelection WHERE UserID = @UserID; " &
            "INSERT INTO TEMP_ReportSelection (SelectedID, UserID) SELECT PMFieldCroppingID, @UserID FROM CW_FieldCropping", PMdb.cnn)
        sel.Parameters.AddWithValue("@UserID", gUserID)
        sel.ExecuteNonQuery()
        ' The same command fills the table here and is handed to SaveReportToPDF later.
        Dim cmd As New SqlCommand(proc, PMdb.cnn) With {.CommandType = CommandType.StoredProcedure}
        cmd.Parameters.AddWithValue("@UserID", gUserID)

        ' Every column the definition shows comes back from the procedure.
        Dim dt As DataTable = OpenDataTable(cmd)
        Assert.NotEqual(0, dt.Rows.Count)
        Dim def As New Xml.XmlDocument
        ' The definitions are read from the resource embedded in the DMSClient assembly.
        def.Load(Reflection.Assembly.Load("DMSClient").GetManifestResourceStream("DMSClient.DMSReports.xml"))
        ' The XPath takes only this report's Field elements that carry a Column attribute, so
        ' fields without one are not checked.
        For Each f As Xml.XmlElement In def.SelectNodes("//Report[@Name='" & report & "']/Field[@Column]")
            Assert.Contains(f.GetAttribute("Column"), dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Next

        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), report & ".pdf")
        ' Deleting first means a file left by an earlier run cannot pass the checks.
        IO.File.Delete(file)
        Dim rpts As New clsReports
        rpts.LoadReportFile("DMSClient.exe", "DMSReports.xml")
        rpts.SaveReportToPDF(cmd, report, file)
        ' Reading as ASCII lets PDF markers be matched as text.
        Dim pdf = IO.File.ReadAllText(file, Text.Encoding.ASCII)
        Assert.StartsWith("%PDF", pdf)
        ' The trailing "/" matches a page object but not "/Type/Pages".
        Assert.Matches("/Type/Page/", pdf)
    End Sub

    ''' <summary>frmReports previewing rptFieldHistory over rows of sample history.</summary>
    Private Shared Function Preview(rows As Integer) As frmReports
        Dim dt As New DataTable
        For Each c In {"FarmerName", "FieldName", "Crop", "Variety", "EventDate", "EventType", "Description", "Rate", "Unit", "Area", "OpName"}
            dt.Columns.Add(c)
        Next
        For i = 1 To rows
            ' i \ 10 is integer division, so rows 1–9 get "Field 0" and rows 10–19 get "Field 1",
            ' and 150 rows make 16 field names.
            dt.Rows.Add("Farm", "Field " & (i \ 10), "Wheat", "Skyfall", "", "Agchem", "Product " & i, i, "l/ha", 4, "")
        Next
        Dim def As New Xml.XmlDocument
        def.Load(Reflection.Assembly.Load("DMSClient").GetManifestResourceStream("DMSClient.DMSReports.xml"))
        Dim frm As New frmReports With {.ReportXml = def}
        frm.ViewReport("rptFieldHistory", dt, New clsCustomReportSize)
        Return frm
    End Function

    <Fact>
    Public Sub PreviewPagesTheRowsAndHandsTheDocumentToThePreview()
        TestDatabase.Open()
        Using frm = Preview(150)
            Dim bar = Find(Of ToolStrip)(frm, "toolStripReports")
            ' Mid from the fourth character drops the three characters before the count in the
            ' label's text.
            Dim pages = CInt(Mid(bar.Items("lblPageCount").Text, 4))
            Assert.True(pages > 1, bar.Items("lblPageCount").Text)
            Assert.Equal("Total pages: " & pages, bar.Items("txtPage").ToolTipText)
            Assert.NotNull(Find(Of PrintPreviewControl)(frm, "PrintPreview").Document)
        End Using
    End Sub

    ''' <summary>Runs the action, answering its dialogs, and returns the text of the PDF that the default printer (README: CUPS-PDF, into ~/PDF) wrote.</summary>
    Private Shared Function Printed(action As Action) As String
        ' Files already in ~/PDF are remembered, so only a PDF written by this action counts.
        Dim dir = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF"), was = If(IO.Directory.Exists(dir), IO.Directory.GetFiles(dir), {})
        Answering(action)
        ' Polls up to 100 times at 200 ms, about 20 seconds in all.
        For i = 1 To 100
            Threading.Thread.Sleep(200)
            Dim pdf = If(IO.Directory.Exists(dir), IO.Directory.GetFiles(dir, "*.pdf").Except(was).FirstOrDefault(), Nothing)
            ' Empty output from lpstat -o means no print jobs remain queued, so the PDF is
            ' complete.
            Dim queue = Process.Start(New ProcessStartInfo("lpstat", "-o") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
            If pdf IsNot Nothing AndAlso queue = "" Then
                ' pdftotext writes the text beside the PDF.
                Process.Start("pdftotext", pdf & " " & pdf & ".txt").WaitForExit()
                Return IO.File.ReadAllText(pdf & ".txt")
            End If
        Next
        ' Returning "" on timeout makes the callers' Contains checks fail.
        Return ""
    End Function

    <Fact>
    Public Sub PrintedReportAndGridCarryTheirCellTexts()
        TestDatabase.Open()
        Using frm = Preview(3)
            frm.Show() : Application.DoEvents() ' the preview is drawn before Print is clicked
            Dim text = Printed(Sub() Find(Of ToolStrip)(frm, "toolStripReports").Items("btnReportPrint").PerformClick())
            Assert.Contains("Product 2", text)
            Assert.Contains("Operator", text) ' the heading of the last column, at the right edge
        End Using
        Using host As New Form, flex As New C1.Win.C1FlexGrid.C1FlexGrid
            host.Controls.Add(flex) : host.Show()
            GridFunctions.FormatGrid(flex, False)
            flex.Cols.Count = 7 ' as wide as the page
            ' The second row fills the seventh column, so the last column's text has to reach the
            ' page.
            flex.AddItem("Brook Farm" & vbTab & "12") : flex.AddItem("Hill Top" & vbTab & "7" & vbTab & "" & vbTab & "" & vbTab & "" & vbTab & "" & vbTab & "J. Smith")
            GridFunctions.flex_MouseClick(flex, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
            Dim text = Printed(Sub() GridFunctions.PrintGrid(flex, EventArgs.Empty))
            Assert.Contains("Hill Top", text)
            Assert.Contains("J. Smith", text)
        End Using
    End Sub

    ' APP_Config option 21 (a data sync service sends the mail) decides between queueing and sending now.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub EmailSendsTheReportAsAPdfOrQueuesItForTheSyncService(queued As Boolean)
        TestDatabase.Open()
        gUserID = 1
        ' The queue is emptied so the checks read only this test's row, and option 21 is set to 1
        ' for queued, 0 otherwise.
        Exec("DELETE FROM PM_Notification; UPDATE APP_Config SET OptionValue = '" & If(queued, 1, 0) & "' WHERE OptionID = 21")
        Try
            Dim mail = MailSent(Sub()
                                    Dim s = SystemGlobals.mySettings
                                    s("SmtpServer") = "127.0.0.1" : s("SmtpDefaultCred") = False : s("SMTPAuth") = False
                                    Using frm = Preview(20)
                                        Dim shown = Answering(Sub() Find(Of ToolStrip)(frm, "toolStripReports").Items("btnReportEmail").PerformClick(), "grower@example.com")
                                        ' Both paths end with the message whose caption is
                                        ' MSG_0091.
                                        Assert.Equal(myCaptions.ReadCaption("MSG_0091"), shown.Last())
                                    End Using
                                End Sub)
            If queued Then
                Assert.Equal("grower@example.com", Scalar("SELECT SendTo FROM PM_Notification"))
                Assert.Equal("Field History.pdf", Scalar("SELECT AttachmentTitle FROM PM_Notification"))
                Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(CType(Scalar("SELECT Attachment FROM PM_Notification"), Byte())))
                ' When queued, nothing goes out by SMTP.
                Assert.DoesNotContain("Subject:", mail)
            Else
                Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM PM_Notification")))
                Assert.Contains("Subject: Report attached: Field History.pdf", mail)
                Assert.Contains("To: grower@example.com", mail)
            End If
        Finally
            ' Option 21 goes back to 0 whichever case ran.
            Exec("UPDATE APP_Config SET OptionValue = '0' WHERE OptionID = 21")
        End Try
    End Sub

End Class
