' Stand-in for the runtime library of the Interop Forms Toolkit (Microsoft.InteropFormTools):
' only the attributes and members that the form, its proxy and a host use.
Imports System.Windows.Forms

Public Class InteropFormAttribute
    Inherits Attribute
End Class

Public Class InteropFormMethodAttribute
    Inherits Attribute
End Class

Public Class InteropFormPropertyAttribute
    Inherits Attribute
End Class

Public Class InteropFormEventAttribute
    Inherits Attribute
End Class

Public Class InteropToolbox
End Class

''' <summary>
''' Base of a proxy class through which a COM host creates and opens a form.
''' </summary>
Public MustInherit Class InteropFormProxyBase
    Protected FormInstance As Form

    ''' <summary>
    ''' Registers FormInstance with this proxy: hooks the form's events to the proxy.
    ''' </summary>
    Protected Sub RegisterFormInstance()
        HookCustomEvents()
    End Sub

    ''' <summary>
    ''' Lets the form go: it is disposed and the proxy no longer holds it.
    ''' </summary>
    Protected Sub UnregisterFormInstance()
        FormInstance.Dispose()
        FormInstance = Nothing
    End Sub

    Protected Overridable Sub HookCustomEvents()
    End Sub

    ''' <summary>
    ''' Opens the form as a modal dialog.
    ''' </summary>
    Public Sub Show()
        FormInstance.ShowDialog()
    End Sub
End Class
