' Provides WinForms helpers. The list, tool strip, combo and tree item types each carry an integer
' ID alongside their display text. There is also a wrapper around a flat combo box that lists week
' numbers for this year and next. It maps the selected index back to a week number, start and end
' dates, and a year. The wrapper keeps the combo passed to its constructor. Fill must run before
' the selection methods, because they work from item positions.
Imports System.Windows.Forms
Imports RentaRio

Public Module SystemClasses

    Public Class ListViewItemID
        Inherits ListViewItem
        Public ID As Integer
        ''' <summary>
        ''' Returns Text so any control that shows items by ToString displays the caption.
        ''' </summary>
        Public Overloads Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class ToolStripDropDownButtonID
        Inherits ToolStripDropDownButton
        Public ID As Integer
    End Class

    Public Class ToolStripMenuItemID
        Inherits ToolStripMenuItem
        Public ID As Integer
    End Class

    ''' <summary>
    ''' ID defaults to 0 when it is omitted. ToString returns Text so standard combo boxes show the
    ''' caption.
    ''' </summary>
    Public Class ComboBoxItem
        Public ID As Integer
        Public Text As String
        Sub New(ByVal pDisplayText As String, Optional ByVal pItemID As Integer = 0)
            ID = pItemID
            Text = pDisplayText
        End Sub
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class TreeNodeID
        Inherits TreeNode
        Public ID As Integer
        Public Sub ClearChildNodes()
            ClearChildNodes(Me)
        End Sub
        ''' <summary>
        ''' Recursively resets ID and Checked on the node and all of its descendants. Each child is
        ''' cleared once in the loop and again by its own call. The For Each casts every child to
        ''' TreeNodeID, so a plain TreeNode child throws.
        ''' </summary>
        Private Sub ClearChildNodes(ByVal n As TreeNodeID)
            n.ID = 0
            n.Checked = False
            If n.Nodes.Count > 0 Then
                Dim nChild As TreeNodeID
                For Each nChild In n.Nodes
                    nChild.ID = 0
                    nChild.Checked = False
                    ClearChildNodes(nChild)
                Next
            End If
        End Sub
    End Class

    Public Class clsWeekNoCombo

        Private FlatCombo As FlatComboBox

        Public Sub New(ByVal pCombo As FlatComboBox)
            FlatCombo = pCombo
        End Sub
        ''' <summary>
        ''' Adds 106 entries. Indexes 0 to 52 hold weeks 1 to 53 of the current year, and indexes 53
        ''' to 105 hold weeks 1 to 53 of next year. For example, i = 54 gives "1/" followed by next
        ''' year. The item value is i itself. Errors are logged at low level.
        ''' </summary>
        Public Sub Fill()
            Try
                With FlatCombo
                    .Items.Clear()
                    Dim strText As String
                    For i As Integer = 1 To 106
                        If i <= 53 Then
                            strText = i & "/" & (Year(Date.Today))
                        Else
                            strText = (i - 53) & "/" & (Year(Date.Today) + 1)
                        End If
                        Dim item As New FlatComboBoxItem(strText, "", "", "", i)
                        .Items.Add(item)
                    Next
                End With
            Catch ex As Exception
                ErrLog.WriteToErrLog(ex, "clsWeekNoCombo.Fill", eErrorLevel.Low, "", False)
            End Try
        End Sub
        Public Sub SelectCurrentWeek()

            ' Only entries in the current-year half can be selected this way. Week 53 selects
            ' index 52.
            FlatCombo.SelectedIndex = GetWeekNo(Date.Today) - 1

        End Sub
        Public Function WeekNo() As Integer

            If FlatCombo.SelectedIndex < 53 Then
                WeekNo = FlatCombo.SelectedIndex + 1
            Else
                WeekNo = FlatCombo.SelectedIndex - 52
            End If

        End Function
        ''' <summary>
        ''' For a current-year entry, if GetWeekStart returns Date.MinValue for week N, week N-1 is
        ''' used instead. For example, week 53 falls back to week 52. Next-year entries get no such
        ''' fallback.
        ''' </summary>
        Public Function StartDate() As Date

            Dim intWeekNumber As Integer
            Dim dteStart As Date
            If FlatCombo.SelectedIndex < 53 Then
                intWeekNumber = FlatCombo.SelectedIndex + 1
                dteStart = GetWeekStart(intWeekNumber, Year(Date.Today))
                If dteStart = Date.MinValue Then
                    intWeekNumber = intWeekNumber - 1
                    dteStart = GetWeekStart(intWeekNumber, Year(Date.Today))
                End If
            Else
                intWeekNumber = FlatCombo.SelectedIndex - 52
                dteStart = GetWeekStart(intWeekNumber, Year(Date.Today) + 1)
            End If
            Return dteStart

        End Function
        Public Function EndDate() As Date

            ' Returns the week's start plus six days, at 23:59:59.
            Dim dteEnd As Date = EndOfDate(DateAdd(DateInterval.Day, 6, StartDate()))
            Return dteEnd

        End Function
        ''' <summary>
        ''' Week 1 whose start date falls in December counts toward the following year. For example,
        ''' a week 1 starting 30 December returns that year plus one.
        ''' </summary>
        Public Function YearNo() As Integer

            If WeekNo() = 1 And StartDate().Month = 12 Then
                YearNo = StartDate().Year + 1
            Else
                YearNo = StartDate().Year
            End If

        End Function

    End Class

End Module
