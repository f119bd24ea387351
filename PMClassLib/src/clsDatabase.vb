Imports System.Data.SqlClient

Public Class clsDatabase
    ''' <summary>
    ''' Declared WithEvents so cnn_StateChange can re-raise every state change as
    ''' ConnectionStateChanged.
    ''' </summary>
    Public WithEvents cnn As SqlConnection
    Public Event ConnectionStateChanged()
    Public Server, Database As String
    Public Username, Password As String
    Public Timeout As Integer
    Public AuthMode As eAuthenticationMode
    Public AppName As String
    Public AppVersion As String
    Public SettingsUsername As String = Nothing

    ''' <summary>
    ''' Assigns the fields first, then, when UpdateXML is set, writes them through clsSettings. A
    ''' blank pUser or pPassword keeps the previous value instead of clearing it. Credentials are
    ''' written only for SQL authentication, with the password passed through enc.EncryptW.
    ''' </summary>
    Public Sub UpdateConnectionSettings(ByVal pServer As String, ByVal pDatabase As String, ByVal pTimeout As Integer, ByVal pAuthMode As eAuthenticationMode, Optional ByVal pUser As String = "", Optional ByVal pPassword As String = "", Optional ByVal UpdateXML As Boolean = True)
        Try
            Server = pServer : Database = pDatabase : Timeout = pTimeout : AuthMode = pAuthMode
            If pUser <> "" Then Username = pUser
            If pPassword <> "" Then Password = pPassword

            If UpdateXML Then
                Dim mySettings As New clsSettings
                If SettingsUsername <> Nothing Then mySettings.UserName = SettingsUsername
                mySettings.Item("ServerName") = Server
                mySettings.Item("DatabaseName") = Database
                mySettings.Item("ConnectionTimeout") = CStr(Timeout)
                mySettings.Item("AuthenticationMode") = CStr(CInt(AuthMode))
                If pAuthMode = eAuthenticationMode.SQLAuth Then
                    mySettings.Item("DBUserName") = Username
                    mySettings.Item("DBPassword") = enc.EncryptW(encPassword, Password)
                End If
                mySettings.Close()
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsDatabase UpdateConnectionSettings", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    Public Sub GetConnectionSettings(ByVal SelectServer As Boolean)
        Try
            ' If this is a new install, configure the default connection settings
            If AppGlobals.blnNewSettings Then
                Server = "(local)" : Database = "" : AuthMode = eAuthenticationMode.SQLAuth
                Username = "ProduceManager" : Password = "YOUR_DB_PASSWORD" : Timeout = 30
                Exit Sub
            End If

            Dim mySettings As New clsSettings
            If SettingsUsername <> Nothing Then mySettings.UserName = SettingsUsername
            Server = mySettings.Item("ServerName")
            Database = mySettings.Item("DatabaseName")
            Timeout = CInt(mySettings.Item("ConnectionTimeout"))
            ' A missing authentication mode is written back as SQLAuth before being read, so the
            ' CType below always gets a number.
            If mySettings.Item("AuthenticationMode") = Nothing Then mySettings.Item("AuthenticationMode") = CStr(CInt(eAuthenticationMode.SQLAuth))
            AuthMode = CType(CInt(mySettings.Item("AuthenticationMode")), eAuthenticationMode)
            ' Without a stored user name, the default account is used; otherwise the stored
            ' password is decrypted with the same key that UpdateConnectionSettings encrypts with.
            If mySettings.Item("DBUserName") = Nothing Then
                Username = "ProduceManager"
                Password = "YOUR_DB_PASSWORD"
            Else
                Username = mySettings.Item("DBUserName")
                Password = enc.DecryptW(encPassword, mySettings.Item("DBPassword"))
            End If
            mySettings.Close()

            ' The form receives this object through myDb, so any changes made in the dialog are
            ' made on this instance; the dialog is never shown when running as a service.
            If SelectServer And (Not IsService) Then
                Dim frm As New frmServer
                frm.myDb = Me ' set properties of this object
                frm.ShowDialog()
                frm = Nothing ' release the memory
            End If
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsDatabase GetConnectionSettings", eErrorLevel.Medium, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Makes at most two passes. An SqlException on the first pass, with ShowErrors set and not
    ''' running as a service, opens frmServer and then retries with whatever settings the form left.
    ''' Every other outcome reaches Exit For after one pass. The result is True only if the
    ''' connection state is Open at the end.
    ''' </summary>
    Public Function OpenConnection(Optional ByVal ShowErrors As Boolean = True) As Boolean
        Dim iCount As Integer
        For iCount = 1 To 2
            Try
                OpenConnection = False
                If AppName = Nothing Then AppName = MyApp
                With cnn
                    ' An open connection is closed first, because ConnectionString can only be
                    ' replaced on a closed connection.
                    If .State = ConnectionState.Open Then .Close()
                    If AuthMode = eAuthenticationMode.SQLAuth Then
                        ' The builder holds only the user and password; timeout, catalog, server
                        ' and application name are appended as raw text. PersistSecurityInfo keeps
                        ' the password in ConnectionString after the connection opens.
                        Dim csb As New SqlConnectionStringBuilder
                        csb.Password = Password
                        csb.PersistSecurityInfo = True
                        csb.UserID = Username
                        .ConnectionString = csb.ConnectionString & _
                                            ";Connection Timeout=" & CStr(Timeout) & ";Initial Catalog=" & Database & ";Data Source=" & Server & _
                                            ";Application Name=" & AppName
                    Else
                        .ConnectionString = "Data Source=" & Server & ";Initial Catalog=" & Database & ";Integrated Security=True;Connection Timeout=" & _
                                            CStr(Timeout) & ";Application Name=" & AppName
                    End If
                    .Open()
                    If .State = ConnectionState.Open Then OpenConnection = True
                End With
            Catch ex As SqlException
                If ShowErrors Then
                    errorLog.WriteToErrLog(ex, "clsDatabase New SqlException", eErrorLevel.High, "Server: " & Server, False)
                    If (Not IsService) And iCount < 2 Then
                        Dim frm As New frmServer
                        frm.myDb = Me ' set properties of this object
                        frm.ShowDialog()
                        frm = Nothing ' release the memory
                        Continue For
                    End If
                End If
            Catch ex As Exception
                If ShowErrors Then errorLog.WriteToErrLog(ex, "clsDatabase New", eErrorLevel.High, "Server: " & Server, False)
            End Try
            Exit For
        Next
    End Function

    ''' <summary>
    ''' Creates the connection object before loading settings, because the settings dialog and
    ''' OpenConnection both use cnn; the connection is not opened here.
    ''' </summary>
    Public Sub New(Optional ByVal SelectServer As Boolean = False)
        Try
            cnn = New SqlConnection
            GetConnectionSettings(SelectServer)
        Catch ex As SqlException
            errorLog.WriteToErrLog(ex, "clsDatabase New SqlException", eErrorLevel.High, "Server: " & Server, False)
        Catch ex As Exception
            errorLog.WriteToErrLog(ex, "clsDatabase New", eErrorLevel.High, "Server: " & Server, False)
        End Try
    End Sub

    Private Sub cnn_StateChange(ByVal sender As System.Object, ByVal e As System.Data.StateChangeEventArgs) Handles cnn.StateChange
        RaiseEvent ConnectionStateChanged()
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as text, or "" when there are no rows or an error
    ''' is logged. The value is read by position, so the ReturnValue alias, which is added only when
    ''' criteria are given, makes no difference.
    ''' </summary>
    Public Function DLookup(ByVal strField As String, ByVal strTable As String, Optional ByVal strCriteria As String = "") As String
        Dim strSQL As String
        Dim myReader As SqlDataReader = Nothing
        DLookup = ""
        If strCriteria = "" Then
            strSQL = "SELECT " & strField & " FROM " & strTable
        Else
            strSQL = "SELECT " & strField & " AS ReturnValue FROM " & strTable & " WHERE (" & strCriteria & ")"
        End If
        Try
            Dim myCmd As New SqlCommand(strSQL, cnn)
            myReader = myCmd.ExecuteReader()
            If myReader.HasRows Then
                myReader.Read()
                DLookup = myReader(0).ToString
            End If
            myReader.Close()
        Catch ex As Exception
            errorLog.WriteToErrLog(ex, "clsDatabase DLookup", eErrorLevel.Low, "", False)
        Finally
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Runs the query on PMdb.cnn rather than this instance's cnn. When FirstItemCaptionID is above
    ''' 0, key 0 with that caption comes first. A duplicate key makes ListDictionary.Add throw; the
    ''' exception is logged, and the entries added so far are still returned.
    ''' </summary>
    Public Function FillGridCombo(ByVal SelectSQL As String, _
                                  Optional ByVal FirstItemCaptionID As Integer = 0) _
                                  As Specialized.ListDictionary
        Dim LD As New Specialized.ListDictionary
        Try
            ' two columns in SELECT, first column keys, second column values
            Dim cmd As New SqlCommand(SelectSQL, PMdb.cnn)
            Dim mydt As DataTable = OpenDataTable(cmd)
            If FirstItemCaptionID > 0 Then LD.Add(0, myCaptions.ReadCaption(CStr(FirstItemCaptionID)))
            If Not mydt Is Nothing Then
                Dim row As DataRow
                For Each row In mydt.Rows
                    LD.Add(row(0), row(1))
                Next
                mydt.Dispose()
            End If
        Catch ex As SqlException
            ErrLog.WriteToErrLog(ex, "clsDatabase FillGridCombo SqlException", eErrorLevel.Low, "", False)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsDatabase FillGridCombo", eErrorLevel.Low, "", False)
        End Try
        Return LD
    End Function

    ' Use this function to open a datareader every time (localised)
    Public Function OpenDataReader(ByVal pSelectSQL As String) As SqlDataReader
        Dim myRdr As SqlDataReader = Nothing
        Try
            If cnn.State = ConnectionState.Closed Then OpenConnection(True)
            Dim myCmd As New SqlCommand(pSelectSQL, cnn)
            myRdr = myCmd.ExecuteReader
        Catch ex As SqlException
            ErrLog.WriteToErrLog(ex, "clsDatabase.OpenDataReader SqlException", eErrorLevel.Low, "", False)
        Catch ex As Exception
            ErrLog.WriteToErrLog(ex, "clsDatabase.OpenDataReader OpenDataTable", eErrorLevel.Low, "", False)
        End Try
        Return myRdr
    End Function

    ' Use this function to check existence of a table/view
    Public Function TableExists(ByVal pTableName As String) As Boolean
        Try
            If cnn.State = ConnectionState.Closed Then OpenConnection(True)
            Dim strSQL As String = "SELECT * FROM " & pTableName
            Dim cmd As New SqlCommand(strSQL, cnn)
            Dim rdr As SqlDataReader = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
            rdr.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
