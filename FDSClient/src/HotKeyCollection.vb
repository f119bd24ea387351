''' <summary>
''' Two framework subclasses, each extended with one public integer field.
''' </summary>
Public Class HotKeyCollection
    Inherits System.Collections.Hashtable

    Public HotKeyCode As Integer
End Class

Public Class TreeNodeEnhanced
    Inherits System.Windows.Forms.TreeNode

    Public ID As Integer
End Class
