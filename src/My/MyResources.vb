Namespace My.Resources
    '''<summary>
    ''' Reads the strings of My\Resources.resx.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module MyResources
        Private _resourceManager As New Global.System.Resources.ResourceManager("lorsadex.ExportPartsFPO.Resources", GetType(MyResources).Assembly)

        Friend ReadOnly Property SampleEventText() As String
            Get
                Return _resourceManager.GetString("SampleEventText")
            End Get
        End Property
    End Module
End Namespace
