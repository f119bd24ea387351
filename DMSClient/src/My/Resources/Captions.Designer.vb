Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class Captions

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DMSClient.Captions", GetType(Captions).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property C_0001() As String
            Get
                Return ResourceManager.GetString("C_0001", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0002() As String
            Get
                Return ResourceManager.GetString("C_0002", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0003() As String
            Get
                Return ResourceManager.GetString("C_0003", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0004() As String
            Get
                Return ResourceManager.GetString("C_0004", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0005() As String
            Get
                Return ResourceManager.GetString("C_0005", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0006() As String
            Get
                Return ResourceManager.GetString("C_0006", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0007() As String
            Get
                Return ResourceManager.GetString("C_0007", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0008() As String
            Get
                Return ResourceManager.GetString("C_0008", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0009() As String
            Get
                Return ResourceManager.GetString("C_0009", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0010() As String
            Get
                Return ResourceManager.GetString("C_0010", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0011() As String
            Get
                Return ResourceManager.GetString("C_0011", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0012() As String
            Get
                Return ResourceManager.GetString("C_0012", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0013() As String
            Get
                Return ResourceManager.GetString("C_0013", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0014() As String
            Get
                Return ResourceManager.GetString("C_0014", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0015() As String
            Get
                Return ResourceManager.GetString("C_0015", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0016() As String
            Get
                Return ResourceManager.GetString("C_0016", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0017() As String
            Get
                Return ResourceManager.GetString("C_0017", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0018() As String
            Get
                Return ResourceManager.GetString("C_0018", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0019() As String
            Get
                Return ResourceManager.GetString("C_0019", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0020() As String
            Get
                Return ResourceManager.GetString("C_0020", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0021() As String
            Get
                Return ResourceManager.GetString("C_0021", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0022() As String
            Get
                Return ResourceManager.GetString("C_0022", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0023() As String
            Get
                Return ResourceManager.GetString("C_0023", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0024() As String
            Get
                Return ResourceManager.GetString("C_0024", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0025() As String
            Get
                Return ResourceManager.GetString("C_0025", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0026() As String
            Get
                Return ResourceManager.GetString("C_0026", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0027() As String
            Get
                Return ResourceManager.GetString("C_0027", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0028() As String
            Get
                Return ResourceManager.GetString("C_0028", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0029() As String
            Get
                Return ResourceManager.GetString("C_0029", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0030() As String
            Get
                Return ResourceManager.GetString("C_0030", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0031() As String
            Get
                Return ResourceManager.GetString("C_0031", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0032() As String
            Get
                Return ResourceManager.GetString("C_0032", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0033() As String
            Get
                Return ResourceManager.GetString("C_0033", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0034() As String
            Get
                Return ResourceManager.GetString("C_0034", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0035() As String
            Get
                Return ResourceManager.GetString("C_0035", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0036() As String
            Get
                Return ResourceManager.GetString("C_0036", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0037() As String
            Get
                Return ResourceManager.GetString("C_0037", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0038() As String
            Get
                Return ResourceManager.GetString("C_0038", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0039() As String
            Get
                Return ResourceManager.GetString("C_0039", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0040() As String
            Get
                Return ResourceManager.GetString("C_0040", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0041() As String
            Get
                Return ResourceManager.GetString("C_0041", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0042() As String
            Get
                Return ResourceManager.GetString("C_0042", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0043() As String
            Get
                Return ResourceManager.GetString("C_0043", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0044() As String
            Get
                Return ResourceManager.GetString("C_0044", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0045() As String
            Get
                Return ResourceManager.GetString("C_0045", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0046() As String
            Get
                Return ResourceManager.GetString("C_0046", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0047() As String
            Get
                Return ResourceManager.GetString("C_0047", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0048() As String
            Get
                Return ResourceManager.GetString("C_0048", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0049() As String
            Get
                Return ResourceManager.GetString("C_0049", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0050() As String
            Get
                Return ResourceManager.GetString("C_0050", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0051() As String
            Get
                Return ResourceManager.GetString("C_0051", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0052() As String
            Get
                Return ResourceManager.GetString("C_0052", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0053() As String
            Get
                Return ResourceManager.GetString("C_0053", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0054() As String
            Get
                Return ResourceManager.GetString("C_0054", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0055() As String
            Get
                Return ResourceManager.GetString("C_0055", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0056() As String
            Get
                Return ResourceManager.GetString("C_0056", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0057() As String
            Get
                Return ResourceManager.GetString("C_0057", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0058() As String
            Get
                Return ResourceManager.GetString("C_0058", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0059() As String
            Get
                Return ResourceManager.GetString("C_0059", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0060() As String
            Get
                Return ResourceManager.GetString("C_0060", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0061() As String
            Get
                Return ResourceManager.GetString("C_0061", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0062() As String
            Get
                Return ResourceManager.GetString("C_0062", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0063() As String
            Get
                Return ResourceManager.GetString("C_0063", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0064() As String
            Get
                Return ResourceManager.GetString("C_0064", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0065() As String
            Get
                Return ResourceManager.GetString("C_0065", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0066() As String
            Get
                Return ResourceManager.GetString("C_0066", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0067() As String
            Get
                Return ResourceManager.GetString("C_0067", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0068() As String
            Get
                Return ResourceManager.GetString("C_0068", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0069() As String
            Get
                Return ResourceManager.GetString("C_0069", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0070() As String
            Get
                Return ResourceManager.GetString("C_0070", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0071() As String
            Get
                Return ResourceManager.GetString("C_0071", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0072() As String
            Get
                Return ResourceManager.GetString("C_0072", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0073() As String
            Get
                Return ResourceManager.GetString("C_0073", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0074() As String
            Get
                Return ResourceManager.GetString("C_0074", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0075() As String
            Get
                Return ResourceManager.GetString("C_0075", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0076() As String
            Get
                Return ResourceManager.GetString("C_0076", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0077() As String
            Get
                Return ResourceManager.GetString("C_0077", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0078() As String
            Get
                Return ResourceManager.GetString("C_0078", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0079() As String
            Get
                Return ResourceManager.GetString("C_0079", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0080() As String
            Get
                Return ResourceManager.GetString("C_0080", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0081() As String
            Get
                Return ResourceManager.GetString("C_0081", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0082() As String
            Get
                Return ResourceManager.GetString("C_0082", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0083() As String
            Get
                Return ResourceManager.GetString("C_0083", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0084() As String
            Get
                Return ResourceManager.GetString("C_0084", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0085() As String
            Get
                Return ResourceManager.GetString("C_0085", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0086() As String
            Get
                Return ResourceManager.GetString("C_0086", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0087() As String
            Get
                Return ResourceManager.GetString("C_0087", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0088() As String
            Get
                Return ResourceManager.GetString("C_0088", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0089() As String
            Get
                Return ResourceManager.GetString("C_0089", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0090() As String
            Get
                Return ResourceManager.GetString("C_0090", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0091() As String
            Get
                Return ResourceManager.GetString("C_0091", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0092() As String
            Get
                Return ResourceManager.GetString("C_0092", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0093() As String
            Get
                Return ResourceManager.GetString("C_0093", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0094() As String
            Get
                Return ResourceManager.GetString("C_0094", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0095() As String
            Get
                Return ResourceManager.GetString("C_0095", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0096() As String
            Get
                Return ResourceManager.GetString("C_0096", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0097() As String
            Get
                Return ResourceManager.GetString("C_0097", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0098() As String
            Get
                Return ResourceManager.GetString("C_0098", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0099() As String
            Get
                Return ResourceManager.GetString("C_0099", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0100() As String
            Get
                Return ResourceManager.GetString("C_0100", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0101() As String
            Get
                Return ResourceManager.GetString("C_0101", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0135() As String
            Get
                Return ResourceManager.GetString("C_0135", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0136() As String
            Get
                Return ResourceManager.GetString("C_0136", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0137() As String
            Get
                Return ResourceManager.GetString("C_0137", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property C_0155() As String
            Get
                Return ResourceManager.GetString("C_0155", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EL_01() As String
            Get
                Return ResourceManager.GetString("EL_01", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EL_02() As String
            Get
                Return ResourceManager.GetString("EL_02", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EL_03() As String
            Get
                Return ResourceManager.GetString("EL_03", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0001() As String
            Get
                Return ResourceManager.GetString("MSG_0001", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0006() As String
            Get
                Return ResourceManager.GetString("MSG_0006", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0019() As String
            Get
                Return ResourceManager.GetString("MSG_0019", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0020() As String
            Get
                Return ResourceManager.GetString("MSG_0020", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0021() As String
            Get
                Return ResourceManager.GetString("MSG_0021", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0025() As String
            Get
                Return ResourceManager.GetString("MSG_0025", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0028() As String
            Get
                Return ResourceManager.GetString("MSG_0028", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0034() As String
            Get
                Return ResourceManager.GetString("MSG_0034", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0058() As String
            Get
                Return ResourceManager.GetString("MSG_0058", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0059() As String
            Get
                Return ResourceManager.GetString("MSG_0059", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0090() As String
            Get
                Return ResourceManager.GetString("MSG_0090", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MSG_0091() As String
            Get
                Return ResourceManager.GetString("MSG_0091", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Q_01() As String
            Get
                Return ResourceManager.GetString("Q_01", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Q_02() As String
            Get
                Return ResourceManager.GetString("Q_02", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Q_03() As String
            Get
                Return ResourceManager.GetString("Q_03", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Q_04() As String
            Get
                Return ResourceManager.GetString("Q_04", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property R_01() As String
            Get
                Return ResourceManager.GetString("R_01", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property R_02() As String
            Get
                Return ResourceManager.GetString("R_02", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
