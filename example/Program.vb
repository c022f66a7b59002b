''' <summary>
''' Does the COM host's part: creates the proxy, initializes it from the command line
''' (connection string, IdCA, folder), prints each SampleEvent text and opens the dialog.
''' </summary>
Module Program
    <STAThread()> _
    Sub Main(ByVal args() As String)
        Dim comanda As New lorsadex.ExportPartsFPO.Interop.PartsOrdering()
        comanda.Initialize(args(0), CInt(args(1)), args(2))
        AddHandler comanda.SampleEvent, AddressOf Console.WriteLine
        comanda.Show()
    End Sub
End Module
