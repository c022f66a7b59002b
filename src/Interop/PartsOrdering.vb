' Exposes the PartsOrdering form to COM clients through a proxy that forwards properties, a method
' and an event to the wrapped form. Each member casts FormInstance back to the form type and
' delegates to it. The parameterless constructor builds a form with no connection string, so a
' client that needs the database export calls Initialize instead. Initialize swaps in a form built
' with the connection string, order id and folder path. The form's SampleEvent is re-raised as the
' proxy's own event, which is published to COM through the event sink interface named in the
' attributes.
Imports Microsoft.InteropFormTools
Imports System.Runtime.InteropServices

Namespace Interop
    <ComVisible(True)> _
    <ComSourceInterfaces(GetType(IHelloWorldFormEventSink))> _
    <ClassInterface(ClassInterfaceType.AutoDual)> _
    Public Class PartsOrdering
        Inherits InteropFormProxyBase

        Public Sub New()
            FormInstance = New ExportPartsFPO.PartsOrdering()
            RegisterFormInstance()
        End Sub

        Public Overridable Property IdCA() As Integer
            Get
                Dim castFormInstance As ExportPartsFPO.PartsOrdering = FormInstance
                Return castFormInstance.IdCA
            End Get
            Set(ByVal value As Integer)
                Dim castFormInstance As ExportPartsFPO.PartsOrdering = FormInstance
                castFormInstance.IdCA = value
            End Set
        End Property

        Public Overridable Property FolderPath() As String
            Get
                Dim castFormInstance As ExportPartsFPO.PartsOrdering = FormInstance
                Return castFormInstance.FolderPath
            End Get
            Set(ByVal value As String)
                Dim castFormInstance As ExportPartsFPO.PartsOrdering = FormInstance
                castFormInstance.FolderPath = value
            End Set
        End Property

        Public Overridable Sub ReverseBackgroundColors()
            Dim castFormInstance As ExportPartsFPO.PartsOrdering = FormInstance
            castFormInstance.ReverseBackgroundColors()
        End Sub

        Public Overridable Sub Initialize(ByVal cnnSTR As String, ByVal IdCA As Integer, ByVal FolderPath As String)
            'The Following will be instantiated if you call "Initialize" in javascript.-
            UnregisterFormInstance()
            ' The old instance is unregistered before it is replaced and the new one is registered
            ' after, so registration always matches the current form.
            FormInstance = New ExportPartsFPO.PartsOrdering(cnnSTR, IdCA, FolderPath)
            RegisterFormInstance()
        End Sub

        Protected Overrides Sub HookCustomEvents()
            Dim castFormInstance As ExportPartsFPO.PartsOrdering = FormInstance
            AddHandler castFormInstance.SampleEvent, AddressOf castFormInstance_SampleEvent
        End Sub

        Private Sub castFormInstance_SampleEvent(ByVal sampleEventText As String)
            RaiseEvent SampleEvent(sampleEventText)
        End Sub

        Public Event SampleEvent As ExportPartsFPO.PartsOrdering.SampleEventEventHandler

    End Class

End Namespace
