' Exports the parts of one order to a semicolon-separated CSV file and then opens that file. The
' connection string, order id and folder come from the three-argument constructor; the id and
' folder can also be set through IdCA and FolderPath. Clicking btnFisierCSV runs a stored
' procedure in a mode chosen by the option buttons. It then writes a header and one line per row
' through CleanCSVString, starts the file, and closes the form only on success.
Imports System
Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.InteropFormTools
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Partial Public Class PartsOrdering

    ''' <summary>
    ''' Set only by the three-argument constructor; no property changes it.
    ''' </summary>
    Dim connStr As String = ""
    Dim IdOrder As Integer = 0
    ''' <summary>
    ''' An empty or Nothing value stops the export with a message before any file is opened, because
    ''' VB string comparison treats Nothing as "".
    ''' </summary>
    Dim mvarFolderPath As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal pConnStr As String, ByVal pIdOrder As Integer, ByVal FolderPath As String)
        InitializeComponent()
        connStr = pConnStr
        IdOrder = pIdOrder
        mvarFolderPath = FolderPath
    End Sub

    <InteropFormMethod()> _
    Overloads Sub ReverseBackgroundColors()
        Dim culoareFundal As System.Drawing.Color = Me.BackColor
        Me.BackColor = Me.ForeColor
        Me.ForeColor = culoareFundal
    End Sub

    <InteropFormProperty()> _
    Property IdCA() As Integer
        Set(ByVal value As Integer)
            IdOrder = value
        End Set
        Get
            Return IdOrder
        End Get
    End Property

    <InteropFormProperty()> _
    Property FolderPath() As String
        Set(ByVal value As String)
            mvarFolderPath = value
        End Set
        Get
            Return mvarFolderPath
        End Get
    End Property

    <InteropFormEvent()> _
    Public Event SampleEvent(ByVal sampleEventText As String)

    Private Sub lnkRaiseEvent_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRaiseEvent.LinkClicked
        RaiseEvent SampleEvent(String.Format(My.Resources.SampleEventText, "Hello"))
    End Sub

    Private Sub btnFisierCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFisierCSV.Click
        ' When the export fails, this message appears after the one already shown inside
        ' PartsOrderingCSV, and the form stays open.
        If PartsOrderingCSV() Then
            Me.Close()
        Else
            MsgBox("Eroare creare fisier CSV!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Quotes are doubled and line breaks become spaces so a value stays on one line; a value with a
    ''' semicolon or a quote is enclosed in quotes. CRLF is replaced before lone CR, so
    ''' "a" &amp; vbCrLf &amp; "b" becomes "a b" with one space, not two.
    ''' </summary>
    Private Function CleanCSVString(ByVal Input As String) As String
        'Change " to ""
        'Change line breaks to spaces.
        Dim Result As String = Input.Replace("""", """""").Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        ' Example: Say "hi" becomes Say ""hi"", and since it now contains a quote it is wrapped in
        ' full as "Say ""hi""".
        If Result.Contains(";") OrElse Result.Contains("""") Then Result = """" & Result & """"
        Return Result
    End Function
    Private Function PartsOrderingCSV() As Boolean
        Dim isOK As Boolean = False
        Dim cnnSource As New SqlClient.SqlConnection(connStr)
        Dim csvFieldHeader, SQLSelect, TextFileName As String
        SQLSelect = ""
        TextFileName = ""
        Dim fs As StreamWriter = Nothing
        csvFieldHeader = ""

        Dim prc As New Process

        ' Mode 3 is the default. opt2K is checked last, so it wins over opt1K. With IdOrder 42 and
        ' opt1K checked, the command is exec stk_PO_GetOrderPartsCSV 42,1.
        SQLSelect = "exec stk_PO_GetOrderPartsCSV " & IdOrder & ",3"
        If opt1K.Checked Then
            SQLSelect = "exec stk_PO_GetOrderPartsCSV " & IdOrder & ",1"
        End If
        If opt2K.Checked Then
            SQLSelect = "exec stk_PO_GetOrderPartsCSV " & IdOrder & ",2"
        End If
        Try
            cnnSource.Open()
            Dim comm As SqlCommand = New SqlCommand(SQLSelect, cnnSource)
            Dim reader As SqlDataReader = comm.ExecuteReader()
            TextFileName = mvarFolderPath & "\FPO_Order.csv"
            If mvarFolderPath <> "" Then
                fs = My.Computer.FileSystem.OpenTextFileWriter(TextFileName, False)   'False pt suprascriere
                ' The header lists every returned column, while the rows below read eight named
                ' columns; a missing column throws and is reported by the Catch. Each line, header
                ' included, ends with a trailing semicolon.
                For i As Integer = 0 To reader.FieldCount - 1
                    csvFieldHeader = csvFieldHeader & CleanCSVString(reader.GetName(i)) & ";"
                Next
                fs.WriteLine(csvFieldHeader)
                While reader.Read()
                    fs.WriteLine(CleanCSVString(reader("Order Type").ToString) & ";" & _
                    CleanCSVString(reader("Customer Code").ToString) & ";" & _
                    CleanCSVString(reader("Order Ref").ToString) & ";" & _
                    CleanCSVString(reader("FINIS").ToString) & ";" & _
                    CleanCSVString(reader("Quantity").ToString) & ";" & _
                    CleanCSVString(reader("BinLoc").ToString) & ";" & _
                    CleanCSVString(reader("Info").ToString) & ";" & _
                    CleanCSVString(reader("VIN").ToString) & ";")
                End While
                ' Closed before the file is started so its contents are flushed; closing it again
                ' in the Finally block is harmless.
                fs.Close()
                ' The process runs FPO_Order.csv from this folder, and isOK is set only after
                ' Start returns without throwing.
                prc.StartInfo.WorkingDirectory = mvarFolderPath
                prc.StartInfo.FileName = "FPO_Order.csv"
                prc.Start()
                isOK = True
            Else
                MsgBox("Calea fisierului nu este declarata!", MsgBoxStyle.Exclamation)
            End If

            ' On an exception these lines are skipped, and the Finally block closes the
            ' connection.
            reader.Close()
            cnnSource.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            isOK = False
        Finally
            ' Runs on every path, so the writer, connection and process object are released
            ' whether the export succeeded or not.
            If fs IsNot Nothing Then fs.Close()
            cnnSource.Close()
            prc.Dispose()
        End Try

        Return isOK
    End Function
    Private Sub cmdInchide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInchide.Click
        Me.Close()
    End Sub

    Private Sub PartsOrdering_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
