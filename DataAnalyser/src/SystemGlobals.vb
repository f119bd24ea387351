' Holds the app title, shared SqlConnection and user state, and wraps a given ResourceManager as
' the database caption reader.
Imports System.Data.SqlClient
Public Module SystemGlobals

    Public MyApp As String
    Public cnn As SqlConnection

    Public blnAdmin As Boolean
    Public gUserID As Long

    Public Sub SetDBCaptions(ByVal pRMCaptions As System.Resources.ResourceManager)
        myDBCaptions = New clsCaptions(pRMCaptions)
    End Sub

End Module
