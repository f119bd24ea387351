''' <summary>
''' ToString supplies the combo's display text. ID defaults to 0 when not given.
''' </summary>
Public Class ComboBoxItem

    Public ID As Integer
    Public Text As String

    Public Sub New(ByVal pDisplayText As String, Optional ByVal pItemID As Integer = 0)
        'create a new combo item
        ID = pItemID
        Text = pDisplayText
    End Sub

    Public Overrides Function ToString() As String
        'display the text, not the class name
        Return Text
    End Function

End Class
