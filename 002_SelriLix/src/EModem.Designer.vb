<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EModem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblTitle_TXRX = New System.Windows.Forms.Label
        Me.lblRX = New System.Windows.Forms.Label
        Me.lblTX = New System.Windows.Forms.Label
        Me.lblmessage = New System.Windows.Forms.Label
        Me.cmdAbort = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblWelneFen = New System.Windows.Forms.Label
        Me.InitiateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TransferTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.ConnectTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LEDTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel1.Controls.Add(Me.lblTitle_TXRX)
        Me.Panel1.Controls.Add(Me.lblRX)
        Me.Panel1.Controls.Add(Me.lblTX)
        Me.Panel1.Controls.Add(Me.lblmessage)
        Me.Panel1.Controls.Add(Me.cmdAbort)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(241, 99)
        Me.Panel1.TabIndex = 3
        '
        'lblTitle_TXRX
        '
        Me.lblTitle_TXRX.AutoSize = True
        Me.lblTitle_TXRX.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle_TXRX.ForeColor = System.Drawing.Color.Black
        Me.lblTitle_TXRX.Location = New System.Drawing.Point(11, 75)
        Me.lblTitle_TXRX.Name = "lblTitle_TXRX"
        Me.lblTitle_TXRX.Size = New System.Drawing.Size(28, 10)
        Me.lblTitle_TXRX.TabIndex = 8
        Me.lblTitle_TXRX.Text = "TX RX"
        '
        'lblRX
        '
        Me.lblRX.BackColor = System.Drawing.Color.DarkGreen
        Me.lblRX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRX.Location = New System.Drawing.Point(25, 65)
        Me.lblRX.Name = "lblRX"
        Me.lblRX.Size = New System.Drawing.Size(14, 10)
        Me.lblRX.TabIndex = 7
        '
        'lblTX
        '
        Me.lblTX.BackColor = System.Drawing.Color.DarkRed
        Me.lblTX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTX.Location = New System.Drawing.Point(11, 65)
        Me.lblTX.Name = "lblTX"
        Me.lblTX.Size = New System.Drawing.Size(14, 10)
        Me.lblTX.TabIndex = 6
        '
        'lblmessage
        '
        Me.lblmessage.BackColor = System.Drawing.Color.CornflowerBlue
        Me.lblmessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblmessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmessage.ForeColor = System.Drawing.Color.White
        Me.lblmessage.Location = New System.Drawing.Point(11, 10)
        Me.lblmessage.Name = "lblmessage"
        Me.lblmessage.Size = New System.Drawing.Size(220, 19)
        Me.lblmessage.TabIndex = 5
        Me.lblmessage.Text = "Status Message"
        Me.lblmessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdAbort
        '
        Me.cmdAbort.BackColor = System.Drawing.Color.White
        Me.cmdAbort.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdAbort.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbort.ForeColor = System.Drawing.Color.Red
        Me.cmdAbort.Location = New System.Drawing.Point(157, 65)
        Me.cmdAbort.Name = "cmdAbort"
        Me.cmdAbort.Size = New System.Drawing.Size(74, 25)
        Me.cmdAbort.TabIndex = 4
        Me.cmdAbort.Text = "Abort"
        Me.cmdAbort.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(11, 38)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(220, 19)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 3
        '
        'lblWelneFen
        '
        Me.lblWelneFen.BackColor = System.Drawing.Color.Transparent
        Me.lblWelneFen.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWelneFen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelneFen.ForeColor = System.Drawing.Color.White
        Me.lblWelneFen.Location = New System.Drawing.Point(16, 105)
        Me.lblWelneFen.Name = "lblWelneFen"
        Me.lblWelneFen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWelneFen.Size = New System.Drawing.Size(217, 17)
        Me.lblWelneFen.TabIndex = 8
        Me.lblWelneFen.Text = "© Contoso Devices Co"
        Me.lblWelneFen.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'InitiateTimer
        '
        '
        'TransferTimer
        '
        '
        'SerialPort1
        '
        '
        'ConnectTimer
        '
        '
        'LEDTimer
        '
        Me.LEDTimer.Enabled = True
        Me.LEDTimer.Interval = 5
        '
        'EModem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.Controls.Add(Me.lblWelneFen)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "EModem"
        Me.Size = New System.Drawing.Size(248, 124)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblmessage As System.Windows.Forms.Label
    Friend WithEvents cmdAbort As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblTitle_TXRX As System.Windows.Forms.Label
    Friend WithEvents lblRX As System.Windows.Forms.Label
    Friend WithEvents lblTX As System.Windows.Forms.Label
    Friend WithEvents lblWelneFen As System.Windows.Forms.Label
    Friend WithEvents InitiateTimer As System.Windows.Forms.Timer
    Friend WithEvents TransferTimer As System.Windows.Forms.Timer
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents ConnectTimer As System.Windows.Forms.Timer
    Friend WithEvents LEDTimer As System.Windows.Forms.Timer

End Class
