' Shows, prints or exports to PDF the C1Report definitions kept as XML, either embedded in a
' module assembly or overridden by rows of the APP_CustomReports table. The constructor caches
' that table. LoadReportFile must run next: it loads the embedded XML into ReportXml, narrows the
' custom rows to that module and file into CustomFilter, and creates ReportSize. Each output
' method then lets LoadCustomReport swap in a custom definition and size, and fills a DataTable
' from the caller's command. It then either hands everything to the shared frmReports form or
' renders a PDF itself, and clsCustomReportSize carries the page size and margins along.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Data
Imports PMDAL
Imports PMValue
Imports C1.C1Report

Public Class clsReports

    Private frmReports As frmReports
    Private frmCalling As Form
    Private dtReportData As DataTable
    Private dtSubReportData As DataTable
    Private dtCustomReports As DataTable
    Private CustomFilter() As DataRow
    Private ReportXml As XmlDocument
    Private ReportName As String
    Private ReportSize As clsCustomReportSize

    Public Sub LoadReportFile(ByVal sModule As String, ByVal sReports As String)
        Dim assem As System.Reflection.Assembly
        Dim sNamespace As String
        Dim str As System.IO.Stream
        Dim sModulePath As String

        Try
            If dtCustomReports IsNot Nothing AndAlso dtCustomReports.Rows.Count > 0 Then
                ' Quotes in either name are doubled so that the DataTable.Select expression stays
                ' valid.
                CustomFilter = dtCustomReports.Select("ModuleName = '" & Replace(sModule, "'", "''") & "' AND " & _
                "XMLFileName = '" & Replace(sReports, "'", "''") & "'")
            Else
                CustomFilter = Nothing
            End If
            ReportSize = New clsCustomReportSize()

            ' A module name not ending in .exe gets .dll appended, and the resource name strips
            ' that four-character extension again. For example, module Stock and file Reports.xml
            ' read the resource Stock.Reports.xml from Stock.dll.
            If sModule.EndsWith(".exe") = False Then sModule = sModule & ".dll"
            sModulePath = AppPath & sModule
            If IO.File.Exists(sModulePath) Then
                ' LoadFrom, as in MyFormCollection.Show: Mono's LoadFile makes a second copy of the module, and the
                ' forms opened after a report would then read that copy's globals.
                assem = System.Reflection.Assembly.LoadFrom(sModulePath)
            Else
                ' A missing module file shows a message and is logged, and ReportXml keeps
                ' whatever it held before.
                MsgBox(myCaptions.ReadCaption("MSG_0010") & " " & sModule, MsgBoxStyle.Critical, MyApp)
                ErrLog.WriteToErrLog(Nothing, "clsReports.LoadReportFile", eErrorLevel.High, sModulePath & " not found!", False)
                Exit Sub
            End If

            sNamespace = AppPath & sReports
            str = assem.GetManifestResourceStream(sModule.Substring(0, sModule.Length - 4) & "." & sReports)

            ReportXml = New XmlDocument
            ' A null resolver stops the load from fetching external entities or DTDs referenced by
            ' the XML.
            ReportXml.XmlResolver = Nothing
            ' If the assembly has no such resource, the stream is Nothing and the load fails into
            ' the Catch below.
            ReportXml.Load(str)

        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsReports.LoadReportFile", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    Public Sub ViewReport(ByVal cmd As SqlClient.SqlCommand, ByVal sReportName As String, _
    Optional ByVal pfrmCalling As System.Windows.Forms.Form = Nothing, Optional ByVal pblnBarcodeLabel As Boolean = False, _
    Optional ByVal pSubReportName As String = Nothing, Optional ByVal cmdSubReport As SqlClient.SqlCommand = Nothing)

        Try
            ' Barcode sizes are loaded before LoadCustomReport, so a custom row with CustomSize
            ' set replaces them. ReportSize comes from LoadReportFile, and without that call this
            ' line fails and is logged.
            If pblnBarcodeLabel Then ReportSize.LoadDefaultBarcodeSize()
            LoadCustomReport(sReportName)
            dtReportData = OpenDataTable(cmd)
            frmCalling = pfrmCalling
            ReportName = sReportName

            ' An already open frmReports is reused instead of creating a second one.
            If Forms.IsLoaded("frmReports") Then
                frmReports = Forms.GetLoadedForm("frmReports")
            Else
                frmReports = New frmReports
            End If

            Hourglass(True)
            frmReports.ReportXml = ReportXml
            If Not (cmdSubReport Is Nothing) Then
                dtSubReportData = OpenDataTable(cmdSubReport)
                ' PrintReport passes True, a copy count and a printer name in the positions where
                ' this call passes False, 1 and "".
                frmReports.ViewReport(ReportName, dtReportData, ReportSize, frmCalling, False, 1, pSubReportName, dtSubReportData, "")
            Else
                frmReports.ViewReport(ReportName, dtReportData, ReportSize, frmCalling, False, 1, Nothing, Nothing, "")
            End If

        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsReports.ViewReport", eErrorLevel.High, "", False)
        Finally
            ' Finally clears the hourglass even when reading data or showing the form fails.
            Hourglass(False)
        End Try

    End Sub

    Public Sub PrintReport(ByVal cmd As SqlClient.SqlCommand, ByVal sReportName As String, _
    Optional ByVal pfrmCalling As System.Windows.Forms.Form = Nothing, Optional ByVal pblnBarcodeLabel As Boolean = False, _
    Optional ByVal pNoCopies As Integer = 1, Optional ByVal pPrinterName As String = "")

        Try
            ' Takes the same steps as ViewReport, with no sub report and with the print flag, copy
            ' count and printer name taken from the caller.
            If pblnBarcodeLabel Then ReportSize.LoadDefaultBarcodeSize()
            LoadCustomReport(sReportName)
            dtReportData = OpenDataTable(cmd)
            frmCalling = pfrmCalling
            ReportName = sReportName
            If Forms.IsLoaded("frmReports") Then
                frmReports = Forms.GetLoadedForm("frmReports")
            Else
                frmReports = New frmReports
            End If

            Hourglass(True)
            frmReports.ReportXml = ReportXml
            frmReports.ViewReport(ReportName, dtReportData, ReportSize, frmCalling, True, pNoCopies, Nothing, Nothing, pPrinterName)

        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsReports.ViewReport", eErrorLevel.High, "", False)
        Finally
            Hourglass(False)
        End Try

    End Sub

    Public Sub SaveReportToPDF(ByVal cmd As SqlClient.SqlCommand, ByVal sReportName As String, ByVal pExportFileName As String, _
    Optional ByVal pSubReportName As String = Nothing, Optional ByVal cmdSubReport As SqlClient.SqlCommand = Nothing)
        Dim rpt As C1.C1Report.C1Report = Nothing

        Try
            ' Selection is off, so no dialog appears and the first custom row with this name wins.
            LoadCustomReport(sReportName, False)
            dtReportData = OpenDataTable(cmd)
            ' With no rows, no file is written and the caller is not told.
            If dtReportData.Rows.Count > 0 Then
                rpt = New C1.C1Report.C1Report()
                rpt.Load(ReportXml, sReportName)
                rpt.DataSource.Recordset = dtReportData

                ' Comparing with Nothing treats Nothing and "" alike, so an empty name also skips
                ' the sub report.
                If pSubReportName <> Nothing Then
                    dtSubReportData = OpenDataTable(cmdSubReport)
                    rpt.Fields(pSubReportName).Subreport.DataSource.Recordset = dtSubReportData
                End If

                LoadReportLogo(rpt)

                rpt.RenderToFile(pExportFileName, FileFormatEnum.PDF)

            End If
        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsReports.SaveReportToPDF", eErrorLevel.High, "", False)
        Finally
            ' The report is disposed whether rendering succeeded or failed.
            If rpt IsNot Nothing Then rpt.Dispose()
            Hourglass(False)
        End Try

    End Sub

    Public Sub LoadReportLogo(ByVal pReport As C1.C1Report.C1Report)
        Dim c1v As clsConfig
        Dim i As Integer
        Dim img As Image
        Dim sPath As String

        Try
            c1v = New clsConfig()
            ' A setting of "0" means no logo is configured, and the code falls back to
            ' DefReportLogo.jpg in the application folder.
            If c1v.GetSetting(clsConfig.eOptionID.ReportLogoLocation) <> "0" Then
                sPath = c1v.GetSetting(clsConfig.eOptionID.ReportLogoLocation)
            Else
                sPath = AppPath & "DefReportLogo.jpg"
            End If

            If IO.File.Exists(sPath) Then
                img = Image.FromFile(sPath)
                ' The image goes to the first field named fldLogo and is left undisposed because
                ' the report now uses it. If there is no such field, the image is disposed.
                For i = 0 To pReport.Fields.Count - 1
                    If pReport.Fields(i).Name = "fldLogo" Then
                        pReport.Fields(i).Picture = img
                        Exit Sub
                    End If
                Next
                img.Dispose()
            End If

        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsReports.New", eErrorLevel.Low, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Picks a custom definition for pReportName among the CustomFilter rows. No match keeps the
    ''' embedded XML, one match is taken directly, and several matches open frmReportSelect; for
    ''' example, three rows named Invoice give iCount 3 and a dialog. With pblnAllowSelection False,
    ''' counting stops at 1, so the first match is used without a dialog.
    ''' </summary>
    Public Sub LoadCustomReport(ByVal pReportName As String, Optional ByVal pblnAllowSelection As Boolean = True)
        Dim drRpt As DataRow = Nothing
        Dim iCount As Integer = 0
        Dim frm As frmReportSelect
        Dim dr As DataRow

        Try
            If Not (CustomFilter Is Nothing) Then
                For Each dr In CustomFilter
                    If dr("ReportName") = pReportName Then
                        iCount = iCount + 1
                        If pblnAllowSelection = False Then
                            Exit For
                        End If
                    End If
                Next

                If iCount = 1 Then
                    For Each dr In CustomFilter
                        If dr("ReportName") = pReportName Then
                            drRpt = dr
                            Exit For
                        End If
                    Next

                ElseIf iCount > 1 Then
                    frm = New frmReportSelect
                    frm.ReportFilter = CustomFilter
                    frm.ReportName = pReportName
                    ' Cancelling leaves drRpt Nothing, so the embedded definition stays in use.
                    If frm.ShowDialog = DialogResult.OK Then
                        For Each dr In CustomFilter
                            If dr("ReportID") = frm.SelectedReportID Then
                                drRpt = dr
                                Exit For
                            End If
                        Next
                    End If
                End If

                If drRpt Is Nothing = False Then
                    ' The stored XML replaces ReportXml's content, and the replacement stays in
                    ' place for later calls until LoadReportFile reloads it.
                    ReportXml.LoadXml(drRpt.Item("ReportXML"))
                    ' Size and margins are copied only when CustomSize is set. Otherwise
                    ' ReportSize keeps what it already had, such as barcode defaults.
                    If drRpt("CustomSize") = True Then
                        ReportSize.CustomSize = True
                        ReportSize.CustomHeight = drRpt("CustomHeight")
                        ReportSize.CustomWidth = drRpt("CustomWidth")
                        ReportSize.MarginTop = drRpt("MarginTop")
                        ReportSize.MarginLeft = drRpt("MarginLeft")
                        ReportSize.MarginRight = drRpt("MarginRight")
                        ReportSize.MarginBottom = drRpt("MarginBottom")
                    End If
                End If

            End If

        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsReports.LoadCustomReport", eErrorLevel.Medium, "", False)
        End Try

    End Sub

    Public Sub New()
        Dim dtSQL As String
        Dim cmd As SqlClient.SqlCommand

        Try
            ' The table is read only if it exists. Otherwise dtCustomReports stays Nothing, and
            ' LoadReportFile sets CustomFilter to Nothing.
            If PMdb.TableExists("APP_CustomReports") = True Then
                dtSQL = "SELECT * FROM APP_CustomReports"
                cmd = New SqlCommand(dtSQL, PMdb.cnn)
                dtCustomReports = OpenDataTable(cmd)
            End If

        Catch ex As System.Exception
            ErrLog.WriteToErrLog(ex, "clsReports.New", eErrorLevel.High, "", False)
        End Try

    End Sub

End Class

''' <summary>
''' Page height, width and margins passed to frmReports. CustomSize starts False and is set True by
''' LoadDefaultBarcodeSize or by a custom report row.
''' </summary>
Public Class clsCustomReportSize

    Public CustomSize As Boolean
    Public CustomHeight As Int32
    Public CustomWidth As Int32
    Public MarginTop As Int32
    Public MarginLeft As Int32
    Public MarginRight As Int32
    Public MarginBottom As Int32

    Public Sub New()
        CustomSize = False
    End Sub

    ''' <summary>
    ''' Reads the six barcode label values from clsConfig and converts each to Int32 on assignment.
    ''' A non-numeric setting throws to the caller, and ViewReport and PrintReport catch and log it.
    ''' </summary>
    Public Sub LoadDefaultBarcodeSize()
        Dim c1v As clsConfig

        CustomSize = True
        c1v = New clsConfig
        CustomHeight = c1v.GetSetting(clsConfig.eOptionID.BarcodeCustomHeight)
        CustomWidth = c1v.GetSetting(clsConfig.eOptionID.BarcodeCustomWidth)
        MarginTop = c1v.GetSetting(clsConfig.eOptionID.BarcodeMarginTop)
        MarginLeft = c1v.GetSetting(clsConfig.eOptionID.BarcodeMarginLeft)
        MarginRight = c1v.GetSetting(clsConfig.eOptionID.BarcodeMarginRight)
        MarginBottom = c1v.GetSetting(clsConfig.eOptionID.BarcodeMarginBottom)
    End Sub

End Class
