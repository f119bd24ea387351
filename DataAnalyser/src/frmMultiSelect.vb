' A checked-list picker that runs the query in gMultiSelect.SelectSQL, lists the first column of
' each row, and pre-checks values already in the semicolon-separated gMultiSelect.SelectList. OK
' writes the checked values back into SelectList, joined with semicolons, and closes. Cancel
' closes without changing SelectList. Typing in the search box selects the first item that starts
' with the typed text, ignoring case. SelectSQL has to be set before the form loads, and
' SelectList is read after it closes.
Option Explicit On

Imports System.data.sqlclient
Imports FlatCombobox.clsFlatCombo
Imports RentaRio

Partial Public Class frmMultiSelect

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
    Me.Close()
End Sub

Private Sub frmMultiSelect_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    ' An empty query closes the form before any list is built, so SelectList is left untouched.
    If gMultiSelect.SelectSQL = (vbNullString) Then
        Me.Close()
    Else
        FillList()
    End If

End Sub

Private Sub FillList()
    Dim SqlRead As SqlClient.SqlDataReader = Nothing
    Dim Checked As Boolean
    Dim sqlCommand As SqlClient.SqlCommand

    Try
        Hourglass(True)

        sqlCommand = New SqlClient.SqlCommand(gMultiSelect.SelectSQL, SystemGlobals.cnn)

        SqlRead = sqlCommand.ExecuteReader
        Do While SqlRead.Read()

            ' Checked is reset for each row, and a row is checked when its first-column value
            ' equals one of the split parts. For example, a SelectList of "A;B" checks rows A and
            ' B.
            Checked = False
            If Not gMultiSelect.SelectList = vbNullString Then
                Dim v As String() = gMultiSelect.SelectList.Split(";"c)
                Dim j As Integer

                For j = 0 To v.Length - 1
                    If v(j) = SqlRead(0) Then
                        Checked = True
                        Exit For
                    End If
                Next
            End If

            clstData.Items.Add(SqlRead(0), Checked)
        Loop
    Catch exc As Exception
        WriteToErrLog(exc, "frmMultiSelect FillList")
    Finally
        ' This runs even when the query fails, so the reader is closed and the hourglass is
        ' cleared. The error is only logged, and the list may be left partly filled.
        If Not SqlRead Is Nothing Then
            If Not SqlRead.IsClosed Then
                SqlRead.Close()
            End If
        End If
        Hourglass(False)
    End Try
End Sub

Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
    Dim lngA As Long
    Dim strList As String = ""

    With clstData
        ' Pressing OK with nothing checked shows a warning and keeps the dialog open.
        If .CheckedItems.Count = 0 Then
            MsgBox(myCaptions.ReadCaption(30), MsgBoxStyle.Exclamation, SystemGlobals.MyApp)
            Exit Sub
        End If

        'fill the string with the desired checked values
        For lngA = 0 To .CheckedItems.Count - 1
            If strList = "" Then
                strList = CStr(.CheckedItems(CInt(lngA)))
            Else
                strList = strList & ";" & .CheckedItems(CInt(lngA))
            End If
        Next lngA

        gMultiSelect.SelectList = strList
        Me.Close()
    End With
End Sub

Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSearch.TextChanged
    Dim lngA As Integer
    Dim strSearch As String
    Dim compStr As String

    With clstData
        If Not txtSearch.Text = "" Then
            ' Like wildcards typed by the user are bracketed so they match literally, and the
            ' trailing asterisk makes this a prefix match. For example, "ab*" becomes "AB[*]*".
            strSearch = UCase(txtSearch.Text).Replace("[", "[[]").Replace("*", "[*]").Replace("?", "[?]").Replace("#", "[#]") & "*"

            If .Items.Count > 0 Then
                For lngA = 0 To .Items.Count - 1
                    compStr = UCase(.Items(lngA))
                    If compStr Like strSearch Then
                        .SelectedIndex = lngA
                        Exit For
                    End If
                Next lngA
            End If
        Else
            .SelectedIndex = -1
        End If
    End With
End Sub

Private Sub txtSearch_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtSearch.GotFocus
    txtSearch.SelectAll()
End Sub

End Class
