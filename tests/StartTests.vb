Imports System.Text.RegularExpressions

''' <summary>What Form1's start does: the device ID, the licence, the data files and the lock.</summary>
Public Class StartTests
    <Fact>
    Sub TheDeviceIDIsWrittenAsPresetDashPlatformInHex()
        LaySamples()
        Started()
        ' The ID file holds one line of two upper-case hex byte strings joined by a dash.
        Dim written = File.ReadAllLines(Data & "milevik-device-ID.txt")
        Assert.Matches("^([0-9A-F]{2})+-([0-9A-F]{2})+$", written.Single())
    End Sub

    <Fact>
    Sub AWrongKeyGivesTrialModeWithFiveItemsAndFiveCustomers()
        LaySamples()
        Dim said As List(Of String) = Nothing
        Dim form = Started(said)
        ' LaySamples writes a wrong key, so start shows one invalid-licence message and loads in
        ' trial mode.
        Assert.StartsWith("Invalid license detected.", said.Single())
        Assert.Equal({"Coffee", "Tea", "Muffin", "Bagel", "Orange Juice"}, form.cmbItemsDesc.Items.Cast(Of String))
        ' cmbItems holds the comma-separated item row and lstHistoryItems the same fields joined
        ' by spaces; the lists share indexes.
        Assert.Equal("105,Orange Juice,3.00", form.cmbItems.Items(4))
        Assert.Equal("105 Orange Juice 3.00", form.lstHistoryItems.Items(4))
        Assert.Equal(5, form.lstHistoryItems.Items.Count)
        Assert.Equal({"Walk-in", "Joe Smith", "Ann Lee", "Bob Gray", "Sue Park"}, form.cmbCustomer.Items.Cast(Of String))
        ' cmbCustomerInfo runs parallel to cmbCustomer, so index 4 gives the address of the fifth
        ' customer.
        Assert.Equal("9 Lake Dr", form.cmbCustomerInfo.Items(4))
    End Sub

    <Fact>
    Sub NoLicenceFileStopsTheSetUp()
        LaySamples()
        File.Delete(Data & "milevik.txt")
        Dim said As List(Of String) = Nothing
        Dim form = Started(said)
        ' Without the licence file, start stops after one error message, before any item or
        ' customer is loaded.
        Assert.StartsWith("ERROR: Cannot continue to load items or customers, license file not found.", said.Single())
        Assert.Empty(form.cmbItemsDesc.Items)
        Assert.Empty(form.cmbCustomer.Items)
    End Sub

    <Fact>
    Sub AFreshReceiptReadsInvoiceTaxHeadingAndSavedReceipts()
        LaySamples()
        ' The counter is written with a trailing line feed, which start drops when reading it.
        File.WriteAllText(Data & "invoice.txt", "12" & vbLf)
        Directory.CreateDirectory(Data & "Receipts")
        For Each saved In {"10", "9", "2"}
            File.WriteAllText(Data & "Receipts/" & saved & ".txt", "")
        Next
        Dim form = Started()
        Assert.Equal("12", form.txtInvoice.Text)
        Assert.Equal("#12", form.lblInvoice.Text)
        Assert.Equal({"0.00", "0.00", "1", "start"}, {form.txtTotal.Text, form.txtTaxed.Text, form.txtQTY.Text, form.txtSaved.Text})
        Assert.Equal("8", form.myTAX)
        Assert.Equal({"Corner Cafe", "1 Market Square", "", "Thank you!", Nothing}, {form.myMessage1, form.myMessage2, form.myMessage3, form.myMessage4, form.myMessage5})
        ' Saved receipts are listed by number, 2, 9, 10, not in the text order 10, 2, 9.
        Assert.Equal({"2", "9", "10"}, form.cmbInvoices.Items.Cast(Of String))
        Assert.True(form.btnSave.Enabled)
        Assert.False(form.btnPrint.Enabled)
        Assert.Equal("No current sales", form.lblSend.Text)
    End Sub

    <Fact>
    Sub ASecondCopyToLoadSaysAlreadyRunning()
        LaySamples()
        ' Both forms are built without complaint; the single-instance lock is taken when a form is
        ' shown, so only the second Show reports.
        Dim first = Started(), second = Started()
        Said(Sub() first.Show())
        Dim shown = Said(Sub() second.Show())
        Assert.Equal("Already running, can only run 1 instance of the program...", shown.Single())
        first.Dispose()
        second.Dispose()
    End Sub
End Class
