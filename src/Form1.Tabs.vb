Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Start "

    ' Checked once the form has loaded and shows: under Mono, Application.Exit inside Load leaves
    ' the window half made.
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        IsInstanceRunning()
    End Sub

    ''' <summary>
    ''' Asks the device for its DEVICE_ID and returns the preset ID, "-" and the platform ID, each
    ''' byte as two upper-case hex digits.
    ''' </summary>
    Private Function GetDeviceID() As String
        Dim outbuff(19) As Byte
        Dim dwOutBytes As Integer
        BitConverter.GetBytes(outbuff.Length).CopyTo(outbuff, 0)
        Do While Not KernelIoControl(IOCTL_HAL_GET_DEVICEID, IntPtr.Zero, 0, outbuff, outbuff.Length, dwOutBytes)
            Dim myError As Integer = Marshal.GetLastWin32Error()
            If myError = ERROR_INSUFFICIENT_BUFFER Then
                ' dwSize now holds the size that the whole DEVICE_ID needs
                ReDim outbuff(BitConverter.ToInt32(outbuff, 0) - 1)
                BitConverter.GetBytes(outbuff.Length).CopyTo(outbuff, 0)
            ElseIf myError = ERROR_NOT_SUPPORTED Then
                Throw New NotSupportedException("IOCTL_HAL_GET_DEVICEID is not supported on this device")
            Else
                Throw New System.ComponentModel.Win32Exception(myError)
            End If
        Loop
        Return hexBytes(outbuff, 4) & "-" & hexBytes(outbuff, 12)
    End Function

    ' The bytes whose offset and length (Int32 each) stand at myAt in a DEVICE_ID, in hex.
    Private Function hexBytes(ByVal myDeviceID() As Byte, ByVal myAt As Integer) As String
        Return BitConverter.ToString(myDeviceID, BitConverter.ToInt32(myDeviceID, myAt), _
            BitConverter.ToInt32(myDeviceID, myAt + 4)).Replace("-", "")
    End Function

    ''' <summary>
    ''' Loads the items, the customers and the settings. In trial mode only the first 5 items and
    ''' the first 5 customers are loaded.
    ''' </summary>
    Sub updateOrig()
        Dim myLimit As Integer = IIf(myLicenseOK = "no", 5, Integer.MaxValue)
        Dim myLines() As String = readLines("items")
        For i As Integer = 0 To Math.Min(myLines.Length, myLimit) - 1
            Dim myItem() As String = myLines(i).Split(","c)
            cmbItemsDesc.Items.Add(myItem(1))
            cmbItems.Items.Add(myLines(i))
            lstHistoryItems.Items.Add(myItem(0) & " " & myItem(1) & " " & myItem(2))
        Next
        myLines = readLines("customers")
        For i As Integer = 0 To Math.Min(myLines.Length, myLimit) - 1
            Dim myCustomer() As String = myLines(i).Split(","c)
            cmbCustomer.Items.Add(myCustomer(0))
            cmbCustomerInfo.Items.Add(myCustomer(1))
        Next
        Dim mySettings(7) As String
        myLines = readLines("settings")
        Array.Copy(myLines, mySettings, Math.Min(myLines.Length, mySettings.Length))
        myTAX = mySettings(0)
        myMessage1 = mySettings(1)
        myMessage2 = mySettings(2)
        myMessage3 = mySettings(3)
        myMessage4 = mySettings(4)
        myMessage5 = mySettings(5)
        myMessage6 = mySettings(6)
        myMessage7 = mySettings(7)
    End Sub

    ' The lines of \POS_Everywhere\<myFile>.txt; none, with a message, when it can't be read.
    Private Function readLines(ByVal myFile As String) As String()
        Try
            Return File.ReadAllLines("\POS_Everywhere\" & myFile & ".txt")
        Catch
            MsgBox("Cannot read " & myFile & " file, please load your " & myFile & ".")
            Return New String() {}
        End Try
    End Function

    ''' <summary>A fresh receipt, numbered from invoice.txt (1 when there is none).</summary>
    Sub getInvoice()
        Dim myInvoice As String = "1"
        If File.Exists("\POS_Everywhere\invoice.txt") Then myInvoice = File.ReadAllText("\POS_Everywhere\invoice.txt").Trim
        txtInvoice.Text = myInvoice
        lblInvoice.Text = "#" & myInvoice
        txtQTY.Text = "1"
        txtTotal.Text = "0.00"
        txtTaxed.Text = "0.00"
        txtSaved.Text = "start"
    End Sub

    ''' <summary>The saved receipts' invoice numbers, in number order, for Reprint Receipt.</summary>
    Sub getReprints()
        cmbInvoices.Items.Clear()
        If Not Directory.Exists("\POS_Everywhere\Receipts") Then Exit Sub
        For Each myInvoice In Directory.GetFiles("\POS_Everywhere\Receipts", "*.txt"). _
                Select(Function(f) Path.GetFileNameWithoutExtension(f)).OrderBy(Function(n) Val(n))
            cmbInvoices.Items.Add(myInvoice)
        Next
    End Sub

    ''' <summary>Save while the receipt is unsaved, Print once it is saved.</summary>
    Sub okButton()
        btnSave.Enabled = txtSaved.Text <> "yes"
        btnPrint.Enabled = txtSaved.Text = "yes"
    End Sub

    ''' <summary>Shows how many receipts sales.txt holds and their total.</summary>
    Sub currentSales()
        Dim myReceipts As Integer
        Dim myTotal As Double = salesTotal(myReceipts)
        If myReceipts = 0 Then
            lblSend.Text = "No current sales"
        Else
            lblSend.Text = "Current sales:" & vbNewLine & myReceipts & " receipts" & vbNewLine & "Total " & Format(myTotal, "0.00")
        End If
    End Sub

    ' The total of sales.txt (qty x price of each line), and in myReceipts its number of invoices.
    Private Function salesTotal(ByRef myReceipts As Integer) As Double
        Dim myInvoices As New List(Of String)
        Dim myTotal As Double = 0
        If File.Exists("\POS_Everywhere\sales.txt") Then
            For Each myLine In File.ReadAllLines("\POS_Everywhere\sales.txt")
                Dim mySale() As String = myLine.Split(","c)
                If Not myInvoices.Contains(mySale(0)) Then myInvoices.Add(mySale(0))
                myTotal += Val(mySale(3)) * Val(mySale(4))
            Next
        End If
        myReceipts = myInvoices.Count
        Return myTotal
    End Function

#End Region

#Region " Setup and printing "

    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const OPEN_EXISTING As Integer = 3

    ' Save: printer.txt in the order the constructor reads it.
    Private Sub btnPrinterSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrinterSave.Click
        File.WriteAllLines("\POS_Everywhere\printer.txt", New String() {txtPrinter.Text, txtPort.Text, cmbSize.Text, cmbConnection.Text, cmbModel.Text})
    End Sub

    Private Sub btnPrinterTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrinterTest.Click
        printText("POS Everywhere printer test" & vbNewLine & "Printer: " & txtPrinter.Text & " port " & txtPort.Text & vbNewLine & _
            "Connection: " & cmbConnection.Text & vbNewLine & "Model: " & cmbModel.Text & vbNewLine & _
            "Width: " & cmbSize.Text & " (" & receiptWidth() & " characters)" & vbNewLine)
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        Application.Exit()
    End Sub

    ' Characters a receipt line holds: 4" 64, 3" 48, 2" 32.
    Private Function receiptWidth() As Integer
        Select Case cmbSize.Text
            Case "4"""
                Return 64
            Case "2"""
                Return 32
            Case Else
                Return 48
        End Select
    End Function

    ''' <summary>
    ''' Sends the text to the printer by the connection chosen on the Setup tab. A printer that
    ''' can't be reached is reported, and the program goes on.
    ''' </summary>
    Sub printText(ByVal myText As String)
        Dim myBytes() As Byte = System.Text.Encoding.ASCII.GetBytes(myText)
        Try
            If cmbConnection.Text = "Network / TCP-IP" Then
                Using myPrinter As New System.Net.Sockets.TcpClient(txtPrinter.Text, CInt(txtPort.Text))
                    myPrinter.GetStream().Write(myBytes, 0, myBytes.Length)
                End Using
            ElseIf cmbConnection.Text = "BlueTooth" Then
                outfileHandler = CreateFile(txtPort.Text, GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, 0)
                If outfileHandler = -1 Then Throw New IOException("cannot open port " & txtPort.Text)
                Try
                    If Not WriteFile(outfileHandler, myBytes, myBytes.Length, numReadWrite, 0) Then Throw New IOException("cannot write to port " & txtPort.Text)
                Finally
                    CloseHandle(outfileHandler)
                End Try
            ElseIf cmbConnection.Text.StartsWith("Serial") Then
                Dim myRate As Integer
                Select Case cmbConnection.Text.Split(" "c, ","c)(1)
                    Case "9600"
                        myRate = 9600
                    Case "19.2k"
                        myRate = 19200
                    Case "56k"
                        myRate = 57600
                    Case Else
                        myRate = 115200
                End Select
                Using myPort As New SerialPort(txtPort.Text, myRate, Parity.None, 8, StopBits.One)
                    myPort.Open()
                    myPort.Write(myBytes, 0, myBytes.Length)
                End Using
            Else
                MsgBox("please setup your printer")
            End If
        Catch ex As Exception
            MsgBox("Printer error: " & ex.Message)
        End Try
    End Sub

#End Region

#Region " Receipt and Items tabs: a sale "

    Private Sub cmbItemsDesc_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbItemsDesc.SelectedIndexChanged
        If cmbItemsDesc.SelectedIndex < 0 Then Exit Sub
        cmbItems.SelectedIndex = cmbItemsDesc.SelectedIndex
        Dim myItem() As String = cmbItems.Text.Split(","c)
        lblDescription.Text = myItem(1) & " " & myItem(2)
    End Sub

    Private Sub cmbCustomer_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCustomer.SelectedIndexChanged
        cmbCustomerInfo.SelectedIndex = cmbCustomer.SelectedIndex
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        addItem(cmbItemsDesc.SelectedIndex, txtQTY.Text)
    End Sub

    ' Adds the item whose code the scanner typed into txtScan, and readies txtScan for the next.
    Private Sub btnScan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScan.Click
        Dim myIndex As Integer = -1
        For i As Integer = 0 To cmbItems.Items.Count - 1
            If cmbItems.Items(i).ToString.Split(","c)(0) = txtScan.Text.Trim Then myIndex = i
        Next
        If myIndex < 0 Then
            MsgBox("Unknown item code: " & txtScan.Text)
        Else
            addItem(myIndex, txtQTY.Text)
        End If
        txtScan.Text = ""
        txtScan.Focus()
    End Sub

    Private Sub btnHistoryOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHistoryOK.Click
        addItem(lstHistoryItems.SelectedIndex, IIf(txtHistory.Text = "", "1", txtHistory.Text))
    End Sub

    ' Adds the item at myIndex of the item lists to the receipt, myQTY of it.
    Private Sub addItem(ByVal myIndex As Integer, ByVal myQTY As String)
        If myIndex < 0 Then
            MsgBox("Please choose an item.")
        ElseIf Not IsNumeric(myQTY) OrElse Val(myQTY) <= 0 Then
            MsgBox("Please enter a quantity above 0.")
        Else
            Dim myItem() As String = cmbItems.Items(myIndex).ToString.Split(","c)
            Dim myCount As String = Trim(Str(Val(myQTY)))
            lstItemsDesc.Items.Add(myCount & " x " & myItem(1) & " " & Format(Val(myCount) * Val(myItem(2)), "0.00"))
            lstItems.Items.Add(myItem(0) & "," & myCount & "," & myItem(2))
            updateTotals()
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        Dim myIndex As Integer = lstItemsDesc.SelectedIndex
        If myIndex < 0 Then Exit Sub
        lstItemsDesc.Items.RemoveAt(myIndex)
        lstItems.Items.RemoveAt(myIndex)
        updateTotals()
    End Sub

    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUp.Click
        moveLine(-1)
    End Sub

    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDown.Click
        moveLine(1)
    End Sub

    ' Moves the selected receipt line myStep places, in both lists.
    Private Sub moveLine(ByVal myStep As Integer)
        Dim myIndex As Integer = lstItemsDesc.SelectedIndex
        If myIndex < 0 OrElse myIndex + myStep < 0 OrElse myIndex + myStep >= lstItems.Items.Count Then Exit Sub
        For Each myList As ListBox In New ListBox() {lstItemsDesc, lstItems}
            Dim myLine As Object = myList.Items(myIndex)
            myList.Items.RemoveAt(myIndex)
            myList.Items.Insert(myIndex + myStep, myLine)
        Next
        lstItemsDesc.SelectedIndex = myIndex + myStep
    End Sub

    ' txtTotal: the sum of qty x price; txtTaxed: that plus myTAX percent.
    Private Sub updateTotals()
        Dim myTotal As Double = 0
        For Each myLine As String In lstItems.Items
            Dim mySold() As String = myLine.Split(","c)
            myTotal += Val(mySold(1)) * Val(mySold(2))
        Next
        txtTotal.Text = Format(myTotal, "0.00")
        txtTaxed.Text = Format(taxed(myTotal), "0.00")
    End Sub

    ''' <summary>
    ''' Saves the receipt as printed to Receipts\, its lines to sales.txt and the next invoice
    ''' number to invoice.txt.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        If lstItems.Items.Count = 0 Then
            MsgBox("Nothing to save, please add an item.")
            Exit Sub
        End If
        Directory.CreateDirectory("\POS_Everywhere\Receipts")
        File.WriteAllText("\POS_Everywhere\Receipts\" & txtInvoice.Text & ".txt", receiptText())
        Dim mySales As New List(Of String)
        For Each myLine As String In lstItems.Items
            mySales.Add(txtInvoice.Text & "," & cmbCustomer.Text & "," & myLine & "," & cmbPayment.Text)
        Next
        File.AppendAllLines("\POS_Everywhere\sales.txt", mySales)
        File.WriteAllText("\POS_Everywhere\invoice.txt", CStr(Val(txtInvoice.Text) + 1))
        txtSaved.Text = "yes"
        getReprints()
        currentSales()
        okButton()
    End Sub

    ' The receipt: heading, invoice with date and time, customer, a line per item, totals, payment.
    Private Function receiptText() As String
        Dim myWidth As Integer = receiptWidth()
        Dim myText As String = ""
        For Each myMessage In New String() {myMessage1, myMessage2, myMessage3, myMessage4, myMessage5, myMessage6, myMessage7}
            If myMessage <> "" Then myText &= myMessage & vbNewLine
        Next
        myText &= edgeLine("Invoice " & txtInvoice.Text, Now.ToString("yyyy-MM-dd HH:mm"), myWidth)
        If cmbCustomer.Text <> "" Then myText &= cmbCustomer.Text & vbNewLine & cmbCustomerInfo.Text & vbNewLine
        For Each myLine As String In lstItemsDesc.Items
            Dim myCut As Integer = myLine.LastIndexOf(" "c)
            myText &= edgeLine(myLine.Substring(0, myCut), myLine.Substring(myCut + 1), myWidth)
        Next
        Return myText & edgeLine("Total", txtTotal.Text, myWidth) & edgeLine("Total +tax", txtTaxed.Text, myWidth) & _
            edgeLine("Payment", cmbPayment.Text, myWidth)
    End Function

    ' A line myWidth wide: myLeft, cut where it must be, and myRight at the right edge.
    Private Function edgeLine(ByVal myLeft As String, ByVal myRight As String, ByVal myWidth As Integer) As String
        Dim myRoom As Integer = Math.Max(myWidth - myRight.Length - 1, 0)
        Return Microsoft.VisualBasic.Left(myLeft, myRoom).PadRight(myRoom + 1) & myRight & vbNewLine
    End Function

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        printText(File.ReadAllText("\POS_Everywhere\Receipts\" & txtInvoice.Text & ".txt"))
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNew.Click
        lstItemsDesc.Items.Clear()
        lstItems.Items.Clear()
        cmbCustomer.SelectedIndex = -1
        cmbPayment.Text = ""
        getInvoice()
        okButton()
    End Sub

#End Region

#Region " Files and Stats tab "

    ' myTotal plus myTAX percent.
    Private Function taxed(ByVal myTotal As Double) As Double
        Return myTotal * (1 + Val(myTAX) / 100)
    End Function

    Private Sub btnRePrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRePrint.Click
        Dim myReceipt As String = "\POS_Everywhere\Receipts\" & cmbInvoices.Text & ".txt"
        If cmbInvoices.Text = "" OrElse Not File.Exists(myReceipt) Then
            MsgBox("Receipt not found, please choose a saved invoice.")
        Else
            printText(File.ReadAllText(myReceipt))
        End If
    End Sub

    ''' <summary>
    ''' Closes the current sales: the recap goes to recap.txt and the printer, and sales.txt is
    ''' renamed with the date and time, ready for transfer to the office PC.
    ''' </summary>
    Private Sub btnNewFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewFile.Click
        Dim myReceipts As Integer
        Dim myTotal As Double = salesTotal(myReceipts)
        If myReceipts = 0 Then
            MsgBox("No current sales to close.")
            Exit Sub
        End If
        Dim myWidth As Integer = receiptWidth()
        Dim myRecap As String = "Sales recap" & vbNewLine & edgeLine("Closed", Now.ToString("yyyy-MM-dd HH:mm"), myWidth) & _
            edgeLine("Receipts", CStr(myReceipts), myWidth) & edgeLine("Total", Format(myTotal, "0.00"), myWidth) & _
            edgeLine("Total +tax", Format(taxed(myTotal), "0.00"), myWidth)
        File.WriteAllText("\POS_Everywhere\recap.txt", myRecap)
        printText(myRecap)
        File.Move("\POS_Everywhere\sales.txt", "\POS_Everywhere\sales-" & Now.ToString("yyyyMMdd-HHmmss") & ".txt")
        currentSales()
    End Sub

    Private Sub btnRecap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRecap.Click
        If File.Exists("\POS_Everywhere\recap.txt") Then
            printText(File.ReadAllText("\POS_Everywhere\recap.txt"))
        Else
            MsgBox("No sales recap yet.")
        End If
    End Sub

#End Region

End Class
