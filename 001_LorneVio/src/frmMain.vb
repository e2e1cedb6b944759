' Runs the main window of a stock-management program: it starts the program, opens the other
' forms, and runs the clear, import and export commands. On load it reads the licence and then the
' INI file, and updates the database structure if needed. It then applies the licence's Modules
' bit mask through SetupMainMenu, which decides the window title, which buttons and menus are
' shown, and the window height. Most commands show a dialog modally and then close and dispose it.
' The clear commands pass a WHERE clause to the Clear* routines after two confirmations. The
' export commands pass a file name, and sometimes a filter clause, to the Export* routines.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlServerCe
Imports System.IO
Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' With On Error Resume Next, an error raised while closing the database is skipped, so the
        ' form still closes.
        On Error Resume Next

        CloseDB()
  
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any error in the start-up steps below is skipped and the next step runs, so a failed
        ' step does not stop the window from loading.
        On Error Resume Next

        ' Tag keeps the title from the designer so that SetupMainMenu can rebuild the title from
        ' it on every call. Because of this, " - DEMO" is never added twice.
        Me.Tag = Me.Text
        'if the licence file ain't here ...
        If ReadLicence() = False Then
            ' A missing or unreadable licence only turns on demo mode; start-up carries on.
            LicenceInfo.Demo = True
        End If


        'show the about box
        AboutBox1.Show()
        ' Used as a splash screen: the Continue button is hidden and Timer1 is started, so the box
        ' waits for its timer instead of the user.
        AboutBox1.cmdContinue.Visible = False
        AboutBox1.Timer1.Enabled = True
        'wait for timer to finish
        Do While AboutBox1.Timer1.Enabled
            ' Processing messages lets the about box paint and its timer tick. The loop ends only
            ' when Timer1.Enabled is switched off.
            Application.DoEvents()
        Loop
        'close the about box
        AboutBox1.Close()

        'read the INI file
        ReadINIfile()
        'update the database structure when using the database engine
        If config.ServerType = ServerTypes.DBENGINE Then
            ' ServerType comes from the INI file read just above, so the structure update uses
            ' that setting. The licence override further down happens after this check.
            UpdateDBStructure()
        End If

        ' The saved Maximized flag is applied before the menu is set up. frmMain_Resize keeps this
        ' flag up to date after that.
        If config.Maximized = True Then Me.WindowState = FormWindowState.Maximized

        'check licence here - change database to SQL CE if no licence for DB SERVER
        If (LicenceInfo.Modules And 1) <> 1 Then config.ServerType = ServerTypes.SQLCE

        'Set the MAIN MENU - check licence
        Call SetupMainMenu()

    End Sub

    ''' <summary>
    ''' Reads LicenceInfo.Modules as a bit mask. Bit 2 or 4 shows data transfer, bit 8 shows barcode
    ''' printing, and bit 32 shows the stock take button. Bit 16 hides the import, data and manual
    ''' sections. Example: Modules = 6 shows the transfer button, and clicking it opens the terminal
    ''' selection.
    ''' </summary>
    Private Sub SetupMainMenu()

        If LicenceInfo.Demo Then
            ' The title is built from Tag, not from the current Text, so calling this again after
            ' a licence change gives the right title.
            Me.Text = Me.Tag + " - DEMO"
        Else
            Me.Text = Me.Tag
        End If

        'now if we don't have a licence for them, we turn them off
        If (LicenceInfo.Modules And 2) = 2 Or (LicenceInfo.Modules And 4) = 4 Then
            btnTransferData.Visible = True
            pnl4.Visible = True
        Else

            btnTransferData.Visible = False
            pnl4.Visible = False
        End If

        If (LicenceInfo.Modules And 8) = 8 Then
            BarcodePrintingToolStripMenuItem.Visible = True
            ToolStripMenuItem8.Visible = True
        Else

            BarcodePrintingToolStripMenuItem.Visible = False
            ToolStripMenuItem8.Visible = False
        End If

        'size the manual buttons depending on which of them are shown
        If (LicenceInfo.Modules And 32) = 32 Then
            With btnManualStockTake
                .Width = (btnProductsDB.Width - 5) / 2
                .Visible = True
            End With
            With btnManualMovements
                .Width = (btnProductsDB.Width - 5) / 2
                .Visible = True
            End With
        Else
            With btnManualStockTake
                .Visible = False
            End With
            With btnManualMovements
                ' Without bit 32 only the movements button is shown, and it takes the full width.
                .Width = btnProductsDB.Width
                .Visible = True
            End With
        End If
        ' This block runs after the transfer block, so when bit 16 is set it hides btnTransferData
        ' and pnl4 even if bit 2 or 4 turned them on. The Else branch leaves those two as the
        ' earlier block set them.
        If (LicenceInfo.Modules And 16) = 16 Then
            ProductsImportToolStripMenuItem1.Visible = False
            ToolStripMenuItem5.Visible = False
            DataToolStripMenuItem.Visible = False
            ToolStripMenuItem2.Visible = False

            btnTransferData.Visible = False
            pnl4.Visible = False
            pnlManual.Visible = False
            pnl3.Visible = False
        Else
            ProductsImportToolStripMenuItem1.Visible = True
            ToolStripMenuItem5.Visible = True
            DataToolStripMenuItem.Visible = True
            ToolStripMenuItem2.Visible = True
            pnlManual.Visible = True
            pnl3.Visible = True
        End If

        ' The group box is made to end 20 pixels below btnReports, its lowest button, so hidden
        ' panels do not leave a gap.
        gbMainMenu.Height = btnReports.Top + btnReports.Height + 20

        ' The form height adds up the group box, the menu strip, the caption bar and the top and
        ' bottom borders, minus 5 pixels, so the window fits the group box.
        Me.Height = gbMainMenu.Top + gbMainMenu.Height + MainMenuStrip.Height + SystemInformation.CaptionHeight + SystemInformation.BorderSize.Height * 2 - 5

    End Sub

    Private Sub btnProductsDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductsDB.Click

        On Error Resume Next

        ' The wait cursor is set before the products form loads. This handler does not turn it off
        ' again.
        Hourglass(True)

        'show the products form
        frmProducts.ShowDialog()
        'close it when done
        frmProducts.Close()

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        On Error Resume Next

        ' Unlike the splash screen at start-up, the Continue button is shown here. The default
        ' AboutBox1 instance closed during load is recreated by My.Forms when it is used again.
        AboutBox1.cmdContinue.Visible = True
        AboutBox1.ShowDialog()

    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click

        On Error Resume Next

        'show the options
        frmOptions.ShowDialog()
        frmOptions.Close()

    End Sub

    ''' <summary>
    ''' Checks the bits in order of priority. With both terminal bits set the user picks a terminal.
    ''' Otherwise the form for the one licensed terminal opens. Each Exit Sub stops the later checks
    ''' from also running.
    ''' </summary>
    Private Sub btnTransferData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransferData.Click

        On Error Resume Next
        'if we have both
        If (LicenceInfo.Modules And 2) = 2 And (LicenceInfo.Modules And 4) = 4 Then
            'show the terminal selection
            frmSelectTerminal.ShowDialog()
            ' The default instance is closed after the modal dialog so that its next use starts
            ' from a fresh state.
            frmSelectTerminal.Close()
            Exit Sub
        End If
        'if we have the CPT terminal module
        If (LicenceInfo.Modules And 2) = 2 Then
            'show the stock import/export form for CPT terminals
            frmDataTransfer_CPT.ShowDialog()
            frmDataTransfer_CPT.Close()
            Exit Sub
        End If

        'if we have the OPN terminal module
        If (LicenceInfo.Modules And 4) = 4 Then
            'show the stock import/export form for OPN terminals
            frmDataTransfer_OPN.ShowDialog()
            frmDataTransfer_OPN.Close()
            Exit Sub
        End If

        'should not get here

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        On Error Resume Next

        Me.Close()

    End Sub

    Private Sub ClearAllSME_ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllSME_ToolStripMenuItem.Click

        ' Every clear command asks twice, and both answers must be Yes before anything is deleted.
        If MsgBox("Clear ALL stock movement exceptions from the database." + vbNewLine + vbNewLine + "Are you sure ?", _
      MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear ALL stock movement exceptions") = MsgBoxResult.Yes Then
            'are they absolutely sure ?
            If MsgBox("Continuing will clear ALL stock movement exceptions from the database." + vbNewLine + _
                      vbNewLine + "Are you absolutely sure ?", _
      MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear ALL stock movement exceptions") = MsgBoxResult.Yes Then
                ' The clear-all commands pass an empty string, where the clear-selected commands
                ' pass the clause built in frmClear.
                ClearExceptions("")
            End If

        End If
    End Sub

    Private Sub ClearAllSTD_ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllSTD_ToolStripMenuItem1.Click
        If MsgBox("Clear ALL stock take data from the database." + vbNewLine + vbNewLine + "Are you sure ?", _
      MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear ALL stock take data") = MsgBoxResult.Yes Then
            'are they absolutely sure ?
            If MsgBox("Continuing will clear ALL stock take data from the database." + vbNewLine + _
                      vbNewLine + "Are you absolutely sure ?", _
      MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear ALL stock take data") = MsgBoxResult.Yes Then
                ClearStocktake("")
            End If
        End If
    End Sub

    Private Sub ClearSelectedSME_ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSelectedSME_ToolStripMenuItem.Click
        'show the form that lets you choose
        Dim myChooser As New frmClear
        myChooser.Mode = frmClear.ClearModes.Exceptions
        'show the form....
        If myChooser.ShowDialog() = DialogResult.Cancel Then
            ' Cancel closes and disposes the chooser before leaving. Any other result goes on to
            ' the confirmations.
            myChooser.Close()
            myChooser.Dispose()
            Exit Sub
        End If

        'now ask them - on the selection
        If MsgBox("Clear SELECTED stock movement exceptions from the database." + vbNewLine + vbNewLine + "Are you sure ?", _
       MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear SELECTED stock movement exceptions") = MsgBoxResult.Yes Then
            'are they absolutely sure ?
            If MsgBox("Continuing will clear SELECTED stock movement exceptions from the database." + vbNewLine + _
                       vbNewLine + "Are you absolutely sure ?", _
       MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear SELECTED stock movement exceptions") = MsgBoxResult.Yes Then
                ' WHERE_CLAUSE is read while the chooser still exists, because it is only disposed
                ' after this point.
                ClearExceptions(myChooser.WHERE_CLAUSE)
            End If
        End If
        myChooser.Close()
        myChooser.Dispose()
    End Sub

    Private Sub ClearSelectedSTD_ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSelectedSTD_ToolStripMenuItem1.Click
        'show the form that lets you choose
        Dim myChooser As New frmClear
        ' Same sequence as the exceptions command, but in StockTake mode, and the clause goes to
        ' ClearStocktake.
        myChooser.Mode = frmClear.ClearModes.StockTake
        'show the form....
        If myChooser.ShowDialog() = DialogResult.Cancel Then
            myChooser.Close()
            myChooser.Dispose()
            Exit Sub
        End If

        'now ask them - on the selection
        If MsgBox("Clear SELECTED stock take data from the database." + vbNewLine + vbNewLine + "Are you sure ?", _
       MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear SELECTED stock take data") = MsgBoxResult.Yes Then
            'are they absolutely sure ?
            If MsgBox("Continuing will clear SELECTED stock take data from the database." + vbNewLine + _
                       vbNewLine + "Are you absolutely sure ?", _
       MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear SELECTED stock take data") = MsgBoxResult.Yes Then
                ClearStocktake(myChooser.WHERE_CLAUSE)
            End If
        End If
        myChooser.Close()
        myChooser.Dispose()
    End Sub

    Private Sub ClearAllSMT_ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllSMT_ToolStripMenuItem.Click
        If MsgBox("Clear ALL stock movement data from the database." + vbNewLine + vbNewLine + "Are you sure ?", _
      MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear ALL stock movement data") = MsgBoxResult.Yes Then
            'are they absolutely sure ?
            If MsgBox("Continuing will clear ALL stock movement data from the database." + vbNewLine + _
                      vbNewLine + "Are you absolutely sure ?", _
      MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear ALL stock movement data") = MsgBoxResult.Yes Then
                Dim myWhere As String
                ' Removes only the two stock movement transaction types. The clause reads
                ' "(TRXType = a OR TRXType = b)", where a and b are the integer values of
                ' StockMovementIN and StockMovementOUT.
                myWhere = "(TRXType = " + CInt(TRXTypes.StockMovementIN).ToString + " OR TRXType = " + CInt(TRXTypes.StockMovementOUT).ToString + ")"
                ClearMovements(myWhere)
            End If
        End If
    End Sub

    Private Sub ClearSelectedSMT_ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSelectedSMT_ToolStripMenuItem.Click
        'show the form that lets you choose
        Dim myChooser As New frmClear
        ' In Transactions mode, the clause built by frmClear is passed straight to ClearMovements.
        myChooser.Mode = frmClear.ClearModes.Transactions
        'show the form....
        If myChooser.ShowDialog() = DialogResult.Cancel Then
            myChooser.Close()
            myChooser.Dispose()
            Exit Sub
        End If

        'now ask them - on the selection
        If MsgBox("Clear SELECTED stock movement data from the database." + vbNewLine + vbNewLine + "Are you sure ?", _
       MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear SELECTED stock movement data") = MsgBoxResult.Yes Then
            'are they absolutely sure ?
            If MsgBox("Continuing will clear SELECTED stock movement data from the database." + vbNewLine + _
                       vbNewLine + "Are you absolutely sure ?", _
       MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Clear SELECTED stock movement data") = MsgBoxResult.Yes Then
                ClearMovements(myChooser.WHERE_CLAUSE)
            End If
        End If
        myChooser.Close()
        myChooser.Dispose()
    End Sub

    ''' <summary>
    ''' Writes an XML schema for the joined products and transactions data to StockData.xsd in the
    ''' program folder. It always uses the SQL CE connection, whatever ServerType is set to.
    ''' </summary>
    Sub CreateCrystalSchema()

        'open DB
        OpenDB()

        Dim myAdapter As SqlCeDataAdapter
        Dim myDataSet As New DataSet
        Dim SQL As String

        ' Joins Products to Transactions on ProductCode. Because it is an inner join, only
        ' products that have transactions appear.
        SQL = "SELECT " + _
              "p.ProductCode," + _
              "p.ProductCode2," + _
              "p.LongDescription," + _
              "p.ShortDescription," + _
              "p.BuyPrice," + _
              "p.SellPrice," + _
              "p.MinStockLevel," + _
              "p.SupplierCode," + _
              "p.ProductGroup," + _
              "p.AF1," + _
              "p.AF2," + _
              "p.AF3," + _
              "p.AF4," + _
              "p.Quantity," + _
              "p.Zone, " + _
              "t.TRXType," + _
              "t.OPID," + _
              "t.RefNo," + _
              "t.Quantity AS ADJQuantity," + _
              "t.DTS," + _
              "t.Exception " + _
              "FROM Products AS p " + _
              "INNER JOIN Transactions AS t ON t.ProductCode = p.ProductCode "

        myAdapter = New SqlCeDataAdapter(SQL, cn_SQLCE)
        ' Fill runs the whole query and loads its rows. WriteXmlSchema then writes only the column
        ' definitions of the StockData table.
        myAdapter.Fill(myDataSet, "StockData")

        myDataSet.WriteXmlSchema(My.Application.Info.DirectoryPath + "\StockData.xsd")

        CloseDB()

    End Sub

    Private Sub btnReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReports.Click

        On Error Resume Next

        'show the reports form
        Hourglass(True)
        ' A new reports form is made each time and disposed after the modal dialog closes.
        Dim myReports As New frmReports
        myReports.ShowDialog()
        myReports.Close()
        myReports.Dispose()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'create the crystal text schema
        CreateCrystalSchema()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shows the field mapping form modally, then closes and disposes it.
        Dim myChooser As New frmFieldMapping
        myChooser.ShowDialog()
        myChooser.Close()
        myChooser.Dispose()
    End Sub

    Private Sub ProductsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductsImportToolStripMenuItem.Click

        On Error Resume Next

        Dim mySource As String = ""
        ' Repeats the file choice for as long as the import returns Import_RV.RETRY. Any other
        ' result ends the loop, and cancelling the dialog leaves the handler.
        Do
            With OpenFileDialog1
                'set defaults
                .Title = "Select the file you wish to import into the products database."
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                .FileName = ""
                .Filter = "MS Excel 97 Files (*.xls)|*.xls|Text Files (*.txt, *.csv)|*.txt;*.csv"
                .FilterIndex = 1
                'show the form
                If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                mySource = .FileName

                'check the selected file is there
                Dim f As New FileInfo(mySource)
                ' The file is checked before its extension is looked at, so a missing file is
                ' reported as missing rather than unsupported.
                If Not f.Exists Then
                    MsgBox("Selected import file does not exist!", MsgBoxStyle.Exclamation, " Import error")
                    Exit Sub
                End If

                'Import the file...
                Select Case f.Extension.ToLower
                    Case ".xls"
                        'Excel import
                        If ImportExcelFile(mySource) <> Import_RV.RETRY Then Exit Do
                    ' .txt and .csv files both go to the text import.
                    Case ".txt", ".csv"
                        'text file
                        If ImportTextFile(mySource) <> Import_RV.RETRY Then Exit Do
                    Case Else
                        MsgBox("Selected import file type is unsupported!", MsgBoxStyle.Exclamation, " Import error")
                        Exit Sub
                End Select
            End With
        Loop

    End Sub

    Private Sub ProductsExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductsExportToolStripMenuItem.Click

        On Error Resume Next

        With SaveFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .FileName = ""
            .Filter = "MS Excel 97 Files (*.xls)|*.xls|Text Files (*.txt)|*.txt|Comma Separated Value Files (*.csv)|*.csv"
            .FilterIndex = 1
            .OverwritePrompt = True
            'show the form
            If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' The extension is checked again because the user can type any name in the dialog.
            ' ExportProducts gets the full file name.
            Select Case Path.GetExtension(.FileName).ToLower
                Case ".xls", ".txt", ".csv"
                    ExportProducts(.FileName)
                Case Else
                    MsgBox("Selected export file type is unsupported!", MsgBoxStyle.Exclamation, " Export error")
                    Exit Sub
            End Select
        End With

    End Sub

    Private Sub btnManualMovements_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManualMovements.Click
        'show the adjustments form
        Hourglass(True)
        ' A new movements form is made for each use, and the wait cursor is turned off once it is
        ' disposed.
        Dim myAdj As New frmMovements
        myAdj.ShowDialog()
        myAdj.Close()
        myAdj.Dispose()
        Hourglass(False)

    End Sub

    Private Sub StockMovementsExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockMovementsExportToolStripMenuItem.Click

        Dim myFilter As frmMovementExport
        Dim myWhere As String

        'init
        myFilter = New frmMovementExport
        ' Cancelling the filter form disposes it and ends the export before the save dialog is
        ' shown.
        If myFilter.ShowDialog <> Windows.Forms.DialogResult.OK Then
            myFilter.Dispose()
            Exit Sub
        End If
        ' The filter clause is copied before the form is disposed. Once the form is gone, only
        ' this copy is used.
        myWhere = myFilter.WHERE_CLAUSE

        myFilter.Close()
        myFilter.Dispose()
        myFilter = Nothing

        With SaveFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .FileName = ""
            .Filter = "MS Excel 97 Files (*.xls)|*.xls|Text Files (*.txt)|*.txt|Comma Separated Value Files (*.csv)|*.csv"
            .FilterIndex = 1
            .OverwritePrompt = True
            'show the form
            If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            Select Case Path.GetExtension(.FileName).ToLower
                Case ".xls", ".txt", ".csv"
                    ' All three extensions go to ExportMovements along with the filter clause from
                    ' frmMovementExport.
                    ExportMovements(.FileName, myWhere)
                Case Else
                    MsgBox("Selected export file type is unsupported!", MsgBoxStyle.Exclamation, " Export error")
                    Exit Sub
            End Select
        End With

    End Sub

    Private Sub btnManualStockTake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManualStockTake.Click
        'show the stock take form
        Hourglass(True)
        Dim myAdj As New frmStockTake
        myAdj.ShowDialog()
        myAdj.Close()
        myAdj.Dispose()
        Hourglass(False)

    End Sub

    Private Sub StockTakeDataExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockTakeDataExportToolStripMenuItem.Click

        Dim myFilter As frmStocktakeExport
        Dim myWhere As String

        'init
        myFilter = New frmStocktakeExport
        ' Same sequence as the movements export, with frmStocktakeExport supplying the clause for
        ' ExportStocktake.
        If myFilter.ShowDialog <> Windows.Forms.DialogResult.OK Then
            myFilter.Dispose()
            Exit Sub
        End If
        myWhere = myFilter.WHERE_CLAUSE

        myFilter.Close()
        myFilter.Dispose()
        myFilter = Nothing

        With SaveFileDialog1
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .FileName = ""
            .Filter = "MS Excel 97 Files (*.xls)|*.xls|Text Files (*.txt)|*.txt|Comma Separated Value Files (*.csv)|*.csv"
            .FilterIndex = 1
            .OverwritePrompt = True
            'show the form
            If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            Select Case Path.GetExtension(.FileName).ToLower
                Case ".xls", ".txt", ".csv"
                    ExportStocktake(.FileName, myWhere)
                Case Else
                    MsgBox("Selected export file type is unsupported!", MsgBoxStyle.Exclamation, " Export error")
                    Exit Sub
            End Select
        End With


    End Sub

    ''' <summary>
    ''' Keeps the menu group box centred and saves the window state to the INI file.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' Centring uses the outer form size, including the borders. Example: width 800 and group
        ' width 400 give Left = 400 - 200 = 200.
        gbMainMenu.Left = (Me.Width / 2) - (gbMainMenu.Width / 2)
        gbMainMenu.Top = (Me.Height / 2) - (gbMainMenu.Height / 2)

        Select Case WindowState
            Case FormWindowState.Maximized
                ' The INI file is written only when the flag actually changes, not on every resize
                ' event.
                If config.Maximized = False Then
                    config.Maximized = True
                    WriteINIfile()
                End If
            ' Minimized is not handled, so minimizing keeps the last saved Maximized value.
            Case FormWindowState.Normal
                If config.Maximized = True Then
                    config.Maximized = False
                    WriteINIfile()
                End If
        End Select

    End Sub

    Private Sub BarcodePrintingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarcodePrintingToolStripMenuItem.Click
        Hourglass(True)
        ' A new label printing form is made for each use, and the wait cursor is restored after it
        ' is disposed.
        Dim myLabels As New frmBarcodePrinting
        myLabels.ShowDialog()
        myLabels.Close()
        myLabels.Dispose()
        myLabels = Nothing
        Hourglass(False)

    End Sub

    Private Sub ImportDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportDataToolStripMenuItem.Click

        On Error Resume Next

        ' A new import form is made for each use and released once the dialog closes.
        Dim myImport As New frmOPNImport

        'show the form
        myImport.ShowDialog()
        myImport.Close()
        myImport.Dispose()
        myImport = Nothing

    End Sub

    ''' <summary>
    ''' Runs once the window is visible, so the licence messages appear over the main window and not
    ''' over the splash screen.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            'Check licence expiry
            If Licence.LicenceInfo.Demo = False Then
                ' Expired is compared with the string "0". Any other value is treated as an
                ' expired licence.
                If Licence.LicenceInfo.Expired = "0" Then
                    ' myDiff is the number of days from now until ExpiryDate. From 1 to 29 it
                    ' gives a warning. At 0 the licence expires today. Negative values or values
                    ' of 30 or more give no message.
                    Dim myDiff As Integer = DateDiff(DateInterval.Day, Now, Licence.LicenceInfo.ExpiryDate)
                    If myDiff < 30 And myDiff > 0 Then
                        ' Example: myDiff = 1 gives "1 day" and myDiff = 5 gives "5 days", because
                        ' IIf only adds the "s" when the count is not 1.
                        MsgBox("Your licence is due to expire in " & myDiff.ToString & " day" + IIf(myDiff = 1, "", "s"), MsgBoxStyle.Exclamation, "Licence Management")
                    ElseIf myDiff = 0 Then
                        MsgBox("Your licence expires today!", MsgBoxStyle.Critical, "Licence Management")
                    End If
                Else
                    MsgBox("Your licence has expired!", MsgBoxStyle.Exclamation, "Licence Management")
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' After the licence dialog closes, SetupMainMenu runs again so the title and visible features
    ''' follow any new licence. The ServerType override from load is not repeated.
    ''' </summary>
    Private Sub LicenceManagementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenceManagementToolStripMenuItem.Click

        Dim myLicence As New frmLicence
        myLicence.ShowDialog()
        SetupMainMenu()
        myLicence.Close()
        myLicence.Dispose()
        myLicence = Nothing

    End Sub
End Class
