<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmShowImage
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
        Me.pctProductImage = New System.Windows.Forms.PictureBox
        Me.lblNoImage = New System.Windows.Forms.Label
        CType(Me.pctProductImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pctProductImage
        '
        Me.pctProductImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctProductImage.Location = New System.Drawing.Point(0, 0)
        Me.pctProductImage.Name = "pctProductImage"
        Me.pctProductImage.Size = New System.Drawing.Size(371, 366)
        Me.pctProductImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pctProductImage.TabIndex = 0
        Me.pctProductImage.TabStop = False
        '
        'lblNoImage
        '
        Me.lblNoImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNoImage.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoImage.ForeColor = System.Drawing.Color.LightGray
        Me.lblNoImage.Location = New System.Drawing.Point(0, 0)
        Me.lblNoImage.Name = "lblNoImage"
        Me.lblNoImage.Size = New System.Drawing.Size(371, 366)
        Me.lblNoImage.TabIndex = 1
        Me.lblNoImage.Text = "No Image"
        Me.lblNoImage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmShowImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(371, 366)
        Me.Controls.Add(Me.lblNoImage)
        Me.Controls.Add(Me.pctProductImage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowImage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.pctProductImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pctProductImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblNoImage As System.Windows.Forms.Label
End Class
