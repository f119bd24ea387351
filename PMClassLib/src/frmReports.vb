Imports C1.C1Report

Public Class frmReports

    'Provides a Form control for displaying Reports and printing label stock

    Enum eZoomLevel
        ''' <summary>
        ''' Values from 25 to 400 are zoom percentages, while 1, 2 and -1 are layout modes. Each
        ''' menu item's Tag string in the designer must equal one of these values.
        ''' </summary>
        zm400 = 400
        zm300 = 300
        zm200 = 200
        zm150 = 150
        zm100 = 100
        zm75 = 75
        zm50 = 50
        zm25 = 25
        zmPage = 1
        zmTwoPages = 2
        zmThumbnails = -1
    End Enum

    Public frmHide As Form
    Public sMailTo As String
    Public sMailCC As String
    Public sMailBCC As String
    Public sSubject As String
    Public sReportName As String
    Public ReportXml As System.Xml.XmlDocument
    Dim myConfig As New clsConfig


#Region "ZoomButtons"

    Private Sub Zoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom_400.Click, Zoom_300.Click, Zoom_200.Click, Zoom_150.Click, Zoom_100.Click, Zoom_75.Click, Zoom_50.Click, Zoom_FullPage.Click, Zoom_TwoPages.Click, Zoom_Thumbnails.Click

        Dim o As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' The Tag string is converted to the enum by its number, so "150" becomes zm150. The same
        ' string is saved as the preference and read back in ViewReport.
        Dim ZoomLevel As eZoomLevel = CType(o.Tag, eZoomLevel)

        'Set global preference
        mySettings("PreviewZoom") = CStr(o.Tag)
        'Zoom perview image to required level
        ZoomTo(ZoomLevel)
    End Sub

    Private Sub ZoomTo(ByVal ZoomLevel As eZoomLevel)
        ' A value with no matching Case leaves the preview unchanged. The three layout modes use
        ' AutoZoom to fit the page, two pages side by side, or a 3 by 5 grid of thumbnails.
        Select Case ZoomLevel
            Case eZoomLevel.zm400
                PrintPreview.Rows = 1
                PrintPreview.Columns = 1
                PrintPreview.Zoom = 4
            Case eZoomLevel.zm300
                PrintPreview.Rows = 1
                PrintPreview.Columns = 1
                PrintPreview.Zoom = 3
            Case eZoomLevel.zm200
                PrintPreview.Rows = 1
                PrintPreview.Columns = 1
                PrintPreview.Zoom = 2
            Case eZoomLevel.zm150
                PrintPreview.Rows = 1
                PrintPreview.Columns = 1
                PrintPreview.Zoom = 1.5
            Case eZoomLevel.zm100
                PrintPreview.Rows = 1
                PrintPreview.Columns = 1
                PrintPreview.Zoom = 1
            Case eZoomLevel.zm75
                PrintPreview.Rows = 1
                PrintPreview.Columns = 1
                PrintPreview.Zoom = 0.75
            Case eZoomLevel.zm50
                PrintPreview.Rows = 1
                PrintPreview.Columns = 1
                PrintPreview.Zoom = 0.5
            Case eZoomLevel.zm25
                PrintPreview.Rows = 1
                PrintPreview.Columns = 1
                PrintPreview.Zoom = 0.25
            Case eZoomLevel.zmPage
                PrintPreview.Rows = 1
                PrintPreview.Columns = 1
                PrintPreview.AutoZoom = True
            Case eZoomLevel.zmTwoPages
                PrintPreview.Rows = 1
                PrintPreview.Columns = 2
                PrintPreview.AutoZoom = True
            Case eZoomLevel.zmThumbnails
                PrintPreview.Rows = 3
                PrintPreview.Columns = 5
                PrintPreview.AutoZoom = True
        End Select

    End Sub

    ''' <summary>
    ''' In print mode the form is never added to the MDI parent. The report is printed and nothing
    ''' is shown.
    ''' </summary>
    Public Sub ViewReport(ByVal ReportName As String, ByVal ReportData As DataTable, ByVal myReportSize As clsCustomReportSize, Optional ByVal CallingForm As Form = Nothing, Optional ByVal blnPrint As Boolean = False, Optional ByVal intNoCopies As Integer = 1, Optional ByVal SubReportName As String = Nothing, Optional ByVal SubReportData As DataTable = Nothing, Optional ByVal PrinterName As String = "")
        'Text report for viewing test parameters
        'Can be called in two ways
        '1) without print, the view is rendered to screen
        '2) with print, then report printed to printer(with the option of multiple copies)

        Try

            'Set the form to hide
            If blnPrint = False Then
                ' The calling form is hidden only when previewing. The early exits below show it
                ' again.
                If Not CallingForm Is Nothing Then
                    frmHide = CallingForm
                    frmHide.Hide()
                End If
            End If

            ' If ReportData is Nothing, this line throws and the Catch below logs the error and
            ' shows the calling form again.
            If ReportData.Rows.Count <= 0 Then
                ' no records found
                MsgBox(myCaptions.ReadCaption("MSG_0028"), MsgBoxStyle.Information, MyApp)
                Me.Close()
                If Not frmHide Is Nothing Then
                    frmHide.Visible = True
                End If
                Exit Sub
            End If

            'Determine that a printer is installed
            If Printing.PrinterSettings.InstalledPrinters.Count <= 0 Then
                MessageBox.Show(myCaptions.ReadCaption("MSG_0128"), MyApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                If Not frmHide Is Nothing Then
                    frmHide.Visible = True
                End If
                Exit Sub
            End If

            'Load Report information
            Report.Load(ReportXml, ReportName)
            Report.ReportName = ReportName

            Report.DataSource.Recordset = ReportData

            ' A VB string compared with Nothing is compared with "", so an empty SubReportName
            ' also skips the subreport.
            If Not SubReportName = Nothing Then
                Report.Fields(SubReportName).Subreport.DataSource.Recordset = SubReportData
            End If

            'Set any custom sizings...
            If myReportSize.CustomSize Then
                Report.Layout.PaperSize = System.Drawing.Printing.PaperKind.Custom
                Report.Layout.CustomHeight = myReportSize.CustomHeight
                Report.Layout.CustomWidth = myReportSize.CustomWidth
                Report.Layout.MarginTop = myReportSize.MarginTop
                Report.Layout.MarginLeft = myReportSize.MarginLeft
                Report.Layout.MarginRight = myReportSize.MarginRight
                Report.Layout.MarginBottom = myReportSize.MarginBottom
            End If

            'Prepare the report (using the datasource specified in the report definition)
            Report.Render()

            'Load report logo
            Dim myReports As New clsReports
            ' The logo is loaded after Render, on the report that has already been rendered.
            myReports.LoadReportLogo(Report)

            'Copy the generated report to the preview control's document
            PrintPreview.Document = Report.Document

            'Need to add below as when using Report(.Reportdefinition), the Margins, Papersize etc are not set
            PrintPreview.Document.DefaultPageSettings.Landscape = Report.Document.DefaultPageSettings.Landscape
            PrintPreview.Document.DefaultPageSettings.Margins.Left = Report.Document.DefaultPageSettings.Margins.Left
            PrintPreview.Document.DefaultPageSettings.Margins.Right = Report.Document.DefaultPageSettings.Margins.Right
            PrintPreview.Document.DefaultPageSettings.Margins.Top = Report.Document.DefaultPageSettings.Margins.Top
            PrintPreview.Document.DefaultPageSettings.Margins.Bottom = Report.Document.DefaultPageSettings.Margins.Bottom

            ' This forces colour output whatever the printer's default is.
            PrintPreview.Document.DefaultPageSettings.Color = True

            'Refresh the preview
            PrintPreview.Refresh()

            If blnPrint = False Then
                'View the report on screen
                txtPage.Text = ChangePage
                ' The tooltip uses Report.Page and the label uses the count of rendered page
                ' images. These two totals come from different sources.
                txtPage.ToolTipText = "Total pages: " & Report.Page
                lblPageCount.Text = "of " & Report.PageImages.Count

                'setup the zooming based on the user's preference
                Dim ZoomLevel As eZoomLevel
                ' The preference is stored as a string, so a stored "" counts as unset here.
                If mySettings("PreviewZoom") = Nothing Then
                    'assume 100%
                    mySettings("PreviewZoom") = 100
                    ZoomLevel = eZoomLevel.zm100
                Else
                    ' A stored value that is not a number throws here. The form is then never
                    ' added, and the Catch below logs and shows the calling form again.
                    ZoomLevel = mySettings("PreviewZoom")
                End If

                ZoomTo(ZoomLevel)
                Forms.Add(Me, Forms.AppMDIForm)
            Else
                If Not PrinterName = "" Then
                    PrintPreview.Document.PrinterSettings.PrinterName = PrinterName
                End If

                ' A copy count of zero or less is treated as one copy.
                If intNoCopies <= 0 Then intNoCopies = 1
                PrintPreview.Document.PrinterSettings.Copies = intNoCopies
                PrintPreview.Document.Print()
            End If

        Catch Ex As Exception
            ErrLog.WriteToErrLog(Ex, "frmReports ViewReport", eErrorLevel.High, "", False)
            If Not frmHide Is Nothing Then
                frmHide.Visible = True
            End If
        End Try

    End Sub

    Private Sub btnReportClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportClose.Click
        ' The form is closed through the Forms collection it was added to in ViewReport, not
        ' through Me.Close. The calling form hidden for the preview is shown again, as the early exits do.
        If Not frmHide Is Nothing Then frmHide.Visible = True
        Forms.Remove(Me)
    End Sub

    Private Sub btnReportPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportPrint.Click
        Try
            Dim dialog As PrintDialog = PrintReport
            ' This prints Report.Document, not PrintPreview.Document.
            dialog.Document = Report.Document
            dialog.AllowCurrentPage = True
            dialog.AllowSomePages = True
            If dialog.ShowDialog() = DialogResult.OK Then
                dialog.Document.Print()
            End If
            dialog = Nothing
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "btnReportPrint_Click", eErrorLevel.High, "", False)
        End Try
    End Sub


    Private Sub btnReportExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportExport.Click
        ' pick up an appropriate target file name

        SaveFileDialog.DefaultExt = ".pdf"
        Dim DefaultFileName As String
        ' The default name drops every lower-case "rpt" from the report name, so "rptInvoice"
        ' becomes "Invoice".
        If Not Report.ReportInfo.Title = "" Then
            'Filename = report title
            DefaultFileName = Report.ReportInfo.Title
        Else
            'Filename = report name
            DefaultFileName = Replace(Report.ReportName, "rpt", "")
        End If

        SaveFileDialog.FileName = DefaultFileName
        SaveFileDialog.Filter = "PDF File|*.pdf|Excel sheet|*.xls"
        SaveFileDialog.FilterIndex = 1
        If SaveFileDialog.ShowDialog = DialogResult.OK Then

            Dim sFilename As String = SaveFileDialog.FileName

            ' and export ... file format deduced based on the target file name extension
            Try
                ' The extension check ignores case. Any name that does not end in .xls is written
                ' as PDF.
                If sFilename.EndsWith(".xls", True, gCurrentCulture) Then
                    Report.RenderToFile(sFilename, FileFormatEnum.Excel)
                Else
                    Report.RenderToFile(sFilename, FileFormatEnum.PDFEmbedFonts)
                End If
            Catch ex As Exception
                ErrLog.WriteToErrLog(ex, "frmReports btnReportExport_Click", eErrorLevel.Medium, "", False)
            End Try
        End If
    End Sub

    Private Sub btnReportFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportFirst.Click
        ChangePage = 0
    End Sub

    Private Sub btnReportNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportNext.Click
        ' StartPage is zero-based. ChangePage adds 1 when it shows the page number.
        ChangePage = PrintPreview.StartPage + 1
    End Sub

    Private Sub btnReportPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportPrevious.Click
        ChangePage = PrintPreview.StartPage - 1
    End Sub

    Private Sub btnReportLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportLast.Click
        ChangePage = Report.Page
    End Sub

    Private Sub btnReportSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportSetup.Click
        ' initialize and show page setup dialog
        PageSetupDialog.Document = PrintPreview.Document
        If PageSetupDialog.ShowDialog() <> DialogResult.Cancel Then
            ' update the print preview control
            PrintPreview.Document = PageSetupDialog.Document
            PrintPreview.Refresh()
        End If
    End Sub

#End Region

#Region "Page Movement TextBox"

    Private Property ChangePage() As Integer
        Get
            Return PrintPreview.StartPage + 1
        End Get
        Set(ByVal Value As Integer)
            ' Only the lower bound is clamped here. The text box shows the 1-based page number.
            If Value < 0 Then Value = 0
            PrintPreview.StartPage = Value
            txtPage.Text = PrintPreview.StartPage + 1
        End Set
    End Property

    Private Sub txtPage_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPage.GotFocus
        txtPage.SelectAll()
    End Sub
    Private Sub txtPage_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPage.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' The user types a 1-based page number, so 1 is subtracted. Typing 0 or less goes to
            ' the first page because of the clamp in ChangePage.
            ChangePage = NullToZero(txtPage.Text) - 1
        End If
    End Sub


#End Region

    Private Sub btnReportZoom_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportZoom.ButtonClick
        btnReportZoom.ShowDropDown()
    End Sub

    Private Sub btnReportEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportEmail.Click
        ' pick up an appropriate target file name

        Try
            Dim DefaultFileName As String
            If Not Report.ReportInfo.Title = "" Then
                'Filename = report title
                DefaultFileName = AppPath & Report.ReportInfo.Title & ".pdf"
            Else
                'Filename = report name
                DefaultFileName = AppPath & Replace(Report.ReportName, "rpt", "") & ".pdf"
            End If
            ' The PDF is written to AppPath before the address is asked for. The file therefore
            ' stays there even if the user cancels, and a later report with the same title
            ' overwrites it.
            Report.RenderToFile(DefaultFileName, FileFormatEnum.PDFEmbedFonts)

            Dim sEmailTo As String = ""
            Dim sSubject As String
            Dim sMessage As String
            ' The prompt repeats until the input contains "@" or is empty. Cancel returns "",
            ' which ends the loop.
            Do
                sEmailTo = InputBox(myCaptions.ReadCaption("MSG_0090"), ConvString(MyApp))
            Loop Until sEmailTo.Contains("@") Or sEmailTo = ""

            If sEmailTo = "" Then
                MessageBox.Show(myCaptions.ReadCaption("MSG_0119"), ConvString(MyApp), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim FI As New System.IO.FileInfo(DefaultFileName)
            sMessage = "Report attached: " & FI.Name
            sSubject = sMessage

            'Load the logged on user so we can send an email from them (office365 can only send via the logged on user)
            Dim myMail As New clsEmailMessage
            myMail.LookupUserDetails()

            ' When the data sync service option is 1, the mail is queued with the file's full path
            ' instead of being sent now.
            If NullToZero(myConfig.GetSetting(clsConfig.eOptionID.HasDataSyncService)) = 1 Then
                AddNotification(myMail.From, sEmailTo, sSubject, sMessage, FI.FullName)
            Else
                myMail.SendTo = sEmailTo
                myMail.Subject = sSubject

                myMail.Attachments.Add(FI.FullName, Nothing, Nothing, Nothing)
                myMail.SendEmail()
            End If

            ' The confirmation is shown both when the mail is sent directly and when it is only
            ' queued.
            MessageBox.Show(myCaptions.ReadCaption("MSG_0091"), ConvString(MyApp), MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmReports btnReportEmail_Click", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    Private Sub Report_ReportError(ByVal sender As Object, ByVal e As C1.C1Report.ReportEventArgs) Handles Report.ReportError
        'This event is fired when a report's event handler throws an exception.
        ErrLog.WriteToErrLog(e.Exception, "frmReports Report_ReportError", eErrorLevel.High, "", False)
    End Sub

End Class
