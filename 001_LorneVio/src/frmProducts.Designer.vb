<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProducts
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProducts))
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbManualStockMovement = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cbFieldCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbSearchbtn = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnlProductImage = New System.Windows.Forms.Panel()
        Me.pnlImages = New System.Windows.Forms.Panel()
        Me.lblNoImage = New System.Windows.Forms.Label()
        Me.pctProductImage = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnChoosePicture = New System.Windows.Forms.Button()
        Me.cbSupplierCode = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbZone = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbGroup = New System.Windows.Forms.ComboBox()
        Me.txtSecondaryProductCode = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtQuantity = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtAF4 = New System.Windows.Forms.TextBox()
        Me.lblAF4 = New System.Windows.Forms.Label()
        Me.txtAF3 = New System.Windows.Forms.TextBox()
        Me.lblAF3 = New System.Windows.Forms.Label()
        Me.txtAF2 = New System.Windows.Forms.TextBox()
        Me.lblAF2 = New System.Windows.Forms.Label()
        Me.txtAF1 = New System.Windows.Forms.TextBox()
        Me.lblAF1 = New System.Windows.Forms.Label()
        Me.txtReorderLevel = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSELLPrice = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtShortDescription = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBUYPrice = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.txtProductCode = New System.Windows.Forms.TextBox()
        Me.dgMain = New System.Windows.Forms.DataGridView()
        Me.lblSMT = New System.Windows.Forms.Label()
        Me.FlashTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ckbConsumable = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlProductImage.SuspendLayout()
        Me.pnlImages.SuspendLayout()
        CType(Me.pctProductImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAdd, Me.tsbDelete, Me.tsbSave, Me.ToolStripSeparator1, Me.tsbManualStockMovement, Me.ToolStripSeparator2, Me.tsbSearch, Me.ToolStripLabel1, Me.cbFieldCombo, Me.tsbSearchbtn})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(948, 53)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbAdd
        '
        Me.tsbAdd.AutoSize = False
        Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAdd.Image = CType(resources.GetObject("tsbAdd.Image"), System.Drawing.Image)
        Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Size = New System.Drawing.Size(50, 50)
        Me.tsbAdd.ToolTipText = "Add new product"
        '
        'tsbDelete
        '
        Me.tsbDelete.AutoSize = False
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(50, 50)
        Me.tsbDelete.ToolTipText = "Delete currently displayed product and all transactions"
        '
        'tsbSave
        '
        Me.tsbSave.AutoSize = False
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Enabled = False
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(50, 50)
        Me.tsbSave.ToolTipText = "Save changes"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(5)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 43)
        '
        'tsbManualStockMovement
        '
        Me.tsbManualStockMovement.AutoSize = False
        Me.tsbManualStockMovement.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbManualStockMovement.Image = CType(resources.GetObject("tsbManualStockMovement.Image"), System.Drawing.Image)
        Me.tsbManualStockMovement.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbManualStockMovement.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbManualStockMovement.Name = "tsbManualStockMovement"
        Me.tsbManualStockMovement.Size = New System.Drawing.Size(50, 50)
        Me.tsbManualStockMovement.ToolTipText = "Stock Movement Manual Entry"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(5)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 43)
        '
        'tsbSearch
        '
        Me.tsbSearch.AutoSize = False
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(200, 53)
        Me.tsbSearch.ToolTipText = "Search for product"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AutoSize = False
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(25, 50)
        Me.ToolStripLabel1.Text = "in"
        '
        'cbFieldCombo
        '
        Me.cbFieldCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFieldCombo.Name = "cbFieldCombo"
        Me.cbFieldCombo.Size = New System.Drawing.Size(230, 53)
        Me.cbFieldCombo.ToolTipText = "Database field to search against"
        '
        'tsbSearchbtn
        '
        Me.tsbSearchbtn.AutoSize = False
        Me.tsbSearchbtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSearchbtn.Image = CType(resources.GetObject("tsbSearchbtn.Image"), System.Drawing.Image)
        Me.tsbSearchbtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearchbtn.Name = "tsbSearchbtn"
        Me.tsbSearchbtn.Size = New System.Drawing.Size(50, 50)
        Me.tsbSearchbtn.ToolTipText = "Start search"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 53)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ckbConsumable)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlProductImage)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbSupplierCode)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbZone)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label15)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbGroup)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtSecondaryProductCode)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label14)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtQuantity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label13)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtAF4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAF4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtAF3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAF3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtAF2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAF2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtAF1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAF1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtReorderLevel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtSELLPrice)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtShortDescription)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtBUYPrice)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtDescription)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtProductCode)
        Me.SplitContainer1.Panel1MinSize = 290
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgMain)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblSMT)
        Me.SplitContainer1.Size = New System.Drawing.Size(948, 556)
        Me.SplitContainer1.SplitterDistance = 290
        Me.SplitContainer1.TabIndex = 1
        '
        'pnlProductImage
        '
        Me.pnlProductImage.Controls.Add(Me.pnlImages)
        Me.pnlProductImage.Controls.Add(Me.Panel2)
        Me.pnlProductImage.Controls.Add(Me.btnChoosePicture)
        Me.pnlProductImage.Location = New System.Drawing.Point(716, 26)
        Me.pnlProductImage.MaximumSize = New System.Drawing.Size(350, 350)
        Me.pnlProductImage.MinimumSize = New System.Drawing.Size(209, 239)
        Me.pnlProductImage.Name = "pnlProductImage"
        Me.pnlProductImage.Size = New System.Drawing.Size(209, 241)
        Me.pnlProductImage.TabIndex = 37
        '
        'pnlImages
        '
        Me.pnlImages.Controls.Add(Me.lblNoImage)
        Me.pnlImages.Controls.Add(Me.pctProductImage)
        Me.pnlImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImages.Location = New System.Drawing.Point(0, 0)
        Me.pnlImages.Name = "pnlImages"
        Me.pnlImages.Size = New System.Drawing.Size(209, 201)
        Me.pnlImages.TabIndex = 4
        '
        'lblNoImage
        '
        Me.lblNoImage.BackColor = System.Drawing.Color.White
        Me.lblNoImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNoImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNoImage.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoImage.ForeColor = System.Drawing.Color.LightGray
        Me.lblNoImage.Location = New System.Drawing.Point(0, 0)
        Me.lblNoImage.Name = "lblNoImage"
        Me.lblNoImage.Size = New System.Drawing.Size(209, 201)
        Me.lblNoImage.TabIndex = 4
        Me.lblNoImage.Text = "No Image"
        Me.lblNoImage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pctProductImage
        '
        Me.pctProductImage.BackColor = System.Drawing.Color.White
        Me.pctProductImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctProductImage.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pctProductImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctProductImage.InitialImage = Nothing
        Me.pctProductImage.Location = New System.Drawing.Point(0, 0)
        Me.pctProductImage.Name = "pctProductImage"
        Me.pctProductImage.Size = New System.Drawing.Size(209, 201)
        Me.pctProductImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pctProductImage.TabIndex = 3
        Me.pctProductImage.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.Color.White
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearImageToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.ShowItemToolTips = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(153, 28)
        '
        'ClearImageToolStripMenuItem
        '
        Me.ClearImageToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ClearImageToolStripMenuItem.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearImageToolStripMenuItem.ForeColor = System.Drawing.Color.Red
        Me.ClearImageToolStripMenuItem.Name = "ClearImageToolStripMenuItem"
        Me.ClearImageToolStripMenuItem.Size = New System.Drawing.Size(152, 24)
        Me.ClearImageToolStripMenuItem.Text = "Clear Image"
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 201)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(209, 10)
        Me.Panel2.TabIndex = 1
        '
        'btnChoosePicture
        '
        Me.btnChoosePicture.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnChoosePicture.Location = New System.Drawing.Point(0, 211)
        Me.btnChoosePicture.Name = "btnChoosePicture"
        Me.btnChoosePicture.Size = New System.Drawing.Size(209, 30)
        Me.btnChoosePicture.TabIndex = 0
        Me.btnChoosePicture.Text = "Change/Select Image File"
        Me.btnChoosePicture.UseVisualStyleBackColor = True
        '
        'cbSupplierCode
        '
        Me.cbSupplierCode.FormattingEnabled = True
        Me.cbSupplierCode.Location = New System.Drawing.Point(496, 133)
        Me.cbSupplierCode.MaxLength = 30
        Me.cbSupplierCode.Name = "cbSupplierCode"
        Me.cbSupplierCode.Size = New System.Drawing.Size(196, 21)
        Me.cbSupplierCode.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(458, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Zone"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbZone
        '
        Me.cbZone.FormattingEnabled = True
        Me.cbZone.Location = New System.Drawing.Point(496, 107)
        Me.cbZone.MaxLength = 30
        Me.cbZone.Name = "cbZone"
        Me.cbZone.Size = New System.Drawing.Size(196, 21)
        Me.cbZone.TabIndex = 7
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(454, 84)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "Group"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbGroup
        '
        Me.cbGroup.FormattingEnabled = True
        Me.cbGroup.Location = New System.Drawing.Point(496, 81)
        Me.cbGroup.MaxLength = 30
        Me.cbGroup.Name = "cbGroup"
        Me.cbGroup.Size = New System.Drawing.Size(196, 21)
        Me.cbGroup.TabIndex = 4
        '
        'txtSecondaryProductCode
        '
        Me.txtSecondaryProductCode.Location = New System.Drawing.Point(496, 28)
        Me.txtSecondaryProductCode.MaxLength = 40
        Me.txtSecondaryProductCode.Name = "txtSecondaryProductCode"
        Me.txtSecondaryProductCode.Size = New System.Drawing.Size(196, 20)
        Me.txtSecondaryProductCode.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(364, 29)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(126, 13)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "Secondary Product Code"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtQuantity
        '
        Me.txtQuantity.BackColor = System.Drawing.SystemColors.Window
        Me.txtQuantity.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantity.Location = New System.Drawing.Point(107, 241)
        Me.txtQuantity.MaxLength = 10
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.Size = New System.Drawing.Size(106, 26)
        Me.txtQuantity.TabIndex = 15
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(55, 249)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 13)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Quantity"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF4
        '
        Me.txtAF4.Location = New System.Drawing.Point(477, 202)
        Me.txtAF4.MaxLength = 30
        Me.txtAF4.Name = "txtAF4"
        Me.txtAF4.Size = New System.Drawing.Size(215, 20)
        Me.txtAF4.TabIndex = 14
        '
        'lblAF4
        '
        Me.lblAF4.Location = New System.Drawing.Point(331, 205)
        Me.lblAF4.Name = "lblAF4"
        Me.lblAF4.Size = New System.Drawing.Size(140, 13)
        Me.lblAF4.TabIndex = 28
        Me.lblAF4.Text = "Additional Field 4"
        Me.lblAF4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF3
        '
        Me.txtAF3.Location = New System.Drawing.Point(107, 202)
        Me.txtAF3.MaxLength = 30
        Me.txtAF3.Name = "txtAF3"
        Me.txtAF3.Size = New System.Drawing.Size(215, 20)
        Me.txtAF3.TabIndex = 13
        '
        'lblAF3
        '
        Me.lblAF3.Location = New System.Drawing.Point(6, 205)
        Me.lblAF3.Name = "lblAF3"
        Me.lblAF3.Size = New System.Drawing.Size(95, 13)
        Me.lblAF3.TabIndex = 26
        Me.lblAF3.Text = "Additional Field 3"
        Me.lblAF3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF2
        '
        Me.txtAF2.Location = New System.Drawing.Point(477, 176)
        Me.txtAF2.MaxLength = 30
        Me.txtAF2.Name = "txtAF2"
        Me.txtAF2.Size = New System.Drawing.Size(215, 20)
        Me.txtAF2.TabIndex = 12
        '
        'lblAF2
        '
        Me.lblAF2.Location = New System.Drawing.Point(328, 179)
        Me.lblAF2.Name = "lblAF2"
        Me.lblAF2.Size = New System.Drawing.Size(143, 13)
        Me.lblAF2.TabIndex = 24
        Me.lblAF2.Text = "Additional Field 2"
        Me.lblAF2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF1
        '
        Me.txtAF1.Location = New System.Drawing.Point(107, 176)
        Me.txtAF1.MaxLength = 30
        Me.txtAF1.Name = "txtAF1"
        Me.txtAF1.Size = New System.Drawing.Size(215, 20)
        Me.txtAF1.TabIndex = 11
        '
        'lblAF1
        '
        Me.lblAF1.Location = New System.Drawing.Point(3, 179)
        Me.lblAF1.Name = "lblAF1"
        Me.lblAF1.Size = New System.Drawing.Size(98, 13)
        Me.lblAF1.TabIndex = 22
        Me.lblAF1.Text = "Additional Field 1"
        Me.lblAF1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtReorderLevel
        '
        Me.txtReorderLevel.Location = New System.Drawing.Point(107, 133)
        Me.txtReorderLevel.MaxLength = 10
        Me.txtReorderLevel.Name = "txtReorderLevel"
        Me.txtReorderLevel.Size = New System.Drawing.Size(83, 20)
        Me.txtReorderLevel.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Re-order Level"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(417, 136)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Supplier Code"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSELLPrice
        '
        Me.txtSELLPrice.Location = New System.Drawing.Point(276, 107)
        Me.txtSELLPrice.MaxLength = 14
        Me.txtSELLPrice.Name = "txtSELLPrice"
        Me.txtSELLPrice.Size = New System.Drawing.Size(83, 20)
        Me.txtSELLPrice.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(219, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Sell Price"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtShortDescription
        '
        Me.txtShortDescription.Location = New System.Drawing.Point(107, 81)
        Me.txtShortDescription.MaxLength = 20
        Me.txtShortDescription.Name = "txtShortDescription"
        Me.txtShortDescription.Size = New System.Drawing.Size(252, 20)
        Me.txtShortDescription.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Short Description"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtBUYPrice
        '
        Me.txtBUYPrice.Location = New System.Drawing.Point(107, 107)
        Me.txtBUYPrice.MaxLength = 14
        Me.txtBUYPrice.Name = "txtBUYPrice"
        Me.txtBUYPrice.Size = New System.Drawing.Size(83, 20)
        Me.txtBUYPrice.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(49, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Buy Price"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Description"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Product Code"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(107, 55)
        Me.txtDescription.MaxLength = 90
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(585, 20)
        Me.txtDescription.TabIndex = 2
        '
        'txtProductCode
        '
        Me.txtProductCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductCode.Location = New System.Drawing.Point(107, 26)
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.ReadOnly = True
        Me.txtProductCode.Size = New System.Drawing.Size(184, 22)
        Me.txtProductCode.TabIndex = 0
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeColumns = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.Location = New System.Drawing.Point(0, 21)
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMain.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgMain.Size = New System.Drawing.Size(946, 239)
        Me.dgMain.TabIndex = 2
        '
        'lblSMT
        '
        Me.lblSMT.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblSMT.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSMT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSMT.ForeColor = System.Drawing.Color.White
        Me.lblSMT.Location = New System.Drawing.Point(0, 0)
        Me.lblSMT.Name = "lblSMT"
        Me.lblSMT.Size = New System.Drawing.Size(946, 21)
        Me.lblSMT.TabIndex = 1
        Me.lblSMT.Tag = ""
        Me.lblSMT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FlashTimer
        '
        Me.FlashTimer.Enabled = True
        Me.FlashTimer.Interval = 500
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ckbConsumable
        '
        Me.ckbConsumable.AutoSize = True
        Me.ckbConsumable.Location = New System.Drawing.Point(207, 135)
        Me.ckbConsumable.Name = "ckbConsumable"
        Me.ckbConsumable.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ckbConsumable.Size = New System.Drawing.Size(84, 17)
        Me.ckbConsumable.TabIndex = 9
        Me.ckbConsumable.Text = "Consumable"
        Me.ckbConsumable.UseVisualStyleBackColor = True
        '
        'frmProducts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(948, 609)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(774, 643)
        Me.Name = "frmProducts"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Products Database"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlProductImage.ResumeLayout(False)
        Me.pnlImages.ResumeLayout(False)
        CType(Me.pctProductImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsbSearchbtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblSMT As System.Windows.Forms.Label
    Friend WithEvents txtShortDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBUYPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtProductCode As System.Windows.Forms.TextBox
    Friend WithEvents txtSELLPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSecondaryProductCode As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtQuantity As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtAF4 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF4 As System.Windows.Forms.Label
    Friend WithEvents txtAF3 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF3 As System.Windows.Forms.Label
    Friend WithEvents txtAF2 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF2 As System.Windows.Forms.Label
    Friend WithEvents txtAF1 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF1 As System.Windows.Forms.Label
    Friend WithEvents txtReorderLevel As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents dgMain As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbZone As System.Windows.Forms.ComboBox
    Friend WithEvents FlashTimer As System.Windows.Forms.Timer
    Friend WithEvents cbSupplierCode As System.Windows.Forms.ComboBox
    Friend WithEvents tsbManualStockMovement As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cbFieldCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlProductImage As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnChoosePicture As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClearImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlImages As System.Windows.Forms.Panel
    Friend WithEvents lblNoImage As System.Windows.Forms.Label
    Friend WithEvents pctProductImage As System.Windows.Forms.PictureBox
    Friend WithEvents ckbConsumable As System.Windows.Forms.CheckBox
End Class
