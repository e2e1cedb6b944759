<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectTerminal
    Inherits MovableForm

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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pctTerminal = New System.Windows.Forms.PictureBox()
        Me.gbMain = New System.Windows.Forms.GroupBox()
        Me.cbTerminalType = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        CType(Me.pctTerminal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.PaleGreen
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(0, 24)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(409, 41)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Please select terminal type"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pctTerminal
        '
        Me.pctTerminal.InitialImage = Nothing
        Me.pctTerminal.Location = New System.Drawing.Point(119, 79)
        Me.pctTerminal.Name = "pctTerminal"
        Me.pctTerminal.Size = New System.Drawing.Size(146, 222)
        Me.pctTerminal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTerminal.TabIndex = 3
        Me.pctTerminal.TabStop = False
        '
        'gbMain
        '
        Me.gbMain.Controls.Add(Me.cbTerminalType)
        Me.gbMain.Controls.Add(Me.pctTerminal)
        Me.gbMain.Location = New System.Drawing.Point(12, 70)
        Me.gbMain.Name = "gbMain"
        Me.gbMain.Size = New System.Drawing.Size(385, 335)
        Me.gbMain.TabIndex = 0
        Me.gbMain.TabStop = False
        '
        'cbTerminalType
        '
        Me.cbTerminalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTerminalType.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTerminalType.FormattingEnabled = True
        Me.cbTerminalType.Location = New System.Drawing.Point(26, 19)
        Me.cbTerminalType.Name = "cbTerminalType"
        Me.cbTerminalType.Size = New System.Drawing.Size(332, 39)
        Me.cbTerminalType.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(219, 424)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 33)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(311, 424)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 33)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(409, 24)
        Me.Panel6.TabIndex = 105
        '
        'frmSelectTerminal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(409, 469)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gbMain)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectTerminal"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transfer Data"
        CType(Me.pctTerminal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pctTerminal As System.Windows.Forms.PictureBox
    Friend WithEvents gbMain As System.Windows.Forms.GroupBox
    Friend WithEvents cbTerminalType As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
End Class
