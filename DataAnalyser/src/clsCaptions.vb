' Looks up caption strings through a ResourceManager, either the assembly's own
' DataAnalyser.Captions resources or one passed in. Numeric names map to C_ keys, so 25 becomes
' C_025. A key that is not found yields an empty string, or the requested name itself when
' bReturnResName is True.
Imports System.Resources
Public Class clsCaptions

    Private rm As ResourceManager
    Private myCulture As System.Globalization.CultureInfo

    Public Sub New()
        rm = New ResourceManager("DataAnalyser.Captions", Me.GetType.Assembly)
        myCulture = System.Threading.Thread.CurrentThread.CurrentUICulture
    End Sub

    Public Sub New(ByVal pResourceManager As System.Resources.ResourceManager)
        'called from the dbcaptions module/class
        rm = pResourceManager
        myCulture = System.Threading.Thread.CurrentThread.CurrentUICulture
    End Sub

    Public Function ReadCaption(ByVal ResName As String, Optional ByVal bReturnResName As Boolean = False) As String

        If IsNumeric(ResName) Then ResName = "C_" & Format(CInt(ResName), "000")
        ReadCaption = "" & rm.GetString(ResName)
        If ReadCaption = "" Then
            'if it can't find the name, return ResName
            If bReturnResName Then ReadCaption = ResName
        End If

    End Function

End Class
