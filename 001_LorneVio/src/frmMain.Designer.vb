<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.gbMainMenu = New System.Windows.Forms.GroupBox
        Me.btnReports = New System.Windows.Forms.Button
        Me.pnl4 = New System.Windows.Forms.Panel
        Me.btnTransferData = New System.Windows.Forms.Button
        Me.pnl3 = New System.Windows.Forms.Panel
        Me.pnlManual = New System.Windows.Forms.Panel
        Me.btnManualMovements = New System.Windows.Forms.Button
        Me.btnManualStockTake = New System.Windows.Forms.Button
        Me.pnl2 = New System.Windows.Forms.Panel
        Me.btnProductsDB = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pnl1 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProductsImportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ProductsImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.ImportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.ExportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProductsExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.StockMovementsExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.StockTakeDataExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.DataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearStockMovementExceptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearAllSME_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearSelectedSME_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.ClearStockMovementTransactionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearAllSMT_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearSelectedSMT_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.ClearStockTakeDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearAllSTD_ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearSelectedSTD_ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.BarcodePrintingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
        Me.LicenceManagementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.gbMainMenu.SuspendLayout()
        Me.pnlManual.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbMainMenu
        '
        Me.gbMainMenu.BackColor = System.Drawing.SystemColors.Control
        Me.gbMainMenu.Controls.Add(Me.btnReports)
        Me.gbMainMenu.Controls.Add(Me.pnl4)
        Me.gbMainMenu.Controls.Add(Me.btnTransferData)
        Me.gbMainMenu.Controls.Add(Me.pnl3)
        Me.gbMainMenu.Controls.Add(Me.pnlManual)
        Me.gbMainMenu.Controls.Add(Me.pnl2)
        Me.gbMainMenu.Controls.Add(Me.btnProductsDB)
        Me.gbMainMenu.Controls.Add(Me.Panel3)
        Me.gbMainMenu.Controls.Add(Me.Panel2)
        Me.gbMainMenu.Controls.Add(Me.pnl1)
        Me.gbMainMenu.Controls.Add(Me.Button1)
        Me.gbMainMenu.Location = New System.Drawing.Point(12, 38)
        Me.gbMainMenu.Name = "gbMainMenu"
        Me.gbMainMenu.Size = New System.Drawing.Size(331, 400)
        Me.gbMainMenu.TabIndex = 0
        Me.gbMainMenu.TabStop = False
        '
        'btnReports
        '
        Me.btnReports.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnReports.Image = CType(resources.GetObject("btnReports.Image"), System.Drawing.Image)
        Me.btnReports.Location = New System.Drawing.Point(23, 301)
        Me.btnReports.Name = "btnReports"
        Me.btnReports.Size = New System.Drawing.Size(285, 86)
        Me.btnReports.TabIndex = 4
        Me.btnReports.Text = "Reports"
        Me.btnReports.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnReports.UseVisualStyleBackColor = True
        '
        'pnl4
        '
        Me.pnl4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl4.Location = New System.Drawing.Point(23, 296)
        Me.pnl4.Name = "pnl4"
        Me.pnl4.Size = New System.Drawing.Size(285, 5)
        Me.pnl4.TabIndex = 11
        '
        'btnTransferData
        '
        Me.btnTransferData.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnTransferData.Image = CType(resources.GetObject("btnTransferData.Image"), System.Drawing.Image)
        Me.btnTransferData.Location = New System.Drawing.Point(23, 210)
        Me.btnTransferData.Name = "btnTransferData"
        Me.btnTransferData.Size = New System.Drawing.Size(285, 86)
        Me.btnTransferData.TabIndex = 3
        Me.btnTransferData.Text = "Transfer Data"
        Me.btnTransferData.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTransferData.UseVisualStyleBackColor = True
        '
        'pnl3
        '
        Me.pnl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl3.Location = New System.Drawing.Point(23, 205)
        Me.pnl3.Name = "pnl3"
        Me.pnl3.Size = New System.Drawing.Size(285, 5)
        Me.pnl3.TabIndex = 10
        '
        'pnlManual
        '
        Me.pnlManual.Controls.Add(Me.btnManualMovements)
        Me.pnlManual.Controls.Add(Me.btnManualStockTake)
        Me.pnlManual.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlManual.Location = New System.Drawing.Point(23, 117)
        Me.pnlManual.Name = "pnlManualMoveStockTake"
        Me.pnlManual.Size = New System.Drawing.Size(285, 88)
        Me.pnlManual.TabIndex = 8
        '
        'btnManualMovements
        '
        Me.btnManualMovements.Image = CType(resources.GetObject("btnManualMovements.Image"), System.Drawing.Image)
        Me.btnManualMovements.Location = New System.Drawing.Point(0, 1)
        Me.btnManualMovements.Name = "btnManualMovements"
        Me.btnManualMovements.Size = New System.Drawing.Size(140, 86)
        Me.btnManualMovements.TabIndex = 1
        Me.btnManualMovements.Text = "Manual Stock Movements"
        Me.btnManualMovements.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnManualMovements.UseVisualStyleBackColor = True
        '
        'btnManualStockTake
        '
        Me.btnManualStockTake.Image = CType(resources.GetObject("btnManualStockTake.Image"), System.Drawing.Image)
        Me.btnManualStockTake.Location = New System.Drawing.Point(145, 1)
        Me.btnManualStockTake.Name = "btnManualStockTake"
        Me.btnManualStockTake.Size = New System.Drawing.Size(140, 86)
        Me.btnManualStockTake.TabIndex = 2
        Me.btnManualStockTake.Text = "Manual Stock Take"
        Me.btnManualStockTake.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnManualStockTake.UseVisualStyleBackColor = True
        '
        'pnl2
        '
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl2.Location = New System.Drawing.Point(23, 112)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(285, 5)
        Me.pnl2.TabIndex = 9
        '
        'btnProductsDB
        '
        Me.btnProductsDB.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnProductsDB.Image = CType(resources.GetObject("btnProductsDB.Image"), System.Drawing.Image)
        Me.btnProductsDB.Location = New System.Drawing.Point(23, 26)
        Me.btnProductsDB.Name = "btnProductsDB"
        Me.btnProductsDB.Size = New System.Drawing.Size(285, 86)
        Me.btnProductsDB.TabIndex = 0
        Me.btnProductsDB.Text = "Products Database"
        Me.btnProductsDB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnProductsDB.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(308, 26)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(20, 371)
        Me.Panel3.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(3, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(20, 371)
        Me.Panel2.TabIndex = 6
        '
        'pnl1
        '
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl1.Location = New System.Drawing.Point(3, 16)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(325, 10)
        Me.pnl1.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(0, -12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 25)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Crystal Schema"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(357, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProductsImportToolStripMenuItem1, Me.ToolStripMenuItem5, Me.ExportDataToolStripMenuItem, Me.ToolStripMenuItem6, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ProductsImportToolStripMenuItem1
        '
        Me.ProductsImportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProductsImportToolStripMenuItem, Me.ToolStripMenuItem9, Me.ImportDataToolStripMenuItem})
        Me.ProductsImportToolStripMenuItem1.Image = CType(resources.GetObject("ProductsImportToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ProductsImportToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ProductsImportToolStripMenuItem1.Name = "ProductsImportToolStripMenuItem1"
        Me.ProductsImportToolStripMenuItem1.Size = New System.Drawing.Size(117, 22)
        Me.ProductsImportToolStripMenuItem1.Text = "Import"
        '
        'ProductsImportToolStripMenuItem
        '
        Me.ProductsImportToolStripMenuItem.Image = CType(resources.GetObject("ProductsImportToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ProductsImportToolStripMenuItem.Name = "ProductsImportToolStripMenuItem"
        Me.ProductsImportToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ProductsImportToolStripMenuItem.Text = "Products Data"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(206, 6)
        '
        'ImportDataToolStripMenuItem
        '
        Me.ImportDataToolStripMenuItem.Image = CType(resources.GetObject("ImportDataToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImportDataToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ImportDataToolStripMenuItem.Name = "ImportDataToolStripMenuItem"
        Me.ImportDataToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ImportDataToolStripMenuItem.Text = "Stock Movement Data File"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(114, 6)
        '
        'ExportDataToolStripMenuItem
        '
        Me.ExportDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProductsExportToolStripMenuItem, Me.ToolStripMenuItem4, Me.StockMovementsExportToolStripMenuItem, Me.ToolStripMenuItem7, Me.StockTakeDataExportToolStripMenuItem})
        Me.ExportDataToolStripMenuItem.Image = CType(resources.GetObject("ExportDataToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExportDataToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ExportDataToolStripMenuItem.Name = "ExportDataToolStripMenuItem"
        Me.ExportDataToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.ExportDataToolStripMenuItem.Text = "Export"
        '
        'ProductsExportToolStripMenuItem
        '
        Me.ProductsExportToolStripMenuItem.Image = CType(resources.GetObject("ProductsExportToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ProductsExportToolStripMenuItem.Name = "ProductsExportToolStripMenuItem"
        Me.ProductsExportToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ProductsExportToolStripMenuItem.Text = "Products Data"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(166, 6)
        '
        'StockMovementsExportToolStripMenuItem
        '
        Me.StockMovementsExportToolStripMenuItem.Image = CType(resources.GetObject("StockMovementsExportToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StockMovementsExportToolStripMenuItem.Name = "StockMovementsExportToolStripMenuItem"
        Me.StockMovementsExportToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.StockMovementsExportToolStripMenuItem.Text = "Stock Movements"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(166, 6)
        '
        'StockTakeDataExportToolStripMenuItem
        '
        Me.StockTakeDataExportToolStripMenuItem.Image = CType(resources.GetObject("StockTakeDataExportToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StockTakeDataExportToolStripMenuItem.Name = "StockTakeDataExportToolStripMenuItem"
        Me.StockTakeDataExportToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.StockTakeDataExportToolStripMenuItem.Text = "Stock Take Data"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(114, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ToolStripMenuItem2, Me.DataToolStripMenuItem, Me.ToolStripMenuItem8, Me.BarcodePrintingToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Image = CType(resources.GetObject("OptionsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OptionsToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(160, 6)
        '
        'DataToolStripMenuItem
        '
        Me.DataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearStockMovementExceptionsToolStripMenuItem, Me.ToolStripMenuItem1, Me.ClearStockMovementTransactionsToolStripMenuItem, Me.ToolStripMenuItem3, Me.ClearStockTakeDataToolStripMenuItem})
        Me.DataToolStripMenuItem.Image = CType(resources.GetObject("DataToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DataToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.DataToolStripMenuItem.Name = "DataToolStripMenuItem"
        Me.DataToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.DataToolStripMenuItem.Text = "Data"
        '
        'ClearStockMovementExceptionsToolStripMenuItem
        '
        Me.ClearStockMovementExceptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearAllSME_ToolStripMenuItem, Me.ClearSelectedSME_ToolStripMenuItem})
        Me.ClearStockMovementExceptionsToolStripMenuItem.Image = CType(resources.GetObject("ClearStockMovementExceptionsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClearStockMovementExceptionsToolStripMenuItem.Name = "ClearStockMovementExceptionsToolStripMenuItem"
        Me.ClearStockMovementExceptionsToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.ClearStockMovementExceptionsToolStripMenuItem.Text = "Clear Stock Movement Exceptions"
        '
        'ClearAllSME_ToolStripMenuItem
        '
        Me.ClearAllSME_ToolStripMenuItem.Name = "ClearAllSME_ToolStripMenuItem"
        Me.ClearAllSME_ToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ClearAllSME_ToolStripMenuItem.Text = "All"
        '
        'ClearSelectedSME_ToolStripMenuItem
        '
        Me.ClearSelectedSME_ToolStripMenuItem.Name = "ClearSelectedSME_ToolStripMenuItem"
        Me.ClearSelectedSME_ToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ClearSelectedSME_ToolStripMenuItem.Text = "Selected"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(253, 6)
        '
        'ClearStockMovementTransactionsToolStripMenuItem
        '
        Me.ClearStockMovementTransactionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearAllSMT_ToolStripMenuItem, Me.ClearSelectedSMT_ToolStripMenuItem})
        Me.ClearStockMovementTransactionsToolStripMenuItem.Image = CType(resources.GetObject("ClearStockMovementTransactionsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClearStockMovementTransactionsToolStripMenuItem.Name = "ClearStockMovementTransactionsToolStripMenuItem"
        Me.ClearStockMovementTransactionsToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.ClearStockMovementTransactionsToolStripMenuItem.Text = "Clear Stock Movement Transactions"
        '
        'ClearAllSMT_ToolStripMenuItem
        '
        Me.ClearAllSMT_ToolStripMenuItem.Name = "ClearAllSMT_ToolStripMenuItem"
        Me.ClearAllSMT_ToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ClearAllSMT_ToolStripMenuItem.Text = "All"
        '
        'ClearSelectedSMT_ToolStripMenuItem
        '
        Me.ClearSelectedSMT_ToolStripMenuItem.Name = "ClearSelectedSMT_ToolStripMenuItem"
        Me.ClearSelectedSMT_ToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ClearSelectedSMT_ToolStripMenuItem.Text = "Selected"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(253, 6)
        '
        'ClearStockTakeDataToolStripMenuItem
        '
        Me.ClearStockTakeDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearAllSTD_ToolStripMenuItem1, Me.ClearSelectedSTD_ToolStripMenuItem1})
        Me.ClearStockTakeDataToolStripMenuItem.Image = CType(resources.GetObject("ClearStockTakeDataToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClearStockTakeDataToolStripMenuItem.Name = "ClearStockTakeDataToolStripMenuItem"
        Me.ClearStockTakeDataToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.ClearStockTakeDataToolStripMenuItem.Text = "Clear Stock Take Data"
        '
        'ClearAllSTD_ToolStripMenuItem1
        '
        Me.ClearAllSTD_ToolStripMenuItem1.Name = "ClearAllSTD_ToolStripMenuItem1"
        Me.ClearAllSTD_ToolStripMenuItem1.Size = New System.Drawing.Size(126, 22)
        Me.ClearAllSTD_ToolStripMenuItem1.Text = "All"
        '
        'ClearSelectedSTD_ToolStripMenuItem1
        '
        Me.ClearSelectedSTD_ToolStripMenuItem1.Name = "ClearSelectedSTD_ToolStripMenuItem1"
        Me.ClearSelectedSTD_ToolStripMenuItem1.Size = New System.Drawing.Size(126, 22)
        Me.ClearSelectedSTD_ToolStripMenuItem1.Text = "Selected"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(160, 6)
        '
        'BarcodePrintingToolStripMenuItem
        '
        Me.BarcodePrintingToolStripMenuItem.Image = CType(resources.GetObject("BarcodePrintingToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BarcodePrintingToolStripMenuItem.Name = "BarcodePrintingToolStripMenuItem"
        Me.BarcodePrintingToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.BarcodePrintingToolStripMenuItem.Text = "Barcode Printing"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ToolStripMenuItem10, Me.LicenceManagementToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = CType(resources.GetObject("AboutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(182, 6)
        '
        'LicenceManagementToolStripMenuItem
        '
        Me.LicenceManagementToolStripMenuItem.Image = CType(resources.GetObject("LicenceManagementToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LicenceManagementToolStripMenuItem.Name = "LicenceManagementToolStripMenuItem"
        Me.LicenceManagementToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.LicenceManagementToolStripMenuItem.Text = "Licence Management"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(357, 450)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.gbMainMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ERS Stock"
        Me.gbMainMenu.ResumeLayout(False)
        Me.pnlManual.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbMainMenu As System.Windows.Forms.GroupBox
    Friend WithEvents btnTransferData As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnProductsDB As System.Windows.Forms.Button
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnReports As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearStockMovementExceptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClearStockTakeDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllSME_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSelectedSME_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllSTD_ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSelectedSTD_ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearStockMovementTransactionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllSMT_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSelectedSMT_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ProductsImportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductsImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProductsExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnManualMovements As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StockMovementsExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnManualStockTake As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StockTakeDataExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BarcodePrintingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LicenceManagementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents pnl4 As System.Windows.Forms.Panel
    Friend WithEvents pnl3 As System.Windows.Forms.Panel
    Friend WithEvents pnlManual As System.Windows.Forms.Panel
    Friend WithEvents pnl2 As System.Windows.Forms.Panel

End Class
