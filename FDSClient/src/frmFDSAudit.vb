' Shows a caller-supplied table of audit warnings in a grid and returns the user's OK or Cancel as
' the dialog result. The caller must set dtAudit before the form loads, because the Load handler
' builds the grid from it straight away. Column captions come from myCaptions, and the title gains
' a count of the data rows.
Imports System.Windows.Forms
Imports System.Data
Imports PMClassLib.GridFunctions
Imports PMClassLib.SystemFunctions
Imports C1.Win.C1FlexGrid
Imports PMClassLib

Public Class frmFDSAudit

    ''' <summary>
    ''' This must be assigned before Load, and its columns define the grid's columns.
    ''' </summary>
    Public dtAudit As DataTable

#Region " Windows Form Designer generated code "

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

    Private Sub frmFDSAudit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OK_Button.ForeColor = QAScoreColour(SystemFunctions.eQAScore.FailedContinue)
        Cancel_Button.ForeColor = QAScoreColour(SystemFunctions.eQAScore.Fail)
        FormatGrid(flexAudit, False, False, True)
        FillAuditResults()
    End Sub

    Private Sub FillAuditResults()
        Try
            With flexAudit
                .Redraw = False
                ' Rows are cleared first so that the caption row added next becomes the only fixed
                ' header row.
                .Rows.Count = 0
                .Cols.Count = dtAudit.Columns.Count
                Dim r As Row = .Rows.Add()
                Dim intCol As Integer
                For intCol = 0 To dtAudit.Columns.Count - 1
                    r.Item(intCol) = myCaptions.ReadDBCaption(dtAudit.Columns(intCol).ToString)
                Next
                .Rows.Fixed = 1
                If dtAudit.Rows.Count > 0 Then
                    Dim intRow As Integer
                    For intRow = 0 To dtAudit.Rows.Count - 1
                        r = .Rows.Add()
                        For intCol = 0 To dtAudit.Columns.Count - 1
                            r.Item(intCol) = dtAudit.Rows(intRow).Item(intCol)
                        Next
                    Next
                End If
                .TopRow = 0
                .AutoSizeCols()
                ' The one fixed header row is subtracted, so three table rows give " (3
                ' Warnings!)".
                Me.Text = Me.Text & " (" & .Rows.Count - 1 & " Warnings!)"
            End With
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "frmFDSAudit FillAuditResults", eErrorLevel.High, "", False)
        Finally
            ' Redraw is restored even if filling fails, so the grid is not left unpainted.
            flexAudit.Redraw = True
        End Try
        SystemFunctions.Hourglass(False)
    End Sub

End Class
