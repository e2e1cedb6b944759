<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataTransfer_CPT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataTransfer_CPT))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.pnlProgress = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblmsg = New System.Windows.Forms.Label
        Me.pb1 = New System.Windows.Forms.ProgressBar
        Me.btnUpload = New System.Windows.Forms.Button
        Me.btnDownload = New System.Windows.Forms.Button
        Me.EModem1 = New SelriLix.EModem
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ConnectViaUSBToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox
        Me.USBTimer = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1.SuspendLayout()
        Me.pnlProgress.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pnlProgress)
        Me.GroupBox1.Controls.Add(Me.btnUpload)
        Me.GroupBox1.Controls.Add(Me.btnDownload)
        Me.GroupBox1.Controls.Add(Me.EModem1)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(385, 418)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'pnlProgress
        '
        Me.pnlProgress.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlProgress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProgress.Controls.Add(Me.Panel2)
        Me.pnlProgress.Location = New System.Drawing.Point(70, 118)
        Me.pnlProgress.Name = "pnlProgress"
        Me.pnlProgress.Size = New System.Drawing.Size(247, 105)
        Me.pnlProgress.TabIndex = 6
        Me.pnlProgress.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel2.Controls.Add(Me.lblmsg)
        Me.Panel2.Controls.Add(Me.pb1)
        Me.Panel2.Location = New System.Drawing.Point(2, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(241, 99)
        Me.Panel2.TabIndex = 0
        '
        'lblmsg
        '
        Me.lblmsg.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblmsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblmsg.ForeColor = System.Drawing.Color.White
        Me.lblmsg.Location = New System.Drawing.Point(11, 10)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(220, 19)
        Me.lblmsg.TabIndex = 9
        Me.lblmsg.Text = "Status Message"
        Me.lblmsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pb1
        '
        Me.pb1.Location = New System.Drawing.Point(11, 38)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(220, 19)
        Me.pb1.Step = 1
        Me.pb1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pb1.TabIndex = 8
        '
        'btnUpload
        '
        Me.btnUpload.BackColor = System.Drawing.Color.Pink
        Me.btnUpload.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpload.Location = New System.Drawing.Point(70, 319)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(247, 70)
        Me.btnUpload.TabIndex = 5
        Me.btnUpload.Text = "Upload product data to terminal"
        Me.btnUpload.UseVisualStyleBackColor = False
        '
        'btnDownload
        '
        Me.btnDownload.BackColor = System.Drawing.Color.PaleGreen
        Me.btnDownload.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownload.Location = New System.Drawing.Point(70, 243)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(247, 70)
        Me.btnDownload.TabIndex = 4
        Me.btnDownload.Text = "Download transactions from terminal"
        Me.btnDownload.UseVisualStyleBackColor = False
        '
        'EModem1
        '
        Me.EModem1.AutoTransfer = False
        Me.EModem1.BackColor = System.Drawing.Color.SteelBlue
        Me.EModem1.Baud = 0
        Me.EModem1.DialAttempts = 1
        Me.EModem1.DownloadFilename = Nothing
        Me.EModem1.ErrorMessage = Nothing
        Me.EModem1.IrDACradle8300 = False
        Me.EModem1.Location = New System.Drawing.Point(70, 252)
        Me.EModem1.Mode = SelriLix.EModem.EModemMode.None
        Me.EModem1.ModemAutoAnswer = False
        Me.EModem1.ModemSpeaker = SelriLix.EModem.EModemSpeaker.SpeakerOff
        Me.EModem1.Name = "EModem1"
        Me.EModem1.Port = Nothing
        Me.EModem1.SendDTS = False
        Me.EModem1.Size = New System.Drawing.Size(247, 105)
        Me.EModem1.StartTransfer = False
        Me.EModem1.TabIndex = 3
        Me.EModem1.TelephoneNo = Nothing
        Me.EModem1.UploadFilename = Nothing
        Me.EModem1.UseModem = False
        Me.EModem1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(133, 37)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(119, 186)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectViaUSBToolStripButton1, Me.ToolStripSeparator1, Me.ToolStripComboBox1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 444)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(409, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ConnectViaUSBToolStripButton1
        '
        Me.ConnectViaUSBToolStripButton1.CheckOnClick = True
        Me.ConnectViaUSBToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ConnectViaUSBToolStripButton1.Image = CType(resources.GetObject("ConnectViaUSBToolStripButton1.Image"), System.Drawing.Image)
        Me.ConnectViaUSBToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConnectViaUSBToolStripButton1.Name = "ConnectViaUSBToolStripButton1"
        Me.ConnectViaUSBToolStripButton1.Size = New System.Drawing.Size(90, 22)
        Me.ConnectViaUSBToolStripButton1.Text = "Connect via USB"
        Me.ConnectViaUSBToolStripButton1.ToolTipText = "Change connection method to the CPT device."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.AutoSize = False
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.DropDownWidth = 130
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(130, 21)
        Me.ToolStripComboBox1.ToolTipText = "Select the communications port to which the CPT is attached."
        '
        'USBTimer
        '
        Me.USBTimer.Enabled = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmDataTransfer_CPT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(409, 469)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDataTransfer_CPT"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transfer Data"
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlProgress.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents EModem1 As SelriLix.EModem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ConnectViaUSBToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents USBTimer As System.Windows.Forms.Timer
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pnlProgress As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblmsg As System.Windows.Forms.Label
    Friend WithEvents pb1 As System.Windows.Forms.ProgressBar
End Class
