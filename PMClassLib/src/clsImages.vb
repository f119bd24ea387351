' Returns objects such as images stored by name in the embedded PMClassLib.Icons set of this
' assembly; an unknown name, or a failed lookup after it is logged, yields Nothing.
Imports System.Resources.ResourceManager
Public Class clsImages
    Private rm As System.Resources.ResourceManager  'resource file

    Sub New()
        rm = New Global.System.Resources.ResourceManager("PMClassLib.Icons", Me.GetType().Assembly)
    End Sub

    Public Function LoadResource(ByVal ResName As String) As Object
        LoadResource = Nothing
        Try
            LoadResource = rm.GetObject(ResName)
        Catch Ex As Exception
            errorLog.WriteToErrLog(Ex, "clsIcons LoadResource", eErrorLevel.Low)
        End Try
    End Function
End Class
