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
        gUserID = 1
        Dim sel As New SqlCommand("DELETE FROM TEMP_ReportSelection WHERE UserID = @UserID; " &
            "INSERT INTO TEMP_ReportSelection (SelectedID, UserID) SELECT PMFieldCroppingID, @UserID FROM CW_FieldCropping", PMdb.cnn)
        sel.Parameters.AddWithValue("@UserID", gUserID)
        sel.ExecuteNonQuery()
        Dim cmd As New SqlCommand(proc, PMdb.cnn) With {.CommandType = CommandType.StoredProcedure}
        cmd.Parameters.AddWithValue("@UserID", gUserID)

        ' Every column the definition shows comes back from the procedure.
        Dim dt As DataTable = OpenDataTable(cmd)
        Assert.NotEqual(0, dt.Rows.Count)
        Dim def As New Xml.XmlDocument
        def.Load(Reflection.Assembly.Load("DMSClient").GetManifestResourceStream("DMSClient.DMSReports.xml"))
        For Each f As Xml.XmlElement In def.SelectNodes("//Report[@Name='" & report & "']/Field[@Column]")
            Assert.Contains(f.GetAttribute("Column"), dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Next

        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), report & ".pdf")
        IO.File.Delete(file)
        Dim rpts As New clsReports
        rpts.LoadReportFile("DMSClient.exe", "DMSReports.xml")
        rpts.SaveReportToPDF(cmd, report, file)
        Dim pdf = IO.File.ReadAllText(file, Text.Encoding.ASCII)
        Assert.StartsWith("%PDF", pdf)
        Assert.Matches("/Type/Page/", pdf)
    End Sub

    <Fact>
    Public Sub PreviewPagesTheRowsAndHandsTheDocumentToThePreview()
        TestDatabase.Open()
        Dim dt As New DataTable
        For Each c In {"FarmerName", "FieldName", "Crop", "Variety", "EventDate", "EventType", "Description", "Rate", "Unit", "Area", "OpName"}
            dt.Columns.Add(c)
        Next
        For i = 1 To 150
            dt.Rows.Add("Farm", "Field " & (i \ 10), "Wheat", "Skyfall", "", "Agchem", "Product " & i, i, "l/ha", 4, "")
        Next
        Dim def As New Xml.XmlDocument
        def.Load(Reflection.Assembly.Load("DMSClient").GetManifestResourceStream("DMSClient.DMSReports.xml"))
        Using frm As New frmReports
            frm.ReportXml = def
            frm.ViewReport("rptFieldHistory", dt, New clsCustomReportSize)
            Dim bar = CType(frm.Controls.Find("toolStripReports", True)(0), ToolStrip)
            Dim pages = CInt(Mid(bar.Items("lblPageCount").Text, 4))
            Assert.True(pages > 1, bar.Items("lblPageCount").Text)
            Assert.Equal("Total pages: " & pages, bar.Items("txtPage").ToolTipText)
            Assert.NotNull(CType(frm.Controls.Find("PrintPreview", True)(0), PrintPreviewControl).Document)
        End Using
    End Sub

End Class
