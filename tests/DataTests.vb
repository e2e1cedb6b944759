Imports System.IO

''' <summary>
''' Each test starts on its own fresh SQL CE file from TestDb.Fresh. Dialogs answers any form or
''' message box the code shows, and Scalar reads the results straight from the tables.
''' </summary>
Public Class DataTests

    <Fact>
    Public Sub ProductIsCreatedFoundUpdatedAndDeletedWithItsTransactions()
        TestDb.Fresh()
        AddProduct("A100", 3)
        Assert.True(PK_Exist("Products", "ProductCode", "A100"))
        Dim ps As New ProductStructure With {.ProductCode = "A100", .Description = "Widget", .Quantity = "12", .BUYPrice = "1.25", .ImageFilename = ""}
        ' Quantity and BUYPrice are passed as text. The row must end with quantity 12 and exactly
        ' one TRXType 4 transaction of 12, which is where the SETQTY adjustment is expected to be
        ' recorded.
        Assert.True(UpdateProduct(ps))
        Assert.True(StoreADJUSTMENT(TRXTypes.StockMovementSETQTY, "A100", 12))
        Assert.Equal(12D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'A100'"))
        Assert.Equal("Widget", Scalar("SELECT LongDescription FROM Products WHERE ProductCode = 'A100'"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Transactions WHERE ProductCode = 'A100' AND TRXType = 4 AND Quantity = 12"))
        ' Deleting the product also removes its transactions, so the table ends empty.
        Assert.True(DeleteProductRecords("A100"))
        Assert.False(PK_Exist("Products", "ProductCode", "A100"))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM Transactions"))
    End Sub

    <Fact>
    Public Sub MovementMovesAKnownProductAndKeepsAnUnknownCodeAsAnException()
        TestDb.Fresh()
        AddProduct("K1", 10)
        Assert.True(StoreMovement(TRXTypes.StockMovementIN, "OP", "R1", "K1", "", 5, Now))
        Assert.True(StoreMovement(TRXTypes.StockMovementOUT, "OP", "R1", "K1", "", 2, Now))
        Assert.True(StoreMovement(TRXTypes.StockMovementIN, "OP", "R1", "NOPE", "", 4, Now))
        ' Worked: 10 + 5 - 2 = 13. The movement for the unknown code NOPE does not touch K1.
        Assert.Equal(13D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'K1'"))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM Transactions WHERE ProductCode = 'K1' AND Exception = 1"))
        ' The unknown code is stored as a transaction flagged Exception = 1 and creates no
        ' product, while movements on a known code are not flagged.
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Transactions WHERE ProductCode = 'NOPE' AND Exception = 1"))
        Assert.False(PK_Exist("Products", "ProductCode", "NOPE"))
    End Sub

    <Fact>
    Public Sub DuplicateProductCodeIsRefused()
        TestDb.Fresh()
        AddProduct("D1", 1)
        Using d As New Dialogs
            ' The lower-case d1 is still refused against D1, and the message box text holds
            ' UNIQUE, so the database itself rejects the key without regard to case.
            Assert.False(CreateNewProduct(New ProductStructure With {.ProductCode = "d1", .ImageFilename = ""}))
            Assert.Contains("UNIQUE", d.Messages.Single)
        End Using
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Products"))
    End Sub

    ''' <summary>
    ''' Writes the lines to a temp file and runs ImportTextFile with every dialog scripted: rb3 then
    ''' OK on the delimiter form, Code, Name and Quantity mapped to their columns, Update on the
    ''' overwrite query and OK on confirmation. Handlers are registered before the import starts
    ''' because Dialogs answers forms only as they appear. DatabaseEngineTests uses this too.
    ''' </summary>
    Friend Shared Function ImportCsv(ByVal lines As String()) As Import_RV
        Dim csv As String = Path.GetTempFileName()
        File.WriteAllLines(csv, lines)
        Using d As New Dialogs
            d.On(Of frmDelimiter)(Sub(f)
                                      f.rb3.PerformClick()
                                      f.btnOK.PerformClick()
                                  End Sub)
            d.On(Of frmFieldMapping)(Sub(f)
                                         For Each i As ListViewItem In f.lvdest.Items
                                             ' Only items whose text is ProductCode, or
                                             ' ProductCode plus one more character, get the Code
                                             ' column.
                                             If i.Text.StartsWith("ProductCode") And i.Text.Length <= 12 Then i.SubItems.Add("Code")
                                             If i.Text = "LongDescription" Then i.SubItems.Add("Name")
                                             If i.Text = "Quantity" Then i.SubItems.Add("Quantity")
                                         Next
                                         f.btnOK.PerformClick()
                                     End Sub)
            d.On(Of frmOverwriteQuery)(Sub(f) f.btnUpdate.PerformClick())
            d.On(Of frmConfirmImport)(Sub(f) f.btnOK.PerformClick())
            Return ImportTextFile(csv)
        End Using
    End Function

    <Fact>
    Public Sub CsvImportInsertsFiveRowsInDemoThenUpdatesAnExistingKey()
        TestDb.Fresh()
        Dim rows As New List(Of String) From {"Code,Name,Quantity"}
        For i As Integer = 1 To 7
            rows.Add("P" & i & ",Part " & i & "," & i * 10)
        Next
        ' In demo, seven rows go in but only five land. P5 is among them with 5 × 10 = 50.
        LicenceInfo = New LicenceStructure With {.Demo = True}
        Assert.Equal(Import_RV.OK, ImportCsv(rows.ToArray))
        Assert.Equal(5L, Scalar("SELECT COUNT(*) FROM Products"))
        Assert.Equal(50D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'P5'"))

        LicenceInfo = New LicenceStructure With {.Demo = False}
        ' Without demo, the quoted "Part two, renamed" keeps its comma, P2 is overwritten through
        ' Update and P9 is added, so the table holds 5 + 1 = 6 rows. The overwrite records a
        ' TRXType 5 transaction holding the new quantity 99.
        Assert.Equal(Import_RV.OK, ImportCsv({"Code,Name,Quantity", "P2,""Part two, renamed"",99", "P9,Part 9,1"}))
        Assert.Equal(6L, Scalar("SELECT COUNT(*) FROM Products"))
        Assert.Equal("Part two, renamed", Scalar("SELECT LongDescription FROM Products WHERE ProductCode = 'P2'"))
        Assert.Equal(99D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'P2'"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Transactions WHERE ProductCode = 'P2' AND TRXType = 5 AND Quantity = 99"))

        ' Quoted field names lose their quotes, and a quantity reads the same whatever the culture.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE the comma is the decimal separator. The import must still read "12.0" as 12,
        ' not as a culture-dependent value.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal(Import_RV.OK, ImportCsv({"""Code"",""Name"",""Quantity""", "P3,Part three,12.0"}))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal("Part three", Scalar("SELECT LongDescription FROM Products WHERE ProductCode = 'P3'"))
        Assert.Equal(12D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'P3'"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Transactions WHERE ProductCode = 'P3' AND TRXType = 5 AND Quantity = 12"))
    End Sub

    <Fact>
    Public Sub ExportsProductsAndMovementsToCsv()
        TestDb.Fresh()
        AddProduct("E1", 7)
        ' The reference contains a comma, so the export has to quote it. The date is fixed, but
        ' only the fields up to the quantity are compared.
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "REF, 1", "E1", "S9", 2, New Date(2026, 3, 1, 14, 30, 0))
        Dim products As String = Path.GetTempFileName() & ".csv"
        Dim movements As String = Path.GetTempFileName() & ".csv"
        Using d As New Dialogs
            Assert.True(ExportProducts(products))
            Assert.True(ExportMovements(movements, ""))
        End Using
        Dim p() As String = File.ReadAllLines(products)
        Assert.Equal(2, p.Length)
        ' Worked: E1 starts at 7 and the OUT takes 2, so 5 appears in the fifteenth field. The
        ' other fields come out empty or 0.
        Assert.Equal("E1,,Item E1,,0,0,0,,,,,,,,5,0", p(1))
        Dim m() As String = File.ReadAllLines(movements)
        Assert.Equal(2, m.Length)
        Assert.StartsWith("OUT,OP,""REF, 1"",E1,S9,2,", m(1))
    End Sub

    <Fact>
    Public Sub ClearingWithFrmClearFilterRemovesOnlyTheSelectedRowsUpToTheEndDay()
        TestDb.Fresh()
        AddProduct("C1", 0)
        ' The movements are an IN at 23:59 today, an IN at midnight tomorrow and an OUT at
        ' midnight today.
        StoreMovement(TRXTypes.StockMovementIN, "OP", "R", "C1", "", 1, Today.AddHours(23).AddMinutes(59))
        StoreMovement(TRXTypes.StockMovementIN, "OP", "R", "C1", "", 1, Today.AddDays(1))
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "R", "C1", "", 1, Today)
        Dim chooser As New frmClear With {.Mode = frmClear.ClearModes.Transactions}
        chooser.Show()
        ' cbRef entry 0 must select only the IN movements (TRXType 1), because the OUT from today
        ' survives the clear.
        chooser.cbRef.SelectedIndex = 0
        chooser.dtpEnd.Checked = True
        chooser.dtpEnd.Value = Today
        chooser.btnOK.PerformClick()
        ' WHERE_CLAUSE is used only after the form has closed with OK.
        Assert.Equal(DialogResult.OK, chooser.DialogResult)
        ClearMovements(chooser.WHERE_CLAUSE)
        chooser.Close()
        ' Two rows remain and no IN before tomorrow is left. So the 23:59 row went, meaning the
        ' end day counts in full, and the row from tomorrow stayed.
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM Transactions"))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM Transactions WHERE TRXType = 1 AND DTS < '" & Format(Today.AddDays(1), "yyyy-MM-dd") & "'"))
    End Sub

End Class
