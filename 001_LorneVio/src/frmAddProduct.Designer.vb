<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddProduct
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
        Me.cbGroup = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtSecondaryProductCode = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtQuantity = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtAF4 = New System.Windows.Forms.TextBox
        Me.lblAF4 = New System.Windows.Forms.Label
        Me.txtAF3 = New System.Windows.Forms.TextBox
        Me.lblAF3 = New System.Windows.Forms.Label
        Me.txtAF2 = New System.Windows.Forms.TextBox
        Me.lblAF2 = New System.Windows.Forms.Label
        Me.txtAF1 = New System.Windows.Forms.TextBox
        Me.lblAF1 = New System.Windows.Forms.Label
        Me.txtReorderLevel = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtSELLPrice = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtShortDescription = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtBUYPrice = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.txtProductCode = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbZone = New System.Windows.Forms.ComboBox
        Me.cbSupplierCode = New System.Windows.Forms.ComboBox
        Me.pnlProductImage = New System.Windows.Forms.Panel
        Me.pctProductImage = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnChoosePicture = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ckbConsumable = New System.Windows.Forms.CheckBox
        Me.pnlProductImage.SuspendLayout()
        CType(Me.pctProductImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbGroup
        '
        Me.cbGroup.FormattingEnabled = True
        Me.cbGroup.Location = New System.Drawing.Point(511, 86)
        Me.cbGroup.MaxLength = 30
        Me.cbGroup.Name = "cbGroup"
        Me.cbGroup.Size = New System.Drawing.Size(196, 21)
        Me.cbGroup.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(469, 89)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 62
        Me.Label15.Text = "Group"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSecondaryProductCode
        '
        Me.txtSecondaryProductCode.Location = New System.Drawing.Point(511, 33)
        Me.txtSecondaryProductCode.MaxLength = 40
        Me.txtSecondaryProductCode.Name = "txtSecondaryProductCode"
        Me.txtSecondaryProductCode.Size = New System.Drawing.Size(196, 20)
        Me.txtSecondaryProductCode.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(379, 34)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(126, 13)
        Me.Label14.TabIndex = 61
        Me.Label14.Text = "Secondary Product Code"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtQuantity
        '
        Me.txtQuantity.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantity.Location = New System.Drawing.Point(122, 246)
        Me.txtQuantity.MaxLength = 10
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.Size = New System.Drawing.Size(83, 26)
        Me.txtQuantity.TabIndex = 15
        Me.txtQuantity.Text = "0"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(70, 254)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 13)
        Me.Label13.TabIndex = 60
        Me.Label13.Text = "Quantity"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF4
        '
        Me.txtAF4.Location = New System.Drawing.Point(492, 207)
        Me.txtAF4.MaxLength = 30
        Me.txtAF4.Name = "txtAF4"
        Me.txtAF4.Size = New System.Drawing.Size(215, 20)
        Me.txtAF4.TabIndex = 14
        '
        'lblAF4
        '
        Me.lblAF4.Location = New System.Drawing.Point(346, 210)
        Me.lblAF4.Name = "lblAF4"
        Me.lblAF4.Size = New System.Drawing.Size(140, 13)
        Me.lblAF4.TabIndex = 59
        Me.lblAF4.Text = "Additional Field 4"
        Me.lblAF4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF3
        '
        Me.txtAF3.Location = New System.Drawing.Point(122, 207)
        Me.txtAF3.MaxLength = 30
        Me.txtAF3.Name = "txtAF3"
        Me.txtAF3.Size = New System.Drawing.Size(215, 20)
        Me.txtAF3.TabIndex = 13
        '
        'lblAF3
        '
        Me.lblAF3.Location = New System.Drawing.Point(21, 210)
        Me.lblAF3.Name = "lblAF3"
        Me.lblAF3.Size = New System.Drawing.Size(95, 13)
        Me.lblAF3.TabIndex = 58
        Me.lblAF3.Text = "Additional Field 3"
        Me.lblAF3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF2
        '
        Me.txtAF2.Location = New System.Drawing.Point(492, 181)
        Me.txtAF2.MaxLength = 30
        Me.txtAF2.Name = "txtAF2"
        Me.txtAF2.Size = New System.Drawing.Size(215, 20)
        Me.txtAF2.TabIndex = 12
        '
        'lblAF2
        '
        Me.lblAF2.Location = New System.Drawing.Point(343, 184)
        Me.lblAF2.Name = "lblAF2"
        Me.lblAF2.Size = New System.Drawing.Size(143, 13)
        Me.lblAF2.TabIndex = 57
        Me.lblAF2.Text = "Additional Field 2"
        Me.lblAF2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF1
        '
        Me.txtAF1.Location = New System.Drawing.Point(122, 181)
        Me.txtAF1.MaxLength = 30
        Me.txtAF1.Name = "txtAF1"
        Me.txtAF1.Size = New System.Drawing.Size(215, 20)
        Me.txtAF1.TabIndex = 11
        '
        'lblAF1
        '
        Me.lblAF1.Location = New System.Drawing.Point(18, 184)
        Me.lblAF1.Name = "lblAF1"
        Me.lblAF1.Size = New System.Drawing.Size(98, 13)
        Me.lblAF1.TabIndex = 56
        Me.lblAF1.Text = "Additional Field 1"
        Me.lblAF1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtReorderLevel
        '
        Me.txtReorderLevel.Location = New System.Drawing.Point(122, 138)
        Me.txtReorderLevel.MaxLength = 10
        Me.txtReorderLevel.Name = "txtReorderLevel"
        Me.txtReorderLevel.Size = New System.Drawing.Size(83, 20)
        Me.txtReorderLevel.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(39, 141)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Re-order Level"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(432, 141)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 13)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "Supplier Code"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSELLPrice
        '
        Me.txtSELLPrice.Location = New System.Drawing.Point(291, 112)
        Me.txtSELLPrice.MaxLength = 14
        Me.txtSELLPrice.Name = "txtSELLPrice"
        Me.txtSELLPrice.Size = New System.Drawing.Size(83, 20)
        Me.txtSELLPrice.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(234, 115)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "Sell Price"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtShortDescription
        '
        Me.txtShortDescription.Location = New System.Drawing.Point(122, 86)
        Me.txtShortDescription.MaxLength = 20
        Me.txtShortDescription.Name = "txtShortDescription"
        Me.txtShortDescription.Size = New System.Drawing.Size(252, 20)
        Me.txtShortDescription.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "Short Description"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtBUYPrice
        '
        Me.txtBUYPrice.Location = New System.Drawing.Point(122, 112)
        Me.txtBUYPrice.MaxLength = 14
        Me.txtBUYPrice.Name = "txtBUYPrice"
        Me.txtBUYPrice.Size = New System.Drawing.Size(83, 20)
        Me.txtBUYPrice.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(64, 115)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "Buy Price"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(56, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Description"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(44, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "Product Code"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(122, 60)
        Me.txtDescription.MaxLength = 90
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(585, 20)
        Me.txtDescription.TabIndex = 2
        '
        'txtProductCode
        '
        Me.txtProductCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtProductCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductCode.Location = New System.Drawing.Point(122, 31)
        Me.txtProductCode.MaxLength = 40
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.Size = New System.Drawing.Size(184, 22)
        Me.txtProductCode.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(621, 280)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 30)
        Me.btnCancel.TabIndex = 63
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(529, 280)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 30)
        Me.btnOK.TabIndex = 64
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(473, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 66
        Me.Label1.Text = "Zone"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbZone
        '
        Me.cbZone.FormattingEnabled = True
        Me.cbZone.Location = New System.Drawing.Point(511, 112)
        Me.cbZone.MaxLength = 30
        Me.cbZone.Name = "cbZone"
        Me.cbZone.Size = New System.Drawing.Size(196, 21)
        Me.cbZone.TabIndex = 7
        '
        'cbSupplierCode
        '
        Me.cbSupplierCode.FormattingEnabled = True
        Me.cbSupplierCode.Location = New System.Drawing.Point(511, 138)
        Me.cbSupplierCode.MaxLength = 30
        Me.cbSupplierCode.Name = "cbSupplierCode"
        Me.cbSupplierCode.Size = New System.Drawing.Size(196, 21)
        Me.cbSupplierCode.TabIndex = 10
        '
        'pnlProductImage
        '
        Me.pnlProductImage.Controls.Add(Me.pctProductImage)
        Me.pnlProductImage.Controls.Add(Me.Panel2)
        Me.pnlProductImage.Controls.Add(Me.btnChoosePicture)
        Me.pnlProductImage.Location = New System.Drawing.Point(742, 31)
        Me.pnlProductImage.MaximumSize = New System.Drawing.Size(350, 350)
        Me.pnlProductImage.MinimumSize = New System.Drawing.Size(209, 239)
        Me.pnlProductImage.Name = "pnlProductImage"
        Me.pnlProductImage.Size = New System.Drawing.Size(209, 241)
        Me.pnlProductImage.TabIndex = 67
        '
        'pctProductImage
        '
        Me.pctProductImage.BackColor = System.Drawing.Color.White
        Me.pctProductImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctProductImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctProductImage.InitialImage = Nothing
        Me.pctProductImage.Location = New System.Drawing.Point(0, 0)
        Me.pctProductImage.Name = "pctProductImage"
        Me.pctProductImage.Size = New System.Drawing.Size(209, 201)
        Me.pctProductImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pctProductImage.TabIndex = 2
        Me.pctProductImage.TabStop = False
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
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ckbConsumable
        '
        Me.ckbConsumable.AutoSize = True
        Me.ckbConsumable.Location = New System.Drawing.Point(222, 140)
        Me.ckbConsumable.Name = "ckbConsumable"
        Me.ckbConsumable.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ckbConsumable.Size = New System.Drawing.Size(84, 17)
        Me.ckbConsumable.TabIndex = 9
        Me.ckbConsumable.Text = "Consumable"
        Me.ckbConsumable.UseVisualStyleBackColor = True
        '
        'frmAddProduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(969, 327)
        Me.Controls.Add(Me.ckbConsumable)
        Me.Controls.Add(Me.pnlProductImage)
        Me.Controls.Add(Me.cbSupplierCode)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbZone)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbGroup)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtSecondaryProductCode)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtQuantity)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtAF4)
        Me.Controls.Add(Me.lblAF4)
        Me.Controls.Add(Me.txtAF3)
        Me.Controls.Add(Me.lblAF3)
        Me.Controls.Add(Me.txtAF2)
        Me.Controls.Add(Me.lblAF2)
        Me.Controls.Add(Me.txtAF1)
        Me.Controls.Add(Me.lblAF1)
        Me.Controls.Add(Me.txtReorderLevel)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtSELLPrice)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtShortDescription)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtBUYPrice)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtProductCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddProduct"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add New Product"
        Me.pnlProductImage.ResumeLayout(False)
        CType(Me.pctProductImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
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
    Friend WithEvents txtSELLPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtShortDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBUYPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtProductCode As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbZone As System.Windows.Forms.ComboBox
    Friend WithEvents cbSupplierCode As System.Windows.Forms.ComboBox
    Friend WithEvents pnlProductImage As System.Windows.Forms.Panel
    Friend WithEvents pctProductImage As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnChoosePicture As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ckbConsumable As System.Windows.Forms.CheckBox
End Class
