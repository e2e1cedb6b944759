Imports System.IO

Public Class FormTests

    <Fact>
    Public Sub MainWindowStartsInDemoAndFollowsTheLicenceModules()
        ' The frmLicence handler replaces LicenceInfo only when that form appears, so the window
        ' first shows under the licence already in place. Modules is a bit set, and 2 Or 8 Or 32
        ' gives 42.
        Using d As New Dialogs
            d.On(Of frmLicence)(Sub(f)
                                    LicenceInfo = New LicenceStructure With {.Modules = 2 Or 8 Or 32, .Expired = "0", .ExpiryDate = Today.AddYears(1)}
                                    f.btnClose.PerformClick()
                                End Sub)
            Dim m As New frmMain
            m.Show()
            ' Before the licence form is used, the title ends in the demo marker. The licensed
            ' buttons and menu item are hidden, while manual movements stay visible.
            Assert.EndsWith(" - DEMO", m.Text)
            Assert.False(m.btnTransferData.Visible)
            Assert.False(m.btnManualStockTake.Visible)
            ' A menu item is checked with Available rather than Visible, because a ToolStripItem's
            ' Visible also reads false while its owning menu is not open.
            Assert.False(m.BarcodePrintingToolStripMenuItem.Available)
            Assert.True(m.btnManualMovements.Visible)

            ' Clicking the licence menu item opens frmLicence, whose handler installs the new
            ' licence and closes it. The main window must then drop the demo marker and show the
            ' licensed controls.
            m.LicenceManagementToolStripMenuItem.PerformClick()
            Assert.DoesNotContain("DEMO", m.Text)
            Assert.True(m.btnTransferData.Visible)
            Assert.True(m.btnManualStockTake.Visible)
            Assert.True(m.BarcodePrintingToolStripMenuItem.Available)
            m.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OptionsOkWritesTheIniFile()
        Dim db As String = TestDb.Fresh()
        ' config is shared module state, so it is saved here and put back in Finally for the tests
        ' that follow.
        Dim saved As ConfigFileStructure = config
        Try
            Dim f As New frmOptions
            f.Show()
            f.txtDBPath.Text = db
            f.txtAF1.Text = "Colour"
            f.btnOK.PerformClick()
            ' Replacing config before ReadINIfile makes both assertions depend on what OK wrote to
            ' the file, not on values still held in memory.
            config = New ConfigFileStructure
            Assert.True(ReadINIfile())
            Assert.Equal(db, config.SQLCE_DBPath)
            Assert.Equal("Colour", config.AF1)
        Finally
            ' The saved settings come back with AF1 emptied and are written out again, so the INI
            ' file left behind no longer holds the Colour value.
            config = saved
            config.AF1 = ""
            WriteINIfile()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsOkRefusedForAMissingImageFolderKeepsTheSettings()
        TestDb.Fresh()
        ' ShowImages starts false, so the last assertion proves that a refused OK did not store
        ' the ticked box.
        config.ShowImages = False
        Dim f As New frmOptions
        Using d As New Dialogs
            f.Show()
            f.txtAF1.Text = "Cancelled"
            f.chkShowImages.Checked = True
            f.tbImageFolder.Text = "/no/such/folder"
            ' OK must refuse because the image folder does not exist, with exactly one message.
            ' Cancel then leaves config untouched, so neither the AF1 text nor the ShowImages tick
            ' reaches it.
            f.btnOK.PerformClick()
            Assert.Equal("The image location specified does not exist!", d.Messages.Single)
            f.btnCancel.PerformClick()
        End Using
        Assert.NotEqual("Cancelled", config.AF1)
        Assert.False(config.ShowImages)
    End Sub

    <Fact>
    Public Sub RepairReportsTheUpdatesOnlyWhenTheStructureUpdateWorks()
        TestDb.Fresh()
        ' A transactions table with a row and no ProductCode: the NOT NULL column cannot be added.
        Dim broken As String = Path.Combine(Path.GetTempPath(), "lv" & Guid.NewGuid.ToString("N") & ".sdf")
        Using engine As New Data.SqlServerCe.SqlCeEngine("Data Source=" & broken)
            engine.CreateDatabase()
        End Using
        Using cn As New Data.SqlServerCe.SqlCeConnection("Data Source=" & broken)
            cn.Open()
            ' The table has only TRXType and one row, so any structure update that adds a NOT NULL
            ' column to Transactions fails on that row.
            Call New Data.SqlServerCe.SqlCeCommand("CREATE TABLE Transactions (TRXType NUMERIC(18,0) NOT NULL)", cn).ExecuteNonQuery()
            Call New Data.SqlServerCe.SqlCeCommand("INSERT INTO Transactions (TRXType) VALUES (1)", cn).ExecuteNonQuery()
        End Using
        ' The file dialog starts on the active database, so that is the one chosen.
        config.SQLCE_DBPath = broken
        Dim f As New frmOptions
        Using d As New Dialogs
            ' The handler finds the runtime's internal form behind a common dialog by its nested
            ' type name. It then presses the button captioned Open.
            d.On(GetType(CommonDialog).Assembly.GetType("System.Windows.Forms.CommonDialog+DialogForm"),
                 Sub(dialog) dialog.Controls.OfType(Of Button).Single(Function(b) b.Text = "Open").PerformClick())
            f.Show()
            ' Repair must report success for the file while the structure update fails, so the
            ' update message must be absent.
            f.btnRepair.PerformClick()
            Assert.Contains("Database repair successful.", d.Messages)
            Assert.DoesNotContain("Database updates successful.", d.Messages)
            f.btnCancel.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub SearchWithSeveralHitsShowsTheChosenProductAndSavesAQuantityChange()
        TestDb.Fresh()
        AddProduct("S1", 1)
        AddProduct("S2", 2)
        AddProduct("X1", 3)
        ' Stocks start at S1 1, S2 2 and X1 3; the IN movement of 2 raises S2 to the 4 the form
        ' shows after the search.
        StoreMovement(TRXTypes.StockMovementIN, "OP", "R7", "S2", "", 2, Now)
        Using d As New Dialogs
            Dim listed As Integer
            d.On(Of frmSearchResults)(Sub(f)
                                          listed = f.dgResults.Rows.Count
                                          f.dgResults.CurrentCell = f.dgResults.Rows(1).Cells(0)
                                          f.btnOK.PerformClick()
                                      End Sub)
            Dim p As New frmProducts
            p.Show()
            ' The pattern s* matches S1 and S2 but not X1, so the results dialog lists two rows.
            ' Its handler picks row index 1, which is S2, and confirms.
            p.tsbSearch.Text = "s*"
            p.tsbSearchbtn.PerformClick()
            Assert.Equal(2, listed)
            Assert.Equal("S2", p.txtProductCode.Text)
            Assert.Equal("4", p.txtQuantity.Text)
            ' S2's single movement gives the grid one row, and with nothing edited yet Save stays
            ' disabled.
            Assert.Equal(1, p.dgMain.Rows.Count)
            Assert.False(p.tsbSave.Enabled)

            ' Editing the quantity enables Save. Saving 9 changes the stock and records the one
            ' type 4 transaction that the final count allows.
            p.txtQuantity.Text = "9"
            Assert.True(p.tsbSave.Enabled)
            p.tsbSave.PerformClick()

            ' A save the database refuses keeps the edits and stores no adjustment, from Save and
            ' from the question a new search asks first.
            Scalar("CREATE TRIGGER refuse BEFORE UPDATE OF LongDescription ON Products BEGIN SELECT RAISE(ABORT, 'refused'); END")
            p.txtQuantity.Text = "11"
            p.tsbSave.PerformClick()
            ' The search for X1 raises that question, and since its save also fails, the text box
            ' must still read 11.
            p.tsbSearch.Text = "X1"
            p.tsbSearchbtn.PerformClick()
            Assert.Equal("11", p.txtQuantity.Text)
            ' Answering No to the question that Close asks drops the 11, so the stored quantity
            ' stays at the 9 from the first save.
            d.Answer = DialogResult.No
            p.Close()
        End Using
        Assert.Equal(9D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'S2'"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Transactions WHERE ProductCode = 'S2' AND TRXType = 4"))
    End Sub

    <Fact>
    Public Sub ManualMovementIsStoredFromTheMovementsForm()
        TestDb.Fresh()
        AddProduct("M1", 5)
        Dim f As New frmMovements
        f.Show()
        f.tbRefNo.Text = "JOB1"
        f.cbDirection.SelectedIndex = 0
        f.tbProductCode.Text = "M1"
        f.tbQuantity.Text = "3"
        ' The first Store lacks an operator ID, so it stores nothing and leaves the status empty.
        f.btnStore.PerformClick()
        Assert.Equal("", f.lblStatus.Text)
        f.tbOperatorID.Text = "OP1"
        f.btnStore.PerformClick()
        ' With the ID filled, an IN of 3 on M1 takes its stock from 5 to 8.
        Assert.StartsWith("Stored: IN 3 x M1", f.lblStatus.Text)
        ' An OUT of an unknown code is still stored, flagged as an exception under type 2 with the
        ' operator ID from the earlier entry. M1's stock stays at 8.
        f.cbDirection.SelectedIndex = 1
        f.tbProductCode.Text = "UNKNOWN"
        f.tbQuantity.Text = "1"
        f.btnStore.PerformClick()
        Assert.Contains("exception", f.lblStatus.Text)
        f.Close()
        Assert.Equal(8D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'M1'"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Transactions WHERE ProductCode = 'UNKNOWN' AND TRXType = 2 AND Exception = 1 AND OpID = 'OP1'"))
    End Sub

    <Fact>
    Public Sub StockTakeEntryIsStoredAsACount()
        TestDb.Fresh()
        AddProduct("K1", 5)
        Dim f As New frmStockTake
        f.Show()
        f.tbProductCode.Text = "K1"
        ' A quantity of x is not a number, so that Store adds nothing; the total of one
        ' transaction below depends on it.
        f.tbQuantity.Text = "x"
        f.btnStore.PerformClick()
        f.tbQuantity.Text = "7"
        f.btnStore.PerformClick()
        Assert.StartsWith("Counted: 7 x K1", f.lblStatus.Text)
        f.Close()
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Transactions"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Transactions WHERE TRXType = 3 AND Quantity = 7 AND Exception = 0"))
        ' A count is stored as a type 3 transaction without an exception, and it leaves the
        ' product's stock at 5.
        Assert.Equal(5D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'K1'"))
    End Sub

    <Fact>
    Public Sub ExportFiltersKeepToTheirTransactionTypes()
        TestDb.Fresh()
        AddProduct("F1", 9)
        ' One IN, one OUT and one stock take give each export filter something to leave out.
        StoreMovement(TRXTypes.StockMovementIN, "OP", "R", "F1", "", 1, Now)
        StoreMovement(TRXTypes.StockMovementOUT, "OP", "R", "F1", "", 2, Now)
        StoreMovement(TRXTypes.StockTake, "", "", "F1", "", 8, Now)
        Dim movements As String = Path.GetTempFileName() & ".csv"
        Dim counts As String = Path.GetTempFileName() & ".csv"
        Using d As New Dialogs
            Dim mf As New frmMovementExport
            mf.Show()
            ' The movement export uses the second entry of the reference list. The resulting file
            ' holds its first line and the OUT movement only.
            mf.cbRef.SelectedIndex = 1
            mf.btnOK.PerformClick()
            ' The forms only build WHERE_CLAUSE; the export functions are called with it directly
            ' and must report success.
            Assert.True(ExportMovements(movements, mf.WHERE_CLAUSE))
            Dim sf As New frmStocktakeExport
            sf.Show()
            ' Ticking the start picker and setting it to today keeps the stock take just stored,
            ' which becomes the counts file's only data line.
            sf.dtpStart.Checked = True
            sf.dtpStart.Value = Today
            sf.btnOK.PerformClick()
            Assert.True(ExportStocktake(counts, sf.WHERE_CLAUSE))
        End Using
        Dim m() As String = File.ReadAllLines(movements)
        Assert.Equal(2, m.Length)
        Assert.StartsWith("OUT,OP,R,F1,,2,", m(1))
        Dim s() As String = File.ReadAllLines(counts)
        Assert.Equal(2, s.Length)
        Assert.StartsWith("F1,8", s(1))
    End Sub

    <Fact>
    Public Sub OpnDownloadIsSavedStoredAsMovementsAndClearedFromTheTerminal()
        TestDb.Fresh()
        AddProduct("B1", 0)
        ' Three scans are written to a file named after the chosen port, and the test expects that
        ' file to be empty after the download.
        Dim terminal As String = Path.Combine(Environment.CurrentDirectory, "COM7.opn")
        File.WriteAllLines(terminal, {"B1,20260301090000", "B1,20260301090500", "NEW9,20260301091000"})
        ' The port starts at 0, so the saved value of 7 checked at the end can only come from the
        ' port chosen on the form.
        config.OPN_USB_COMport = 0
        config.OPN_SM_Path = Path.GetTempPath()
        LicenceInfo = New LicenceStructure With {.Modules = 4, .Expired = "0"}
        ' The picture picker's OPN-2001 picture opens the same transfer screen.
        Using picker As New Dialogs
            Dim opened As Boolean
            picker.On(Of frmDataTransfer_OPN)(Sub(f)
                                                  opened = True
                                                  f.Close()
                                              End Sub)
            Dim s As New frmSelectTerminal_IMG
            s.Show()
            ' A PictureBox has no PerformClick, so the protected OnClick is invoked through
            ' reflection to raise its Click event.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(s.pctOPN2001, {EventArgs.Empty})
            Assert.True(opened)
        End Using
        Using d As New Dialogs
            d.On(Of frmAutoEntry)(Sub(f)
                                      f.tbOperatorID.Text = "OP2"
                                      f.tbRefNo.Text = "VAN"
                                      f.cbDirection.SelectedIndex = 0
                                      f.btnNext.PerformClick()
                                  End Sub)
            Dim t As New frmDataTransfer_OPN
            t.Show()
            ' Without a port, the download refuses with one message and does nothing else.
            t.btnDownload.PerformClick()
            Assert.Equal("No communications port selected!", d.Messages.Single)
            t.cbPort.SelectedItem = "COM7"
            t.btnDownload.PerformClick()
            ' Two B1 scans and one NEW9 scan give three movements. B1 rises from 0 to 2, and NEW9,
            ' which is not a product, is stored as an exception under the reference entered in
            ' frmAutoEntry.
            Assert.Equal("3 stock movements stored.", d.Messages.Last)
            Assert.StartsWith("3 scans saved to ", t.lblmsg.Text)
            ' The label starts with the 17-character prefix "3 scans saved to ", so Substring(17)
            ' is the saved file's path, and that file must hold all three lines.
            Assert.Equal(3, File.ReadAllLines(t.lblmsg.Text.Substring(17)).Length)
            t.Close()
        End Using
        Assert.Equal("", File.ReadAllText(terminal))
        Assert.Equal(2D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'B1'"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Transactions WHERE ProductCode = 'NEW9' AND Exception = 1 AND RefNo = 'VAN'"))
        Assert.True(ReadINIfile())
        Assert.Equal(7, config.OPN_USB_COMport)
    End Sub

    <Fact>
    Public Sub DataFileImportFromTheChosenFolderSkipsALineWithABadDate()
        TestDb.Fresh()
        AddProduct("B2", 0)
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "lvsm" & Guid.NewGuid.ToString("N"))).FullName
        ' The middle line's timestamp is not in the 14-digit form of the others, so only two
        ' movements are stored and B2 ends at 2.
        File.WriteAllLines(Path.Combine(folder, "SM1.txt"), {"B2,20260301090000", "B2,2026-03-01 09:05", "B2,20260301091000"})
        ' An empty scan path means the folder saved to the INI file at the end can only come from
        ' the choice made in the browser.
        config.OPN_SM_Path = ""
        Dim i As New frmOPNImport
        Using d As New Dialogs
            ' The handler sets the folder on the form's own browser component and closes the
            ' dialog window with OK, as if the user had picked it.
            d.On(GetType(CommonDialog).Assembly.GetType("System.Windows.Forms.CommonDialog+DialogForm"), Sub(f)
                                                                                                         i.FolderBrowserDialog1.SelectedPath = folder
                                                                                                         f.DialogResult = DialogResult.OK
                                                                                                     End Sub)
            d.On(Of frmAutoEntry)(Sub(f)
                                      f.tbOperatorID.Text = "OP"
                                      f.tbRefNo.Text = "R"
                                      f.cbDirection.SelectedIndex = 0
                                      f.btnNext.PerformClick()
                                  End Sub)
            i.Show()
            i.btnFolder.PerformClick()
            ' Choosing the folder lists its files, and only SM1.txt exists.
            Assert.Equal({"SM1.txt"}, i.lbFiles.Items.Cast(Of String))
            i.lbFiles.SelectedIndex = 0
            i.btnImport.PerformClick()
            Assert.Equal("2 stock movements stored.", d.Messages.Single)
            i.Close()
        End Using
        Assert.Equal(2D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'B2'"))
        Assert.True(ReadINIfile())
        Assert.Equal(folder, config.OPN_SM_Path)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub AutoEntryAcceptsOnlyWhenEveryFieldIsFilled()
        Dim f As New frmAutoEntry
        f.Show()
        f.tbOperatorID.Text = "OP"
        ' With only the operator ID filled, Next must not close with OK and must leave the shared
        ' entry's TRXType at 0.
        f.btnNext.PerformClick()
        Assert.NotEqual(DialogResult.OK, f.DialogResult)
        Assert.Equal(0, GlobalManualEntry.TRXType)
        f.tbRefNo.Text = "R"
        ' Direction index 1 becomes TRXType 2 in the shared GlobalManualEntry, with the reference
        ' stored beside it.
        f.cbDirection.SelectedIndex = 1
        f.btnNext.PerformClick()
        Assert.Equal(DialogResult.OK, f.DialogResult)
        Assert.Equal(2, GlobalManualEntry.TRXType)
        Assert.Equal("R", GlobalManualEntry.RefNo)
    End Sub

End Class
