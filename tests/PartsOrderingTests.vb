Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The dialog's jobs, driven through the proxy as a COM host drives it. The dialog is modal,
''' so each test acts from a timer that ticks inside its message loop.
''' </summary>
Public Class PartsOrderingTests
    Private Const Conexiune As String = "Data Source=127.0.0.1,14331;User ID=sa;Password=x"

    Shared Sub New()
        Dim server As New Threading.Thread(Sub() SqlServer.Main({"14331", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/SqlServer/comenzi.txt")}))
        server.IsBackground = True
        server.Start()
    End Sub

    ''' <summary>
    ''' A host's proxy that lets the test reach the form it holds.
    ''' </summary>
    Private Class Gazda
        Inherits lorsadex.ExportPartsFPO.Interop.PartsOrdering

        Public Function Control(ByVal nume As String) As Object
            Return FormInstance.Controls.Find(nume, True)(0)
        End Function

        Public ReadOnly Property Form() As lorsadex.ExportPartsFPO.PartsOrdering
            Get
                Return FormInstance
            End Get
        End Property

        ''' <summary>
        ''' Message boxes closed while the dialog was open.
        ''' </summary>
        Public Casete As Integer

        ''' <summary>
        ''' Opens the dialog, runs actiune in it and tells whether the dialog stayed open; a second
        ''' timer closes and counts the message boxes shown meanwhile.
        ''' </summary>
        Public Function Deschide(ByVal actiune As Action) As Boolean
            Dim ramasDeschis As Boolean
            Dim pornire As New Timer With {.Interval = 200}, inchidere As New Timer With {.Interval = 200}
            AddHandler inchidere.Tick, Sub()
                                           For Each fereastra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                               If fereastra IsNot FormInstance Then fereastra.Close() : Casete += 1
                                           Next
                                       End Sub
            AddHandler pornire.Tick, Sub()
                                         pornire.Stop()
                                         actiune()
                                         ramasDeschis = FormInstance.Visible
                                         FormInstance.Close()
                                     End Sub
            pornire.Start()
            inchidere.Start()
            Show()
            inchidere.Stop()
            Return ramasDeschis
        End Function
    End Class

    Private Shared Function Exporta(ByVal varianta As String, ByVal folder As String) As String()
        Dim gazda As New Gazda()
        gazda.Initialize(Conexiune, 1001, folder)
        Assert.False(gazda.Deschide(Sub()
                                        gazda.Control(varianta).Checked = True
                                        gazda.Control("btnFisierCSV").PerformClick()
                                    End Sub))
        Return File.ReadAllLines(Path.Combine(folder, "FPO_Order.csv"))
    End Function

    Private Shared Function FolderNou() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
    End Function

    <Fact>
    Public Sub Export1KScrieRandurileComenziiSiInchide()
        Assert.Equal({"Order Type;Customer Code;Order Ref;FINIS;Quantity;BinLoc;Info;VIN;",
                      "S;RO0457;CA1001;1234567;2;A-01-03;Filtru ulei;WF0XXXGCDX1234567;",
                      "S;RO0457;CA1001;7654321;1;B-02-11;""Garnitura """"chiulasa""""; set complet"";WF0XXXGCDX1234567;"},
                     Exporta("opt1K", FolderNou()))
    End Sub

    <Fact>
    Public Sub Export3KSi2KCerVariantaLor()
        Assert.Equal("U;RO0457;CA1001;9988776;1;D-03-01;Pompa apa;WF0XXXGCDX1234567;", Exporta("opt3K", FolderNou())(1))
        Assert.Equal("V;RO0457;CA1001;2233445;4;C-05-02;Bujie;WF0XXXGCDX1234567;", Exporta("opt2K", FolderNou())(1))
    End Sub

    <Fact>
    Public Sub FaraInitializeEroareaSeArataSiDialogulRamane()
        Dim folder As String = FolderNou()
        Dim gazda As New Gazda()
        gazda.FolderPath = folder
        Assert.True(gazda.Deschide(Sub() gazda.Control("btnFisierCSV").PerformClick()))
        Assert.Equal(2, gazda.Casete)
        Assert.False(File.Exists(Path.Combine(folder, "FPO_Order.csv")))
    End Sub

    <Fact>
    Public Sub LinkulTrimiteSampleEventPrinProxy()
        Dim gazda As New Gazda()
        Dim primite As New List(Of String)
        AddHandler gazda.SampleEvent, AddressOf primite.Add
        gazda.IdCA = 1002
        gazda.FolderPath = "comenzi"
        Assert.Equal({"1002", "comenzi"}, {CStr(gazda.Form.IdCA), gazda.Form.FolderPath})
        Dim clic = GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        clic.Invoke(gazda.Control("lnkRaiseEvent"), {Nothing})
        gazda.Initialize(Conexiune, 1001, "")
        clic.Invoke(gazda.Control("lnkRaiseEvent"), {Nothing})
        Assert.Equal({"Mesaj de la fereastra de comanda piese: Hello", "Mesaj de la fereastra de comanda piese: Hello"}, primite)
    End Sub

    <Fact>
    Public Sub InchideInchideDialogul()
        Dim gazda As New Gazda()
        Assert.False(gazda.Deschide(Sub() gazda.Control("cmdInchide").PerformClick()))
    End Sub

    <Fact>
    Public Sub ReverseBackgroundColorsPrinProxyInverseazaCulorile()
        Dim gazda As New Gazda()
        Dim fundal As Drawing.Color = gazda.Form.BackColor, scris As Drawing.Color = gazda.Form.ForeColor
        gazda.ReverseBackgroundColors()
        Assert.Equal({scris, fundal}, {gazda.Form.BackColor, gazda.Form.ForeColor})
    End Sub
End Class
