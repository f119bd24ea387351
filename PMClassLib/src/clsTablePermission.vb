Imports System.Data.SqlClient

Public Class clsTablePermission
    Public TableName As String
    Public AllowEdit, AllowRead, AllowAdd As Boolean
    ''' <summary>
    ''' All permissions start as False and stay False when the connection is not open. Only the
    ''' first matching row is used. Read is allowed whenever a row exists, and only Upload = False
    ''' together with Download = True removes add and edit rights; a table with no row gets full
    ''' access.
    ''' </summary>
    Public Sub New(ByVal cnn As SqlConnection, ByVal pTableName As String)
        TableName = pTableName
        AllowEdit = False : AllowRead = False : AllowAdd = False

        If cnn.State = ConnectionState.Open Then
            Dim strSQL As String = "SELECT * FROM APP_DataSyncControl WHERE (TableName = @TableName)"
            Dim myAdap As New SqlDataAdapter
            With myAdap
                .SelectCommand = New SqlCommand(strSQL, cnn)
                .SelectCommand.Parameters.AddWithValue("@TableName", TableName)
            End With
            Dim mydt As New DataTable(TableName)
            myAdap.Fill(mydt)
            If mydt.Rows.Count > 0 Then
                Dim mydr As DataRow = mydt.Rows(0)
                AllowAdd = True : AllowEdit = True ' a listed table that may upload can be added to and edited
                If mydr("Upload") = False And mydr("Download") = True Then
                    ' Not allowed to upload = cannot edit or add
                    AllowAdd = False : AllowEdit = False
                End If
                AllowRead = True
            Else
                ' No permissions record exists - allow everything
                AllowAdd = True : AllowEdit = True : AllowRead = True
            End If
            myAdap.Dispose()
            mydt.Dispose()
        End If
    End Sub
End Class
