' Turns the rows of the flexSelect grid into one SELECT statement held in GridSQL, and rebuilds
' the chart and grouping combo boxes, GridDataTypes and dtSort to match the chosen output columns.
' BuildSQL walks the grid twice. The first pass builds the select list, wrapping aggregated
' fields, and gathers sort settings into dtSort. The second builds the WHERE clause, the filter
' tooltip text and, once the aggregated fields are known, the GROUP BY list. These pieces are
' joined with sFrom and an ORDER BY taken from dtSort, while FormatSQLNumber rewrites numeric
' filter values as invariant-culture text.
#Region " Imports "

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports C1.Win.C1Chart
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports DataAnalyser.ClassGlobals
Imports RentaRio

#End Region

Partial Public Class frmSearch
    Inherits System.Windows.Forms.Form

    ' Column indexes of flexSelect, as laid out in frmSearch.vb.
    Private Enum ColumnNames
        ''' <summary>
        ''' Column 1 has no name here; the loops read it directly, and a value of True there puts
        ''' the row into the select list.
        ''' </summary>
        ColumnName = 0
        FieldName = 2
        [Operator] = 3
        ColumnValue = 4
        DataType = 5
        AggregateFunc = 8
        SortType = 9
        SortOrder = 10
    End Enum

    ''' <summary>
    ''' Reads grid rows from 1 upward, skipping row 0. If a filter value is missing, or the select
    ''' list comes out empty, GridSQL is left as an empty string and a message is shown.
    ''' </summary>
    Private Sub BuildSQL()

        Try
            ' accumulate the SQL based on the data entered in the grid

            Dim bAggregate As Boolean = False, bNoDataNumerics As Boolean = False
            Dim iArrayCount As Integer
            Dim sBetweenValue1 As String, sBetweenValue2 As String
            Dim arrValues() As String
            Dim sFilterCaption As String, sIsSelected As String, sIsAggregated As String, sSelectList As String
            Dim sWhereClause As String, sGroupBy As String, sChartCaption As String
            Dim rowSortData As DataRow

            ' Every accumulator starts empty because the builders below use an empty string to
            ' decide whether a separator such as ", " or " AND " is needed.
            sSelectList = "" : sWhereClause = ""
            sChartCaption = "" : sGroupBy = ""
            sIsAggregated = "" : sFilterCaption = ""
            ' Cleared first so an early Exit Sub leaves no statement from an earlier call behind.
            Me.GridSQL = ""

            ' CLEAR LIST BOXES
            Me.cboChartCaptions.Items.Clear()
            Me.cboChartValues.Items.Clear()
            Me.cboChartValues2.Items.Clear()
            Me.cboGroupField.Items.Clear()
            Me.cboGroupChange.Items.Clear()

            ' Emptied so its entries match, one for one and in order, the selected columns added
            ' in the first pass.
            While Me.GridDataTypes.Count > 0
                Me.GridDataTypes.Remove(1)
            End While

            ' Rebuilt from scratch on each call, so sort settings from earlier calls do not carry
            ' over.
            Me.dtSort.Rows.Clear()

            With Me.flexSelect

                ' First pass: only selected rows feed the select list, the combos, GridDataTypes
                ' and dtSort.
                For i As Integer = 1 To .Rows.Count - 1

                    ' build the fields lists
                    If .GetData(i, 1) = True Then
                        ' Example: aggregate "sum" on field t.Qty captioned Quantity with type 6
                        ' gives "ROUND(SUM(t.Qty),2) AS [Quantity]". A COUNT gives "COUNT(DISTINCT
                        ' t.Id) AS [Ids]", so repeated values are counted once.
                        If Not .GetData(i, CInt(ColumnNames.AggregateFunc)) = Nothing Then
                            ' an aggregate has been selected so build the sql around it
                            bAggregate = True
                            sIsAggregated = UCase(.GetData(i, CInt(ColumnNames.AggregateFunc)))
                            If sIsAggregated = "COUNT" Then
                                If .GetData(i, CInt(ColumnNames.DataType)) = 6 Then
                                    sSelectList = sSelectList & _
                                        IIf(sSelectList = "", "", ", ") & _
                                            "ROUND(" & sIsAggregated & "(DISTINCT " & _
                                                .GetData(i, CInt(ColumnNames.FieldName)) & _
                                            "),2) AS [" & .GetData(i, CInt(ColumnNames.ColumnName)) & "]"
                                Else
                                    sSelectList = sSelectList & _
                                        IIf(sSelectList = "", "", ", ") & _
                                            sIsAggregated & "(DISTINCT " & _
                                                .GetData(i, CInt(ColumnNames.FieldName)) & _
                                            ") AS [" & .GetData(i, CInt(ColumnNames.ColumnName)) & "]"
                                End If
                            Else
                                If .GetData(i, CInt(ColumnNames.DataType)) = 6 Then
                                    sSelectList = sSelectList & _
                                    IIf(sSelectList = "", "", ", ") & _
                                         "ROUND(" & sIsAggregated & "(" & _
                                                    .GetData(i, CInt(ColumnNames.FieldName)) & _
                                                "),2) AS [" & .GetData(i, CInt(ColumnNames.ColumnName)) & "]"
                                Else
                                    sSelectList = sSelectList & _
                                        IIf(sSelectList = "", "", ", ") & _
                                            sIsAggregated & "(" & _
                                                        .GetData(i, CInt(ColumnNames.FieldName)) & _
                                                    ") AS [" & .GetData(i, CInt(ColumnNames.ColumnName)) & "]"
                                End If
                            End If
                            ' Each aggregated field name is followed by ";" so the second pass can
                            ' match it as a whole name when it leaves that field out of GROUP BY.
                            sChartCaption = sChartCaption & .GetData(i, CInt(ColumnNames.FieldName)) & ";"
                        Else
                            ' A column with no aggregate goes through as the field expression,
                            ' aliased to its display caption.
                            sSelectList = sSelectList & _
                                IIf(sSelectList = "", "", ", ") & _
                                    .GetData(i, CInt(ColumnNames.FieldName)) & " AS [" & .GetData(i, CInt(ColumnNames.ColumnName)) & "]"
                        End If

                        ' Both sort type and sort order must be set. For an aggregated column the
                        ' sort key is the bare aggregate, for example "SUM(t.Qty)", without the
                        ' ROUND or DISTINCT used in the select list.
                        If Not .GetData(i, CInt(ColumnNames.SortType)) = Nothing And Not .GetData(i, CInt(ColumnNames.SortOrder)) = Nothing Then
                            rowSortData = Me.dtSort.Rows.Add()
                            If Not .GetData(i, CInt(ColumnNames.AggregateFunc)) = Nothing Then
                                rowSortData("FieldName") = UCase(.GetData(i, CInt(ColumnNames.AggregateFunc))) & "(" & .GetData(i, CInt(ColumnNames.FieldName)) & ")"
                            Else
                                rowSortData("FieldName") = .GetData(i, CInt(ColumnNames.FieldName))
                            End If
                            rowSortData("SortType") = .GetData(i, CInt(ColumnNames.SortType))
                            rowSortData("SortOrder") = .GetData(i, CInt(ColumnNames.SortOrder))
                        End If

                        ' Every selected column can be a chart caption or a grouping field, but
                        ' only types 3, 5 and 6 are offered as chart values.
                        Me.cboChartCaptions.Items.Add(New FlatComboBoxItem(.GetData(i, CInt(ColumnNames.ColumnName)), "", "", "", 0))
                        Me.cboGroupField.Items.Add(New FlatComboBoxItem(.GetData(i, CInt(ColumnNames.ColumnName)), "", "", "", 0))
                        Me.cboGroupChange.Items.Add(New FlatComboBoxItem(.GetData(i, CInt(ColumnNames.ColumnName)), "", "", "", 0))

                        Select Case Val(.GetData(i, CInt(ColumnNames.DataType)))
                            Case 3, 5, 6
                                Me.cboChartValues.Items.Add(New FlatComboBoxItem(.GetData(i, CInt(ColumnNames.ColumnName)), "", "", "", 0))
                                Me.cboChartValues2.Items.Add(New FlatComboBoxItem(.GetData(i, CInt(ColumnNames.ColumnName)), "", "", "", 0))
                            Case 12
                                ' A selected type 12 column turns off DISTINCT in a query without
                                ' aggregates.
                                bNoDataNumerics = True
                        End Select

                        ' One entry per selected column, in select-list order.
                        Me.GridDataTypes.Add(.GetData(i, CInt(ColumnNames.DataType)))

                    End If

                Next

                ' Second pass: any row with an operator adds a filter, whether or not it is
                ' selected for output.
                For i As Integer = 1 To .Rows.Count - 1
                    ' build the where clause
                    If Not .GetData(i, CInt(ColumnNames.Operator)) = Nothing Then
                        ' These operators need a value. Without one, the row is made current, a
                        ' message is shown and BuildSQL stops. Operators not listed here, such as
                        ' IS NULL, pass without a value.
                        Select Case CStr(.GetData(i, CInt(ColumnNames.Operator)))
                            Case "<", ">", "<=", ">=", "=", "Between", "Like", "= {..OR..}"
                                If .GetData(i, CInt(ColumnNames.ColumnValue)) = Nothing Then
                                    .Row = i
                                    MsgBox(myCaptions.ReadCaption(69) & .GetData(i, CInt(ColumnNames.ColumnName)), MsgBoxStyle.Critical, MyApp)
                                    Me.GridSQL = ""
                                    Exit Sub
                                End If
                        End Select
                        ' Each condition is wrapped in parentheses and joined to the others with
                        ' AND.
                        Select Case Val(.GetData(i, CInt(ColumnNames.DataType)))
                            Case 1
                                ' "Yes" becomes "= 1" and "No" becomes "= 0". Any other value adds
                                ' no condition, though the filter caption below still lists it.
                                If .GetData(i, CInt(ColumnNames.ColumnValue)) = "Yes" Then
                                    sWhereClause = sWhereClause & _
                                        IIf(sWhereClause = "", "", " AND ") & _
                                        "(" & .GetData(i, CInt(ColumnNames.FieldName)) & " = 1)"
                                ElseIf .GetData(i, CInt(ColumnNames.ColumnValue)) = "No" Then
                                    sWhereClause = sWhereClause & _
                                        IIf(sWhereClause = "", "", " AND ") & _
                                        "(" & .GetData(i, CInt(ColumnNames.FieldName)) & " = 0)"
                                End If
                            Case 3, 5, 6
                                ' Appending "" turns an empty cell into an empty string rather
                                ' than Nothing.
                                Dim sNumericValue As String = CStr(.GetData(i, CInt(ColumnNames.ColumnValue)) & "")
                                If UCase(CStr(.GetData(i, CInt(ColumnNames.Operator)))) = "BETWEEN" Then
                                    ' The Between text must read "low AND high". The search uses a
                                    ' text comparison, so " and " also matches. Example: "1e3 AND
                                    ' 2.50" becomes "1000 AND 2.50". If there is no AND, iAndPos
                                    ' is 0, Left raises, and the general handler takes over.
                                    Dim iAndPos As Integer = InStr(1, sNumericValue, " AND ", CompareMethod.Text)
                                    sNumericValue = FormatSQLNumber(Strings.Left(sNumericValue, iAndPos - 1)) & " AND " & FormatSQLNumber(Mid(sNumericValue, iAndPos + 5))
                                ElseIf sNumericValue.Trim() <> "" Then
                                    sNumericValue = FormatSQLNumber(sNumericValue)
                                End If
                                ' The operator from the grid is inserted exactly as written, with
                                ' the value left unquoted.
                                sWhereClause = sWhereClause & _
                                    IIf(sWhereClause = "", "", " AND ") & _
                                    "(" & .GetData(i, CInt(ColumnNames.FieldName)) & " " & .GetData(i, CInt(ColumnNames.Operator)) & " " & sNumericValue & ")"
                            Case 8
                                If .GetData(i, CInt(ColumnNames.Operator)) = "Between" Then
                                    ' Here " AND " is matched case-sensitively. Each half is
                                    ' parsed with CDate under the current culture and then passed
                                    ' through SQLDate.
                                    sBetweenValue1 = Strings.Left(CStr(.GetData(i, CInt(ColumnNames.ColumnValue))), InStr(1, CStr(.GetData(i, CInt(ColumnNames.ColumnValue))), " AND ") - 1)
                                    sBetweenValue1 = SQLDate(CDate(sBetweenValue1))
                                    sBetweenValue2 = Mid(CStr(.GetData(i, CInt(ColumnNames.ColumnValue))), InStr(1, CStr(.GetData(i, CInt(ColumnNames.ColumnValue))), " AND ") + 5)
                                    sBetweenValue2 = SQLDate(CDate(sBetweenValue2))

                                    sWhereClause = sWhereClause & _
                                        IIf(sWhereClause = "", "", " AND ") & _
                                        "(" & .GetData(i, CInt(ColumnNames.FieldName)) & " Between " & sBetweenValue1 & " AND " & sBetweenValue2 & ")"
                                Else
                                    ' Every other operator takes a single date value, parsed the
                                    ' same way.
                                    sWhereClause = sWhereClause & _
                                        IIf(sWhereClause = "", "", " AND ") & _
                                        "(" & .GetData(i, CInt(ColumnNames.FieldName)) & " " & .GetData(i, CInt(ColumnNames.Operator)) & " " & SQLDate(CDate(.GetData(i, CInt(ColumnNames.ColumnValue)))) & ")"
                                End If
                            Case 12
                                bNoDataNumerics = True
                                ' The value is quoted, with each single quote doubled: O'Brien
                                ' becomes 'O''Brien'. A type 12 filter also drops DISTINCT, even
                                ' when the column is not selected.
                                sWhereClause = sWhereClause & _
                                    IIf(sWhereClause = "", "", " AND ") & _
                                    "(" & .GetData(i, CInt(ColumnNames.FieldName)) & " " & .GetData(i, CInt(ColumnNames.Operator)) & " '" & Replace(.GetData(i, CInt(ColumnNames.ColumnValue)) & "", "'", "''") & "')"
                            Case 10
                                ' The value is a semicolon list. Example: "A;B" gives "((f)='A' OR
                                ' (f)='B')", and the outer parentheses keep the ORs together
                                ' inside the AND chain. A trailing ";" adds an empty piece that
                                ' matches (f)=''.
                                If .GetData(i, CInt(ColumnNames.Operator)) = "= {..OR..}" Then
                                    sIsSelected = ""
                                    arrValues = .GetData(i, CInt(ColumnNames.ColumnValue)).ToString.Split(";"c)
                                    For iArrayCount = 0 To CInt(arrValues.Length) - 1
                                        If sIsSelected = "" Then
                                            sIsSelected = "(" & .GetData(i, CInt(ColumnNames.FieldName)) & ")='" & Replace(arrValues(iArrayCount), "'", "''") & "'"
                                        Else
                                            sIsSelected = sIsSelected & " OR " & "(" & .GetData(i, CInt(ColumnNames.FieldName)) & ")='" & Replace(arrValues(iArrayCount), "'", "''") & "'"
                                        End If
                                    Next
                                    sIsSelected = IIf(sIsSelected = "", "", "(" & sIsSelected & ")")
                                    sWhereClause = sWhereClause & IIf(sWhereClause = "", sIsSelected, " AND " & sIsSelected)
                                Else
                                    ' IS NULL and IS NOT NULL ignore the value cell. Any other
                                    ' operator compares the field with the quoted text.
                                    If UCase(.GetData(i, CInt(ColumnNames.Operator))) = "IS NULL" Then
                                        sWhereClause = sWhereClause & _
                                        IIf(sWhereClause = "", "", " AND ") & _
                                        "(" & .GetData(i, CInt(ColumnNames.FieldName)) & " IS NULL)"
                                    ElseIf UCase(.GetData(i, CInt(ColumnNames.Operator))) = "IS NOT NULL" Then
                                        sWhereClause = sWhereClause & _
                                        IIf(sWhereClause = "", "", " AND ") & _
                                        "(" & .GetData(i, CInt(ColumnNames.FieldName)) & " IS NOT NULL)"
                                    Else
                                        sWhereClause = sWhereClause & _
                                        IIf(sWhereClause = "", "", " AND ") & _
                                        "(" & .GetData(i, CInt(ColumnNames.FieldName)) & " " & .GetData(i, CInt(ColumnNames.Operator)) & " '" & Replace(.GetData(i, CInt(ColumnNames.ColumnValue)) & "", "'", "''") & "')"
                                    End If
                                End If
                        End Select

                        ' The caption joins each filter row as entered, for example "Filter for
                        ' Crop = Wheat AND Year > 2000".
                        If CStr(sFilterCaption) = "" Then
                            sFilterCaption = "Filter for "
                        Else
                            sFilterCaption = sFilterCaption & " AND "
                        End If

                        sFilterCaption += .GetData(i, CInt(ColumnNames.ColumnName)) & " " & .GetData(i, CInt(ColumnNames.Operator)) & " " & .GetData(i, CInt(ColumnNames.ColumnValue))
                    End If

                    If .GetData(i, 1) = True Then
                        If bAggregate = True Then
                            ' sChartCaption is complete only after the first loop, which is
                            ' why GROUP BY is built in this second pass. Every ticked column
                            ' not found in it (as a whole name, so Crop is not taken for PrevCrop) is
                            ' grouped on.
                            If InStr(";" & sChartCaption, ";" & CStr(.GetData(i, CInt(ColumnNames.FieldName))) & ";") = 0 Then
                                If sGroupBy = "" Then
                                    sGroupBy = "GROUP BY " & .GetData(i, CInt(ColumnNames.FieldName))
                                Else
                                    sGroupBy = sGroupBy & ", " & .GetData(i, CInt(ColumnNames.FieldName))
                                End If
                            End If
                        End If
                    End If
                Next
            End With

            ' build the SQL
            Me.GridSQL = ""

            ' A new ToolTip is made on each call that has filters and is attached to flexResults;
            ' with no filters, no tooltip is set.
            If CStr(sFilterCaption) <> "" Then
                Dim tSearchFilter As New ToolTip
                tSearchFilter.AutoPopDelay = 5000
                tSearchFilter.InitialDelay = 1000
                tSearchFilter.ReshowDelay = 500
                tSearchFilter.ShowAlways = True
                tSearchFilter.SetToolTip(Me.flexResults, sFilterCaption)
            End If

            ' An empty select list means no row was selected, so a message is shown instead of a
            ' statement.
            If sSelectList <> "" Then
                If bAggregate = True Then
                    ' Aggregate queries skip DISTINCT and append GROUP BY after WHERE. sGroupBy is
                    ' empty when every selected column is aggregated.
                    Me.GridSQL = "SELECT " & sSelectList & " " & Me.sFrom
                    If sWhereClause <> "" Then
                        Me.GridSQL = Me.GridSQL & " WHERE (" & sWhereClause & ")"
                    End If
                    Me.GridSQL = Me.GridSQL & " " & sGroupBy
                Else
                    ' DISTINCT removes duplicate rows unless a type 12 column was met in either
                    ' pass.
                    If bNoDataNumerics = True Then
                        Me.GridSQL = "SELECT " & sSelectList & " " & Me.sFrom
                    Else
                        Me.GridSQL = "SELECT DISTINCT " & sSelectList & " " & Me.sFrom
                    End If
                    If sWhereClause <> "" Then
                        Me.GridSQL = Me.GridSQL & " WHERE (" & sWhereClause & ")"
                    End If
                End If

                If Me.dtSort.Rows.Count > 0 Then
                    ' Keys are sorted by SortOrder and then FieldName. Example: rows (2, b) and
                    ' (1, a) give "ORDER BY a, b".
                    Dim drSorts() As DataRow = Me.dtSort.Select("", "SortOrder, FieldName")
                    Dim drSort As DataRow, sSortText As String = ""
                    For Each drSort In drSorts
                        If Not sSortText = "" Then sSortText = sSortText & ", "
                        sSortText = sSortText & drSort.Item("FieldName")
                        ' A key is descending only when its sort type equals caption 78; otherwise
                        ' the default ascending order applies.
                        If drSort.Item("SortType") = myCaptions.ReadCaption(78) Then
                            sSortText = sSortText & " DESC"
                        End If
                    Next
                    If Not sSortText = "" Then
                        Me.GridSQL = Me.GridSQL & " ORDER BY " & sSortText
                    End If
                End If
            Else
                MsgBox(myCaptions.ReadCaption(30), MsgBoxStyle.Exclamation, MyApp)
            End If
        Catch ex As Exception
            ' Any exception, including parse failures from CDate or FormatSQLNumber, shows a
            ' message and is logged. GridSQL keeps whatever it held when the failure occurred.
            MsgBox(myCaptions.ReadCaption(33), MsgBoxStyle.Critical, MyApp)
            WriteToErrLog(ex, "frmSearch BuildSQL")
        End Try

    End Sub

    ''' <summary>
    ''' Trims the text and parses it with the invariant culture. Float allows a sign, a decimal
    ''' point and an exponent, but no thousands separator, so "1.5e2" gives "150" and "1,5" raises
    ''' FormatException for BuildSQL's handler. The output always uses "." whatever the current
    ''' culture.
    ''' </summary>
    Private Function FormatSQLNumber(ByVal sValue As String) As String
        Return Decimal.Parse(sValue.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

End Class
