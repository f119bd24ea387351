Imports System.Data.SqlClient

Public Class clsColumnList
    ''' <summary>
    ''' Field names in the order they were added; item i here pairs with item i of colValues, and
    ''' both collections are 1-based.
    ''' </summary>
    Public colFields As New Collection
    ''' <summary>
    ''' Holds each value already turned into SQL literal text by AddFieldValue, so the build methods
    ''' only join the pieces.
    ''' </summary>
    Private colValues As New Collection
    Public TableName As String
    Private WhereClause As String

    ''' <summary>
    ''' Checks run in a fixed order and the first match wins: null becomes NULL, numeric text goes
    ''' through DBNumber, dates go through SQLDate with the time kept, the text True or False
    ''' becomes 1 or 0, and anything else is quoted with single quotes doubled. For example, O'Brien
    ''' is stored as 'O''Brien'. bForceAsText skips only the numeric and date checks: "00123" stays
    ''' '00123' instead of becoming DBNumber(123), but True still becomes 1.
    ''' </summary>
    Public Sub AddFieldValue(ByVal pFieldName As String, ByVal pValue As Object, Optional ByVal bForceAsText As Boolean = False)
        colFields.Add(pFieldName)
        If IsNull(pValue) Then
            colValues.Add("NULL")
        ElseIf IsNumeric(pValue.ToString) And Not bForceAsText Then
            colValues.Add(LocalizationFunctions.DBNumber(CDbl(pValue)))
        ElseIf IsDate(pValue) And Not bForceAsText Then
            colValues.Add(SystemFunctions.SQLDate(CDate(pValue), True)) ' include time
        ElseIf pValue.ToString = "True" Then
            colValues.Add(1)
        ElseIf pValue.ToString = "False" Then
            colValues.Add(0)
        Else
            colValues.Add("'" & pValue.ToString.Replace("'", "''") & "'")
        End If
    End Sub

    Public Sub New(ByVal pTableName As String)
        TableName = pTableName
    End Sub

    ''' <summary>
    ''' Joins the pairs with ", ". Fields A and B with values 1 and 'x' give INSERT INTO T (A, B)
    ''' VALUES (1, 'x'). If no field was added, the result still has empty () lists.
    ''' </summary>
    Public Function BuildInsertCommand() As String
        ' Build insert command from collections
        Dim strSQL, strFields, strValues As String
        strFields = ""
        strValues = ""
        Dim i As Integer
        If colFields.Count > 0 Then
            For i = 1 To colFields.Count
                If i = 1 Then
                    strFields = CStr(colFields.Item(i))
                    strValues = CStr(colValues.Item(i))
                Else
                    strFields = strFields & ", " & colFields.Item(i)
                    strValues = strValues & ", " & colValues.Item(i)
                End If
            Next
        End If
        strSQL = "INSERT INTO " & TableName & " (" & strFields & ") VALUES (" & strValues & ")"
        Return strSQL
    End Function

    ''' <summary>
    ''' Returns an empty string when no field was added, even when bAddUpdated is set. Otherwise it
    ''' builds A = 1, B = 'x', optionally adds an Updated column set to the current time, and wraps
    ''' sWhere in parentheses.
    ''' </summary>
    Public Function BuildUpdateCommand(ByVal sWhere As String, Optional ByVal bAddUpdated As Boolean = True) As String
        ' Build update command from collections
        Dim strSQL, strFieldValues As String
        strSQL = ""
        strFieldValues = ""
        Dim i As Integer
        If colFields.Count > 0 Then
            For i = 1 To colFields.Count
                If i = 1 Then
                    strFieldValues = colFields.Item(i) & " = " & colValues.Item(i)
                Else
                    strFieldValues = strFieldValues & ", " & colFields.Item(i) & " = " & colValues.Item(i)
                End If
            Next
            If bAddUpdated Then strFieldValues = strFieldValues & ", Updated = " & SQLDate(Now, True)
            strSQL = "UPDATE " & TableName & " SET " & strFieldValues & " WHERE (" & sWhere & ")"
        End If
        Return strSQL
    End Function

    ''' <summary>
    ''' The connection must already be open. If SCOPE_IDENTITY() is NULL because the table has no
    ''' identity column, the query falls back to MAX(IDField). The function result is 0 when no row
    ''' is read or when any exception is caught and logged.
    ''' </summary>
    Public Function ExecuteAppend(ByVal myConn As SqlConnection, ByVal IDField As String) As Integer
        ' This function inserts the record into the database, and returns the identity that this
        ' insert made, or, for a table without an identity column, the highest IDField
        Dim strSQL As String
        Try
            strSQL = BuildInsertCommand()
            ' Get the ID of this newly created record in the same batch, so another user's insert
            ' cannot come between
            strSQL = strSQL & "; SELECT ISNULL(SCOPE_IDENTITY(), MAX(" & IDField & ")) AS LastID FROM " & TableName
            Dim cmd As New SqlCommand(strSQL, myConn)
            Dim rdr As SqlDataReader = cmd.ExecuteReader()
            If rdr.Read Then
                ExecuteAppend = CInt(rdr.Item("LastID"))
            End If
            rdr.Close()
        Catch ex As Exception
            errorLog.WriteToErrLog(ex, "clsColumnList ExecuteAppend", eErrorLevel.High, "", False)
        End Try
    End Function

    ''' <summary>
    ''' Returns the affected row count, or 0 after a logged exception. With no fields,
    ''' BuildUpdateCommand gives empty text, so ExecuteNonQuery throws and the exception handler
    ''' returns 0.
    ''' </summary>
    Public Function ExecuteUpdate(ByVal myConn As SqlConnection, ByVal sWhere As String, Optional ByVal bAddUpdated As Boolean = True) As Integer
        Try
            Dim strSQL As String = BuildUpdateCommand(sWhere, bAddUpdated)
            Dim cmd As New SqlCommand(strSQL, myConn)
            ' Return count of rows that were updated
            ExecuteUpdate = cmd.ExecuteNonQuery()
        Catch ex As Exception
            errorLog.WriteToErrLog(ex, "clsColumnList ExecuteUpdate", eErrorLevel.High, "", False)
        End Try
    End Function
End Class
