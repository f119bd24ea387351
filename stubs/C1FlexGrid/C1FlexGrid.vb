' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid.C1FlexGrid): own row/column model, shown and edited through a WinForms DataGridView.
' StyleInfo format: entries "Name{BackColor:Color;ForeColor:Color;Font:Family, Size;}" one after another; whatever else is in the string is ignored.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace C1.Win.C1FlexGrid
    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As ColumnCollection
        Public ReadOnly Property Styles As New CellStyleCollection
        Public ReadOnly Property Tree As New GridTree
        Public Property AllowDelete As Boolean
        Public Property AllowDragging As AllowDraggingEnum = AllowDraggingEnum.Columns
        Public Property AllowSorting As AllowSortingEnum = AllowSortingEnum.Free
        Public Property AllowMerging As AllowMergingEnum
        Public Property AllowResizing As AllowResizingEnum = AllowResizingEnum.Columns
        Public Property AllowEditing As Boolean = True
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum
        Public Property KeyActionEnter As KeyActionEnum
        Public Property KeyActionTab As KeyActionEnum
        Public Property ExtendLastCol As Boolean
        Public Property SelectionMode As SelectionModeEnum
        Public Property VisualStyle As VisualStyle
        Public Property ShowThemedHeaders As ShowThemedHeadersEnum
        Public Property SubtotalPosition As SubtotalPositionEnum
        ''' <summary>List for the cell being edited: "a|b|c" (a leading "|" lets the user type), "..." a cell button.</summary>
        Public Property ComboList As String = ""
        Public Property EditMask As String = ""
        ''' <summary>The control editing the current cell, Nothing when no cell is being edited.</summary>
        Public ReadOnly Property Editor As Control

        Public Event BeforeEdit As RowColEventHandler
        Public Event AfterEdit As RowColEventHandler
        Public Event CellButtonClick As RowColEventHandler
        Public Event ValidateEdit As ValidateEditEventHandler
        Public Event RowColChange As EventHandler
        Public Event SelChange As EventHandler
        Public Event AfterRowColChange As RangeEventHandler
        Public Event AfterSort As SortColEventHandler
        Public Event AfterDragColumn As DragRowColEventHandler

        Private ReadOnly dgv As New DataGridView
        ''' <summary>With frozen columns, scrolls the columns after them by hiding those scrolled past: Mono's DataGridView scrolls frozen columns away.</summary>
        Private ReadOnly hbar As New HScrollBar With {.Dock = DockStyle.Bottom, .LargeChange = 1, .Visible = False}
        Private _allowAddNew, _posted, _dirty, _init, _syncing As Boolean
        Private _redraw As Boolean = True
        Private _row As Integer = -1, _col As Integer = -1, _defWidth As Integer = 90
        Private _styleInfo, _columnInfo As String
        Private vis As New List(Of Integer), _sortCol As Integer = -1, _sortOrder As SortFlags
        Private editRow, editCol As Integer, cellBtn As Label

        Public Sub New()
            _Rows = New RowCollection(Me)
            _Cols = New ColumnCollection(Me)
            With dgv
                .Dock = DockStyle.Fill
                .VirtualMode = True
                .ReadOnly = True
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowHeadersVisible = False
                .EnableHeadersVisualStyles = False
                .BackgroundColor = SystemColors.AppWorkspace
                ' Its own, so that the form's, made when a first list editor is added, doesn't rebind it: Mono then makes the first cell current.
                .BindingContext = New BindingContext
            End With
            AddHandler dgv.CellValueNeeded, AddressOf Dgv_CellValueNeeded
            AddHandler dgv.CellFormatting, AddressOf Dgv_CellFormatting
            AddHandler dgv.CellPainting, Sub(s, e) If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso MergedUp(e.RowIndex + 1, e.ColumnIndex) Then e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            AddHandler dgv.CurrentCellChanged, AddressOf Dgv_CurrentCellChanged
            AddHandler dgv.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then StartEdit(Nothing)
            AddHandler dgv.CellClick, AddressOf Dgv_CellClick
            AddHandler dgv.ColumnHeaderMouseClick, AddressOf Dgv_HeaderClick
            AddHandler dgv.ColumnDisplayIndexChanged, AddressOf Dgv_ColumnDragged
            AddHandler dgv.ColumnWidthChanged, Sub(s, e) If Not _syncing AndAlso e.Column.Index < Cols.Count Then Cols(e.Column.Index).Width = e.Column.Width
            AddHandler dgv.KeyDown, AddressOf Dgv_KeyDown
            AddHandler dgv.KeyPress, Sub(s, e) If Not Char.IsControl(e.KeyChar) Then StartEdit(e.KeyChar.ToString()) : e.Handled = True
            AddHandler dgv.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler dgv.Click, Sub(s, e) OnClick(e)
            AddHandler dgv.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler dgv.MouseClick, Sub(s, e) OnMouseClick(e)
            Controls.Add(dgv)
            AddHandler hbar.ValueChanged, Sub(s, e) Changed()
            Controls.Add(hbar)
            TabStop = False
            Cols.Count = 10 : Cols.Fixed = 1
            Rows.Count = 1 : Rows.Fixed = 1
        End Sub

#Region "model"
        Public Property AllowAddNew As Boolean
            Get
                Return _allowAddNew
            End Get
            Set(value As Boolean)
                _allowAddNew = value
                Rows.Sync()
            End Set
        End Property

        ''' <summary>Designer column info "count,fixed,...,defaultWidth,Columns:"; the count and width are used.</summary>
        Public Property ColumnInfo As String
            Get
                Return _columnInfo
            End Get
            Set(value As String)
                _columnInfo = value
                Dim p() As String = If(value, "").Split(","c)
                If p.Length > 5 Then
                    ' Only the column count, the fixed-column count and the default width are read
                    ' here; the per-column entries after "Columns:", which C1FlexGrid uses to
                    ' restore each column's settings, are ignored in this stub.
                    Cols.Count = CInt(Val(p(0))) : Cols.Fixed = CInt(Val(p(1)))
                    If Val(p(5)) > 0 Then _defWidth = CInt(Val(p(5)))
                End If
            End Set
        End Property

        Public Property StyleInfo As String
            Get
                Return _styleInfo
            End Get
            Set(value As String)
                _styleInfo = value
                ' Only BackColor, ForeColor and Font are applied from each style entry; C1FlexGrid
                ' also reads settings such as alignment, borders and format, which this stub
                ' drops.
                For Each m As Match In Regex.Matches(If(value, ""), "(\w+)\s*\{([^}]*)\}")
                    Dim s As CellStyle = If(Styles(m.Groups(1).Value), Styles.Add(m.Groups(1).Value))
                    For Each entry As String In m.Groups(2).Value.Split(";"c)
                        Dim kv() As String = entry.Split(New Char() {":"c}, 2)
                        If kv.Length < 2 Then Continue For
                        Try
                            Select Case kv(0).Trim().ToLowerInvariant()
                                Case "backcolor" : s.BackColor = CType(New ColorConverter().ConvertFromInvariantString(kv(1).Trim()), Color)
                                Case "forecolor" : s.ForeColor = CType(New ColorConverter().ConvertFromInvariantString(kv(1).Trim()), Color)
                                Case "font" : s.Font = CType(New FontConverter().ConvertFromInvariantString(kv(1).Trim()), Font)
                            End Select
                        Catch
                        End Try
                    Next
                Next
                Changed()
            End Set
        End Property

        Public Property Redraw As Boolean
            Get
                Return _redraw
            End Get
            Set(value As Boolean)
                _redraw = value
                If value Then RefreshView()
            End Set
        End Property

        Default Public Property Item(row As Integer, col As Object) As Object
            Get
                Return GetData(row, col)
            End Get
            Set(value As Object)
                SetData(row, col, value)
            End Set
        End Property

        Public Function GetData(row As Integer, col As Object) As Object
            Dim v As Object = Nothing
            Rows(row).cells.TryGetValue(Cols(col), v)
            Return v
        End Function

        ''' <summary>Stores the value, converted to the column's (or row's) DataType when coerce is set; False when it could not be converted,
        ''' and then the cell keeps its value, except in a fixed row (captions are text in a column of any type).</summary>
        Public Function SetData(row As Integer, col As Object, value As Object, Optional coerce As Boolean = True) As Boolean
            Dim r As Row = Rows(row), c As Column = Cols(col), ok As Boolean = True
            Dim t As Type = If(c.DataType, r.DataType)
            If coerce AndAlso t IsNot Nothing AndAlso value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso Not t.IsInstanceOfType(value) Then
                If TypeOf value Is String AndAlso CStr(value) = "" AndAlso t IsNot GetType(String) Then
                    value = Nothing
                Else
                    Try
                        value = Convert.ChangeType(value, If(Nullable.GetUnderlyingType(t), t))
                    Catch
                        If row >= Rows.Fixed Then Return False
                        ok = False
                    End Try
                End If
            End If
            r.cells(c) = If(IsDBNull(value), Nothing, value) ' a database NULL is kept as an empty cell
            If _redraw Then dgv.Invalidate()
            Return ok
        End Function

        ''' <summary>The cell as shown: DataMap text, Format applied.</summary>
        Public Function GetDataDisplay(row As Integer, col As Object) As String
            Dim v As Object = GetData(row, col), c As Column = Cols(col)
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Dim map As IDictionary = If(c.DataMap, Rows(row).DataMap)
            If map IsNot Nothing Then
                For Each de As DictionaryEntry In map
                    If Equals(de.Key, v) OrElse Convert.ToString(de.Key) = Convert.ToString(v) Then Return Convert.ToString(de.Value)
                Next
            End If
            If Not String.IsNullOrEmpty(c.Format) AndAlso TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(c.Format, Nothing)
            If TypeOf v Is Date Then Return If(CDate(v).TimeOfDay.Ticks = 0, CDate(v).ToShortDateString(), CDate(v).ToString("g"))
            Return Convert.ToString(v)
        End Function

        ''' <summary>Appends a row; the text holds the cells separated by tabs.</summary>
        Public Function AddItem(item As String) As Row
            Dim r As Row = Rows.Add(), p() As String = If(item, "").Split(ControlChars.Tab)
            For i As Integer = 0 To Math.Min(p.Length, Cols.Count) - 1
                SetData(r.Index, i, p(i))
            Next
            Return r
        End Function

        Public Sub RemoveItem(index As Integer)
            Rows.Remove(index)
        End Sub

        Public Sub Clear(Optional flags As ClearFlags = ClearFlags.All)
            For Each r As Row In Rows
                If (flags And ClearFlags.Content) <> 0 Then r.cells.Clear()
                If (flags And ClearFlags.Style) <> 0 Then r.styles.Clear()
            Next
            Changed()
        End Sub

        Public Sub SetCellStyle(row As Integer, col As Integer, newStyle As CellStyle)
            Rows(row).styles(Cols(col)) = newStyle
            If _redraw Then dgv.Invalidate()
        End Sub

        ''' <summary>Current cell.</summary>
        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                MoveTo(value, _col)
            End Set
        End Property
        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                MoveTo(_row, value)
            End Set
        End Property
        Private Sub MoveTo(r As Integer, c As Integer)
            If r = _row AndAlso c = _col Then Return
            _row = r : _col = c
            ShowCurrent()
            RaiseEvent RowColChange(Me, EventArgs.Empty)
            ' The RangeEventArgs is raised empty here, while C1FlexGrid fills it with the old and
            ' new selection ranges.
            RaiseEvent AfterRowColChange(Me, New RangeEventArgs)
            RaiseEvent SelChange(Me, EventArgs.Empty)
        End Sub

        Public Property TopRow As Integer
            Get
                Return If(vis.Count > 0 AndAlso dgv.FirstDisplayedScrollingRowIndex >= 0, vis(dgv.FirstDisplayedScrollingRowIndex), 0)
            End Get
            Set(value As Integer)
                RefreshView()
                Dim i As Integer = vis.FindIndex(Function(x) x >= value)
                If i >= 0 Then Try : dgv.FirstDisplayedScrollingRowIndex = i : Catch : End Try
            End Set
        End Property
        Public Property LeftCol As Integer
            Get
                Return Math.Max(0, dgv.FirstDisplayedScrollingColumnIndex)
            End Get
            Set(value As Integer)
                RefreshView()
                Try : dgv.FirstDisplayedScrollingColumnIndex = Math.Max(value, Cols.Fixed) : Catch : End Try
            End Set
        End Property

        Public Sub AutoSizeCols()
            AutoSizeCols(0, Cols.Count - 1, 0)
        End Sub
        Public Sub AutoSizeCols(col1 As Integer, col2 As Integer, extraSpace As Integer)
            For c As Integer = col1 To Math.Min(col2, Cols.Count - 1)
                AutoSizeCol(c, extraSpace)
            Next
        End Sub
        ''' <summary>Width of the widest text of the column.</summary>
        Public Sub AutoSizeCol(col As Integer, Optional extraSpace As Integer = 0)
            ' measures the header texts and the longest texts of the other rows
            Dim w As Integer = 20, texts As New List(Of String), maxLen As Integer
            For r As Integer = 0 To Rows.Count - 1
                Dim s As String = GetDataDisplay(r, col)
                If r < Rows.Fixed Then
                    w = Math.Max(w, TextRenderer.MeasureText(s, If(Styles.Fixed.Font, Font)).Width + 8)
                ElseIf s.Length >= maxLen - 2 Then
                    texts.Add(s) : maxLen = Math.Max(maxLen, s.Length)
                End If
            Next
            For Each s As String In texts
                If s.Length >= maxLen - 2 Then w = Math.Max(w, TextRenderer.MeasureText(s, Font).Width + 8)
            Next
            Cols(col).Width = w + extraSpace
            Changed()
        End Sub

        ''' <summary>Sorts the data rows below the fixed rows on one column (stable); node rows keep their places.</summary>
        Public Sub Sort(order As SortFlags, col As Integer)
            Dim L As List(Of Row) = Rows.L, c As Column = Cols(col), slots As New List(Of Integer), part As New List(Of Row)
            For i As Integer = Rows.Fixed To L.Count - 1
                If Not L(i).isNodeRow AndAlso Not L(i).isNewRow Then slots.Add(i) : part.Add(L(i))
            Next
            Dim pos As New Dictionary(Of Row, Integer)
            For i As Integer = 0 To part.Count - 1 : pos(part(i)) = i : Next
            part.Sort(Function(a, b)
                          Dim va As Object = Nothing, vb As Object = Nothing
                          a.cells.TryGetValue(c, va) : b.cells.TryGetValue(c, vb)
                          ' Only a value of exactly Descending sorts in reverse, and text is
                          ' always compared ignoring case; C1FlexGrid also honours flags such as
                          ' IgnoreCase and AsDisplayed, which this stub ignores.
                          Dim k As Integer = Compare(va, vb) * If(order = SortFlags.Descending, -1, 1)
                          Return If(k <> 0, k, pos(a) - pos(b))
                      End Function)
            For i As Integer = 0 To slots.Count - 1 : L(slots(i)) = part(i) : Next
            Rows.Sync()
        End Sub
        Private Shared Function Compare(a As Object, b As Object) As Integer
            Dim na As Boolean = a Is Nothing OrElse IsDBNull(a), nb As Boolean = b Is Nothing OrElse IsDBNull(b)
            If na OrElse nb Then Return If(nb, 0, -1) + If(na, 0, 1)
            If TypeOf a Is Date AndAlso TypeOf b Is Date Then Return Date.Compare(CDate(a), CDate(b))
            If Not TypeOf a Is String AndAlso Not TypeOf b Is String AndAlso IsNumeric(a) AndAlso IsNumeric(b) Then Return CDbl(a).CompareTo(CDbl(b))
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
        End Function
#End Region

#Region "subtotals"
        Public Sub Subtotal(aggType As AggregateEnum)
            Subtotal(aggType, 0, -1, -1, Nothing)
        End Sub
        ''' <summary>Adds (or updates) a node row per group of equal values in groupOn (-1: one group of all rows) with the aggregate of totalOn; Clear removes them.</summary>
        Public Sub Subtotal(aggType As AggregateEnum, level As Integer, groupOn As Integer, totalOn As Integer, Optional caption As String = Nothing)
            Dim L As List(Of Row) = Rows.L
            If aggType = AggregateEnum.Clear Then
                L.RemoveAll(Function(r) r.isNodeRow)
                For Each r As Row In L : r.Visible = True : Next
                Rows.Sync()
                Return
            End If
            ' groups of consecutive data rows with equal group value
            Dim groups As New List(Of List(Of Row)), keys As New List(Of Object), last As Object = Nothing
            For i As Integer = Rows.Fixed To L.Count - 1
                Dim r As Row = L(i)
                If r.isNodeRow OrElse r.isNewRow Then Continue For
                Dim k As Object = If(groupOn < 0, "", Convert.ToString(GetData(i, groupOn)))
                If groups.Count = 0 OrElse Not Equals(k, last) Then groups.Add(New List(Of Row)) : keys.Add(If(groupOn < 0, Nothing, GetData(i, groupOn)))
                groups(groups.Count - 1).Add(r)
                last = k
            Next
            Dim grand As Double = 0
            If aggType = AggregateEnum.Percent Then
                For Each gr As List(Of Row) In groups : grand += Aggregate(AggregateEnum.Sum, gr, totalOn) : Next
            End If
            Dim capCol As Integer = If(Tree.Column >= 0, Tree.Column, If(groupOn >= 0, groupOn, Cols.Fixed))
            For gi As Integer = 0 To groups.Count - 1
                Dim gr As List(Of Row) = groups(gi), above As Boolean = SubtotalPosition = SubtotalPositionEnum.AboveData
                Dim at As Integer = If(above, L.IndexOf(gr(0)) - 1, L.IndexOf(gr(gr.Count - 1)) + 1)
                Dim node As Row = If(at >= 0 AndAlso at < L.Count AndAlso L(at).isNodeRow AndAlso L(at).level = level, L(at), Nothing)
                If node Is Nothing Then
                    node = Rows.Insert(If(above, at + 1, at))
                    node.isNodeRow = True : node.level = level
                    node.Style = If(Styles("Subtotal" & level), Styles.Add("Subtotal" & level))
                    Dim cap As String = If(caption, If(groupOn < 0, "Grand Total", "Total {0}"))
                    If capCol < Cols.Count Then node.cells(Cols(capCol)) = String.Format(cap, keys(gi))
                End If
                Dim v As Double = Aggregate(aggType, gr, totalOn)
                If aggType = AggregateEnum.Percent Then v = If(grand = 0, 0, v / grand * 100)
                If totalOn >= 0 AndAlso totalOn < Cols.Count Then node.cells(Cols(totalOn)) = v
            Next
            Rows.Sync()
        End Sub
        Private Function Aggregate(agg As AggregateEnum, gr As List(Of Row), col As Integer) As Double
            Dim n As Integer, s As Double, mx As Double = Double.MinValue, mn As Double = Double.MaxValue
            If col < 0 OrElse col >= Cols.Count Then Return 0
            For Each r As Row In gr
                Dim v As Object = Nothing
                r.cells.TryGetValue(Cols(col), v)
                If v Is Nothing OrElse IsDBNull(v) OrElse Convert.ToString(v) = "" Then Continue For
                n += 1
                If Not IsNumeric(v) Then Continue For
                Dim d As Double = CDbl(v)
                s += d : mx = Math.Max(mx, d) : mn = Math.Min(mn, d)
            Next
            Select Case agg
                Case AggregateEnum.Count : Return n
                Case AggregateEnum.Average : Return If(n = 0, 0, s / n)
                Case AggregateEnum.Max : Return If(n = 0, 0, mx)
                Case AggregateEnum.Min : Return If(n = 0, 0, mn)
                ' Aggregates this stub does not handle, such as standard deviation and variance,
                ' fall through to the sum; C1FlexGrid computes them.
                Case Else : Return s
            End Select
        End Function
#End Region

#Region "view"
        ''' <summary>Model changed: the view is rebuilt once the current work is done (or when Redraw is set).</summary>
        Friend Sub Changed()
            _dirty = True
            If _redraw AndAlso Not _init AndAlso Not _posted AndAlso IsHandleCreated Then
                _posted = True
                BeginInvoke(New MethodInvoker(AddressOf RefreshView))
            End If
        End Sub
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            _dirty = True
            RefreshView()
        End Sub
        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            dgv.Focus()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _init = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _init = False
            Changed()
        End Sub

        Private Sub RefreshView()
            _posted = False
            If Not _dirty OrElse Not _redraw OrElse _init Then Return
            _dirty = False
            _syncing = True
            Try
                Rows.Renum() : Cols.Renum()
                ' Row -1 (no row selected, as frmFarmAdmin sets it before reselecting) is kept when rows are added.
                If _row >= Rows.Count Then _row = If(Rows.Count > Rows.Fixed, Rows.Fixed, -1)
                If _col >= Cols.Count OrElse (_col < 0 AndAlso Cols.Count > Cols.Fixed) Then _col = If(Cols.Count > Cols.Fixed, Cols.Fixed, -1)
                Dim top As Integer = dgv.FirstDisplayedScrollingRowIndex, same As Boolean = dgv.ColumnCount = Cols.Count
                For i As Integer = 0 To Math.Min(Cols.Count, dgv.ColumnCount) - 1
                    same = same AndAlso (TypeOf dgv.Columns(i) Is DataGridViewCheckBoxColumn) = (Cols(i).DataType Is GetType(Boolean))
                Next
                If Not same Then dgv.RowCount = 0
                Do While dgv.ColumnCount > Cols.Count
                    dgv.Columns.RemoveAt(dgv.ColumnCount - 1)
                Loop
                Dim frozen As Integer = Cols.Fixed + Cols.Frozen
                hbar.Visible = Cols.Frozen > 0 : hbar.Maximum = Math.Max(0, Cols.Count - frozen - 1)
                If Not hbar.Visible Then hbar.Value = 0
                ' The grid's own sideways scroll, hidden with frozen columns, is first taken back to the first column, as its arrow would.
                If hbar.Visible Then
                    For Each own As HScrollBar In dgv.Controls.OfType(Of HScrollBar)().Where(Function(b) b.Value > 0)
                        own.Value = 0
                        GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(own, {New ScrollEventArgs(ScrollEventType.First, 0)})
                    Next
                End If
                dgv.ScrollBars = If(hbar.Visible, ScrollBars.Vertical, ScrollBars.Both)
                For i As Integer = 0 To Cols.Count - 1
                    Dim c As Column = Cols(i), isBool As Boolean = c.DataType Is GetType(Boolean)
                    If i < dgv.ColumnCount AndAlso (TypeOf dgv.Columns(i) Is DataGridViewCheckBoxColumn) <> isBool Then dgv.Columns.RemoveAt(i)
                    If i >= dgv.ColumnCount OrElse (TypeOf dgv.Columns(i) Is DataGridViewCheckBoxColumn) <> isBool Then
                        Dim dc As DataGridViewColumn = If(isBool, New DataGridViewCheckBoxColumn, CType(New DataGridViewTextBoxColumn, DataGridViewColumn))
                        dc.SortMode = DataGridViewColumnSortMode.Programmatic
                        dgv.Columns.Insert(i, dc)
                    End If
                    With dgv.Columns(i)
                        .HeaderText = If(Rows.Fixed > 0 AndAlso Rows.Count > 0, GetDataDisplay(0, i), "")
                        .Visible = c.Visible AndAlso (i < frozen OrElse i >= frozen + hbar.Value)
                        ' Mono fills the last column only when its mode turns to Fill, so the mode is cleared before the width is set.
                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                        .Width = If(c.Width > 0, c.Width, _defWidth)
                        .Frozen = i < frozen
                        .DisplayIndex = i
                        .AutoSizeMode = If(ExtendLastCol AndAlso i = Cols.Count - 1, DataGridViewAutoSizeColumnMode.Fill, DataGridViewAutoSizeColumnMode.NotSet)
                        .DefaultCellStyle.Alignment = If(c.TextAlign = TextAlignEnum.RightCenter, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.MiddleLeft)
                    End With
                Next
                vis.Clear()
                ' Only row 0 becomes the DataGridView column header. Any further fixed rows are
                ' listed as ordinary scrolling rows that take the fixed style, while C1FlexGrid
                ' keeps all fixed rows at the top.
                For i As Integer = If(Rows.Fixed > 0, 1, 0) To Rows.Count - 1
                    If Rows(i).Visible Then vis.Add(i)
                Next
                dgv.ColumnHeadersVisible = Rows.Fixed > 0
                dgv.ColumnHeadersDefaultCellStyle.Font = Styles.Fixed.Font
                ' Mono draws no header text that does not fit, so the header row is as high as its font needs.
                dgv.ColumnHeadersHeight = Math.Max(23, TextRenderer.MeasureText("Ag", If(Styles.Fixed.Font, dgv.Font)).Height + 8)
                dgv.ColumnHeadersDefaultCellStyle.BackColor = If(Styles.Fixed.BackColor.IsEmpty, SystemColors.Control, Styles.Fixed.BackColor)
                ' Mono draws no text in a cell too low for it
                dgv.RowTemplate.Height = Math.Max(Rows.DefaultSize, Math.Max(If(Styles.Normal.Font, Font).Height, If(Styles.Fixed.Font, Font).Height) + 6)
                dgv.BorderStyle = If(BorderStyle = Util.BaseControls.BorderStyleEnum.None, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
                ' Only Row selection gets full-row highlighting, and MultiSelect is off. Every
                ' other SelectionModeEnum value, including the range and list-box modes that
                ' C1FlexGrid supports, selects a single cell here.
                dgv.SelectionMode = If(SelectionMode = SelectionModeEnum.Row, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
                dgv.MultiSelect = False
                dgv.AllowUserToResizeColumns = AllowResizing <> AllowResizingEnum.None
                ' Dragging is enabled only for AllowDraggingEnum.Columns; row dragging, which
                ' C1FlexGrid offers, is not available in this stub.
                dgv.AllowUserToOrderColumns = AllowDragging = AllowDraggingEnum.Columns
                If Not Styles.EmptyArea.BackColor.IsEmpty Then dgv.BackgroundColor = Styles.EmptyArea.BackColor
                If Not Styles.Highlight.BackColor.IsEmpty Then dgv.DefaultCellStyle.SelectionBackColor = Styles.Highlight.BackColor
                If Not Styles.Focus.BackColor.IsEmpty AndAlso SelectionMode = SelectionModeEnum.Row Then dgv.DefaultCellStyle.SelectionBackColor = Styles.Focus.BackColor
                If Not Styles.Focus.ForeColor.IsEmpty Then dgv.DefaultCellStyle.SelectionForeColor = Styles.Focus.ForeColor
                If dgv.ColumnCount > 0 Then dgv.RowCount = vis.Count
                If top > 0 AndAlso top < vis.Count Then dgv.FirstDisplayedScrollingRowIndex = top
                ShowCurrent()
            Finally
                _syncing = False
            End Try
            dgv.Invalidate()
        End Sub

        Private Sub ShowCurrent()
            If _dirty OrElse Not IsHandleCreated Then Return
            Dim i As Integer = vis.BinarySearch(_row)
            _syncing = True
            Try
                If i >= 0 AndAlso _col >= 0 AndAlso _col < dgv.ColumnCount AndAlso dgv.Columns(_col).Visible Then
                    dgv.CurrentCell = dgv(_col, i)
                ElseIf i < 0 Then
                    dgv.CurrentCell = Nothing : dgv.ClearSelection()
                End If
            Catch
            Finally
                _syncing = False
            End Try
        End Sub

        Private Function ModelRow(dgvRow As Integer) As Integer
            Return If(dgvRow >= 0 AndAlso dgvRow < vis.Count AndAlso vis(dgvRow) < Rows.Count, vis(dgvRow), -1)
        End Function

        ''' <summary>The cell (shown row, column) is drawn as one with the cell above it: merging on for the grid and the column,
        ''' the same text, and the cell to its left merged with the one above it too (RestrictAll).</summary>
        Private Function MergedUp(dgvRow As Integer, c As Integer) As Boolean
            Dim r As Integer = ModelRow(dgvRow), p As Integer = ModelRow(dgvRow - 1)
            ' Every AllowMerging value other than None acts as a vertical merge restricted by the
            ' columns to the left; C1FlexGrid's other modes, such as free or horizontal merging,
            ' are not reproduced.
            If AllowMerging = AllowMergingEnum.None OrElse p < Rows.Fixed OrElse r < 0 OrElse Not Cols(c).AllowMerging Then Return False
            Return GetDataDisplay(r, c) = GetDataDisplay(p, c) AndAlso (c = 0 OrElse MergedUp(dgvRow, c - 1))
        End Function

        Private Sub Dgv_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs)
            Dim r As Integer = ModelRow(e.RowIndex)
            If r < 0 OrElse e.ColumnIndex >= Cols.Count Then Return
            If TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
                Dim v As Object = GetData(r, e.ColumnIndex)
                e.Value = IsChecked(v)
            Else
                Dim s As String = GetDataDisplay(r, e.ColumnIndex)
                ' Node rows show a "+ " or "- " text prefix here, where C1FlexGrid draws outline
                ' buttons and tree lines.
                If Rows(r).isNodeRow AndAlso e.ColumnIndex = Tree.Column Then s = If(Rows(r).collapsed, "+ ", "- ") & s
                If MergedUp(e.RowIndex, e.ColumnIndex) Then s = ""
                e.Value = s
            End If
        End Sub

        Private Sub Dgv_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            Dim r As Integer = ModelRow(e.RowIndex)
            If r < 0 OrElse e.ColumnIndex >= Cols.Count Then Return
            Dim rw As Row = Rows(r), st As CellStyle = Nothing
            Dim top As Integer = e.RowIndex ' a merged cell takes the colours of its first row
            Do While MergedUp(top, e.ColumnIndex) : top -= 1 : Loop
            Apply(e.CellStyle, Styles.Normal)
            If top Mod 2 = 1 Then Apply(e.CellStyle, Styles.Alternate)
            If r < Rows.Fixed OrElse e.ColumnIndex < Cols.Fixed Then
                Apply(e.CellStyle, Styles.Fixed)
                If Styles.Fixed.BackColor.IsEmpty Then e.CellStyle.BackColor = SystemColors.Control
                e.CellStyle.SelectionBackColor = e.CellStyle.BackColor : e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
            End If
            Apply(e.CellStyle, rw.Style)
            If rw.styles.TryGetValue(Cols(e.ColumnIndex), st) Then Apply(e.CellStyle, st)
        End Sub
        Private Shared Sub Apply(cs As DataGridViewCellStyle, s As CellStyle)
            If s Is Nothing Then Return
            If Not s.BackColor.IsEmpty Then cs.BackColor = s.BackColor
            If Not s.ForeColor.IsEmpty Then cs.ForeColor = s.ForeColor
            If s.Font IsNot Nothing Then cs.Font = s.Font
        End Sub

        Private Sub Dgv_CurrentCellChanged(sender As Object, e As EventArgs)
            If _syncing OrElse _Editor IsNot Nothing OrElse dgv.CurrentCell Is Nothing Then Return
            Dim r As Integer = ModelRow(dgv.CurrentCell.RowIndex)
            If r >= 0 Then MoveTo(r, dgv.CurrentCell.ColumnIndex)
        End Sub

        ''' <summary>A check-box cell's state: a Boolean, or the text of one ("True") stored before the column became Boolean.</summary>
        Private Shared Function IsChecked(v As Object) As Boolean
            Dim b As Boolean
            Return If(TypeOf v Is Boolean, CBool(v), Boolean.TryParse(Convert.ToString(v), b) AndAlso b)
        End Function

        Private Sub Dgv_CellClick(sender As Object, e As DataGridViewCellEventArgs)
            Dim r As Integer = ModelRow(e.RowIndex)
            If r < 0 OrElse e.ColumnIndex < 0 Then Return
            If Rows(r).isNodeRow AndAlso e.ColumnIndex = Tree.Column Then
                Rows(r).Node.Collapsed = Not Rows(r).collapsed
            ElseIf TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn AndAlso CanEdit(r, e.ColumnIndex) Then
                Dim a As New RowColEventArgs(r, e.ColumnIndex)
                RaiseEvent BeforeEdit(Me, a)
                If a.Cancel Then Return
                Dim v As Object = GetData(r, e.ColumnIndex)
                Commit(r, e.ColumnIndex, Not IsChecked(v))
            End If
        End Sub

        Private Sub Dgv_HeaderClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            If AllowSorting = AllowSortingEnum.None OrElse e.Button <> MouseButtons.Left Then Return
            ' Any AllowSorting value other than None sorts on a header click and toggles between
            ' ascending and descending.
            Dim order As SortFlags = If(_sortCol = e.ColumnIndex AndAlso _sortOrder = SortFlags.Ascending, SortFlags.Descending, SortFlags.Ascending)
            _sortCol = e.ColumnIndex : _sortOrder = order
            Sort(order, e.ColumnIndex)
            RaiseEvent AfterSort(Me, New SortColEventArgs(e.ColumnIndex, order))
        End Sub

        Private Sub Dgv_ColumnDragged(sender As Object, e As DataGridViewColumnEventArgs)
            If _syncing OrElse _posted Then Return
            _posted = True
            BeginInvoke(New MethodInvoker(AddressOf ApplyColumnOrder))
        End Sub
        ''' <summary>After the user dragged a column: the model takes the order shown.</summary>
        Private Sub ApplyColumnOrder()
            Dim order As New List(Of Column)(Cols.L), moved As Column = Nothing
            order.Sort(Function(a, b) dgv.Columns(a.Index).DisplayIndex - dgv.Columns(b.Index).DisplayIndex)
            For i As Integer = 0 To order.Count - 1
                If moved Is Nothing AndAlso order(i) IsNot Cols.L(i) Then moved = order(i)
            Next
            Cols.L.Clear() : Cols.L.AddRange(order)
            Cols.Frozen = Cols.Frozen
            _posted = False
            RefreshView()
            ' The column's new index is passed as both arguments; C1FlexGrid reports the old and
            ' new positions separately.
            If moved IsNot Nothing Then RaiseEvent AfterDragColumn(Me, New DragRowColEventArgs(moved.Index, moved.Index))
        End Sub
#End Region

#Region "editing"
        Private Function CanEdit(r As Integer, c As Integer) As Boolean
            Return AllowEditing AndAlso r >= Rows.Fixed AndAlso c >= Cols.Fixed AndAlso r < Rows.Count AndAlso c < Cols.Count AndAlso Not Rows(r).isNodeRow
        End Function

        Private Sub Dgv_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.F2 Then
                StartEdit(Nothing) : e.Handled = True
            ElseIf e.KeyCode = Keys.Delete AndAlso AllowDelete AndAlso AllowEditing AndAlso SelectionMode = SelectionModeEnum.Row AndAlso _row >= Rows.Fixed AndAlso _row < Rows.Count AndAlso Not Rows(_row).isNewRow Then
                RemoveItem(_row)
            End If
        End Sub

        ''' <summary>Shows an editor over the current cell: a list, a text box with a "..." button, a mask, or plain text.</summary>
        Private Sub StartEdit(typed As String)
            If _Editor IsNot Nothing OrElse dgv.CurrentCell Is Nothing Then Return
            Dim r As Integer = _row, c As Integer = _col
            If Not CanEdit(r, c) OrElse TypeOf dgv.Columns(c) Is DataGridViewCheckBoxColumn Then Return
            Dim a As New RowColEventArgs(r, c)
            RaiseEvent BeforeEdit(Me, a)
            If a.Cancel OrElse Not AllowEditing Then Return
            Dim col As Column = Cols(c), list As String = If(ComboList <> "", ComboList, If(col.ComboList, ""))
            Dim map As IDictionary = If(col.DataMap, Rows(r).DataMap), ed As Control
            cellBtn = Nothing
            If col.Editor IsNot Nothing Then
                ed = col.Editor
            ElseIf list = "..." Then
                ed = New TextBox
                cellBtn = New Label With {.Text = "...", .BorderStyle = Windows.Forms.BorderStyle.FixedSingle, .TextAlign = ContentAlignment.MiddleCenter, .BackColor = SystemColors.Control}
                AddHandler cellBtn.Click, Sub()
                                              EndEdit(False)
                                              RaiseEvent CellButtonClick(Me, New RowColEventArgs(r, c))
                                          End Sub
            ElseIf list <> "" OrElse map IsNot Nothing Then
                Dim cb As New ComboBox With {.DropDownStyle = If(list.StartsWith("|") OrElse (map Is Nothing AndAlso list = ""), ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)}
                If map IsNot Nothing Then
                    For Each de As DictionaryEntry In map : cb.Items.Add(Convert.ToString(de.Value)) : Next
                Else
                    cb.Items.AddRange(list.TrimStart("|"c).Split("|"c))
                End If
                Dim cur As String = GetDataDisplay(r, c)
                cb.SelectedIndex = cb.Items.IndexOf(cur)
                If cb.DropDownStyle = ComboBoxStyle.DropDown Then cb.Text = cur
                ed = cb
            ElseIf If(col.EditMask, EditMask) <> "" Then
                ed = New MaskedTextBox(If(col.EditMask, EditMask))
            Else
                ed = New TextBox
            End If
            If Not TypeOf ed Is ComboBox OrElse CType(ed, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then ed.Text = If(typed, GetDataDisplay(r, c))
            editRow = r : editCol = c : _Editor = ed
            Dim rc As Rectangle = dgv.GetCellDisplayRectangle(c, dgv.CurrentCell.RowIndex, False)
            If cellBtn IsNot Nothing Then
                cellBtn.Bounds = New Rectangle(rc.Right - 22, rc.Top, 22, rc.Height)
                rc.Width -= 22
                Controls.Add(cellBtn) : cellBtn.BringToFront()
            End If
            ed.Bounds = rc
            AddHandler ed.KeyDown, AddressOf Editor_KeyDown
            AddHandler ed.Leave, AddressOf Editor_Leave
            Controls.Add(ed) : ed.BringToFront()
            ed.Focus()
            If typed IsNot Nothing AndAlso TypeOf ed Is TextBoxBase Then CType(ed, TextBoxBase).SelectionStart = typed.Length
        End Sub

        Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Escape Then
                EndEdit(False) : e.Handled = True
            ElseIf e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Tab Then
                e.Handled = True : e.SuppressKeyPress = True
                If EndEdit(True) Then
                    ' Tab always moves across, and KeyActionTab is never read. Any KeyActionEnter
                    ' value other than None also moves across, so MoveDown does not move down here
                    ' as it does in C1FlexGrid.
                    Dim across As Boolean = e.KeyCode = Keys.Tab OrElse KeyActionEnter <> KeyActionEnum.None
                    Dim dr As Integer = vis.BinarySearch(_row)
                    If across AndAlso _col < Cols.Count - 1 Then
                        MoveTo(_row, _col + 1)
                    ElseIf dr >= 0 AndAlso dr < vis.Count - 1 Then
                        MoveTo(vis(dr + 1), If(across, Cols.Fixed, _col))
                    End If
                End If
            End If
        End Sub
        Private Sub Editor_Leave(sender As Object, e As EventArgs)
            If _Editor Is sender Then EndEdit(True)
        End Sub

        ''' <summary>ValidateEdit (may cancel), store the value, AfterEdit. False when the edit stays open.</summary>
        Private Function EndEdit(save As Boolean) As Boolean
            Dim ed As Control = _Editor
            If ed Is Nothing Then Return True
            If save Then
                Dim v As New ValidateEditEventArgs(editRow, editCol)
                RaiseEvent ValidateEdit(Me, v)
                If v.Cancel Then ed.Focus() : Return False
            End If
            _Editor = Nothing
            RemoveHandler ed.Leave, AddressOf Editor_Leave
            RemoveHandler ed.KeyDown, AddressOf Editor_KeyDown
            Controls.Remove(ed)
            If cellBtn IsNot Nothing Then Controls.Remove(cellBtn) : cellBtn = Nothing
            dgv.Focus()
            If save Then
                ' a DataMap turns the chosen text back into its key
                Dim value As Object = ed.Text, map As IDictionary = If(Cols(editCol).DataMap, Rows(editRow).DataMap)
                If map IsNot Nothing Then
                    For Each de As DictionaryEntry In map
                        If Convert.ToString(de.Value) = ed.Text Then value = de.Key : Exit For
                    Next
                End If
                Commit(editRow, editCol, value)
            End If
            Return True
        End Function

        Private Sub Commit(r As Integer, c As Integer, value As Object)
            SetData(r, c, value)
            If Rows(r).isNewRow Then Rows(r).isNewRow = False : Rows.Sync()
            RaiseEvent AfterEdit(Me, New RowColEventArgs(r, c))
            Changed()
        End Sub
#End Region

#Region "output"
        ''' <summary>Cells to write: visible rows and columns, header rows when asked, as displayed or raw.</summary>
        Private Function Table(flags As FileFlags) As List(Of String())
            Dim t As New List(Of String())
            For r As Integer = 0 To Rows.Count - 1
                If Not Rows(r).Visible OrElse Rows(r).isNewRow OrElse (r < Rows.Fixed AndAlso (flags And FileFlags.IncludeFixedCells) = 0) Then Continue For
                Dim line As New List(Of String)
                For c As Integer = 0 To Cols.Count - 1
                    If Not Cols(c).Visible OrElse (c < Cols.Fixed AndAlso (flags And FileFlags.IncludeFixedCells) = 0) Then Continue For
                    line.Add(If((flags And FileFlags.AsDisplayed) <> 0 OrElse r < Rows.Fixed, GetDataDisplay(r, c), Convert.ToString(GetData(r, c))))
                Next
                t.Add(line.ToArray())
            Next
            Return t
        End Function

        Public Sub SaveGrid(fileName As String, format As FileFormatEnum, Optional flags As FileFlags = FileFlags.None)
            Dim sep As String = If(format = FileFormatEnum.TextTab, ControlChars.Tab, ",")
            Dim sb As New StringBuilder
            For Each line As String() In Table(flags)
                sb.AppendLine(String.Join(sep, Array.ConvertAll(line, Function(s) If(s.IndexOfAny((sep & """" & vbCrLf).ToCharArray()) >= 0, """" & s.Replace("""", """""") & """", s))))
            Next
            File.WriteAllText(fileName, sb.ToString(), Encoding.UTF8)
        End Sub

        ''' <summary>Writes an Excel 2003 XML workbook (SpreadsheetML) with one sheet.</summary>
        Public Sub SaveExcel(fileName As String, sheetName As String, Optional flags As FileFlags = FileFlags.None)
            Dim esc As Func(Of String, String) = Function(s) Security.SecurityElement.Escape(s)
            Dim sb As New StringBuilder("<?xml version=""1.0""?><?mso-application progid=""Excel.Sheet""?>" & vbCrLf &
                "<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">" &
                "<Worksheet ss:Name=""" & esc(If(sheetName, "Sheet1")) & """><Table>" & vbCrLf)
            For Each line As String() In Table(flags)
                sb.Append("<Row>")
                For Each s As String In line
                    Dim num As Boolean = s <> "" AndAlso Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Nothing)
                    sb.Append("<Cell><Data ss:Type=""" & If(num, "Number", "String") & """>" & esc(s) & "</Data></Cell>")
                Next
                sb.AppendLine("</Row>")
            Next
            sb.Append("</Table></Worksheet></Workbook>")
            File.WriteAllText(fileName, sb.ToString(), Encoding.UTF8)
        End Sub

        ''' <summary>Prints the visible cells (headers included) through WinForms printing.</summary>
        Public Function PrintGrid(docName As String, flags As PrintGridFlags) As Boolean
            ' The printout is plain black text in gray boxes, without the cell colours and styles
            ' that C1FlexGrid prints.
            prTable = Table(FileFlags.IncludeFixedCells Or FileFlags.AsDisplayed) : prFlags = flags : prWidths.Clear()
            For c As Integer = 0 To Cols.Count - 1
                If Cols(c).Visible Then prWidths.Add(If(Cols(c).Width > 0, Cols(c).Width, _defWidth))
            Next
            Dim doc As New PrintDocument With {.DocumentName = docName}
            AddHandler doc.BeginPrint, Sub() prLine = 0
            AddHandler doc.PrintPage, AddressOf PrintPage
            If (flags And PrintGridFlags.ShowPageSetupDialog) <> 0 Then
                Dim ps As New PageSetupDialog With {.Document = doc}
                If ps.ShowDialog() <> DialogResult.OK Then Return False
            End If
            If (flags And PrintGridFlags.ShowPreviewDialog) <> 0 Then
                Dim pv As New PrintPreviewDialog With {.Document = doc}
                pv.ShowDialog()
                Return True
            End If
            If (flags And PrintGridFlags.ShowPrintDialog) <> 0 Then
                Dim pd As New PrintDialog With {.Document = doc}
                If pd.ShowDialog() <> DialogResult.OK Then Return False
            End If
            doc.Print()
            Return True
        End Function
        Private prTable As List(Of String()), prWidths As New List(Of Integer), prLine As Integer, prFlags As PrintGridFlags
        Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
            Dim m As Rectangle = e.MarginBounds, total As Integer = 0, h As Integer = Font.Height + 4, y As Integer = 0
            For Each w As Integer In prWidths : total += w : Next
            Dim sc As Single = If((prFlags And (PrintGridFlags.FitToPageWidth Or PrintGridFlags.FitToPage)) <> 0 AndAlso total > m.Width, CSng(m.Width / total), 1.0F)
            e.Graphics.TranslateTransform(m.Left, m.Top) : e.Graphics.ScaleTransform(sc, sc)
            Do While prLine < prTable.Count AndAlso (y + h) * sc <= m.Height
                Dim x As Integer = 0, line As String() = prTable(prLine)
                Dim f As Font = If(prLine < Rows.Fixed, If(Styles.Fixed.Font, Font), Font)
                ' On Mono's printer pages (not previews) DrawString draws nothing into a layout rectangle and takes its point
                ' and font size in points, not in the page's 1/100 inch: the text is cut to the cell and drawn at the origin
                ' moved to the cell and, on those pages, scaled from 1/100 inch to points.
                Dim ts As Single = If(CType(sender, PrintDocument).PrintController.IsPreview, 1, 0.72F)
                For c As Integer = 0 To Math.Min(line.Length, prWidths.Count) - 1
                    e.Graphics.DrawRectangle(Pens.Gray, x, y, prWidths(c), h)
                    Dim s As String = line(c)
                    Do While s <> "" AndAlso e.Graphics.MeasureString(s, f).Width > prWidths(c) - 4
                        s = s.Substring(0, s.Length - 1)
                    Loop
                    Dim state As Drawing2D.GraphicsState = e.Graphics.Save()
                    e.Graphics.TranslateTransform(x + 2, y + 2) : e.Graphics.ScaleTransform(ts, ts)
                    e.Graphics.DrawString(s, f, Brushes.Black, 0, 0)
                    e.Graphics.Restore(state)
                    x += prWidths(c)
                Next
                y += h : prLine += 1
            Loop
            e.HasMorePages = prLine < prTable.Count
        End Sub
#End Region
    End Class
End Namespace
