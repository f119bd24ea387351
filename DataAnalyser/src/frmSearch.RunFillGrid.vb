Partial Public Class frmSearch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the grid only when iSource is above zero; otherwise warns and returns focus to the
    ''' source list.
    ''' </summary>
    Private Sub RunFillGrid()
        ' HELPER TO FILL THE GRID WITH DATA
        If iSource > 0 Then
            ' Elapsed time is read before FillGrid runs, so it covers BuildSQL only, in whole
            ' seconds.
            StartTime = Now
            ' GET CLICK SQL
            BuildSQL()
            ' DISPLAY TIME
            lblTime.Text = myCaptions.ReadCaption(34, False) & ": " & DateDiff(DateInterval.Second, StartTime, Now) & "s"
            lblCount.Text = myCaptions.ReadCaption(35, False) + ": " & iRecords
            lblTime.Visible = True
            lblCount.Visible = True
            ToolStripSeparator3.Visible = True
            ' IF GOOD SQL THEN FILL GRID
            If GridSQL <> "" Then
                ' An empty GridSQL leaves the grid unfilled, though the time and count labels
                ' already show.
                bIsChart = False
                ' Locks the fetch button so a second fetch can't start while loading.
                tbtnGetData.Enabled = False
                Hourglass(True)
                FillGrid()
            End If
        Else
            MsgBox(myCaptions.ReadCaption(31, False), MsgBoxStyle.Exclamation, MyApp)
            cboSource.Focus()
        End If
    End Sub

End Class
