''' <summary>The Receipt and Items tabs: making, saving and printing a sale.</summary>
Public Class SaleTests
    <Fact>
    Sub ASaleOfTwoItemsIsSavedPrintedAndFollowedByTheNext()
        LaySamples()
        Dim form = Started()
        ' Index 1 is the first named customer after Walk-in, whose name and address appear on the
        ' receipt and in sales.txt.
        form.cmbCustomer.SelectedIndex = 1
        form.cmbItemsDesc.SelectedIndex = 2
        Assert.Equal("Muffin 2.75", form.lblDescription.Text)
        form.txtQTY.Text = "2"
        Click(form.btnAdd)
        form.txtQTY.Text = "1"
        form.txtScan.Text = "101"
        Click(form.btnScan)
        Assert.Equal("", form.txtScan.Text)
        form.cmbPayment.Text = "Cash"
        ' Description lines show the line total, 2 x 2.75 = 5.50, with the scanned code 101 added
        ' as Coffee.
        Assert.Equal({"2 x Muffin 5.50", "1 x Coffee 1.50"}, form.lstItemsDesc.Items.Cast(Of String))
        ' Total 5.50 + 1.50 = 7.00; with the tax of 8 read at start, 7.00 x 1.08 = 7.56.
        Assert.Equal({"7.00", "7.56"}, {form.txtTotal.Text, form.txtTaxed.Text})
        Assert.Empty(Said(Sub() Click(form.btnSave)))

        Dim receipt = File.ReadAllText(Data & "Receipts/1.txt").Split({vbNewLine}, StringSplitOptions.None)
        ' The invoice line carries the time of saving, so it is matched by pattern and then reused
        ' as it stands in the full comparison.
        Assert.Matches("^Invoice 1 {23}\d{4}-\d\d-\d\d \d\d:\d\d$", receipt(3))
        Assert.Equal({"Corner Cafe", "1 Market Square", "Thank you!", receipt(3), "Joe Smith", "12 Main St",
                      "2 x Muffin                                  5.50",
                      "1 x Coffee                                  1.50",
                      "Total                                       7.00",
                      "Total +tax                                  7.56",
                      "Payment                                     Cash", ""}, receipt)
        ' One row per item: invoice, customer, code, quantity, unit price (not line total) and
        ' payment.
        Assert.Equal({"1,Joe Smith,103,2,2.75,Cash", "1,Joe Smith,101,1,1.50,Cash"}, File.ReadAllLines(Data & "sales.txt"))
        Assert.Equal("2", File.ReadAllText(Data & "invoice.txt"))
        Assert.Equal({"1"}, form.cmbInvoices.Items.Cast(Of String))
        Assert.Equal({False, True}, {form.btnSave.Enabled, form.btnPrint.Enabled})

        ' Joining the split lines rebuilds the file text with its final newline, so printing must
        ' send exactly the saved receipt text.
        Assert.Equal(String.Join(vbNewLine, receipt), Printed(form, Sub() Click(form.btnPrint)))

        Click(form.btnNew)
        ' New takes invoice 2 from the counter that saving advanced, and clears the lists and
        ' totals.
        Assert.Equal({"#2", "0.00", "start"}, {form.lblInvoice.Text, form.txtTotal.Text, form.txtSaved.Text})
        Assert.Empty(form.lstItems.Items)
        Assert.Equal({True, False}, {form.btnSave.Enabled, form.btnPrint.Enabled})
    End Sub

    <Fact>
    Sub ItemsTabPlusAddsTheSelectedProduct()
        LaySamples()
        Dim form = Started()
        ' Index 4 is Orange Juice at 3.00; the first OK adds it with quantity 1, the second with
        ' the 3 typed in txtHistory.
        form.lstHistoryItems.SelectedIndex = 4
        Click(form.btnHistoryOK)
        form.txtHistory.Text = "3"
        Click(form.btnHistoryOK)
        Assert.Equal({"1 x Orange Juice 3.00", "3 x Orange Juice 9.00"}, form.lstItemsDesc.Items.Cast(Of String))
        ' lstItems keeps the unit price, so 3 x 3.00 = 9.00 shows only in the description twin;
        ' total 3.00 + 9.00 = 12.00.
        Assert.Equal({"105,1,3.00", "105,3,3.00"}, form.lstItems.Items.Cast(Of String))
        Assert.Equal("12.00", form.txtTotal.Text)
    End Sub

    <Fact>
    Sub UpDownAndMinusKeepTheTwinsInStep()
        LaySamples()
        Dim form = Started()
        For Each index In {0, 1, 2}
            form.cmbItemsDesc.SelectedIndex = index
            Click(form.btnAdd)
        Next
        ' Muffin, added last, is at index 2; two Up clicks take it to the top and the third leaves
        ' the order unchanged.
        form.lstItemsDesc.SelectedIndex = 2
        Click(form.btnUp)
        Click(form.btnUp)
        Click(form.btnUp)
        Assert.Equal({"103,1,2.75", "101,1,1.50", "102,1,1.25"}, form.lstItems.Items.Cast(Of String))
        ' Down moves the still-selected Muffin back to index 1 in both lists.
        Click(form.btnDown)
        Assert.Equal({"1 x Coffee 1.50", "1 x Muffin 2.75", "1 x Tea 1.25"}, form.lstItemsDesc.Items.Cast(Of String))
        Assert.Equal({"101,1,1.50", "103,1,2.75", "102,1,1.25"}, form.lstItems.Items.Cast(Of String))
        ' Remove drops the selected Muffin from both lists, leaving 1.50 + 1.25 = 2.75, taxed 2.75
        ' x 1.08 = 2.97.
        Click(form.btnRemove)
        Assert.Equal({"101,1,1.50", "102,1,1.25"}, form.lstItems.Items.Cast(Of String))
        Assert.Equal({"2.75", "2.97"}, {form.txtTotal.Text, form.txtTaxed.Text})
    End Sub

    <Fact>
    Sub HarmlessMistakesGiveAMessageAndChangeNothing()
        LaySamples()
        Dim form = Started()
        Assert.Equal({"Please choose an item."}, Said(Sub() Click(form.btnAdd)))
        Assert.Equal({"Please choose an item."}, Said(Sub() Click(form.btnHistoryOK)))
        form.txtScan.Text = "999"
        Assert.Equal({"Unknown item code: 999"}, Said(Sub() Click(form.btnScan)))
        form.cmbItemsDesc.SelectedIndex = 0
        ' A zero and a non-numeric quantity get the same refusal.
        For Each quantity In {"0", "two"}
            form.txtQTY.Text = quantity
            Assert.Equal({"Please enter a quantity above 0."}, Said(Sub() Click(form.btnAdd)))
        Next
        Assert.Empty(form.lstItems.Items)
        Assert.Equal({"Nothing to save, please add an item."}, Said(Sub() Click(form.btnSave)))
        Assert.False(Directory.Exists(Data & "Receipts"))
        Assert.False(File.Exists(Data & "sales.txt"))
        Assert.False(File.Exists(Data & "invoice.txt"))
    End Sub
End Class
