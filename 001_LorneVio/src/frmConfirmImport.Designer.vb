<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfirmImport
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
        Me.components = New System.ComponentModel.Container
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblfn = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblWorksheet = New System.Windows.Forms.Label
        Me.lblFilename = New System.Windows.Forms.Label
        Me.lvdest = New System.Windows.Forms.ListView
        Me.dbfld = New System.Windows.Forms.ColumnHeader
        Me.xlsrc = New System.Windows.Forms.ColumnHeader
        Me.lblws = New System.Windows.Forms.Label
        Me.lblOverwriteWarning = New System.Windows.Forms.Label
        Me.FLASHTimer = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(282, 554)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(86, 30)
        Me.btnBack.TabIndex = 6
        Me.btnBack.Text = "<<Back "
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(374, 554)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 30)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(466, 554)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 30)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "Start Import"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblfn
        '
        Me.lblfn.Location = New System.Drawing.Point(6, 17)
        Me.lblfn.Name = "lblfn"
        Me.lblfn.Size = New System.Drawing.Size(105, 13)
        Me.lblfn.TabIndex = 8
        Me.lblfn.Text = "Import Filename :"
        Me.lblfn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 9
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblWorksheet)
        Me.GroupBox1.Controls.Add(Me.lblFilename)
        Me.GroupBox1.Controls.Add(Me.lvdest)
        Me.GroupBox1.Controls.Add(Me.lblws)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblfn)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(540, 503)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'lblWorksheet
        '
        Me.lblWorksheet.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblWorksheet.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWorksheet.Location = New System.Drawing.Point(113, 44)
        Me.lblWorksheet.Name = "lblWorksheet"
        Me.lblWorksheet.Size = New System.Drawing.Size(312, 21)
        Me.lblWorksheet.TabIndex = 15
        Me.lblWorksheet.Text = "worksheet"
        '
        'lblFilename
        '
        Me.lblFilename.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblFilename.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFilename.Location = New System.Drawing.Point(113, 16)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(417, 21)
        Me.lblFilename.TabIndex = 14
        Me.lblFilename.Text = "filename"
        '
        'lvdest
        '
        Me.lvdest.AllowDrop = True
        Me.lvdest.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.dbfld, Me.xlsrc})
        Me.lvdest.FullRowSelect = True
        Me.lvdest.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvdest.Location = New System.Drawing.Point(113, 94)
        Me.lvdest.MultiSelect = False
        Me.lvdest.Name = "lvdest"
        Me.lvdest.ShowGroups = False
        Me.lvdest.Size = New System.Drawing.Size(316, 382)
        Me.lvdest.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvdest.TabIndex = 13
        Me.lvdest.UseCompatibleStateImageBehavior = False
        Me.lvdest.View = System.Windows.Forms.View.Details
        '
        'dbfld
        '
        Me.dbfld.Text = "Database field"
        Me.dbfld.Width = 161
        '
        'xlsrc
        '
        Me.xlsrc.Text = "Mapped source field"
        Me.xlsrc.Width = 150
        '
        'lblws
        '
        Me.lblws.Location = New System.Drawing.Point(7, 45)
        Me.lblws.Name = "lblws"
        Me.lblws.Size = New System.Drawing.Size(104, 13)
        Me.lblws.TabIndex = 10
        Me.lblws.Text = "Worksheet :"
        Me.lblws.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOverwriteWarning
        '
        Me.lblOverwriteWarning.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOverwriteWarning.ForeColor = System.Drawing.Color.Red
        Me.lblOverwriteWarning.Location = New System.Drawing.Point(12, 521)
        Me.lblOverwriteWarning.Name = "lblOverwriteWarning"
        Me.lblOverwriteWarning.Size = New System.Drawing.Size(540, 18)
        Me.lblOverwriteWarning.TabIndex = 12
        Me.lblOverwriteWarning.Text = "All existing records will be deleted!"
        Me.lblOverwriteWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FLASHTimer
        '
        Me.FLASHTimer.Enabled = True
        Me.FLASHTimer.Interval = 250
        '
        'frmConfirmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(564, 596)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblOverwriteWarning)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfirmImport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Confirm Import Details"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblfn As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblws As System.Windows.Forms.Label
    Friend WithEvents lvdest As System.Windows.Forms.ListView
    Friend WithEvents dbfld As System.Windows.Forms.ColumnHeader
    Friend WithEvents xlsrc As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblOverwriteWarning As System.Windows.Forms.Label
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents lblWorksheet As System.Windows.Forms.Label
    Friend WithEvents FLASHTimer As System.Windows.Forms.Timer
End Class
