Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class for the captions in Captions.resx (resource FDSClient.Captions).
    '''</summary>
    Friend Class Captions

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("FDSClient.Captions", GetType(Captions).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0013() As String
            Get
                Return ResourceManager.GetString("MSG_0013")
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0014() As String
            Get
                Return ResourceManager.GetString("MSG_0014")
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0015() As String
            Get
                Return ResourceManager.GetString("MSG_0015")
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0016() As String
            Get
                Return ResourceManager.GetString("MSG_0016")
            End Get
        End Property
    End Class
End Namespace
