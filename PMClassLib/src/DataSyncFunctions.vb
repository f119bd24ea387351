Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Text

Public Module DataSyncFunctions

    ''' <summary>
    ''' Returns Nothing when the connection cannot be opened, otherwise the procedure's VarBinary(8)
    ''' output.
    ''' </summary>
    Public Function GetTableVersion(ByVal TableName As String) As Byte()

        Dim ReturnVersion As Byte() = Nothing
        Dim cmd As New SqlClient.SqlCommand("QRY_DataSync_GetTableVersion", PMdb.cnn)
        If PMdb.OpenConnection(True) = True Then
            With cmd
                .CommandType = Data.CommandType.StoredProcedure
                .Parameters.Add("@TableName", SqlDbType.NVarChar, 255).Value = TableName
                .Parameters.Add("@TableVersion", SqlDbType.VarBinary, 8).Direction = Data.ParameterDirection.Output
                .ExecuteNonQuery()
                ReturnVersion = .Parameters("@TableVersion").Value
            End With
        End If
        Return ReturnVersion

    End Function

    ''' <summary>
    ''' Maps a .NET type to the SQL Server type name used in the CREATE TABLE below. Small and
    ''' unsigned integers all map to Int, Decimal to Money, and byte arrays to Image. Any other type
    ''' throws, and CreateSQLTempTableFromDataTable catches and logs that.
    ''' </summary>
    Public Function GetSQLTypeName(ByVal t As Type) As String
        ' // in PL/SQL, the binary[] must be defined with a specific length between 1 and 8000
        ' // if you need a bigger array, you MUST use image type in sql server (16+extra bytes) 
        ' // you can not define a varbinary with length > 8000 and you MAY NOT use image as a parameter in a plsql stored procedure
        ' // you SHOULD definitively use image type only for storage not as a parameter in PL SQL.
        ' // if you have an variable array of binary, you MUST use varbinary(8000) 

        If t Is GetType(SByte) Then
            Return "Int" ' // No SByte variant in SqlCe
        End If
        If t Is GetType(Int16) Then
            Return "Int" ' // No Int16 variant in SqlCe
        End If
        If t Is GetType(Int32) Then
            Return "Int"
        End If
        If t Is GetType(Int64) Then
            Return "BigInt"
        End If
        If t Is GetType(Byte) Then
            Return "Int" ' // No Byte variant in SqlCe
        End If
        If t Is GetType(UInt16) Then
            Return "Int" ' // No UInt16 variant in SqlCe
        End If
        If t Is GetType(UInt32) Then
            Return "Int"
        End If
        If t Is GetType(UInt64) Then
            Return "BigInt"
        End If
        If t Is GetType(Single) Then
            Return "Real"
        End If
        If t Is GetType(Double) Then
            Return "Float"
        End If
        If t Is GetType(Decimal) Then
            Return "Money"
        End If
        If t Is GetType(Boolean) Then
            Return "Bit"
        End If
        If t Is GetType(Guid) Then
            Return "UniqueIdentifier"
        End If
        If t Is GetType(Byte) Then
            Return "Image"
        End If
        If t Is GetType(String) Then
            Return "nvarchar"
        End If
        If t Is GetType(DateTime) Then
            Return "DateTime"
        End If
        If t Is GetType(Char) Then
            Return "NChar" ' // single character
        End If
        If t Is GetType(Byte) Then
            Return "Binary" ' // single byte
        End If
        ' // don't use images (binary large objects) as parameters in plsql stored procedures 

        If t.FullName = "System.Byte[]" Then
            Return "Image" ' // convert array of byte to image (binary large object)
        End If

        Throw New Exception("Unable to get matching SQL CE type for Type(" & t.ToString & ")")

    End Function

    ''' <summary>
    ''' Builds one batch that drops any dbo user table of that name and creates it from dtImport's
    ''' columns; no rows are copied. The connection must already be open, otherwise False is
    ''' returned untried. True means the batch ran.
    ''' </summary>
    Public Function CreateSQLTempTableFromDataTable(ByVal cnn As SqlConnection, ByVal dtImport As DataTable, ByVal strImportName As String) As Boolean

        Dim blnReturn As Boolean = False
        If cnn.State = ConnectionState.Open Then
            Try
                Dim cmd As SqlCommand = cnn.CreateCommand()
                Dim sbCreate As New StringBuilder(1024)
                Dim sbSelect As New StringBuilder(1024)
                Dim blnNeedComma As Boolean = False
                Dim intWidth As Integer

                Dim TableName = strImportName
                sbCreate.AppendLine("if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[" & TableName & "]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)")
                sbCreate.AppendLine("drop table [dbo].[" & TableName & "]")
                sbCreate.Append("CREATE TABLE " & TableName & " (")

                For Each col As DataColumn In dtImport.Columns
                    sbCreate.Append(" [" & col.ColumnName & "] ")
                    If col.DataType Is GetType(String) Then
                        ' MaxLength -1, the DataColumn default meaning unlimited, and anything
                        ' above 4000 become 4000, the largest fixed nvarchar length. MaxLength 50
                        ' gives "nvarchar (50)".
                        If col.MaxLength > 4000 Or col.MaxLength = -1 Then
                            intWidth = 4000
                        Else
                            intWidth = col.MaxLength
                        End If
                        sbCreate.Append(GetSQLTypeName(col.DataType) & " (" & intWidth & ")")
                    Else
                        sbCreate.Append(GetSQLTypeName(col.DataType))
                    End If
                    If col.DefaultValue IsNot DBNull.Value Then
                        ' Defaults go in as quoted text with quotes doubled, and SQL Server
                        ' converts them to the column type.
                        sbCreate.Append(String.Format(" Default '{0}'", Convert.ToString(col.DefaultValue).Replace("'", "''")))
                    End If
                    If col.AllowDBNull = False Then
                        sbCreate.Append(" Not Null")
                    End If
                    sbCreate.Append(",")
                Next
                ' The trailing comma becomes the closing parenthesis. A table with no columns has
                ' no comma here, so the statement fails and False is returned.
                sbCreate.Replace(",", ")", sbCreate.Length - 1, 1)

                cmd.CommandText = sbCreate.ToString()

                cmd.ExecuteNonQuery()

                blnReturn = True
            Catch ex As Exception
                ErrLog.WriteToErrLog(ex, "CreateSQLTempTableFromDataTable", eErrorLevel.Medium, "", False)
            End Try

        End If
        Return blnReturn

    End Function

    ''' <summary>
    ''' Returns an empty table named TableName when the connection is not open. LastDays of 0 or
    ''' less returns all rows. A positive value needs an Updated column in the table.
    ''' </summary>
    Public Function GetTableData(ByVal cnn As SqlConnection, ByVal TableName As String, ByVal LastDays As Integer) As DataTable

        Dim dt As New DataTable(TableName)
        If cnn.State = ConnectionState.Open Then
            Dim strSQL As String
            If gMachineID <> "" Then
                ' Each row is tagged with this machine's ID as a constant column, with quotes
                ' doubled.
                strSQL = "SELECT *, N'" & gMachineID.Replace("'", "''") & "' AS MachineID FROM " & TableName
            Else
                strSQL = "SELECT * FROM " & TableName
            End If

            If LastDays > 0 Then strSQL = strSQL & " WHERE (Updated >= " & SQLDate(DateTime.Now.AddDays(-LastDays), True) & ")"

            Dim da As SqlDataAdapter = New SqlDataAdapter()
            With da
                .SelectCommand = New SqlCommand(strSQL, cnn)
                ' Fill leaves an already-open connection open.
                da.Fill(dt)
                da.Dispose()
            End With
        End If
        Return dt

    End Function


End Module
