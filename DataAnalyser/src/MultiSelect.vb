' ShowSelect opens frmMultiSelect modally, disposes it and returns SelectList as it stands
' afterwards.
Imports System.Data.SqlClient
Public Class MultiSelect

    Public SelectSQL As String
    Public SelectList As String

    Function ShowSelect() As String
        Dim frmMS As New frmMultiSelect
        frmMS.ShowDialog()
        frmMS.Dispose()
        Return SelectList
    End Function


End Class
