<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockTake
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
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.tbProductCode = New System.Windows.Forms.TextBox
        Me.lblQuantity = New System.Windows.Forms.Label
        Me.tbQuantity = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.btnStore = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblProductCode
        '
        Me.lblProductCode.Location = New System.Drawing.Point(12, 15)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(110, 20)
        Me.lblProductCode.TabIndex = 0
        Me.lblProductCode.Text = "Product Code"
        '
        'tbProductCode
        '
        Me.tbProductCode.Location = New System.Drawing.Point(130, 12)
        Me.tbProductCode.Name = "tbProductCode"
        Me.tbProductCode.Size = New System.Drawing.Size(250, 20)
        Me.tbProductCode.TabIndex = 1
        '
        'lblQuantity
        '
        Me.lblQuantity.Location = New System.Drawing.Point(12, 45)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(110, 20)
        Me.lblQuantity.TabIndex = 2
        Me.lblQuantity.Text = "Counted quantity"
        '
        'tbQuantity
        '
        Me.tbQuantity.Location = New System.Drawing.Point(130, 42)
        Me.tbQuantity.Name = "tbQuantity"
        Me.tbQuantity.Size = New System.Drawing.Size(100, 20)
        Me.tbQuantity.TabIndex = 3
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 75)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(376, 20)
        Me.lblStatus.TabIndex = 4
        '
        'btnStore
        '
        Me.btnStore.Location = New System.Drawing.Point(194, 102)
        Me.btnStore.Name = "btnStore"
        Me.btnStore.Size = New System.Drawing.Size(90, 26)
        Me.btnStore.TabIndex = 5
        Me.btnStore.Text = "Store"
        Me.btnStore.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(290, 102)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 26)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmStockTake
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 140)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnStore)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.tbQuantity)
        Me.Controls.Add(Me.lblQuantity)
        Me.Controls.Add(Me.tbProductCode)
        Me.Controls.Add(Me.lblProductCode)
        Me.AcceptButton = Me.btnStore
        Me.CancelButton = Me.btnClose
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStockTake"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manual Stock Take"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents tbProductCode As System.Windows.Forms.TextBox
    Friend WithEvents lblQuantity As System.Windows.Forms.Label
    Friend WithEvents tbQuantity As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnStore As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
