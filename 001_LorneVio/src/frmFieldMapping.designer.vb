<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFieldMapping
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFieldMapping))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lvdest = New System.Windows.Forms.ListView
        Me.dbfld = New System.Windows.Forms.ColumnHeader
        Me.xlsrc = New System.Windows.Forms.ColumnHeader
        Me.lvsrc = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.btnBack = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(361, 486)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 30)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(453, 486)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 30)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Next >>"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lvdest
        '
        Me.lvdest.AllowDrop = True
        Me.lvdest.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.dbfld, Me.xlsrc})
        Me.lvdest.FullRowSelect = True
        Me.lvdest.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvdest.Location = New System.Drawing.Point(223, 69)
        Me.lvdest.MultiSelect = False
        Me.lvdest.Name = "lvdest"
        Me.lvdest.ShowGroups = False
        Me.lvdest.Size = New System.Drawing.Size(316, 386)
        Me.lvdest.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvdest.TabIndex = 1
        Me.lvdest.UseCompatibleStateImageBehavior = False
        Me.lvdest.View = System.Windows.Forms.View.Details
        '
        'dbfld
        '
        Me.dbfld.Text = "Database field"
        Me.dbfld.Width = 150
        '
        'xlsrc
        '
        Me.xlsrc.Text = "Mapped source field"
        Me.xlsrc.Width = 150
        '
        'lvsrc
        '
        Me.lvsrc.AllowDrop = True
        Me.lvsrc.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvsrc.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvsrc.Location = New System.Drawing.Point(12, 69)
        Me.lvsrc.MultiSelect = False
        Me.lvsrc.Name = "lvsrc"
        Me.lvsrc.ShowGroups = False
        Me.lvsrc.Size = New System.Drawing.Size(190, 386)
        Me.lvsrc.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvsrc.TabIndex = 0
        Me.lvsrc.UseCompatibleStateImageBehavior = False
        Me.lvsrc.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Unmapped source fields"
        Me.ColumnHeader1.Width = 185
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(269, 486)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(86, 30)
        Me.btnBack.TabIndex = 4
        Me.btnBack.Text = "<<Back "
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(527, 46)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(220, 458)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(319, 13)
        Me.Label3.TabIndex = 72
        Me.Label3.Text = "* indicates a mandatory field"
        '
        'frmFieldMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 526)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lvsrc)
        Me.Controls.Add(Me.lvdest)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFieldMapping"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Specify field mapping..."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lvdest As System.Windows.Forms.ListView
    Friend WithEvents dbfld As System.Windows.Forms.ColumnHeader
    Friend WithEvents xlsrc As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvsrc As System.Windows.Forms.ListView
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
