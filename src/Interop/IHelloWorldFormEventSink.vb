Imports System.Runtime.InteropServices

Namespace Interop
    ''' <summary>
    ''' The COM event interface of the PartsOrdering proxy: the events a COM host can handle.
    ''' </summary>
    <InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
    Public Interface IHelloWorldFormEventSink
        Sub SampleEvent(ByVal sampleEventText As String)
    End Interface
End Namespace
