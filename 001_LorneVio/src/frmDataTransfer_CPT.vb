''' <summary>
''' Runs data transfers between this program and a handheld terminal, over an RS232 port or a USB
''' link, using the EModem1 control. A download runs the control in WTF mode into DATA.TRX under the
''' common application data folder, and success hands the result to CPT_ProcessDownloadedData unless
''' the licence is a demo. An upload first builds UPLOAD.DAT with CreateProductUploadFile and then
''' sends it in DTF mode. All three EModem result events end by restoring the Download and Upload
''' buttons. The port list comes from DisplayCOMports, which reads the shared config and is rebuilt
''' whenever the USB insert or remove flags set by the usb object are seen by USBTimer.
''' </summary>
Public Class frmDataTransfer_CPT
    Private usb As New USB_CPT
    ''' <summary>
    ''' Set while DisplayCOMports fills the combobox, so the SelectedIndexChanged handler does not
    ''' write a half-built selection back to the INI file.
    ''' </summary>
    Private mask As Boolean

    Private Sub frmDataTransfer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Resume Next lets each cleanup step run even if an earlier one raises an error; the USB
        ' handlers started in Load are stopped here.
        On Error Resume Next
        usb.Stop_INSERT_USBHandler()
        usb.Stop_REMOVE_USBHandler()
        EModem1.Dispose()
        CloseDB()
        Hourglass(False)
    End Sub

    Private Sub frmDataTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        If OpenDB() = False Then
            Me.Close()
        End If

        ' The button text names the active link, so with ConnectViaUSB False it reads "Connect via
        ' RS232".
        ConnectViaUSBToolStripButton1.Checked = config.ConnectViaUSB
        ConnectViaUSBToolStripButton1.Text = IIf(config.ConnectViaUSB = False, "Connect via RS232", "Connect via USB")

        Call DisplayCOMports()

        Dim n As Integer
        ' In USB mode the device number found becomes the saved USB port, e.g. n = 4 stores
        ' "COM4". In RS232 mode only the connected flag is set and the INI file is left alone.
        If config.ConnectViaUSB Then
            n = usb.FindCPTDevice
            If n > 0 Then
                config.USB_COMport = "COM" & n.ToString
                WriteINIfile()
                usb.CPTConnected = True
            End If
        Else
            n = usb.FindCPTDevice
            If n > 0 Then usb.CPTConnected = True
        End If

        ' These handlers only raise the flags that USBTimer_Tick polls; they are stopped again in
        ' the Disposed handler.
        usb.Start_INSERT_USBHandler()
        usb.Start_REMOVE_USBHandler()

        With Me.GroupBox1
            ' Centres the group box, then shifts it up by the tool strip height.
            .Left = (Me.Width / 2) - (.Width / 2)
            .Top = ((Me.Height / 2) - (.Height / 2)) - Me.ToolStrip1.Height
        End With
        Hourglass(False)
    End Sub

    Private Sub EModem1_EModemAbort() Handles EModem1.EModemAbort
        On Error Resume Next
        EModem1.StartTransfer = False
        EModem1.Visible = False
        Me.pnlProgress.Visible = False
        Me.btnDownload.Visible = True
        Me.btnUpload.Visible = True
    End Sub

    Private Sub EModem1_EModemError() Handles EModem1.EModemError
        On Error Resume Next
        EModem1.StartTransfer = False
        EModem1.Visible = False
        Me.pnlProgress.Visible = False
        Me.btnDownload.Visible = True
        Me.btnUpload.Visible = True
    End Sub

    Private Sub EModem1_EModemOk() Handles EModem1.EModemOk
        On Error Resume Next
        EModem1.StartTransfer = False
        EModem1.Visible = False
        ' Only a finished download (WTF mode) needs processing; an upload just resets the screen.
        If EModem1.Mode = SelriLix.EModem.EModemMode.WTF Then
            If Licence.LicenceInfo.Demo Then
                MsgBox("Processing of downloaded transactions is not supported in DEMO mode!", vbCritical + vbOKOnly, Nothing)
            Else
                CPT_ProcessDownloadedData(Me)
            End If
        End If
        Me.pnlProgress.Visible = False
        Me.btnDownload.Visible = True
        Me.btnUpload.Visible = True
    End Sub

    Private Sub ConnectViaUSBToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectViaUSBToolStripButton1.Click
        On Error Resume Next
        ' The button's Checked state, already toggled by the click, becomes the saved setting. The
        ' port list is rebuilt so the RS232 combobox shows or hides to match.
        config.ConnectViaUSB = ConnectViaUSBToolStripButton1.Checked
        WriteINIfile()
        ConnectViaUSBToolStripButton1.Text = IIf(config.ConnectViaUSB = False, "Connect via RS232", "Connect via USB")
        Call DisplayCOMports()
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        On Error Resume Next
        If mask = True Then Exit Sub
        config.RS232_COMport = ToolStripComboBox1.SelectedItem.ToString
        WriteINIfile()
    End Sub

    Private Sub USBTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles USBTimer.Tick
        On Error Resume Next
        ' Stops the timer while the flags are handled and restarts it afterwards.
        USBTimer.Enabled = False

        If usb.USBAddedEvent Or usb.USBRemovedEvent Then
            ' Both flags are cleared before the rebuild, so one insert or removal refreshes the
            ' list once.
            usb.USBAddedEvent = False
            usb.USBRemovedEvent = False
            Call DisplayCOMports()
        End If

        USBTimer.Enabled = True
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        On Error Resume Next
        Dim com As String = ""
        Call DisplayCOMports()
        ' Folder under CommonApplicationData named by company and assembly; both transfer files
        ' live here.
        Dim fName As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString & "\" & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString

        If config.ConnectViaUSB = False Then
            ' A saved port equal to NOTSELECTED means no usable port, so the transfer stops before
            ' any file work or button change.
            If config.RS232_COMport.Trim = NOTSELECTED Then
                MsgBox("No communications port selected!", vbExclamation + vbOKOnly, "Communications error")
                Exit Sub
            End If
        Else
            If config.USB_COMport.Trim = NOTSELECTED Then
                MsgBox("No CipherLab USB device found!", vbExclamation + vbOKOnly, "Communications error")
                Exit Sub
            End If
        End If

        CreateFileWorkspace()

        If config.ConnectViaUSB = False Then
            ' The saved RS232 entry may carry the "[present]" suffix; splitting on the space keeps
            ' only the port name, e.g. "COM3 [present]" gives "COM3".
            Dim str() As String = config.RS232_COMport.Trim.Split(Space(1))
            com = str(0).Trim
        Else
            com = config.USB_COMport.Trim
        End If

        Me.btnDownload.Visible = False
        Me.btnUpload.Visible = False
        With EModem1
            .AutoTransfer = False
            .Baud = 115200
            .DialAttempts = 0
            .DownloadFilename = fName & "\DATA.TRX"
            ' Settings for a direct cable transfer at 115200 baud with no dialling. Setting
            ' StartTransfer last begins the transfer once every other property is in place.
            .IrDACradle8300 = True
            .Mode = SelriLix.EModem.EModemMode.WTF
            .ModemAutoAnswer = False
            .ModemSpeaker = SelriLix.EModem.EModemSpeaker.SpeakerOff
            .Port = com
            .SendDTS = True
            .TelephoneNo = ""
            .UploadFilename = ""
            .UseModem = False
            .Visible = True
            .StartTransfer = True
        End With
    End Sub

    Private Sub DisplayCOMports()
        On Error Resume Next
        Dim n As Integer
        mask = True ' prevent the combobox events from firing whilst we populate it

        ToolStripSeparator1.Visible = False
        ToolStripComboBox1.Visible = False

        With Me.ToolStripComboBox1
            .Items.Clear()
            .Items.Add(NOTSELECTED)
            ' Index 0 holds NOTSELECTED, so "COMn" sits at index n, for n from 1 to 255.
            For n = 1 To 255
                .Items.Add("COM" & n.ToString)
            Next
            .Sorted = False

            ' this code displays the physical com/serial ports that are present on the system.
            For Each s As String In My.Computer.Ports.SerialPortNames ' search for COMports

                ' A port the system reports, e.g. COM3, is found at index 3 and replaced there by
                ' "COM3 [present]", so later indexes keep their places.
                n = .FindStringExact(s)
                If n > -1 And n <= .Items.Count Then ' COM string found so replace with [present] string
                    .Items.Remove(s)
                    .Items.Insert(n, s & Space(1) & "[present]")
                End If
            Next

            Dim str() As String = config.RS232_COMport.Trim.Split(Space(1))
            ' FindString is a prefix search from the top, so "COM1" matches index 1 before
            ' "COM10". A saved name not in the list resets the setting to NOTSELECTED in memory.
            n = .FindString(str(0))

            If n > -1 Then
                .SelectedIndex = n
            Else
                config.RS232_COMport = NOTSELECTED
            End If
        End With


        ' The port combobox is only shown in RS232 mode; in USB mode the port comes from device
        ' detection.
        If config.ConnectViaUSB = False Then
            ToolStripComboBox1.Visible = True
            ToolStripSeparator1.Visible = True
        End If

        mask = False ' we're done, so the combobox events can now be fired
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        On Error Resume Next
        Dim com As String = ""

        Call DisplayCOMports()
        Dim fName As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString & "\" & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString
        Dim fileToSend As String = fName & "\UPLOAD.DAT"

        If config.ConnectViaUSB = False Then
            If config.RS232_COMport.Trim = NOTSELECTED Then
                MsgBox("No communications port selected!", vbExclamation + vbOKOnly, "Communications error")
                Exit Sub
            End If
        Else
            If config.USB_COMport.Trim = NOTSELECTED Then
                MsgBox("No CipherLab USB device found!", vbExclamation + vbOKOnly, "Communications error")
                Exit Sub
            End If
        End If

        CreateFileWorkspace()

        Me.btnDownload.Visible = False
        Me.btnUpload.Visible = False
        Hourglass(True)
        ' A False result means the upload file could not be built, so no transfer starts and the
        ' buttons come back.
        If CreateProductUploadFile(fileToSend, Me) Then
            Hourglass(False)
            If config.ConnectViaUSB = False Then
                Dim str() As String = config.RS232_COMport.Trim.Split(Space(1))
                com = str(0).Trim
            Else
                com = config.USB_COMport.Trim
            End If

            With EModem1
                .AutoTransfer = False
                .Baud = 115200
                .DialAttempts = 0
                .DownloadFilename = ""
                .IrDACradle8300 = True
                ' DTF mode sends UploadFilename; DownloadFilename is left empty.
                .Mode = SelriLix.EModem.EModemMode.DTF
                .ModemAutoAnswer = False
                .ModemSpeaker = SelriLix.EModem.EModemSpeaker.SpeakerOff
                .Port = com
                .SendDTS = True
                .TelephoneNo = ""
                .UploadFilename = fileToSend
                .UseModem = False
                .Visible = True
                .StartTransfer = True
            End With
        Else
            Hourglass(False)
            Me.pnlProgress.Visible = False
            Me.btnDownload.Visible = True
            Me.btnUpload.Visible = True
            MsgBox("Upload aborted!", vbCritical + vbOKOnly, "Upload results")
        End If

    End Sub

    Public Property Message() As String
        Get
            Return lblmsg.Text
        End Get
        Set(ByVal value As String)
            ' Refresh repaints at once, so text set during long work on the UI thread shows
            ' without waiting for the message loop.
            lblmsg.Text = value
            lblmsg.Invalidate()
            Me.Refresh()
        End Set
    End Property

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        'Inhibit moving the window

        Const WM_SYSCOMMAND As Integer = 274

        Const SC_MOVE As Integer = 61456

        Const WM_NCLBUTTONDOWN As Integer = 161

        Const HTCAPTION As Integer = 2


        ' A Move command from the system menu or keyboard is swallowed, so the window cannot be
        ' moved that way.
        If m.Msg = WM_SYSCOMMAND Then

            If m.WParam.ToInt32 = SC_MOVE Then

                Return

            End If

        End If

        ' A left button press on the title bar is swallowed too, which stops dragging; every other
        ' message reaches the base handler.
        If m.Msg = WM_NCLBUTTONDOWN Then

            If m.WParam.ToInt32 = HTCAPTION Then

                Return

            End If

        End If

        MyBase.WndProc(m)

    End Sub

End Class
