Imports System.IO

Public Class PrintingTests

    <Fact>
    Public Sub LabelsForTwoProductsReachTheZebraQueueByteForByte()
        TestDb.Fresh()
        AddProduct("LBL1", 1)
        AddProduct("LBL2", 2)
        AddProduct("OTHER", 3)
        LicenceInfo = New LicenceStructure With {.Modules = 8, .Expired = "0"}
        Dim printers As New List(Of String)
        Using printer As New Device(9101), d As New Dialogs
            ' The printer dialog's handler records every printer listed and then picks the
            ' expected queue by name.
            d.On(Of frmSelectPrinter)(Sub(f)
                                          printers.AddRange(f.lbPrinters.Items.Cast(Of String))
                                          f.lbPrinters.SelectedItem = "Zebra_GX420t"
                                          f.btnOK.PerformClick()
                                      End Sub)
            Dim b As New frmBarcodePrinting
            b.Show()
            b.cbPrinterType.SelectedIndex = 1
            b.tsbSearch.Text = "LBL*"
            b.tsbSearchbtn.PerformClick()
            b.cbLine1.SelectedIndex = 1
            b.cbLine2.SelectedIndex = 3
            b.tbCopies.Text = "2"
            b.cbSelectALL.Checked = True
            ' Ticking select-all must select both LBL rows, since OTHER does not match LBL*.
            Assert.Equal(2, b.dgSearch.SelectedRows.Count)
            ' The expected output calls ConstructRAW for each selected row with the form's own
            ' choices and 2 copies, then joins the results in row order.
            Dim expected As String = String.Concat(b.dgSearch.SelectedRows.Cast(Of DataGridViewRow).Select(
                Function(r) BarcodePrinting.ConstructRAW(b.cbPrinterType.SelectedItem, b.cbMediaType.SelectedItem, r, b.cbLine1, b.cbLine2, b.cbLine3, b.cbLine4, 2, 4 + 13)))
            b.btnPrint.PerformClick()
            b.Close()
            Assert.Contains("Zebra_GX420t", printers)
            Dim until As Date = Now.AddSeconds(20)
            ' The test polls for up to 20 seconds, until the captured file exists and is at least
            ' as long as the expected text.
            Do While (Not File.Exists(printer.Labels) OrElse New FileInfo(printer.Labels).Length < expected.Length) AndAlso Now < until
                Threading.Thread.Sleep(200)
            Loop
            ' Code page 28591 maps each byte to one character, so this comparison is byte for
            ' byte.
            Assert.Equal(expected, File.ReadAllText(printer.Labels, Text.Encoding.GetEncoding(28591)))
            Assert.Contains("LBL1", expected)
            Assert.Contains("LBL2", expected)
            ' Splitting on ^PQ2 gives one more piece than there are occurrences, so a result of 2
            ' means one copy count of 2 per label.
            Assert.Equal(2, expected.Split({"^PQ2"}, StringSplitOptions.None).Length - 1)
        End Using
    End Sub

    <Fact>
    Public Sub ReorderLevelLineCarriesTheProductsReorderLevel()
        TestDb.Fresh()
        Assert.True(CreateNewProduct(New ProductStructure With {.ProductCode = "RL1", .ReorderLevel = "17", .ImageFilename = ""}))
        LicenceInfo = New LicenceStructure With {.Modules = 8, .Expired = "0"}
        Dim b As New frmBarcodePrinting
        b.Show()
        b.cbPrinterType.SelectedIndex = 1
        b.tsbSearch.Text = "RL1"
        b.tsbSearchbtn.PerformClick()
        b.cbLine1.SelectedItem = "Re-order Level"
        ' The reorder level of 17 must appear as the field data of the line set to Re-order Level.
        Assert.Contains("^FD17^FS", BarcodePrinting.ConstructRAW(b.cbPrinterType.SelectedItem, b.cbMediaType.SelectedItem, b.dgSearch.Rows(0), b.cbLine1, b.cbLine2, b.cbLine3, b.cbLine4, 1, 4))
        b.Close()
    End Sub

End Class
