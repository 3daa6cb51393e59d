''' <summary>The Setup tab, and the print routine that every print goes through.</summary>
Public Class PrinterTests
    <Fact>
    Sub SavedSettingsAreReadBackByTheNextStart()
        LaySamples()
        Dim form = Started()
        ' btnPrinterSave writes the five fields one per line, in the order the constructor reads
        ' them back, so the next form gets each value at its position.
        form.txtPrinter.Text = "127.0.0.2"
        form.txtPort.Text = "/dev/rfcomm0"
        form.cmbSize.Text = "2"""
        form.cmbConnection.Text = "BlueTooth"
        form.cmbModel.Text = "Zebra Mobile Printer"
        Click(form.btnPrinterSave)
        Dim again = Started()
        Assert.Equal({"127.0.0.2", "/dev/rfcomm0", "2""", "BlueTooth", "Zebra Mobile Printer"},
                     {again.txtPrinter.Text, again.txtPort.Text, again.cmbSize.Text, again.cmbConnection.Text, again.cmbModel.Text})
    End Sub

    <Fact>
    Sub TestPrintsTheSettingsOverTcp()
        LaySamples()
        Dim form = Started()
        ' A size of 4" makes receiptWidth return 64, which the test text reports.
        form.cmbSize.Text = "4"""
        Dim said As List(Of String) = Nothing
        ' An empty list of messages means printText reached no MsgBox, neither the setup prompt
        ' nor a printer error.
        Dim text = Printed(form, Sub() Click(form.btnPrinterTest), said)
        Assert.Empty(said)
        Assert.StartsWith("POS Everywhere printer test" & vbNewLine & "Printer: 127.0.0.1 port " & form.txtPort.Text, text)
        Assert.Contains("Connection: Network / TCP-IP", text)
        Assert.Contains("Width: 4"" (64 characters)", text)
    End Sub

    <Fact>
    Sub BlueToothWritesToThePortPath()
        LaySamples()
        Dim form = Started()
        ' The BlueTooth branch opens txtPort.Text with CreateFile and OPEN_EXISTING, so an
        ' existing temporary file can stand as the port and receive the bytes.
        Dim port = Path.GetTempFileName()
        form.cmbConnection.Text = "BlueTooth"
        form.txtPort.Text = port
        Assert.Empty(Said(Sub() Click(form.btnPrinterTest)))
        Assert.StartsWith("POS Everywhere printer test" & vbNewLine, File.ReadAllText(port))
        File.Delete(port)
    End Sub

    <Fact>
    Sub APrinterThatCantBeReachedIsReportedAndTheProgramGoesOn()
        LaySamples()
        Dim form = Started()
        ' A blank connection matches no branch, so only the setup prompt is shown.
        form.cmbConnection.Text = ""
        Assert.Equal({"please setup your printer"}, Said(Sub() Click(form.btnPrinterTest)))
        ' Binding to port 0 gets a free port, and stopping the listener leaves nothing there, so
        ' the TcpClient connection fails and the Catch reports it.
        Dim closed As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        closed.Start()
        Dim port = CType(closed.LocalEndpoint, Net.IPEndPoint).Port
        closed.Stop()
        form.cmbConnection.Text = "Network / TCP-IP"
        form.txtPrinter.Text = "127.0.0.1"
        form.txtPort.Text = CStr(port)
        Assert.StartsWith("Printer error: ", Said(Sub() Click(form.btnPrinterTest)).Single())
        form.cmbConnection.Text = "BlueTooth"
        ' CreateFile returns -1 for a missing path, which gives this exact IOException message.
        form.txtPort.Text = "/nonexistent/port"
        Assert.Equal({"Printer error: cannot open port /nonexistent/port"}, Said(Sub() Click(form.btnPrinterTest)))
        ' Splitting on spaces and commas puts "9600" at index 1. The port name from the previous
        ' step can't be opened, so the error is reported.
        form.cmbConnection.Text = "Serial 9600, N, 1, NONE"
        Assert.StartsWith("Printer error: ", Said(Sub() Click(form.btnPrinterTest)).Single())
    End Sub
End Class
