' Stand-in for ComponentOne C1Report (C1.C1Report): a plain renderer, not the vendor's engine.
' Definition read (XML): <Reports><Report Name="rptX" Title="..." GroupBy="Column,Column">
'   <Field Name="fldLogo"/> <Field Name="fldX" Column="DataColumn" Caption="Heading" Width="15"/>
'   <Field Name="fldSub" Subreport="rptY"/> </Report></Reports>
' Pages show the logo (a field's Picture), the title, then one table row per record in field order (Width = share of the line).
' Layout sizes and margins are in twips (1/1440 inch); page drawing is in 1/100 inch.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml

Namespace C1.C1Report

    Public Enum FileFormatEnum
        PDF
        PDFEmbedFonts
        Excel
    End Enum

    Public Class ReportEventArgs
        Inherits EventArgs
        Private mEx As Exception
        Public Sub New(ByVal ex As Exception)
            mEx = ex
        End Sub
        Public ReadOnly Property Exception() As Exception
            Get
                Return mEx
            End Get
        End Property
    End Class

    Public Delegate Sub ReportEventHandler(ByVal sender As Object, ByVal e As ReportEventArgs)

    Public Class Layout
        Public PaperSize As PaperKind = PaperKind.A4
        Public CustomWidth As Double
        Public CustomHeight As Double
        Public MarginLeft As Double = 1440
        Public MarginTop As Double = 1440
        Public MarginRight As Double = 1440
        Public MarginBottom As Double = 1440
    End Class

    Public Class ReportInfo
        Public Title As String = ""
    End Class

    Public Class DataSource
        Public Recordset As Object
    End Class

    Public Class Field
        Public Name As String = ""
        Public Picture As Object
        Public Subreport As C1Report
        Public Column As String = ""
        Public Caption As String = ""
        Public Width As Single = 10
    End Class

    Public Class FieldCollection
        Inherits List(Of Field)
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Field
            Get
                Return Find(Function(f) String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class C1Report
        Inherits Component
        Implements ISupportInitialize

        Public Event ReportError As ReportEventHandler
        Private mGroupBy() As String = {}
        Private mLayout As New Layout
        Private mPages As New List(Of Integer) ' first row index of each page
        Private WithEvents mDoc As New PrintDocument
        Private mPrintPage As Integer
        Private mTextScale As Single = 1
        Private mFont As New Font("Arial", 8)
        Private mBold As New Font("Arial", 8, FontStyle.Bold)
        Private mTitleFont As New Font("Arial", 14, FontStyle.Bold)

        Public Property ReportName As String = ""

        ''' <summary>Definition text set by a designer; the report itself comes from Load.</summary>
        Public Property ReportDefinition As String = ""

        Public ReadOnly Property Fields As New FieldCollection
        Public ReadOnly Property Layout() As Layout
            Get
                Return mLayout
            End Get
        End Property
        Public ReadOnly Property ReportInfo As New ReportInfo
        Public ReadOnly Property DataSource As New DataSource
        Public ReadOnly Property PageImages As New List(Of Image)
        ''' <summary>Number of the last page rendered (the page count).</summary>
        Public ReadOnly Property Page() As Integer
            Get
                Return mPages.Count
            End Get
        End Property
        ''' <summary>Prints the pages. A preview control may leave its own print controller on the
        ''' document (Mono does), so each hand-out puts back the one that goes to the printer.</summary>
        Public ReadOnly Property Document() As PrintDocument
            Get
                If TypeOf mDoc.PrintController Is System.Windows.Forms.PrintControllerWithStatusDialog Then mDoc.PrintController = New StandardPrintController
                Return mDoc
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Loads the report of that name (or the first when name is empty) from the definition.</summary>
        Public Sub Load(ByVal doc As XmlDocument, ByVal reportName As String)
            Dim node As XmlElement = Nothing
            For Each n As XmlElement In doc.GetElementsByTagName("Report")
                If reportName = "" OrElse String.Equals(n.GetAttribute("Name"), reportName, StringComparison.OrdinalIgnoreCase) Then node = n : Exit For
            Next
            If node Is Nothing Then Throw New ArgumentException("Report not found in definition: " & reportName)
            ReportName = node.GetAttribute("Name")
            ReportInfo.Title = node.GetAttribute("Title")
            mGroupBy = node.GetAttribute("GroupBy").Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            mLayout = New Layout
            Fields.Clear()
            For Each f As XmlElement In node.GetElementsByTagName("Field")
                Dim fld As New Field With {.Name = f.GetAttribute("Name"), .Column = f.GetAttribute("Column"), .Caption = f.GetAttribute("Caption")}
                If f.GetAttribute("Width") <> "" Then fld.Width = CSng(Val(f.GetAttribute("Width")))
                If f.GetAttribute("Subreport") <> "" Then
                    fld.Subreport = New C1Report
                    fld.Subreport.Load(doc, f.GetAttribute("Subreport"))
                End If
                Fields.Add(fld)
            Next
            PageImages.Clear()
            mPages.Clear()
        End Sub

        Private ReadOnly Property Table() As DataTable
            Get
                Return TryCast(DataSource.Recordset, DataTable)
            End Get
        End Property

        Private Function Columns() As List(Of Field)
            Return Fields.FindAll(Function(f) f.Column <> "")
        End Function

        ''' <summary>Page size in 1/100 inch: A4 portrait or the custom size.</summary>
        Private Function PageSize() As Size
            If mLayout.PaperSize = PaperKind.Custom AndAlso mLayout.CustomWidth > 0 Then Return New Size(CInt(mLayout.CustomWidth / 14.4), CInt(mLayout.CustomHeight / 14.4))
            Return New Size(827, 1169)
        End Function

        Private Function Bounds() As RectangleF
            Dim s As Size = PageSize()
            Dim l As Single = CSng(mLayout.MarginLeft / 14.4), t As Single = CSng(mLayout.MarginTop / 14.4)
            Return New RectangleF(l, t, s.Width - l - CSng(mLayout.MarginRight / 14.4), s.Height - t - CSng(mLayout.MarginBottom / 14.4))
        End Function

        ''' <summary>Splits the rows into pages and draws each page to an image.</summary>
        Public Sub Render()
            Try
                Dim dt As DataTable = Table()
                Dim b As RectangleF = Bounds()
                Dim rowH As Single = mFont.GetHeight(100) + 2
                Dim perPage As Integer = Math.Max(1, CInt(Math.Floor((b.Height - HeaderHeight() - rowH) / rowH)))
                ' A group's first row also takes a line for the group heading.
                mPages = New List(Of Integer) From {0}
                Dim used As Integer = 0
                For r As Integer = 0 To If(dt Is Nothing, 0, dt.Rows.Count) - 1
                    Dim lines As Integer = If(NewGroup(dt, r), 2, 1)
                    If used + lines > perPage AndAlso used > 0 Then mPages.Add(r) : used = 0
                    used += lines
                Next
                If mLayout.PaperSize = PaperKind.Custom AndAlso mLayout.CustomWidth > 0 Then
                    mDoc.DefaultPageSettings.PaperSize = New PaperSize("Custom", CInt(mLayout.CustomWidth / 14.4), CInt(mLayout.CustomHeight / 14.4))
                End If
                mDoc.DefaultPageSettings.Margins = New Margins(CInt(mLayout.MarginLeft / 14.4), CInt(mLayout.MarginRight / 14.4), CInt(mLayout.MarginTop / 14.4), CInt(mLayout.MarginBottom / 14.4))
                mDoc.DocumentName = ReportInfo.Title
                PageImages.Clear()
                For p As Integer = 0 To mPages.Count - 1
                    PageImages.Add(PageImage(p, 1))
                Next
            Catch ex As Exception
                RaiseEvent ReportError(Me, New ReportEventArgs(ex))
            End Try
        End Sub

        Private Function NewGroup(ByVal dt As DataTable, ByVal r As Integer) As Boolean
            Return mGroupBy.Length > 0 AndAlso (r = 0 OrElse GroupText(dt, r) <> GroupText(dt, r - 1))
        End Function

        Private Function GroupText(ByVal dt As DataTable, ByVal r As Integer) As String
            Return String.Join(" - ", Array.FindAll(Array.ConvertAll(mGroupBy, Function(c) Text(dt.Rows(r)(c))), Function(t) t <> ""))
        End Function

        Private Function HeaderHeight() As Single
            Return 80
        End Function

        Private Function PageImage(ByVal p As Integer, ByVal scale As Single) As Image
            Dim s As Size = PageSize()
            Dim bmp As New Bitmap(CInt(s.Width * scale), CInt(s.Height * scale))
            bmp.SetResolution(100, 100)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.ScaleTransform(scale, scale)
                DrawPage(g, p, Bounds())
            End Using
            Return bmp
        End Function

        ''' <summary>Draws page p (0-based) in 1/100 inch units inside the bounds given.</summary>
        Private Sub DrawPage(ByVal g As Graphics, ByVal p As Integer, ByVal b As RectangleF)
            Dim dt As DataTable = Table()
            Dim cols As List(Of Field) = Columns()
            Dim logo As Field = Fields.Find(Function(f) f.Picture IsNot Nothing)
            If logo IsNot Nothing AndAlso TypeOf logo.Picture Is Image Then
                Dim img As Image = CType(logo.Picture, Image)
                Dim h As Single = 60, w As Single = h * img.Width / Math.Max(1, img.Height)
                g.DrawImage(img, b.Right - w, b.Top, w, h)
            End If
            Put(g, ReportInfo.Title, mTitleFont, Brushes.Black, b.Left, b.Top)
            Put(g, String.Format("{0:d}   Page {1} of {2}", Date.Today, p + 1, mPages.Count), mFont, Brushes.Gray, b.Left, b.Top + 35)
            Dim total As Single = 0
            For Each f As Field In cols : total += f.Width : Next
            Dim rowH As Single = mFont.GetHeight(100) + 2
            Dim y As Single = b.Top + HeaderHeight()
            Dim x As Single = b.Left
            For Each f As Field In cols
                Dim w As Single = b.Width * f.Width / total
                Put(g, If(f.Caption = "", f.Column, f.Caption), mBold, Brushes.Black, x, y, w - 2)
                x += w
            Next
            g.DrawLine(Pens.Black, b.Left, y + rowH, b.Right, y + rowH)
            y += rowH + 2
            If dt Is Nothing Then Exit Sub
            Dim last As Integer = If(p + 1 < mPages.Count, mPages(p + 1), dt.Rows.Count) - 1
            For r As Integer = mPages(p) To last
                If NewGroup(dt, r) Then
                    Put(g, GroupText(dt, r), mBold, Brushes.Navy, b.Left, y)
                    y += rowH
                End If
                x = b.Left
                For Each f As Field In cols
                    Dim w As Single = b.Width * f.Width / total
                    If dt.Columns.Contains(f.Column) Then Put(g, Text(dt.Rows(r)(f.Column)), mFont, Brushes.Black, x, y, w - 2)
                    x += w
                Next
                y += rowH
            Next
        End Sub

        ''' <summary>Draws the text at a point, cut with an ellipsis to the width when one is given. On Mono's printer pages
        ''' DrawString draws nothing into a layout rectangle and takes its point and font size in points, not in the page's
        ''' 1/100 inch: the origin is moved to the point and, on those pages, scaled by mTextScale.</summary>
        Private Sub Put(ByVal g As Graphics, ByVal s As String, ByVal font As Font, ByVal brush As Brush, ByVal x As Single, ByVal y As Single, Optional ByVal width As Single = 0)
            Dim n As Integer = s.Length
            Do While width > 0 AndAlso n > 0 AndAlso g.MeasureString(If(n < s.Length, s.Substring(0, n) & "…", s), font).Width > width
                n -= 1
            Loop
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.TranslateTransform(x, y)
            g.ScaleTransform(mTextScale, mTextScale)
            g.DrawString(If(n < s.Length, s.Substring(0, n) & "…", s), font, brush, 0, 0)
            g.Restore(state)
        End Sub

        Private Shared Function Text(ByVal v As Object) As String
            If TypeOf v Is Date Then Return CDate(v).ToString("d")
            Return Convert.ToString(v)
        End Function

        Private Sub mDoc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles mDoc.BeginPrint
            If mPages.Count = 0 Then Render()
            mPrintPage = 0
            If mDoc.PrinterSettings.PrintRange = PrintRange.SomePages Then mPrintPage = Math.Max(0, mDoc.PrinterSettings.FromPage - 1)
        End Sub

        Private Sub mDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles mDoc.PrintPage
            e.Graphics.PageUnit = GraphicsUnit.Display
            mTextScale = If(mDoc.PrintController.IsPreview, 1, 0.72F) ' a printer page, not a preview: see Put
            DrawPage(e.Graphics, mPrintPage, e.MarginBounds)
            mTextScale = 1
            mPrintPage += 1
            Dim lastPage As Integer = mPages.Count
            If mDoc.PrinterSettings.PrintRange = PrintRange.SomePages Then lastPage = Math.Min(lastPage, mDoc.PrinterSettings.ToPage)
            e.HasMorePages = mPrintPage < lastPage
        End Sub

        ''' <summary>PDF: a PDF file of the page images. Excel: the rows the report shows, as a SpreadsheetML workbook.</summary>
        Public Sub RenderToFile(ByVal fileName As String, ByVal format As FileFormatEnum)
            If mPages.Count = 0 Then Render()
            If format = FileFormatEnum.Excel Then
                WriteExcel(fileName)
            Else
                ' Both PDF and PDFEmbedFonts end up here and produce the same file: each page is a
                ' JPEG picture of the rendered page, so the PDF holds no text and no fonts.
                ' C1Report's PDF export, by contrast, writes the text itself and embeds fonts only
                ' for PDFEmbedFonts.
                WritePdf(fileName)
            End If
        End Sub

        Private Sub WritePdf(ByVal fileName As String)
            Dim s As Size = PageSize()
            Dim offsets As New List(Of Long)
            Using fs As New FileStream(fileName, FileMode.Create)
                Dim put As Action(Of String) = Sub(t) fs.Write(Text2Bytes(t), 0, t.Length)
                put("%PDF-1.4" & vbLf)
                Dim n As Integer = mPages.Count
                Dim kids As String = ""
                For p As Integer = 0 To n - 1 : kids &= (3 + p * 3) & " 0 R " : Next
                offsets.Add(fs.Position) : put("1 0 obj<</Type/Catalog/Pages 2 0 R>>endobj" & vbLf)
                offsets.Add(fs.Position) : put("2 0 obj<</Type/Pages/Count " & n & "/Kids[" & kids & "]>>endobj" & vbLf)
                Dim w As Integer = CInt(s.Width * 0.72), h As Integer = CInt(s.Height * 0.72)
                For p As Integer = 0 To n - 1
                    Dim o As Integer = 3 + p * 3
                    Dim jpg As New MemoryStream
                    Using img As Image = PageImage(p, 1.5F)
                        img.Save(jpg, Imaging.ImageFormat.Jpeg)
                        Dim draw As String = "q " & w & " 0 0 " & h & " 0 0 cm /P Do Q"
                        offsets.Add(fs.Position) : put(o & " 0 obj<</Type/Page/Parent 2 0 R/MediaBox[0 0 " & w & " " & h & "]/Resources<</XObject<</P " & (o + 2) & " 0 R>>>>/Contents " & (o + 1) & " 0 R>>endobj" & vbLf)
                        offsets.Add(fs.Position) : put((o + 1) & " 0 obj<</Length " & draw.Length & ">>stream" & vbLf & draw & vbLf & "endstream endobj" & vbLf)
                        offsets.Add(fs.Position) : put((o + 2) & " 0 obj<</Type/XObject/Subtype/Image/Width " & img.Width & "/Height " & img.Height & "/ColorSpace/DeviceRGB/BitsPerComponent 8/Filter/DCTDecode/Length " & jpg.Length & ">>stream" & vbLf)
                    End Using
                    jpg.WriteTo(fs)
                    put(vbLf & "endstream endobj" & vbLf)
                Next
                Dim xref As Long = fs.Position
                put("xref" & vbLf & "0 " & (offsets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each off As Long In offsets : put(off.ToString("0000000000") & " 00000 n " & vbLf) : Next
                put("trailer<</Size " & (offsets.Count + 1) & "/Root 1 0 R>>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            End Using
        End Sub

        Private Shared Function Text2Bytes(ByVal t As String) As Byte()
            Return System.Text.Encoding.ASCII.GetBytes(t)
        End Function

        Private Sub WriteExcel(ByVal fileName As String)
            Dim dt As DataTable = Table()
            Dim cols As List(Of Field) = Columns()
            Using w As XmlWriter = XmlWriter.Create(fileName, New XmlWriterSettings With {.Indent = True})
                Const ns As String = "urn:schemas-microsoft-com:office:spreadsheet"
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("", "Workbook", ns)
                w.WriteAttributeString("xmlns", "ss", Nothing, ns)
                w.WriteStartElement("", "Worksheet", ns)
                w.WriteAttributeString("ss", "Name", ns, Left(If(ReportInfo.Title = "", ReportName, ReportInfo.Title), 31))
                w.WriteStartElement("", "Table", ns)
                Dim cells As New List(Of String)
                For Each f As Field In cols : cells.Add(If(f.Caption = "", f.Column, f.Caption)) : Next
                XlRow(w, ns, cells)
                If dt IsNot Nothing Then
                    For Each r As DataRow In dt.Rows
                        cells.Clear()
                        For Each f As Field In cols : cells.Add(If(dt.Columns.Contains(f.Column), Text(r(f.Column)), "")) : Next
                        XlRow(w, ns, cells)
                    Next
                End If
                w.WriteEndDocument()
            End Using
        End Sub

        Private Shared Sub XlRow(ByVal w As XmlWriter, ByVal ns As String, ByVal cells As List(Of String))
            w.WriteStartElement("", "Row", ns)
            For Each c As String In cells
                w.WriteStartElement("", "Cell", ns)
                w.WriteStartElement("", "Data", ns)
                w.WriteAttributeString("ss", "Type", ns, If(IsNumeric(c), "Number", "String"))
                w.WriteString(c)
                w.WriteEndElement()
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End Sub

    End Class

End Namespace
