<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMovements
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblOperatorID = New System.Windows.Forms.Label
        Me.tbOperatorID = New System.Windows.Forms.TextBox
        Me.lblRefNo = New System.Windows.Forms.Label
        Me.tbRefNo = New System.Windows.Forms.TextBox
        Me.lblDirection = New System.Windows.Forms.Label
        Me.cbDirection = New System.Windows.Forms.ComboBox
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.tbProductCode = New System.Windows.Forms.TextBox
        Me.lblSerialNo = New System.Windows.Forms.Label
        Me.tbSerialNo = New System.Windows.Forms.TextBox
        Me.lblQuantity = New System.Windows.Forms.Label
        Me.tbQuantity = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.btnStore = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblOperatorID
        '
        Me.lblOperatorID.Location = New System.Drawing.Point(12, 15)
        Me.lblOperatorID.Name = "lblOperatorID"
        Me.lblOperatorID.Size = New System.Drawing.Size(110, 20)
        Me.lblOperatorID.TabIndex = 0
        Me.lblOperatorID.Text = "Operator ID"
        '
        'tbOperatorID
        '
        Me.tbOperatorID.Location = New System.Drawing.Point(130, 12)
        Me.tbOperatorID.Name = "tbOperatorID"
        Me.tbOperatorID.Size = New System.Drawing.Size(250, 20)
        Me.tbOperatorID.TabIndex = 1
        '
        'lblRefNo
        '
        Me.lblRefNo.Location = New System.Drawing.Point(12, 45)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(110, 20)
        Me.lblRefNo.TabIndex = 2
        Me.lblRefNo.Text = "Reference"
        '
        'tbRefNo
        '
        Me.tbRefNo.Location = New System.Drawing.Point(130, 42)
        Me.tbRefNo.Name = "tbRefNo"
        Me.tbRefNo.Size = New System.Drawing.Size(250, 20)
        Me.tbRefNo.TabIndex = 3
        '
        'lblDirection
        '
        Me.lblDirection.Location = New System.Drawing.Point(12, 75)
        Me.lblDirection.Name = "lblDirection"
        Me.lblDirection.Size = New System.Drawing.Size(110, 20)
        Me.lblDirection.TabIndex = 4
        Me.lblDirection.Text = "Direction"
        '
        'cbDirection
        '
        Me.cbDirection.Location = New System.Drawing.Point(130, 72)
        Me.cbDirection.Name = "cbDirection"
        Me.cbDirection.Size = New System.Drawing.Size(100, 21)
        Me.cbDirection.TabIndex = 5
        Me.cbDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(12, 105)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(110, 20)
        Me.lblProductCode.TabIndex = 6
        Me.lblProductCode.Text = "Product Code"
        '
        'tbProductCode
        '
        Me.tbProductCode.Location = New System.Drawing.Point(130, 102)
        Me.tbProductCode.Name = "tbProductCode"
        Me.tbProductCode.Size = New System.Drawing.Size(250, 20)
        Me.tbProductCode.TabIndex = 7
        '
        'lblSerialNo
        '
        Me.lblSerialNo.Location = New System.Drawing.Point(12, 135)
        Me.lblSerialNo.Name = "lblSerialNo"
        Me.lblSerialNo.Size = New System.Drawing.Size(110, 20)
        Me.lblSerialNo.TabIndex = 8
        Me.lblSerialNo.Text = "Serial No"
        '
        'tbSerialNo
        '
        Me.tbSerialNo.Location = New System.Drawing.Point(130, 132)
        Me.tbSerialNo.Name = "tbSerialNo"
        Me.tbSerialNo.Size = New System.Drawing.Size(250, 20)
        Me.tbSerialNo.TabIndex = 9
        '
        'lblQuantity
        '
        Me.lblQuantity.Location = New System.Drawing.Point(12, 165)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(110, 20)
        Me.lblQuantity.TabIndex = 10
        Me.lblQuantity.Text = "Quantity"
        '
        'tbQuantity
        '
        Me.tbQuantity.Location = New System.Drawing.Point(130, 162)
        Me.tbQuantity.Name = "tbQuantity"
        Me.tbQuantity.Size = New System.Drawing.Size(100, 20)
        Me.tbQuantity.TabIndex = 11
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 195)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(376, 20)
        Me.lblStatus.TabIndex = 12
        '
        'btnStore
        '
        Me.btnStore.Location = New System.Drawing.Point(194, 222)
        Me.btnStore.Name = "btnStore"
        Me.btnStore.Size = New System.Drawing.Size(90, 26)
        Me.btnStore.TabIndex = 13
        Me.btnStore.Text = "Store"
        Me.btnStore.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(290, 222)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 26)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmMovements
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 260)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnStore)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.tbQuantity)
        Me.Controls.Add(Me.lblQuantity)
        Me.Controls.Add(Me.tbSerialNo)
        Me.Controls.Add(Me.lblSerialNo)
        Me.Controls.Add(Me.tbProductCode)
        Me.Controls.Add(Me.lblProductCode)
        Me.Controls.Add(Me.cbDirection)
        Me.Controls.Add(Me.lblDirection)
        Me.Controls.Add(Me.tbRefNo)
        Me.Controls.Add(Me.lblRefNo)
        Me.Controls.Add(Me.tbOperatorID)
        Me.Controls.Add(Me.lblOperatorID)
        Me.AcceptButton = Me.btnStore
        Me.CancelButton = Me.btnClose
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMovements"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manual Stock Movements"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOperatorID As System.Windows.Forms.Label
    Friend WithEvents tbOperatorID As System.Windows.Forms.TextBox
    Friend WithEvents lblRefNo As System.Windows.Forms.Label
    Friend WithEvents tbRefNo As System.Windows.Forms.TextBox
    Friend WithEvents lblDirection As System.Windows.Forms.Label
    Friend WithEvents cbDirection As System.Windows.Forms.ComboBox
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents tbProductCode As System.Windows.Forms.TextBox
    Friend WithEvents lblSerialNo As System.Windows.Forms.Label
    Friend WithEvents tbSerialNo As System.Windows.Forms.TextBox
    Friend WithEvents lblQuantity As System.Windows.Forms.Label
    Friend WithEvents tbQuantity As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnStore As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
