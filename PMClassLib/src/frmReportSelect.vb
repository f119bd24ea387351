' Lists the titles of ReportFilter rows whose ReportName matches, and returns the chosen report's
' ID. The caller sets ReportFilter and ReportName before showing the form, then reads
' SelectedReportID when the dialog returns OK.
Imports RentaRio

Public Class frmReportSelect

    Public ReportFilter() As DataRow
    Public ReportName As String
    Public SelectedReportID As Integer


    Private Sub frmReportSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dr As DataRow
        Dim fitem As FlatComboBoxItem

        Try

            SystemFunctions.ClearCombo(cboReport, True)

            ' If ReportFilter is Nothing, this throws, the error is logged and the list stays
            ' empty.
            For Each dr In ReportFilter
                If dr("ReportName") = ReportName Then
                    fitem = New FlatComboBoxItem(CStr(dr("ReportTitle")), "", "", "", CInt(dr("ReportID")))
                    cboReport.Items.Add(fitem)
                End If
            Next

        Catch ex As Exception
            SystemGlobals.ErrLog.WriteToErrLog(ex, "frmReportSelect_Load", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' With no selection the click is ignored and the dialog stays open.
        If cboReport.SelectedIndex <> -1 Then
            Me.SelectedReportID = cboReport.ID()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
