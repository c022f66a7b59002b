#If _MyType <> "Empty" Then

Namespace My
    '''<summary>
    ''' Module used to define the properties that are available in the My Namespace for MyInteropToolbox.
    '''</summary>
    '''<remarks></remarks>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Module MyInteropToolbox

        ''' <summary>
        ''' One instance created with the module; every caller on any thread gets this same object.
        ''' </summary>
        Private _toolbox As New Microsoft.InteropFormTools.InteropToolbox()

        ''' <summary>
        ''' Returns the InteropToolbox for the Current Thread.-
        ''' </summary>
        Public ReadOnly Property InteropToolbox() As Microsoft.InteropFormTools.InteropToolbox
            Get
                Return _toolbox
            End Get
        End Property
    End Module
End Namespace

#End If
