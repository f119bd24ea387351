' Stand-in for ComponentOne C1Chart (C1.Win.C1Chart): a plain chart control, not the vendor's renderer.
' It draws the series it is given (lines, bars, areas, pie slices, radar) with System.Drawing,
' with header, legend, axis titles, value labels and data labels; it prints and saves as an image.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace C1.Win.C1Chart

    Public Enum Chart2DTypeEnum : XYPlot : Pie : Bar : Area : Radar : End Enum
    Public Enum AnnotationMethodEnum : Values : ValueLabels : End Enum
    Public Enum AttachMethodEnum : Coordinate : DataIndex : End Enum
    Public Enum BorderStyleEnum : None : Solid : End Enum
    Public Enum LabelCompassEnum : Auto : Radial : End Enum
    Public Enum LegendOrientationEnum : Auto : Horizontal : Vertical : End Enum
    Public Enum PrintScaleEnum : None : ScaleToFit : End Enum

    Public Class ChartDataArray
        Private mItems As New List(Of Object)
        Public Property Length() As Integer
            Get
                Return mItems.Count
            End Get
            Set(ByVal value As Integer)
                While mItems.Count < value : mItems.Add(Nothing) : End While
                If mItems.Count > value Then mItems.RemoveRange(value, mItems.Count - value)
            End Set
        End Property
        Default Public Property Item(ByVal index As Integer) As Object
            Get
                Return mItems(index)
            End Get
            Set(ByVal value As Object)
                mItems(index) = value
            End Set
        End Property
        Public Sub CopyDataIn(ByVal data As Object)
            mItems = New List(Of Object)
            For Each v As Object In CType(data, IEnumerable) : mItems.Add(v) : Next
        End Sub
    End Class

    Public Class ChartDataSeries
        Public Label As String = ""
        Public ReadOnly PointData As New ChartDataArray
        Public ReadOnly X As New ChartDataArray
        Public ReadOnly Y As New ChartDataArray
        Friend ReadOnly Property Count() As Integer
            Get
                Return If(Y.Length > 0, Y.Length, PointData.Length)
            End Get
        End Property
        Friend Function Pt(ByVal i As Integer) As PointF
            If Y.Length > 0 Then Return New PointF(CSng(If(i < X.Length, X(i), i + 1)), CSng(Y(i)))
            Return CType(PointData(i), PointF)
        End Function
    End Class

    Public Class ChartDataSeriesCollection
        Inherits List(Of ChartDataSeries)
        Public Function AddNewSeries() As ChartDataSeries
            Dim s As New ChartDataSeries
            Add(s)
            Return s
        End Function
    End Class

    Public Class ChartData
        Public ReadOnly SeriesList As New ChartDataSeriesCollection
    End Class

    Public Class ChartGroup
        Public ChartType As Chart2DTypeEnum = Chart2DTypeEnum.XYPlot
        Public ReadOnly ChartData As New ChartData
    End Class

    Public Class ChartGroups
        Public ReadOnly Group0 As New ChartGroup
        Public ReadOnly Group1 As New ChartGroup
    End Class

    Public Class ValueLabelsCollection
        Inherits SortedList(Of Double, String)
        Public Overloads Sub Add(ByVal value As Object, ByVal text As String)
            Me(CDbl(value)) = text
        End Sub
    End Class

    Public Class Axis
        ''' <summary>
        ''' The stub never reads AnnoMethod: X labels come only from ValueLabels, and the Y axis
        ''' always shows six numeric ticks. C1Chart instead switches between numeric values and
        ''' ValueLabels based on this setting.
        ''' </summary>
        Public AnnoMethod As AnnotationMethodEnum
        Public AnnotationRotation As Integer
        Public Text As String = ""
        Public ReadOnly ValueLabels As New ValueLabelsCollection
    End Class

    Public Class View3D
        ''' <summary>
        ''' Depth and Elevation give the C1Chart plot a 3D look; this stub never reads them, so
        ''' every chart is drawn flat.
        ''' </summary>
        Public Depth As Integer
        Public Elevation As Integer
    End Class

    Public Class PlotArea
        Public ReadOnly View3D As New View3D
    End Class

    Public Class Area
        Public ReadOnly AxisX As New Axis
        Public ReadOnly AxisY As New Axis
        Public ReadOnly AxisY2 As New Axis
        Public ReadOnly PlotArea As New PlotArea
    End Class

    Public Class AttachMethodData
        Public GroupIndex As Integer
        Public SeriesIndex As Integer
        Public PointIndex As Integer
    End Class

    Public Class Label
        ''' <summary>
        ''' Only pie charts draw labels here, and placement uses only SeriesIndex and Offset;
        ''' AttachMethod, PointIndex and Compass are ignored, unlike C1Chart, which places labels by
        ''' coordinate or data index and compass direction.
        ''' </summary>
        Public AttachMethod As AttachMethodEnum
        Public ReadOnly AttachMethodData As New AttachMethodData
        Public Compass As LabelCompassEnum
        Public Connected As Boolean
        Public Offset As Integer
        Public Text As String = ""
        Public Visible As Boolean
    End Class

    Public Class LabelsCollection
        Inherits List(Of Label)
        Public Function AddNewLabel() As Label
            Dim l As New Label
            Add(l)
            Return l
        End Function
    End Class

    Public Class ChartLabels
        Public ReadOnly LabelsCollection As New LabelsCollection
    End Class

    Public Class Border
        Public BorderStyle As BorderStyleEnum = BorderStyleEnum.Solid
    End Class

    Public Class Style
        Public ReadOnly Border As New Border
        Public Font As Font
    End Class

    Public Class Title
        Public Text As String = ""
        Public ReadOnly Style As New Style
    End Class

    Public Class Legend
        Public Location As Point = New Point(-1, -1)
        ''' <summary>
        ''' Orientation is ignored here; the legend is always drawn as a vertical list.
        ''' </summary>
        Public Orientation As LegendOrientationEnum
        Public ReadOnly Style As New Style
        Public Visible As Boolean
    End Class

    Public Class Interaction
        Public Enabled As Boolean
    End Class

    Public Class C1Chart
        Inherits System.Windows.Forms.Control
        Implements ISupportInitialize

        Private Shared ReadOnly Colors() As Color = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.DarkOrange, Color.Teal, Color.SlateGray, Color.OliveDrab, Color.Orchid}
        Private mRepaint As Boolean = True
        ''' <summary>
        ''' Real C1Chart loads its settings from the PropBag string; this stub only stores it, so a
        ''' PropBag value configures nothing here.
        ''' </summary>
        Public PropBag As String = ""
        Public PrintDialogUsage As Boolean
        Public ChartGroups As ChartGroups
        Public ChartArea As Area
        Public ChartLabels As ChartLabels
        Public Header As Title
        Public Legend As Legend
        ''' <summary>
        ''' In C1Chart, Interaction.Enabled lets the user rotate, zoom and scroll with the mouse;
        ''' this stub has no mouse handling, so the flag changes nothing.
        ''' </summary>
        Public ReadOnly Interaction As New Interaction

        Public Sub New()
            SetStyle(System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer Or System.Windows.Forms.ControlStyles.ResizeRedraw, True)
            Reset()
        End Sub

        ''' <summary>
        ''' These ISupportInitialize methods do nothing here; only Repaint holds drawing back while
        ''' the chart is built.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Clears groups, series, labels, axes, header and legend.</summary>
        Public Sub Reset()
            ' Reset replaces every sub-object, so any reference to an old ChartGroups, Area,
            ' Legend or Header that a caller kept stops affecting the chart.
            ChartGroups = New ChartGroups
            ChartArea = New Area
            ChartLabels = New ChartLabels
            Header = New Title
            Legend = New Legend
            Invalidate()
        End Sub

        ''' <summary>False holds drawing while the chart is built; True draws it.</summary>
        Public Property Repaint() As Boolean
            Get
                Return mRepaint
            End Get
            Set(ByVal value As Boolean)
                mRepaint = value
                If value Then Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            If mRepaint Then DrawChart(e.Graphics, ClientRectangle)
        End Sub

        Private Function ChartImage() As Bitmap
            Dim bmp As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
            Using g As Graphics = Graphics.FromImage(bmp)
                DrawChart(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
            End Using
            Return bmp
        End Function

        Public Sub SaveImage(ByVal fileName As String, ByVal format As Imaging.ImageFormat)
            Using bmp As Bitmap = ChartImage()
                bmp.Save(fileName, format)
            End Using
        End Sub

        ''' <summary>Prints the chart on one page (ScaleToFit: as large as the margins allow), after the print dialog when PrintDialogUsage is set.</summary>
        Public Sub PrintChart(ByVal scale As PrintScaleEnum)
            Using doc As New Printing.PrintDocument, bmp As Bitmap = ChartImage()
                doc.DocumentName = Header.Text
                AddHandler doc.PrintPage, Sub(s, e)
                                              Dim r As Rectangle = e.MarginBounds
                                              Dim f As Single = 1
                                              If scale = PrintScaleEnum.ScaleToFit Then f = Math.Min(r.Width / bmp.Width, r.Height / bmp.Height)
                                              e.Graphics.DrawImage(bmp, r.Left, r.Top, bmp.Width * f, bmp.Height * f)
                                          End Sub
                If PrintDialogUsage Then
                    Using dlg As New System.Windows.Forms.PrintDialog With {.Document = doc}
                        If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    End Using
                End If
                doc.Print()
            End Using
        End Sub

        Private Function Groups() As List(Of ChartGroup)
            Dim l As New List(Of ChartGroup)
            For Each g As ChartGroup In {ChartGroups.Group0, ChartGroups.Group1}
                If g.ChartData.SeriesList.Count > 0 Then l.Add(g)
            Next
            Return l
        End Function

        Private Sub DrawChart(ByVal g As Graphics, ByVal r As Rectangle)
            g.Clear(BackColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim fnt As Font = Font
            Dim top As Integer = r.Top + 5
            If Header.Text <> "" Then
                Dim hf As Font = If(Header.Style.Font, New Font(fnt, FontStyle.Bold))
                Dim sz As SizeF = g.MeasureString(Header.Text, hf)
                g.DrawString(Header.Text, hf, Brushes.Black, r.Left + (r.Width - sz.Width) / 2, top)
                top += CInt(sz.Height) + 5
            End If
            Dim gs As List(Of ChartGroup) = Groups()
            If gs.Count = 0 Then Exit Sub
            Dim legendW As Integer = 0
            If Legend.Visible Then legendW = DrawLegend(g, r, gs, fnt)
            Dim plot As New Rectangle(r.Left + 60, top + 10, r.Width - 120 - legendW, r.Bottom - top - 110)
            If gs(0).ChartType = Chart2DTypeEnum.Pie Then
                DrawPie(g, gs(0), plot, fnt)
                Exit Sub
            End If
            If plot.Width < 10 OrElse plot.Height < 10 Then Exit Sub
            Dim xmin As Double = Double.MaxValue, xmax As Double = Double.MinValue
            For Each grp As ChartGroup In gs
                For Each s As ChartDataSeries In grp.ChartData.SeriesList
                    For i As Integer = 0 To s.Count - 1
                        xmin = Math.Min(xmin, s.Pt(i).X) : xmax = Math.Max(xmax, s.Pt(i).X)
                    Next
                Next
            Next
            If xmin > xmax Then xmin = 0 : xmax = 1
            Dim n As Integer = 1
            For Each grp As ChartGroup In gs
                For Each s As ChartDataSeries In grp.ChartData.SeriesList : n = Math.Max(n, s.Count) : Next
            Next
            mPad = plot.Width / (2.0F * n)
            Dim idx As Integer = 0
            For k As Integer = 0 To gs.Count - 1
                Dim grp As ChartGroup = gs(k)
                Dim ymax As Double = 0, ymin As Double = 0
                For Each s As ChartDataSeries In grp.ChartData.SeriesList
                    For i As Integer = 0 To s.Count - 1
                        ymax = Math.Max(ymax, s.Pt(i).Y) : ymin = Math.Min(ymin, s.Pt(i).Y)
                    Next
                Next
                If ymax = ymin Then ymax = ymin + 1
                Dim onRight As Boolean = grp Is ChartGroups.Group1
                If grp.ChartType = Chart2DTypeEnum.Radar Then
                    DrawRadar(g, grp, plot, ymax, idx, fnt)
                Else
                    If k = 0 Then DrawXAxis(g, plot, xmin, xmax, fnt)
                    DrawYAxis(g, plot, ymin, ymax, If(onRight, ChartArea.AxisY2, ChartArea.AxisY), onRight, fnt)
                    DrawSeries(g, grp, plot, xmin, xmax, ymin, ymax, idx)
                End If
                idx += grp.ChartData.SeriesList.Count
            Next
        End Sub

        Private Function DrawLegend(ByVal g As Graphics, ByVal r As Rectangle, ByVal gs As List(Of ChartGroup), ByVal fnt As Font) As Integer
            Dim items As New List(Of String)
            For Each grp As ChartGroup In gs
                For Each s As ChartDataSeries In grp.ChartData.SeriesList : items.Add(s.Label) : Next
            Next
            Dim w As Integer = 0
            For Each t As String In items : w = Math.Max(w, CInt(g.MeasureString(t, fnt).Width) + 20) : Next
            Dim lh As Integer = fnt.Height + 2
            Dim x As Integer = r.Right - w - 5, y As Integer = r.Top + 30
            If Legend.Location.X >= 0 Then x = r.Left + Legend.Location.X : y = r.Top + Math.Min(Legend.Location.Y, r.Height - lh * items.Count - 5)
            ' Legend colours run over all series in order, but DrawPie colours slices by series
            ' index within group 0 only.
            For i As Integer = 0 To items.Count - 1
                g.FillRectangle(New SolidBrush(Colors(i Mod Colors.Length)), x, y + i * lh + 2, 10, 10)
                g.DrawString(items(i), fnt, Brushes.Black, x + 14, y + i * lh)
            Next
            If Legend.Style.Border.BorderStyle <> BorderStyleEnum.None Then g.DrawRectangle(Pens.Gray, x - 3, y - 3, w + 3, lh * items.Count + 4)
            Return If(Legend.Location.X >= 0, 0, w + 10)
        End Function

        Private Sub DrawXAxis(ByVal g As Graphics, ByVal p As Rectangle, ByVal xmin As Double, ByVal xmax As Double, ByVal fnt As Font)
            Dim ax As Axis = ChartArea.AxisX
            g.DrawLine(Pens.Black, p.Left, p.Bottom, p.Right, p.Bottom)
            For Each kv As KeyValuePair(Of Double, String) In ax.ValueLabels
                Dim x As Single = XPos(p, kv.Key, xmin, xmax)
                g.DrawLine(Pens.Black, x, p.Bottom, x, p.Bottom + 3)
                If ax.AnnotationRotation = 0 Then
                    g.DrawString(kv.Value, fnt, Brushes.Black, x - g.MeasureString(kv.Value, fnt).Width / 2, p.Bottom + 4)
                Else
                    DrawTurned(g, kv.Value, fnt, x + fnt.Height / 2.0F, p.Bottom + 4, ax.AnnotationRotation)
                End If
            Next
            If ax.Text <> "" Then g.DrawString(ax.Text, fnt, Brushes.Black, p.Left + p.Width \ 2 - g.MeasureString(ax.Text, fnt).Width / 2, p.Bottom + 80)
        End Sub

        Private Sub DrawYAxis(ByVal g As Graphics, ByVal p As Rectangle, ByVal ymin As Double, ByVal ymax As Double, ByVal ax As Axis, ByVal onRight As Boolean, ByVal fnt As Font)
            Dim x As Integer = If(onRight, p.Right, p.Left)
            g.DrawLine(Pens.Black, x, p.Top, x, p.Bottom)
            For i As Integer = 0 To 5
                Dim v As Double = ymin + (ymax - ymin) * i / 5
                Dim y As Single = YPos(p, v, ymin, ymax)
                Dim t As String = v.ToString("G4")
                g.DrawString(t, fnt, Brushes.Black, If(onRight, x + 4, x - 4 - g.MeasureString(t, fnt).Width), y - fnt.Height \ 2)
                If Not onRight Then g.DrawLine(Pens.Gainsboro, p.Left, y, p.Right, y)
            Next
            If ax.Text <> "" Then DrawTurned(g, ax.Text, fnt, If(onRight, x + 40, x - 58), p.Top + p.Height / 2.0F + g.MeasureString(ax.Text, fnt).Width / 2, -90)
        End Sub

        Private Shared Sub DrawTurned(ByVal g As Graphics, ByVal t As String, ByVal fnt As Font, ByVal x As Single, ByVal y As Single, ByVal angle As Single)
            Dim st As GraphicsState = g.Save()
            g.TranslateTransform(x, y)
            g.RotateTransform(angle)
            g.DrawString(t, fnt, Brushes.Black, 0, 0)
            g.Restore(st)
        End Sub

        Private mPad As Single = 20

        Private Function XPos(ByVal p As Rectangle, ByVal v As Double, ByVal min As Double, ByVal max As Double) As Single
            If max = min Then Return p.Left + p.Width \ 2
            Return CSng(p.Left + mPad + (p.Width - 2 * mPad) * (v - min) / (max - min))
        End Function

        Private Shared Function YPos(ByVal p As Rectangle, ByVal v As Double, ByVal min As Double, ByVal max As Double) As Single
            Return CSng(p.Bottom - p.Height * (v - min) / (max - min))
        End Function

        Private Sub DrawSeries(ByVal g As Graphics, ByVal grp As ChartGroup, ByVal p As Rectangle, ByVal xmin As Double, ByVal xmax As Double, ByVal ymin As Double, ByVal ymax As Double, ByVal idx As Integer)
            Dim list As ChartDataSeriesCollection = grp.ChartData.SeriesList
            For si As Integer = 0 To list.Count - 1
                Dim s As ChartDataSeries = list(si)
                Dim c As Color = Colors((idx + si) Mod Colors.Length)
                Dim pts As New List(Of PointF)
                For i As Integer = 0 To s.Count - 1
                    pts.Add(New PointF(XPos(p, s.Pt(i).X, xmin, xmax), YPos(p, s.Pt(i).Y, ymin, ymax)))
                Next
                If pts.Count = 0 Then Continue For
                Dim y0 As Single = YPos(p, Math.Max(ymin, 0), ymin, ymax)
                Select Case grp.ChartType
                    Case Chart2DTypeEnum.Bar
                        Dim bw As Single = Math.Max(2, 1.6F * mPad / list.Count)
                        For Each pt As PointF In pts
                            Dim bx As Single = pt.X - bw * list.Count / 2 + bw * si
                            g.FillRectangle(New SolidBrush(c), bx, Math.Min(pt.Y, y0), bw, Math.Abs(y0 - pt.Y))
                        Next
                    Case Chart2DTypeEnum.Area
                        Dim poly As New List(Of PointF)(pts)
                        poly.Add(New PointF(pts(pts.Count - 1).X, y0))
                        poly.Add(New PointF(pts(0).X, y0))
                        g.FillPolygon(New SolidBrush(Color.FromArgb(160, c)), poly.ToArray)
                    Case Else
                        If pts.Count > 1 Then g.DrawLines(New Pen(c, 2), pts.ToArray)
                        For Each pt As PointF In pts : g.FillEllipse(New SolidBrush(c), pt.X - 3, pt.Y - 3, 6, 6) : Next
                End Select
            Next
        End Sub

        Private Sub DrawRadar(ByVal g As Graphics, ByVal grp As ChartGroup, ByVal p As Rectangle, ByVal ymax As Double, ByVal idx As Integer, ByVal fnt As Font)
            Dim cx As Single = p.Left + p.Width / 2.0F, cy As Single = p.Top + p.Height / 2.0F
            Dim rad As Single = Math.Min(p.Width, p.Height) / 2.0F - 10
            Dim list As ChartDataSeriesCollection = grp.ChartData.SeriesList
            Dim n As Integer = 0
            For Each s As ChartDataSeries In list : n = Math.Max(n, s.Count) : Next
            If n = 0 Then Exit Sub
            For i As Integer = 0 To n - 1
                Dim a As Double = 2 * Math.PI * i / n - Math.PI / 2
                g.DrawLine(Pens.Gainsboro, cx, cy, cx + rad * CSng(Math.Cos(a)), cy + rad * CSng(Math.Sin(a)))
                Dim xv As Double = list(0).Pt(Math.Min(i, list(0).Count - 1)).X
                Dim t As String = Nothing
                If Not ChartArea.AxisX.ValueLabels.TryGetValue(xv, t) Then t = xv.ToString
                g.DrawString(t, fnt, Brushes.Black, cx + (rad + 4) * CSng(Math.Cos(a)), cy + (rad + 4) * CSng(Math.Sin(a)))
            Next
            For si As Integer = 0 To list.Count - 1
                Dim s As ChartDataSeries = list(si)
                Dim pts As New List(Of PointF)
                For i As Integer = 0 To s.Count - 1
                    Dim a As Double = 2 * Math.PI * i / n - Math.PI / 2
                    Dim rr As Single = CSng(rad * Math.Max(0, s.Pt(i).Y) / ymax)
                    pts.Add(New PointF(cx + rr * CSng(Math.Cos(a)), cy + rr * CSng(Math.Sin(a))))
                Next
                If pts.Count > 1 Then g.DrawPolygon(New Pen(Colors((idx + si) Mod Colors.Length), 2), pts.ToArray)
            Next
        End Sub

        Private Sub DrawPie(ByVal g As Graphics, ByVal grp As ChartGroup, ByVal p As Rectangle, ByVal fnt As Font)
            Dim list As ChartDataSeriesCollection = grp.ChartData.SeriesList
            Dim total As Double = 0
            For Each s As ChartDataSeries In list
                If s.Count > 0 Then total += Math.Abs(s.Pt(0).Y)
            Next
            If total = 0 Then Exit Sub
            Dim d As Integer = Math.Max(10, Math.Min(p.Width, p.Height) - 60)
            Dim box As New Rectangle(p.Left + (p.Width - d) \ 2, p.Top + (p.Height - d) \ 2 + 30, d, d)
            Dim start As Single = -90
            For si As Integer = 0 To list.Count - 1
                If list(si).Count = 0 Then Continue For
                Dim sweep As Single = CSng(360 * Math.Abs(list(si).Pt(0).Y) / total)
                g.FillPie(New SolidBrush(Colors(si Mod Colors.Length)), box, start, sweep)
                g.DrawPie(Pens.White, box, start, sweep)
                For Each l As Label In ChartLabels.LabelsCollection
                    If l.Visible AndAlso l.AttachMethodData.SeriesIndex = si Then
                        Dim a As Double = (start + sweep / 2) * Math.PI / 180
                        Dim r0 As Single = d / 2.0F, r1 As Single = r0 + l.Offset
                        Dim cx As Single = box.Left + r0, cy As Single = box.Top + r0
                        Dim tx As Single = cx + r1 * CSng(Math.Cos(a)), ty As Single = cy + r1 * CSng(Math.Sin(a))
                        If l.Connected Then g.DrawLine(Pens.Gray, cx + r0 * CSng(Math.Cos(a)), cy + r0 * CSng(Math.Sin(a)), tx, ty)
                        If Math.Cos(a) < 0 Then tx -= g.MeasureString(l.Text, fnt).Width
                        g.DrawString(l.Text, fnt, Brushes.Black, tx, ty - fnt.Height \ 2)
                    End If
                Next
                start += sweep
            Next
        End Sub

    End Class

End Namespace
