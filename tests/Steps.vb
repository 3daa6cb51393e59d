Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

' The tests share /POS_Everywhere, the folder the program reads, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Steps the tests share: the data folder, Form1 made as Main makes it, and message boxes
''' answered as a user would.</summary>
Module Steps
    Public Const Data As String = "/POS_Everywhere/"

    ''' <summary>The data folder as the README's start lays it: the shipped samples, and a wrong key.</summary>
    Sub LaySamples()
        If Directory.Exists(Data) Then Directory.Delete(Data, True)
        Directory.CreateDirectory(Data)
        For Each sample In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample"))
            File.Copy(sample, Data & Path.GetFileName(sample))
        Next
        File.WriteAllText(Data & "milevik.txt", "none" & vbLf)
    End Sub

    ''' <summary>Runs doing and answers each message box it shows with its first button, as a user
    ''' would; returns what they said.</summary>
    Function Said(ByVal doing As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim watch As New Timer With {.Interval = 20}
        AddHandler watch.Tick,
            Sub()
                For Each box In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                    If answered.Add(box) Then
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.Controls.OfType(Of Button)().First().PerformClick()
                    End If
                Next
            End Sub
        watch.Start()
        Try
            doing()
        Finally
            watch.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>A Form1 made as Main makes it; said holds the messages of its start.</summary>
    Function Started(Optional ByRef said As List(Of String) = Nothing) As Form1
        Dim form As Form1 = Nothing
        said = Steps.Said(Sub() form = New Form1())
        Return form
    End Function

    ''' <summary>Points the form's printer at a listener on 127.0.0.1 and returns what doing will
    ''' print there; said holds the messages they show.</summary>
    Function Printed(ByVal form As Form1, ByVal doing As Action, Optional ByRef said As List(Of String) = Nothing) As String
        Dim printer As New TcpListener(IPAddress.Loopback, 0)
        printer.Start()
        form.txtPrinter.Text = "127.0.0.1"
        form.txtPort.Text = CStr(CType(printer.LocalEndpoint, IPEndPoint).Port)
        form.cmbConnection.Text = "Network / TCP-IP"
        said = Steps.Said(doing)
        Dim text As String = ""
        While printer.Pending()
            Using client = printer.AcceptTcpClient(), reader As New StreamReader(client.GetStream())
                text &= reader.ReadToEnd()
            End Using
        End While
        printer.Stop()
        Return text
    End Function

    ''' <summary>Clicks the button as a user would. The form is not shown (its lock is taken once a
    ''' process), and under Mono PerformClick does nothing on a form that is not shown.</summary>
    Sub Click(ByVal button As Button)
        GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
    End Sub
End Module
