' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid): enums, event arguments, styles, rows and columns of the grid model.

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    ''' <summary>
    ''' Mimics the grid model of ComponentOne C1FlexGrid: enums with only some of the library's
    ''' members, event-argument classes, named cell styles, and the row and column collections. Each
    ''' row and column keeps a cached index. The collections mark it dirty after a change and
    ''' renumber it lazily when Index is read. Changes to visibility, counts, fixed rows or column
    ''' order call back into the owning grid's Changed.
    ''' </summary>
    Public Enum BorderStyleEnum
        None
        FixedSingle
        Fixed3D
        XpThemes
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid
    Public Enum KeyActionEnum
        None
        MoveDown
        MoveAcross
        MoveAcrossOut
    End Enum
    Public Enum AllowDraggingEnum
        None
        Columns
    End Enum
    Public Enum AllowSortingEnum
        None
        MultiColumn
        Free
    End Enum
    Public Enum AllowMergingEnum
        None
        RestrictAll
    End Enum
    Public Enum AllowResizingEnum
        None
        Columns
    End Enum
    <Flags> Public Enum SortFlags
        None = 0
        Ascending = 1
        Descending = 2
    End Enum
    Public Enum TextAlignEnum
        LeftCenter
        RightCenter
    End Enum
    <Flags> Public Enum PrintGridFlags
        None = 0
        FitToPage = 1
        FitToPageWidth = 2
        ShowPageSetupDialog = 4
        ShowPreviewDialog = 8
        ShowPrintDialog = 16
    End Enum
    Public Enum AggregateEnum
        None
        Clear
        Sum
        Percent
        Count
        Average
        Max
        Min
    End Enum
    Public Enum SelectionModeEnum
        Cell
        Row
    End Enum
    <Flags> Public Enum FileFlags
        None = 0
        IncludeFixedCells = 1
        AsDisplayed = 2
    End Enum
    Public Enum CellStyleEnum
        Normal
        Alternate
        Fixed
        Highlight
        Focus
        EmptyArea
        Subtotal0
        Subtotal1
        Subtotal2
    End Enum
    <Flags> Public Enum ClearFlags
        Content = 1
        Style = 2
        All = 3
    End Enum
    Public Enum SubtotalPositionEnum
        AboveData
        BelowData
    End Enum
    <Flags> Public Enum TreeStyleFlags
        None = 0
        Lines = 1
        Symbols = 2
    End Enum
    Public Enum VisualStyle
        Custom
        Office2007Blue
    End Enum
    Public Enum FileFormatEnum
        TextComma
        TextTab
    End Enum
    Public Enum ShowThemedHeadersEnum
        None
        Both
    End Enum

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer, Col As Integer
        Public Cancel As Boolean
        Public Sub New(row As Integer, col As Integer)
            Me.Row = row : Me.Col = col
        End Sub
    End Class
    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs
        Public Sub New(row As Integer, col As Integer)
            MyBase.New(row, col)
        End Sub
    End Class
    ''' <summary>
    ''' RangeEventArgs carries no members here, whereas the library's RangeEventArgs exposes
    ''' OldRange and NewRange.
    ''' </summary>
    Public Class RangeEventArgs
        Inherits EventArgs
    End Class
    Public Class SortColEventArgs
        Inherits EventArgs
        Public ReadOnly Col As Integer, Order As SortFlags
        Public Sub New(col As Integer, order As SortFlags)
            Me.Col = col : Me.Order = order
        End Sub
    End Class
    Public Class DragRowColEventArgs
        Inherits EventArgs
        Public ReadOnly Col As Integer, Position As Integer
        Public Sub New(col As Integer, position As Integer)
            Me.Col = col : Me.Position = position
        End Sub
    End Class
    Public Delegate Sub RowColEventHandler(sender As Object, e As RowColEventArgs)
    Public Delegate Sub ValidateEditEventHandler(sender As Object, e As ValidateEditEventArgs)
    Public Delegate Sub RangeEventHandler(sender As Object, e As RangeEventArgs)
    Public Delegate Sub SortColEventHandler(sender As Object, e As SortColEventArgs)
    Public Delegate Sub DragRowColEventHandler(sender As Object, e As DragRowColEventArgs)

    ''' <summary>Colours and font of a named style; empty colour / Nothing font = not set.</summary>
    Public Class CellStyle
        Public ReadOnly Property Name As String
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Friend Sub New(name As String)
            _Name = name
        End Sub
    End Class

    Public Class CellStyleCollection
        Private ReadOnly d As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)
        Friend Sub New()
            For Each n As String In [Enum].GetNames(GetType(CellStyleEnum))
                d(n) = New CellStyle(n) With {.BackColor = If(n.StartsWith("Subtotal"), SystemColors.ControlLight, Color.Empty)}
            Next
            Normal = d("Normal") : Alternate = d("Alternate") : Fixed = d("Fixed") : Highlight = d("Highlight") : Focus = d("Focus") : EmptyArea = d("EmptyArea")
        End Sub
        ''' <summary>
        ''' Only back colour, fore colour and font are copied from basedOn, because this CellStyle
        ''' has nothing else; the library's styles also carry alignment, borders, margins and more.
        ''' </summary>
        Public Function Add(name As String, Optional basedOn As String = Nothing) As CellStyle
            Dim s As New CellStyle(name), b As CellStyle = Item(basedOn)
            If b IsNot Nothing Then s.BackColor = b.BackColor : s.ForeColor = b.ForeColor : s.Font = b.Font
            d(name) = s
            Return s
        End Function
        Default Public ReadOnly Property Item(name As String) As CellStyle
            Get
                Dim s As CellStyle = Nothing
                If name IsNot Nothing Then d.TryGetValue(name, s)
                Return s
            End Get
        End Property
        Default Public ReadOnly Property Item(style As CellStyleEnum) As CellStyle
            Get
                Return d(style.ToString())
            End Get
        End Property
        Public ReadOnly Normal, Alternate, Fixed, Highlight, Focus, EmptyArea As CellStyle
    End Class

    ''' <summary>Key -> display text from a table (drop-down lists of a column).</summary>
    Public Class MultiColumnDictionary
        Inherits Specialized.OrderedDictionary
        ''' <summary>
        ''' Each key stores only the text of columns(displayColumn), and later rows with a repeated
        ''' key are skipped; the library's multi-column dictionary shows all the listed columns in
        ''' the drop-down.
        ''' </summary>
        Public Sub New(table As DataTable, keyColumn As String, columns As String(), displayColumn As Integer)
            For Each r As DataRow In table.Rows
                If Not Contains(r(keyColumn)) Then Add(r(keyColumn), Convert.ToString(r(columns(displayColumn))))
            Next
        End Sub
    End Class

    Public Class GridTree
        Public Property Column As Integer = -1
        Public Property Style As TreeStyleFlags
    End Class

    Public Class Node
        Private ReadOnly r As Row
        Friend Sub New(row As Row)
            r = row
        End Sub
        ''' <summary>Hides or shows the rows under the node, up to the next node of the same or an outer level.</summary>
        Public Property Collapsed As Boolean
            Get
                Return r.collapsed
            End Get
            Set(value As Boolean)
                r.collapsed = value
                Dim L As List(Of Row) = r.g.Rows.L
                For i As Integer = r.Index + 1 To L.Count - 1
                    If L(i).IsNode AndAlso L(i).level <= r.level Then Exit For
                    If Not L(i).IsNode Then L(i).Visible = Not value
                Next
                r.g.Changed()
            End Set
        End Property
    End Class

    Public MustInherit Class RowCol
        Friend g As C1FlexGrid
        Friend ix As Integer
        Private _visible As Boolean = True
        Public Property DataType As Type
        Public Property UserData As Object
        Public Property DataMap As IDictionary
        Public Property Style As CellStyle
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If g IsNot Nothing Then g.Changed()
            End Set
        End Property
        Public MustOverride ReadOnly Property Index As Integer
    End Class

    Public Class Row
        Inherits RowCol
        Friend ReadOnly cells As New Dictionary(Of Column, Object)
        Friend ReadOnly styles As New Dictionary(Of Column, CellStyle)
        Friend isNewRow As Boolean, isNodeRow As Boolean, level As Integer, collapsed As Boolean, groupKey As Object
        Friend Sub New(grid As C1FlexGrid)
            g = grid
        End Sub
        Public Overrides ReadOnly Property Index As Integer
            Get
                g.Rows.Renum()
                Return ix
            End Get
        End Property
        Default Public Property Item(col As Object) As Object
            Get
                Return g.GetData(Index, col)
            End Get
            Set(value As Object)
                g.SetData(Index, col, value)
            End Set
        End Property
        Public ReadOnly Property IsNew As Boolean
            Get
                Return isNewRow
            End Get
        End Property
        Public ReadOnly Property IsNode As Boolean
            Get
                Return isNodeRow
            End Get
        End Property
        Public ReadOnly Property Node As Node
            Get
                Return If(isNodeRow, New Node(Me), Nothing)
            End Get
        End Property
    End Class

    Public Class Column
        Inherits RowCol
        Private _caption As String
        Public Property Name As String
        Public Property Width As Integer = -1
        Public Property Format As String
        Public Property ComboList As String
        Public Property EditMask As String
        Public Property Editor As Control
        Public Property TextAlign As TextAlignEnum
        Public Property AllowMerging As Boolean
        Friend Sub New(grid As C1FlexGrid)
            g = grid
        End Sub
        Public Overrides ReadOnly Property Index As Integer
            Get
                g.Cols.Renum()
                Return ix
            End Get
        End Property
        ''' <summary>The text of the column in the first fixed row.</summary>
        Public Property Caption As String
            Get
                If g.Rows.Fixed > 0 AndAlso g.Rows.Count > 0 Then Return Convert.ToString(g(0, Index))
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                If g.Rows.Fixed > 0 AndAlso g.Rows.Count > 0 Then g(0, Index) = value
            End Set
        End Property
    End Class

    Public Class RowCollection
        Implements IEnumerable
        Private ReadOnly g As C1FlexGrid
        Friend ReadOnly L As New List(Of Row)
        Private _fixed As Integer, dirty As Boolean
        Friend Sub New(grid As C1FlexGrid)
            g = grid
        End Sub
        Friend Sub Renum()
            If Not dirty Then Return
            For i As Integer = 0 To L.Count - 1
                L(i).ix = i
            Next
            dirty = False
        End Sub
        ''' <summary>Keeps at least Fixed rows and, with AllowAddNew, one new row at the end.</summary>
        Friend Sub Sync()
            Dim nr As Row = If(L.Count > 0 AndAlso L(L.Count - 1).isNewRow, L(L.Count - 1), Nothing)
            If nr IsNot Nothing Then L.RemoveAt(L.Count - 1)
            Do While L.Count < _fixed
                L.Add(New Row(g))
            Loop
            If g.AllowAddNew Then L.Add(If(nr, New Row(g) With {.isNewRow = True}))
            dirty = True
            g.Changed()
        End Sub
        Public Property Count As Integer
            Get
                Return L.Count
            End Get
            Set(value As Integer)
                If L.Count > 0 AndAlso L(L.Count - 1).isNewRow Then L.RemoveAt(L.Count - 1)
                If value < L.Count Then L.RemoveRange(value, L.Count - value)
                _fixed = Math.Min(_fixed, value)
                Do While L.Count < value
                    L.Add(New Row(g))
                Loop
                Sync()
                If value = 0 Then g.Row = -1 ' no row to hold the cursor: -1, with the cursor's events
            End Set
        End Property
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                _fixed = value
                Sync()
            End Set
        End Property
        Public Property DefaultSize As Integer = 18
        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return L(index)
            End Get
        End Property
        ''' <summary>
        ''' Insert is Friend in this stub, while the library's RowCollection.Insert is public.
        ''' </summary>
        Friend Function Insert(index As Integer) As Row
            Dim r As New Row(g)
            L.Insert(index, r)
            If dirty OrElse index < L.Count - 2 Then
                dirty = True
            Else
                For i As Integer = index To L.Count - 1 : L(i).ix = i : Next
            End If
            g.Changed()
            Return r
        End Function
        ''' <summary>Appends a row (above the new row, if there is one).</summary>
        Public Function Add() As Row
            Return Insert(If(L.Count > 0 AndAlso L(L.Count - 1).isNewRow, L.Count - 1, L.Count))
        End Function
        Public Sub Remove(index As Integer)
            L.RemoveAt(index)
            Sync()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return L.GetEnumerator()
        End Function
    End Class

    Public Class ColumnCollection
        Implements IEnumerable
        Private ReadOnly g As C1FlexGrid
        Friend ReadOnly L As New List(Of Column)
        Private _fixed, _frozen As Integer, dirty As Boolean
        Friend Sub New(grid As C1FlexGrid)
            g = grid
        End Sub
        Friend Sub Renum()
            If Not dirty Then Return
            For i As Integer = 0 To L.Count - 1
                L(i).ix = i
            Next
            dirty = False
        End Sub
        Private Sub Changed()
            dirty = True
            g.Changed()
        End Sub
        Public Property Count As Integer
            Get
                Return L.Count
            End Get
            Set(value As Integer)
                If value < L.Count Then L.RemoveRange(value, L.Count - value)
                _fixed = Math.Min(_fixed, value)
                Do While L.Count < value
                    L.Add(New Column(g))
                Loop
                Changed()
            End Set
        End Property
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                _fixed = value
                If L.Count < value Then Count = value Else Changed()
            End Set
        End Property
        ''' <summary>Number of columns after the fixed ones that stay in view when scrolling.</summary>
        Public Property Frozen As Integer
            Get
                Return _frozen
            End Get
            Set(value As Integer)
                _frozen = value
                Changed()
            End Set
        End Property
        Public Property MaxSize As Integer
        ''' <summary>By index, or by Name (Nothing when no column has it).</summary>
        Default Public ReadOnly Property Item(col As Object) As Column
            Get
                Dim i As Integer = IndexOf(col)
                Return If(i < 0, Nothing, L(i))
            End Get
        End Property
        Friend Function IndexOf(col As Object) As Integer
            If TypeOf col Is String Then
                For i As Integer = 0 To L.Count - 1
                    If String.Equals(L(i).Name, CStr(col), StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Return -1
            End If
            If TypeOf col Is Column Then Return CType(col, Column).Index
            Return CInt(col)
        End Function
        Public Sub Move(oldIndex As Integer, newIndex As Integer)
            Dim c As Column = L(oldIndex)
            L.RemoveAt(oldIndex)
            L.Insert(newIndex, c)
            Changed()
        End Sub
        Public Sub Remove(col As Column)
            L.Remove(col)
            Changed()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return L.GetEnumerator()
        End Function
    End Class
End Namespace
