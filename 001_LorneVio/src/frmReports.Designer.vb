<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReports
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
        Me.lblProductCode = New System.Windows.Forms.Label
        Me.txtProductCode = New System.Windows.Forms.TextBox
        Me.lblZone = New System.Windows.Forms.Label
        Me.cbZone = New System.Windows.Forms.ComboBox
        Me.cbGroup = New System.Windows.Forms.ComboBox
        Me.lblGroup = New System.Windows.Forms.Label
        Me.lblSupplierCode = New System.Windows.Forms.Label
        Me.cbSupplier = New System.Windows.Forms.ComboBox
        Me.cbAF1 = New System.Windows.Forms.ComboBox
        Me.cbAF2 = New System.Windows.Forms.ComboBox
        Me.cbAF3 = New System.Windows.Forms.ComboBox
        Me.cbAF4 = New System.Windows.Forms.ComboBox
        Me.lblAF1 = New System.Windows.Forms.Label
        Me.lblAF4 = New System.Windows.Forms.Label
        Me.lblAF3 = New System.Windows.Forms.Label
        Me.lblAF2 = New System.Windows.Forms.Label
        Me.cbReportType = New System.Windows.Forms.ComboBox
        Me.gb1 = New System.Windows.Forms.GroupBox
        Me.lblType = New System.Windows.Forms.Label
        Me.cbType = New System.Windows.Forms.ComboBox
        Me.cbSerialNo = New System.Windows.Forms.ComboBox
        Me.lblSerialNo = New System.Windows.Forms.Label
        Me.cbOPID = New System.Windows.Forms.ComboBox
        Me.lblOPID = New System.Windows.Forms.Label
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpStart = New System.Windows.Forms.DateTimePicker
        Me.lblEnd = New System.Windows.Forms.Label
        Me.lblStart = New System.Windows.Forms.Label
        Me.cbRef = New System.Windows.Forms.ComboBox
        Me.lblRefNo = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnClearSelection = New System.Windows.Forms.Button
        Me.btnRunReport = New System.Windows.Forms.Button
        Me.gb1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblProductCode
        '
        Me.lblProductCode.AutoSize = True
        Me.lblProductCode.Location = New System.Drawing.Point(37, 36)
        Me.lblProductCode.Name = "lblProductCode"
        Me.lblProductCode.Size = New System.Drawing.Size(72, 13)
        Me.lblProductCode.TabIndex = 47
        Me.lblProductCode.Text = "Product Code"
        Me.lblProductCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtProductCode
        '
        Me.txtProductCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtProductCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProductCode.Location = New System.Drawing.Point(115, 31)
        Me.txtProductCode.MaxLength = 40
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.Size = New System.Drawing.Size(196, 22)
        Me.txtProductCode.TabIndex = 1
        '
        'lblZone
        '
        Me.lblZone.AutoSize = True
        Me.lblZone.Location = New System.Drawing.Point(424, 81)
        Me.lblZone.Name = "lblZone"
        Me.lblZone.Size = New System.Drawing.Size(32, 13)
        Me.lblZone.TabIndex = 70
        Me.lblZone.Text = "Zone"
        Me.lblZone.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbZone
        '
        Me.cbZone.FormattingEnabled = True
        Me.cbZone.Location = New System.Drawing.Point(462, 78)
        Me.cbZone.MaxLength = 30
        Me.cbZone.Name = "cbZone"
        Me.cbZone.Size = New System.Drawing.Size(196, 21)
        Me.cbZone.TabIndex = 3
        '
        'cbGroup
        '
        Me.cbGroup.FormattingEnabled = True
        Me.cbGroup.Location = New System.Drawing.Point(115, 78)
        Me.cbGroup.MaxLength = 30
        Me.cbGroup.Name = "cbGroup"
        Me.cbGroup.Size = New System.Drawing.Size(196, 21)
        Me.cbGroup.TabIndex = 2
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(73, 81)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(36, 13)
        Me.lblGroup.TabIndex = 69
        Me.lblGroup.Text = "Group"
        Me.lblGroup.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSupplierCode
        '
        Me.lblSupplierCode.AutoSize = True
        Me.lblSupplierCode.Location = New System.Drawing.Point(36, 108)
        Me.lblSupplierCode.Name = "lblSupplierCode"
        Me.lblSupplierCode.Size = New System.Drawing.Size(73, 13)
        Me.lblSupplierCode.TabIndex = 72
        Me.lblSupplierCode.Text = "Supplier Code"
        Me.lblSupplierCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbSupplier
        '
        Me.cbSupplier.FormattingEnabled = True
        Me.cbSupplier.Location = New System.Drawing.Point(115, 105)
        Me.cbSupplier.MaxLength = 30
        Me.cbSupplier.Name = "cbSupplier"
        Me.cbSupplier.Size = New System.Drawing.Size(196, 21)
        Me.cbSupplier.TabIndex = 4
        '
        'cbAF1
        '
        Me.cbAF1.FormattingEnabled = True
        Me.cbAF1.Location = New System.Drawing.Point(115, 152)
        Me.cbAF1.MaxLength = 30
        Me.cbAF1.Name = "cbAF1"
        Me.cbAF1.Size = New System.Drawing.Size(220, 21)
        Me.cbAF1.TabIndex = 5
        '
        'cbAF2
        '
        Me.cbAF2.FormattingEnabled = True
        Me.cbAF2.Location = New System.Drawing.Point(462, 152)
        Me.cbAF2.MaxLength = 30
        Me.cbAF2.Name = "cbAF2"
        Me.cbAF2.Size = New System.Drawing.Size(220, 21)
        Me.cbAF2.TabIndex = 6
        '
        'cbAF3
        '
        Me.cbAF3.FormattingEnabled = True
        Me.cbAF3.Location = New System.Drawing.Point(115, 179)
        Me.cbAF3.MaxLength = 30
        Me.cbAF3.Name = "cbAF3"
        Me.cbAF3.Size = New System.Drawing.Size(220, 21)
        Me.cbAF3.TabIndex = 7
        '
        'cbAF4
        '
        Me.cbAF4.FormattingEnabled = True
        Me.cbAF4.Location = New System.Drawing.Point(462, 179)
        Me.cbAF4.MaxLength = 30
        Me.cbAF4.Name = "cbAF4"
        Me.cbAF4.Size = New System.Drawing.Size(220, 21)
        Me.cbAF4.TabIndex = 8
        '
        'lblAF1
        '
        Me.lblAF1.Location = New System.Drawing.Point(11, 155)
        Me.lblAF1.Name = "lblAF1"
        Me.lblAF1.Size = New System.Drawing.Size(98, 13)
        Me.lblAF1.TabIndex = 81
        Me.lblAF1.Text = "Additional Field 1"
        Me.lblAF1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF4
        '
        Me.lblAF4.Location = New System.Drawing.Point(361, 182)
        Me.lblAF4.Name = "lblAF4"
        Me.lblAF4.Size = New System.Drawing.Size(95, 13)
        Me.lblAF4.TabIndex = 84
        Me.lblAF4.Text = "Additional Field 4"
        Me.lblAF4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF3
        '
        Me.lblAF3.Location = New System.Drawing.Point(14, 182)
        Me.lblAF3.Name = "lblAF3"
        Me.lblAF3.Size = New System.Drawing.Size(95, 13)
        Me.lblAF3.TabIndex = 83
        Me.lblAF3.Text = "Additional Field 3"
        Me.lblAF3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF2
        '
        Me.lblAF2.Location = New System.Drawing.Point(361, 155)
        Me.lblAF2.Name = "lblAF2"
        Me.lblAF2.Size = New System.Drawing.Size(95, 13)
        Me.lblAF2.TabIndex = 82
        Me.lblAF2.Text = "Additional Field 2"
        Me.lblAF2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbReportType
        '
        Me.cbReportType.DropDownHeight = 150
        Me.cbReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbReportType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbReportType.FormattingEnabled = True
        Me.cbReportType.IntegralHeight = False
        Me.cbReportType.Location = New System.Drawing.Point(145, 47)
        Me.cbReportType.MaxLength = 30
        Me.cbReportType.Name = "cbReportType"
        Me.cbReportType.Size = New System.Drawing.Size(437, 21)
        Me.cbReportType.TabIndex = 0
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.lblType)
        Me.gb1.Controls.Add(Me.cbType)
        Me.gb1.Controls.Add(Me.cbSerialNo)
        Me.gb1.Controls.Add(Me.lblSerialNo)
        Me.gb1.Controls.Add(Me.cbOPID)
        Me.gb1.Controls.Add(Me.lblOPID)
        Me.gb1.Controls.Add(Me.dtpEnd)
        Me.gb1.Controls.Add(Me.dtpStart)
        Me.gb1.Controls.Add(Me.lblEnd)
        Me.gb1.Controls.Add(Me.lblStart)
        Me.gb1.Controls.Add(Me.lblAF1)
        Me.gb1.Controls.Add(Me.cbRef)
        Me.gb1.Controls.Add(Me.lblRefNo)
        Me.gb1.Controls.Add(Me.lblAF4)
        Me.gb1.Controls.Add(Me.lblAF3)
        Me.gb1.Controls.Add(Me.lblAF2)
        Me.gb1.Controls.Add(Me.cbAF4)
        Me.gb1.Controls.Add(Me.cbAF3)
        Me.gb1.Controls.Add(Me.cbAF2)
        Me.gb1.Controls.Add(Me.cbAF1)
        Me.gb1.Controls.Add(Me.lblSupplierCode)
        Me.gb1.Controls.Add(Me.cbSupplier)
        Me.gb1.Controls.Add(Me.lblZone)
        Me.gb1.Controls.Add(Me.cbZone)
        Me.gb1.Controls.Add(Me.cbGroup)
        Me.gb1.Controls.Add(Me.lblGroup)
        Me.gb1.Controls.Add(Me.lblProductCode)
        Me.gb1.Controls.Add(Me.txtProductCode)
        Me.gb1.Location = New System.Drawing.Point(17, 85)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(694, 383)
        Me.gb1.TabIndex = 1
        Me.gb1.TabStop = False
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(26, 341)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(84, 13)
        Me.lblType.TabIndex = 98
        Me.lblType.Text = "Movement Type"
        '
        'cbType
        '
        Me.cbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbType.FormattingEnabled = True
        Me.cbType.Location = New System.Drawing.Point(115, 338)
        Me.cbType.MaxLength = 30
        Me.cbType.Name = "cbType"
        Me.cbType.Size = New System.Drawing.Size(76, 21)
        Me.cbType.TabIndex = 14
        '
        'cbSerialNo
        '
        Me.cbSerialNo.FormattingEnabled = True
        Me.cbSerialNo.Location = New System.Drawing.Point(115, 252)
        Me.cbSerialNo.MaxLength = 30
        Me.cbSerialNo.Name = "cbSerialNo"
        Me.cbSerialNo.Size = New System.Drawing.Size(220, 21)
        Me.cbSerialNo.TabIndex = 11
        '
        'lblSerialNo
        '
        Me.lblSerialNo.AutoSize = True
        Me.lblSerialNo.Location = New System.Drawing.Point(56, 255)
        Me.lblSerialNo.Name = "lblSerialNo"
        Me.lblSerialNo.Size = New System.Drawing.Size(53, 13)
        Me.lblSerialNo.TabIndex = 94
        Me.lblSerialNo.Text = "Serial No."
        Me.lblSerialNo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbOPID
        '
        Me.cbOPID.FormattingEnabled = True
        Me.cbOPID.Location = New System.Drawing.Point(462, 225)
        Me.cbOPID.MaxLength = 30
        Me.cbOPID.Name = "cbOPID"
        Me.cbOPID.Size = New System.Drawing.Size(220, 21)
        Me.cbOPID.TabIndex = 10
        '
        'lblOPID
        '
        Me.lblOPID.AutoSize = True
        Me.lblOPID.Location = New System.Drawing.Point(394, 228)
        Me.lblOPID.Name = "lblOPID"
        Me.lblOPID.Size = New System.Drawing.Size(62, 13)
        Me.lblOPID.TabIndex = 92
        Me.lblOPID.Text = "Operator ID"
        Me.lblOPID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtpEnd
        '
        Me.dtpEnd.Checked = False
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnd.Location = New System.Drawing.Point(462, 297)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.ShowCheckBox = True
        Me.dtpEnd.Size = New System.Drawing.Size(165, 20)
        Me.dtpEnd.TabIndex = 13
        '
        'dtpStart
        '
        Me.dtpStart.Checked = False
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStart.Location = New System.Drawing.Point(115, 297)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.ShowCheckBox = True
        Me.dtpStart.Size = New System.Drawing.Size(165, 20)
        Me.dtpStart.TabIndex = 12
        Me.dtpStart.Value = New Date(2009, 9, 16, 0, 0, 0, 0)
        '
        'lblEnd
        '
        Me.lblEnd.AutoSize = True
        Me.lblEnd.Location = New System.Drawing.Point(404, 301)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(52, 13)
        Me.lblEnd.TabIndex = 90
        Me.lblEnd.Text = "End Date"
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(54, 301)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(55, 13)
        Me.lblStart.TabIndex = 88
        Me.lblStart.Text = "Start Date"
        '
        'cbRef
        '
        Me.cbRef.FormattingEnabled = True
        Me.cbRef.Location = New System.Drawing.Point(115, 225)
        Me.cbRef.MaxLength = 30
        Me.cbRef.Name = "cbRef"
        Me.cbRef.Size = New System.Drawing.Size(220, 21)
        Me.cbRef.TabIndex = 9
        '
        'lblRefNo
        '
        Me.lblRefNo.AutoSize = True
        Me.lblRefNo.Location = New System.Drawing.Point(32, 228)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(77, 13)
        Me.lblRefNo.TabIndex = 86
        Me.lblRefNo.Text = "Reference No."
        Me.lblRefNo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(221, 15)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(288, 29)
        Me.lblTitle.TabIndex = 87
        Me.lblTitle.Text = "Select Report"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClearSelection
        '
        Me.btnClearSelection.Location = New System.Drawing.Point(381, 483)
        Me.btnClearSelection.Name = "btnClearSelection"
        Me.btnClearSelection.Size = New System.Drawing.Size(114, 51)
        Me.btnClearSelection.TabIndex = 31
        Me.btnClearSelection.Text = "Clear Selection"
        Me.btnClearSelection.UseVisualStyleBackColor = True
        '
        'btnRunReport
        '
        Me.btnRunReport.Location = New System.Drawing.Point(238, 483)
        Me.btnRunReport.Name = "btnRunReport"
        Me.btnRunReport.Size = New System.Drawing.Size(114, 51)
        Me.btnRunReport.TabIndex = 30
        Me.btnRunReport.Text = "Run Report"
        Me.btnRunReport.UseVisualStyleBackColor = True
        '
        'frmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(726, 544)
        Me.Controls.Add(Me.btnRunReport)
        Me.Controls.Add(Me.btnClearSelection)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.cbReportType)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReports"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reports"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblProductCode As System.Windows.Forms.Label
    Friend WithEvents txtProductCode As System.Windows.Forms.TextBox
    Friend WithEvents lblZone As System.Windows.Forms.Label
    Friend WithEvents cbZone As System.Windows.Forms.ComboBox
    Friend WithEvents cbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lblSupplierCode As System.Windows.Forms.Label
    Friend WithEvents cbSupplier As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF4 As System.Windows.Forms.ComboBox
    Friend WithEvents lblAF1 As System.Windows.Forms.Label
    Friend WithEvents lblAF4 As System.Windows.Forms.Label
    Friend WithEvents lblAF3 As System.Windows.Forms.Label
    Friend WithEvents lblAF2 As System.Windows.Forms.Label
    Friend WithEvents cbReportType As System.Windows.Forms.ComboBox
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbRef As System.Windows.Forms.ComboBox
    Friend WithEvents lblRefNo As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cbOPID As System.Windows.Forms.ComboBox
    Friend WithEvents lblOPID As System.Windows.Forms.Label
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents btnClearSelection As System.Windows.Forms.Button
    Friend WithEvents btnRunReport As System.Windows.Forms.Button
    Friend WithEvents cbSerialNo As System.Windows.Forms.ComboBox
    Friend WithEvents lblSerialNo As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cbType As System.Windows.Forms.ComboBox
End Class
