' Stand-in for Microsoft Excel as reached late-bound through CreateObject("Excel.Application"):
' a plain workbook model, not the spreadsheet program. SaveAs writes the cells, sheet by sheet,
' as a SpreadsheetML (XML Spreadsheet 2003) file that spreadsheet programs open.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Xml

Namespace Excel

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Public DisplayAlerts As Boolean = True
        Public Visible As Boolean
        Public ReadOnly Workbooks As New Workbooks

        ''' <summary>Asks for a file name; returns it, or False when cancelled.</summary>
        Public Function GetSaveAsFilename(Optional ByVal InitialFilename As Object = Nothing, Optional ByVal FileFilter As Object = Nothing, Optional ByVal FilterIndex As Object = Nothing, Optional ByVal Title As Object = Nothing, Optional ByVal ButtonText As Object = Nothing) As Object
            Using dlg As New System.Windows.Forms.SaveFileDialog
                dlg.FileName = CStr(InitialFilename)
                If FileFilter IsNot Nothing Then dlg.Filter = Replace(CStr(FileFilter), ",", "|")
                If FilterIndex IsNot Nothing Then dlg.FilterIndex = CInt(FilterIndex)
                dlg.Title = CStr(Title)
                If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Return dlg.FileName
            End Using
            Return False
        End Function
    End Class

    Public Class Workbooks
        Inherits List(Of Workbook)
        ''' <summary>A new workbook with one empty sheet.</summary>
        Public Overloads Function Add() As Workbook
            Dim wb As New Workbook
            wb.Worksheets.Add()
            MyBase.Add(wb)
            Return wb
        End Function
    End Class

    Public Class Workbook
        Private mSheets As New Sheets
        Public ReadOnly Charts As New Charts
        Public ReadOnly Property Worksheets(Optional ByVal index As Object = Nothing) As Object
            Get
                If index Is Nothing Then Return mSheets
                Return mSheets(index)
            End Get
        End Property
        Public ReadOnly Property Sheets(Optional ByVal index As Object = Nothing) As Object
            Get
                Return Worksheets(index)
            End Get
        End Property

        Public Sub SaveAs(ByVal Filename As Object)
            Const ns As String = "urn:schemas-microsoft-com:office:spreadsheet"
            ' Overwrites an existing file without asking, whatever DisplayAlerts holds, while
            ' Excel asks first when it is True.
            Using w As XmlWriter = XmlWriter.Create(CStr(Filename), New XmlWriterSettings With {.Indent = True})
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("", "Workbook", ns)
                w.WriteAttributeString("xmlns", "ss", Nothing, ns)
                w.WriteStartElement("", "Styles", ns)
                For Each sh As Worksheet In mSheets
                    For Each b As Boolean In {False, True}
                        w.WriteStartElement("", "Style", ns)
                        w.WriteAttributeString("ss", "ID", ns, sh.StyleID(b))
                        w.WriteStartElement("", "Font", ns)
                        If sh.FontName <> "" Then w.WriteAttributeString("ss", "FontName", ns, sh.FontName)
                        If b Then w.WriteAttributeString("ss", "Bold", ns, "1")
                        w.WriteEndElement() : w.WriteEndElement()
                    Next
                Next
                w.WriteEndElement()
                For Each sh As Worksheet In mSheets
                    sh.Write(w, ns)
                Next
                w.WriteEndDocument()
            End Using
        End Sub
    End Class

    Public Class Sheets
        Inherits List(Of Worksheet)
        Implements IEnumerable
        ''' <summary>
        ''' With neither Before nor After, the sheet is appended here, while Excel puts it before
        ''' the active sheet; the name Sheet plus Count+1 can repeat a name left after a Delete,
        ''' which Excel never allows.
        ''' </summary>
        Public Overloads Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing) As Worksheet
            Dim sh As New Worksheet(Me) With {.Name = "Sheet" & (Count + 1)}
            If After IsNot Nothing Then
                Insert(IndexOf(CType(After, Worksheet)) + 1, sh)
            ElseIf Before IsNot Nothing Then
                Insert(IndexOf(CType(Before, Worksheet)), sh)
            Else
                MyBase.Add(sh)
            End If
            Return sh
        End Function
        ''' <summary>By 1-based number or by name.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal index As Object) As Worksheet
            Get
                ' A name that matches no sheet gives Nothing here, where Excel raises an error,
                ' and the match is case-sensitive, unlike Excel's.
                If TypeOf index Is String Then Return Find(Function(s) s.Name = CStr(index))
                Return MyBase.Item(CInt(index) - 1)
            End Get
        End Property
        ''' <summary>Walks a copy, so sheets can be deleted while walking.</summary>
        Private Function Snapshot() As IEnumerator Implements IEnumerable.GetEnumerator
            Return ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Private mOwner As Sheets
        Public Name As String = ""
        Public FontName As String = ""
        Friend Values As New Dictionary(Of Point, Object)
        Friend Bold As New HashSet(Of Point)
        Friend Widths As New Dictionary(Of Integer, Integer)

        Friend Sub New(ByVal owner As Sheets)
            mOwner = owner
        End Sub
        Public Sub Activate()
        End Sub
        Public Sub [Select]()
        End Sub
        ''' <summary>
        ''' Removes the sheet at once, even the last one; Excel asks first while DisplayAlerts is
        ''' True and refuses to delete the only visible sheet.
        ''' </summary>
        Public Sub Delete()
            mOwner.Remove(Me)
        End Sub

        Public ReadOnly Property Cells(Optional ByVal row As Object = Nothing, Optional ByVal col As Object = Nothing) As Range
            Get
                If row Is Nothing Then Return New Range(Me, 1, 1, Integer.MaxValue, Integer.MaxValue)
                ' A row without a column gives column 0 here, as CInt(Nothing) is 0, while Excel
                ' counts a single index across the rows.
                Return New Range(Me, CInt(row), CInt(col), CInt(row), CInt(col))
            End Get
        End Property

        ''' <summary>"A1", ("A1", "C1"), "A1:C5" or several areas separated by commas (the bounding area is used).</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim refs As New List(Of Point)
                For Each part As String In (CStr(Cell1) & If(Cell2 Is Nothing, "", ":" & CStr(Cell2))).Split(","c, ":"c)
                    refs.Add(CellRef(part))
                Next
                Dim r As New Range(Me, Integer.MaxValue, Integer.MaxValue, 0, 0)
                For Each p As Point In refs
                    r.Row1 = Math.Min(r.Row1, p.Y) : r.Col1 = Math.Min(r.Col1, p.X)
                    r.Row2 = Math.Max(r.Row2, p.Y) : r.Col2 = Math.Max(r.Col2, p.X)
                Next
                Return r
            End Get
        End Property

        ''' <summary>Columns("A:C") or Columns(): whole columns.</summary>
        Public ReadOnly Property Columns(Optional ByVal index As Object = Nothing) As Range
            Get
                If index Is Nothing Then Return Cells()
                Dim c() As String = CStr(index).Split(":"c)
                Return New Range(Me, 1, CellRef(c(0) & "1").X, Integer.MaxValue, CellRef(c(c.Length - 1) & "1").X)
            End Get
        End Property

        Private Shared Function CellRef(ByVal a As String) As Point
            Dim col As Integer = 0, i As Integer = 0
            a = a.Trim.Replace("$", "").ToUpperInvariant
            While i < a.Length AndAlso Char.IsLetter(a(i))
                col = col * 26 + AscW(a(i)) - 64
                i += 1
            End While
            Return New Point(col, If(i < a.Length, CInt(a.Substring(i)), 1))
        End Function

        Friend Function StyleID(ByVal b As Boolean) As String
            Return "s" & mOwner.IndexOf(Me) & If(b, "b", "")
        End Function

        Friend Sub Write(ByVal w As XmlWriter, ByVal ns As String)
            w.WriteStartElement("", "Worksheet", ns)
            w.WriteAttributeString("ss", "Name", ns, Name)
            w.WriteStartElement("", "Table", ns)
            Dim maxR As Integer = 0, maxC As Integer = 0
            For Each p As Point In Values.Keys
                maxR = Math.Max(maxR, p.Y) : maxC = Math.Max(maxC, p.X)
            Next
            For c As Integer = 1 To maxC
                w.WriteStartElement("", "Column", ns)
                If Widths.ContainsKey(c) Then w.WriteAttributeString("ss", "Width", ns, CStr(Widths(c)))
                w.WriteEndElement()
            Next
            For r As Integer = 1 To maxR
                w.WriteStartElement("", "Row", ns)
                For c As Integer = 1 To maxC
                    Dim p As New Point(c, r)
                    w.WriteStartElement("", "Cell", ns)
                    w.WriteAttributeString("ss", "Index", ns, CStr(c))
                    w.WriteAttributeString("ss", "StyleID", ns, StyleID(Bold.Contains(p)))
                    Dim v As Object = Nothing
                    If Values.TryGetValue(p, v) AndAlso v IsNot Nothing AndAlso Not IsDBNull(v) Then
                        w.WriteStartElement("", "Data", ns)
                        If TypeOf v Is Date Then
                            w.WriteAttributeString("ss", "Type", ns, "String")
                            w.WriteString(CDate(v).ToString("d"))
                        ElseIf TypeOf v Is Boolean Then
                            w.WriteAttributeString("ss", "Type", ns, "Boolean")
                            w.WriteString(If(CBool(v), "1", "0"))
                        Else
                            w.WriteAttributeString("ss", "Type", ns, If(IsNumeric(v) AndAlso Not TypeOf v Is String, "Number", "String"))
                            w.WriteString(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                        End If
                        w.WriteEndElement()
                    End If
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            Next
            w.WriteEndElement()
            w.WriteEndElement()
        End Sub
    End Class

    ''' <summary>A rectangle of cells (1-based rows and columns) on a sheet.</summary>
    Public Class Range
        Friend Sheet As Worksheet
        Friend Row1, Col1, Row2, Col2 As Integer

        Friend Sub New(ByVal sh As Worksheet, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            Sheet = sh : Row1 = r1 : Col1 = c1 : Row2 = r2 : Col2 = c2
        End Sub

        Private Function Inside(ByVal p As Point) As Boolean
            Return p.X >= Col1 AndAlso p.X <= Col2 AndAlso p.Y >= Row1 AndAlso p.Y <= Row2
        End Function

        ''' <summary>The first cell's value; setting fills every cell of a bounded range.</summary>
        Public Property Value() As Object
            Get
                Dim v As Object = Nothing
                Sheet.Values.TryGetValue(New Point(Col1, Row1), v)
                Return v
            End Get
            Set(ByVal v As Object)
                For r As Integer = Row1 To Math.Min(Row2, Row1 + 65535)
                    For c As Integer = Col1 To Math.Min(Col2, Col1 + 255)
                        Sheet.Values(New Point(c, r)) = v
                    Next
                Next
            End Set
        End Property

        Public ReadOnly Property Font() As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property EntireColumn() As Range
            Get
                Return New Range(Sheet, 1, Col1, Integer.MaxValue, Col2)
            End Get
        End Property

        ''' <summary>Widens the range's columns to their longest text.</summary>
        Public Sub AutoFit()
            ' Width is estimated from the character count and a column is never narrowed, while
            ' Excel measures the shown text and can shrink it.
            For Each kv As KeyValuePair(Of Point, Object) In Sheet.Values
                If Inside(kv.Key) Then
                    Dim w As Integer = 10 + 7 * Convert.ToString(kv.Value).Length
                    If Not Sheet.Widths.ContainsKey(kv.Key.X) OrElse Sheet.Widths(kv.Key.X) < w Then Sheet.Widths(kv.Key.X) = w
                End If
            Next
        End Sub

        Friend Sub SetBold(ByVal b As Boolean)
            For r As Integer = Row1 To Math.Min(Row2, Row1 + 65535)
                For c As Integer = Col1 To Math.Min(Col2, Col1 + 255)
                    If b Then Sheet.Bold.Add(New Point(c, r)) Else Sheet.Bold.Remove(New Point(c, r))
                Next
            Next
        End Sub
    End Class

    Public Class Font
        Private mRange As Range
        Friend Sub New(ByVal r As Range)
            mRange = r
        End Sub
        Public WriteOnly Property Bold() As Boolean
            Set(ByVal value As Boolean)
                mRange.SetBold(value)
            End Set
        End Property
        ''' <summary>The sheet's font.</summary>
        Public WriteOnly Property Name() As String
            Set(ByVal value As String)
                mRange.Sheet.FontName = value
            End Set
        End Property
    End Class

    Public Class Charts
        Inherits List(Of Chart)
        ''' <summary>
        ''' Before and After are ignored, and the chart joins only Charts, while Excel adds a chart
        ''' sheet to the workbook's Sheets.
        ''' </summary>
        Public Overloads Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing) As Chart
            Dim ch As New Chart
            MyBase.Add(ch)
            Return ch
        End Function
    End Class

    ''' <summary>Keeps the chart settings the code gives; SaveAs writes cells only.</summary>
    Public Class Chart
        Public ChartType As Integer
        Public HasLegend As Boolean
        Public ReadOnly Legend As New Legend
        Public Source As Range
        Public Name As String = ""
        Public Sub SetSourceData(ByVal Source As Object, Optional ByVal PlotBy As Object = Nothing)
            Me.Source = CType(Source, Range)
        End Sub
        ''' <summary>
        ''' Where is ignored and only the name is kept, while Excel moves the chart.
        ''' </summary>
        Public Sub Location(ByVal Where As Object, Optional ByVal Name As Object = Nothing)
            Me.Name = CStr(Name)
        End Sub
    End Class

    Public Class Legend
        Public Position As Integer
    End Class

End Namespace
