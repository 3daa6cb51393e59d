''' <summary>The Files and Stats tab: current sales, reprints and closing the sales for transfer.</summary>
Public Class FilesTests
    ' Sells quantity of the item at index on a receipt of its own, saved.
    Private Sub Sell(ByVal form As Form1, ByVal index As Integer, ByVal quantity As String)
        ' Choosing the description also selects the same index in cmbItems, which addItem reads;
        ' Save then writes the receipt and its sales lines, and New moves to the next invoice
        ' number.
        form.cmbItemsDesc.SelectedIndex = index
        form.txtQTY.Text = quantity
        Click(form.btnAdd)
        Click(form.btnSave)
        Click(form.btnNew)
    End Sub

    <Fact>
    Sub TwoSalesAreShownReprintedClosedAndRecapped()
        LaySamples()
        Dim form = Started()
        Sell(form, 0, "1")
        Sell(form, 1, "2")
        ' salesTotal counts distinct invoice numbers in sales.txt and adds qty x price per line,
        ' so two one-line receipts give 2 and their summed total.
        Assert.Equal("Current sales:" & vbNewLine & "2 receipts" & vbNewLine & "Total 4.00", form.lblSend.Text)
        form.cmbInvoices.SelectedIndex = 0
        ' getReprints sorts invoice numbers by value, so index 0 is invoice 1.
        Assert.Equal(File.ReadAllText(Data & "Receipts/1.txt"), Printed(form, Sub() Click(form.btnRePrint)))

        Dim recap = Printed(form, Sub() Click(form.btnNewFile))
        ' At the default width of 48, edgeLine pads the left text to 47 minus the right text's
        ' length. For example, "Receipts" with "2" gets 39 spaces, and 4.00 growing to 4.32 means
        ' an 8 percent tax setting.
        Assert.Matches("^Sales recap\r\nClosed {26}\d{4}-\d\d-\d\d \d\d:\d\d\r\n" &
                       "Receipts {39}2\r\nTotal {39}4\.00\r\nTotal \+tax {34}4\.32\r\n$", recap)
        Assert.Equal(recap, File.ReadAllText(Data & "recap.txt"))
        ' Closing renames sales.txt with the date and time, so both sold lines move to the one
        ' closed file.
        Assert.False(File.Exists(Data & "sales.txt"))
        Dim closed = Directory.GetFiles(Data, "sales-*.txt").Single()
        Assert.Matches("sales-\d{8}-\d{6}\.txt$", closed)
        Assert.Equal(2, File.ReadAllLines(closed).Length)
        Assert.Equal("No current sales", form.lblSend.Text)
        Assert.Equal(recap, Printed(form, Sub() Click(form.btnRecap)))
    End Sub

    <Fact>
    Sub NothingToReprintOrCloseGivesAMessage()
        LaySamples()
        Dim form = Started()
        ' An empty choice and a number with no saved receipt both give the same message.
        Assert.Equal({"Receipt not found, please choose a saved invoice."}, Said(Sub() Click(form.btnRePrint)))
        form.cmbInvoices.Text = "7"
        Assert.Equal({"Receipt not found, please choose a saved invoice."}, Said(Sub() Click(form.btnRePrint)))
        Assert.Equal({"No current sales to close."}, Said(Sub() Click(form.btnNewFile)))
        Assert.Equal({"No sales recap yet."}, Said(Sub() Click(form.btnRecap)))
        Assert.Empty(Directory.GetFiles(Data, "sales*"))
    End Sub
End Class
