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
        File.WriteAllText(Data & "milevik.txt", "0" & vbLf)
    End Sub

    ''' <summary>Runs the step and answers each message box it shows with its first button, as a user
    ''' would; returns what they said.</summary>
    Function Said(ByVal steps As Action) As List(Of String)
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
            steps()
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
End Module
