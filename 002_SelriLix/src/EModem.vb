' Moves one file at a time between a local file and a remote device (the messages call it a
' scanner) over a serial port, either directly through a cable or IrDA cradle or through a dial-up
' modem, using 132-byte packets with a simple sum checksum. The caller sets Port, Baud, Mode, the
' file names and the modem or cradle options, then sets StartTransfer to True, which arms
' InitiateTimer. Its single tick opens the port, prepares the modem or cradle, connects, runs
' XModemTransmit and/or XModemReceive, closes the port and reports through EModemOk, EModemAbort
' or EModemError. All waiting happens on the UI thread in loops that call Application.DoEvents.
' The shared Abort flag and TransferTimer, whose Tick only disables it and so serves as a one-shot
' timeout, steer every one of those loops. While a modem is used and not yet connected, the data
' handler collects incoming text in ModemBuf for the AT-command routines.
Imports System.IO.Ports

Public Class EModem

    ''' <summary>
    ''' Milliseconds since system start. Wait and the LED deadlines all measure time by comparing
    ''' against this value.
    ''' </summary>
    Private Function GetTickCount() As Integer
        Return Environment.TickCount
    End Function

    ''' <summary>
    ''' Milliseconds an activity light stays lit. TX and RX set a deadline this far ahead, and
    ''' LEDTimer dims the light once the deadline has passed.
    ''' </summary>
    Const LED_ON_TIME = 35
    ''' <summary>
    ''' Values compared against m_Mode. With Both (3), InitiateTimer_Tick transmits the upload file
    ''' first and then receives the download file on the same connection.
    ''' </summary>
    Const Receive As Integer = 1
    Const Send As Integer = 2
    Const Both As Integer = 3

    ''' <summary>
    ''' WTF equals Receive (1) and DTF equals Send (2). No member equals Both, but Mode is an
    ''' Integer property, so 3 can still be assigned.
    ''' </summary>
    Public Enum EModemMode
        None = 0
        WTF = Receive
        DTF = Send
    End Enum

    ''' <summary>
    ''' ModemSpeaker takes any Integer, so values outside this enum reach the ATM command unchanged,
    ''' apart from the clamp in its setter.
    ''' </summary>
    Public Enum EModemSpeaker
        SpeakerOff = 0
    End Enum

    Private m_Cancel As Boolean
    Private m_Mode As Integer
    Private m_DownloadFilename As String
    Private m_UploadFilename As String
    Private m_Port As String
    Private m_Baud As Integer
    Private m_AutoTransfer As Boolean
    Private m_StartTransfer As Boolean
    Private m_IrDACradle8300 As Boolean
    Private m_ErrorMessage As String
    Private m_SendDTS As Boolean

    Private m_UseModem As Boolean
    Private m_ModemSpeaker As Short
    Private m_TelephoneNo As String
    Private m_ModemAutoAnswer As Boolean
    Private m_DialAttempts As Short

    ''' <summary>
    ''' False until InitiateTimer_Tick has opened and prepared the port. StartTransfer True resets
    ''' it so the next tick prepares the port again.
    ''' </summary>
    Private ControlStarted As Boolean
    ''' <summary>
    ''' Set by StartTransfer True. The first False written to StartTransfer afterwards, which
    ''' CloseComms makes at the end of every run, then only clears this flag instead of stopping the
    ''' timers and setting Abort.
    ''' </summary>
    Private MaskTransferStop As Boolean
    ''' <summary>
    ''' Cancel flag polled by every wait and transfer loop. Cancel, cmdAbort, ConnectTimer and an
    ''' unmasked StartTransfer False set it; StartTransfer True and Cancel False clear it.
    ''' </summary>
    Private Abort As Boolean
    ''' <summary>
    ''' Sequence number of the last packet XModemReceive accepted. PacketOK compares each incoming
    ''' id against this value plus one.
    ''' </summary>
    Private LastPacketCount As Short
    ''' <summary>
    ''' Count of packets XModemReceive answered with &amp;H15. XModemTransmit declares a local of
    ''' the same name, so it never touches this field.
    ''' </summary>
    Private ErrorCount As Short
    Private filecount As Integer
    Private ByteCount As Integer
    Private recordcount As Integer

    ''' <summary>
    ''' File number opened and closed by XModemTransmit and read block by block by GetDataBlock.
    ''' </summary>
    Private TXfileno As Integer

    ''' <summary>
    ''' Sequence number of the next outgoing packet. It runs from 1 to 63 and then wraps back to 1.
    ''' </summary>
    Private PacketCount As Short
    ''' <summary>
    ''' Modem reply text collected by the data handler while UseModem is True and Connected is
    ''' False. SendMessage, WaitForCall and PlaceCall match patterns against it and empty it when
    ''' they are done.
    ''' </summary>
    Private ModemBuf As String

    ''' <summary>
    ''' Once True, the data handler stops copying bytes into ModemBuf, so transfer data stays in the
    ''' port buffer for the XModem reads.
    ''' </summary>
    Private Connected As Boolean
    ''' <summary>
    ''' Time the last byte arrived, set by the data handler. ConnectTimer_Tick hangs up when this is
    ''' more than 20 seconds old.
    ''' </summary>
    Private tmReceive As Date

    ''' <summary>
    ''' Lights the TX indicator and calls DoEvents so it repaints at once, then sets the deadline at
    ''' which LEDTimer dims it. SerialPort1Write calls this after every write.
    ''' </summary>
    Private Sub TX()
        On Error Resume Next
        '///

        lblTX.BackColor = Color.Red
        Application.DoEvents()
        TX_tick = GetTickCount() + LED_ON_TIME

    End Sub
    ''' <summary>
    ''' Same as TX for the receive indicator. The data handler calls it each time bytes are seen.
    ''' </summary>
    Private Sub RX()
        On Error Resume Next
        '///

        lblRX.BackColor = Color.LightGreen
        Application.DoEvents()
        RX_tick = GetTickCount() + LED_ON_TIME

    End Sub
    ''' <summary>
    ''' InitializeComponent creates the form's controls, timers and SerialPort1, so it must run
    ''' before lblmessage or ProgressBar1 are touched.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        lblmessage.Text = "Waiting..."
        ProgressBar1.Value = 0
        ByteCount = 0
        Connected = False

    End Sub

    ''' <summary>
    ''' Setting True sets Abort, so any running loop exits at its next check. Setting False clears
    ''' Abort again.
    ''' </summary>
    Public Property Cancel() As Boolean
        Get
            Cancel = m_Cancel
        End Get
        Set(ByVal Value As Boolean)
            m_Cancel = Value
            'If the user cancels the transfer then the Abort flag is set as True
            Abort = Value
        End Set
    End Property

    ''' <summary>
    ''' Expects Receive (1), Send (2) or Both (3). Any other value matches no branch in
    ''' InitiateTimer_Tick, so no transfer runs.
    ''' </summary>
    Public Property Mode() As Integer
        Get
            Mode = m_Mode
        End Get
        Set(ByVal Value As Integer)
            m_Mode = Value
            lblmessage.Text = "Waiting for Start Signal..."
        End Set
    End Property

    Public Property DownloadFilename() As String
        Get
            DownloadFilename = m_DownloadFilename
        End Get
        Set(ByVal Value As String)
            m_DownloadFilename = Value
        End Set
    End Property
    Public Property UploadFilename() As String
        Get
            UploadFilename = m_UploadFilename
        End Get
        Set(ByVal Value As String)
            m_UploadFilename = Value
        End Set
    End Property

    Public Property Port() As String
        Get
            Port = m_Port
        End Get
        Set(ByVal Value As String)
            m_Port = Value
        End Set
    End Property

    Public Property Baud() As Integer
        Get
            Baud = m_Baud
        End Get
        Set(ByVal Value As Integer)
            m_Baud = Value
        End Set
    End Property

    Public Property UseModem() As Boolean

        Get
            UseModem = m_UseModem
        End Get

        Set(ByVal Value As Boolean)
            m_UseModem = Value
        End Set

    End Property

    Public Property AutoTransfer() As Boolean
        Get
            AutoTransfer = m_AutoTransfer
        End Get
        Set(ByVal Value As Boolean)
            m_AutoTransfer = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts or stops a session. Every other property should be set first, because
    ''' InitiateTimer_Tick reads them when it fires.
    ''' </summary>
    Public Property StartTransfer() As Boolean
        Get
            StartTransfer = m_StartTransfer
        End Get
        Set(ByVal Value As Boolean)
            m_StartTransfer = Value

            ' Clears counters and ControlStarted so the next tick opens the port from scratch. The
            ' 10 ms InitiateTimer moves the long session out of the caller's property assignment
            ' and into a timer tick.
            If m_StartTransfer = True Then
                MaskTransferStop = True
                Abort = False
                'ok, the key control properties
                'have been set, so prepare and start comms
                lblmessage.Text = "Waiting..."
                ProgressBar1.Value = 0
                ByteCount = 0
                Connected = False
                ControlStarted = False
                InitiateTimer.Interval = 10
                InitiateTimer.Enabled = True
                TransferTimer.Enabled = True

            ElseIf MaskTransferStop = False Then
                InitiateTimer.Enabled = False
                TransferTimer.Enabled = False
                Abort = True
            Else
                MaskTransferStop = False
            End If

        End Set

    End Property

    ''' <summary>
    ''' Values above 3 become 1. For example, 7 is stored as 1 and InitializeModem sends "ATM1".
    ''' Values at or below 3, including negatives, are kept, and the value is stored in a Short.
    ''' </summary>
    Public Property ModemSpeaker() As Integer

        Get
            ModemSpeaker = m_ModemSpeaker
        End Get

        Set(ByVal Value As Integer)
            m_ModemSpeaker = Value
            If m_ModemSpeaker > 3 Then m_ModemSpeaker = 1
        End Set

    End Property

    Public Property IrDACradle8300() As Boolean

        Get
            IrDACradle8300 = m_IrDACradle8300
        End Get

        Set(ByVal Value As Boolean)
            m_IrDACradle8300 = Value
        End Set

    End Property

    Public Property TelephoneNo() As String

        Get
            TelephoneNo = m_TelephoneNo
        End Get

        Set(ByVal Value As String)
            m_TelephoneNo = Value
        End Set

    End Property

    Public Property ModemAutoAnswer() As Boolean

        Get
            ModemAutoAnswer = m_ModemAutoAnswer
        End Get

        Set(ByVal Value As Boolean)
            m_ModemAutoAnswer = Value
        End Set

    End Property

    Public Property ErrorMessage() As String
        Get
            ErrorMessage = m_ErrorMessage
        End Get
        Set(ByVal Value As String)
            m_ErrorMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Clamped to the range 1 to 10; for example, 0 becomes 1 and 25 becomes 10. PlaceCall dials at
    ''' most this many times.
    ''' </summary>
    Public Property DialAttempts() As Integer

        Get
            DialAttempts = m_DialAttempts
        End Get

        Set(ByVal Value As Integer)
            m_DialAttempts = Value
            If m_DialAttempts < 1 Then m_DialAttempts = 1
            If m_DialAttempts > 10 Then m_DialAttempts = 10
        End Set

    End Property
    ''' <summary>
    ''' When True, XModemReceive sends the local date and time to the device before it starts the
    ''' transfer.
    ''' </summary>
    Public Property SendDTS() As Boolean
        Get
            SendDTS = m_SendDTS
        End Get
        Set(ByVal Value As Boolean)
            m_SendDTS = Value
        End Set
    End Property


    ''' <summary>
    ''' EModemOk reports success. EModemAbort reports a failed call or transfer, with ErrorMessage
    ''' set. EModemError reports that the port, modem or cradle could not be prepared. The other
    ''' four report progress.
    ''' </summary>
    Public Event EModemAbort()
    Public Event EModemOk()
    Public Event EModemError()
    Public Event EModemDialing()
    Public Event EModemConnected()
    Public Event EModemDisconnect()
    Public Event EModemTransferActive()

    Private Sub InitiateTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitiateTimer.Tick

        On Error Resume Next
        ' Disabled first because DoEvents inside the session would otherwise let further ticks
        ' start a second session on top of this one.
        InitiateTimer.Enabled = False
        '/// If autotransfer then hide the abort button
        If Not m_AutoTransfer Then cmdAbort.Visible = True

        ' Port opening and device preparation happen only while ControlStarted is False. Any
        ' failure here closes the port and raises EModemError without running a transfer.
        If Not ControlStarted Then

            If Not OpenComms() Then
                RaiseEvent EModemError()
                Exit Sub
            End If

            ' The port must be open before this step, because InitializeModem and the cradle
            ' routines write through SerialPort1.
            If m_UseModem Then
                If Not InitializeModem() Then
                    ErrorMessage = "Cannot initialise modem"
                    CloseComms()
                    RaiseEvent EModemError()
                    Exit Sub
                End If
            End If

            If m_IrDACradle8300 Then
                If Not InitializeIrDACradle8300() Then
                    ErrorMessage = "Cannot Initialise 8300 Cradle"
                    CloseComms()
                    RaiseEvent EModemError()
                    Exit Sub
                End If
            End If

            ' Without a modem or an 8300 cradle, the DTR pulse sequence for the 9723 cradle runs.
            ' Its result is not checked.
            If Not m_UseModem And Not m_IrDACradle8300 Then InitializeIrDACradle9723()

        End If

        ControlStarted = True

        ' Each outcome path stops both timers, pauses one second (1.25 s with AutoTransfer),
        ' resets the bar and closes the port, and only then raises its event. Handlers therefore
        ' always see a closed port.
        If Not m_UseModem Then 'If a Null modem or IrDA connection


            If m_Mode = Receive Then
                If XModemReceive() Then
                    TransferTimer.Enabled = False
                    InitiateTimer.Enabled = False
                    If m_AutoTransfer Then Wait(250)
                    Wait(1000)
                    ProgressBar1.Value = 0
                    lblmessage.Text = "Waiting..."
                    CloseComms()
                    RaiseEvent EModemOk()
                Else
                    TransferTimer.Enabled = False
                    InitiateTimer.Enabled = False
                    If m_AutoTransfer Then Wait(250)
                    Wait(1000)
                    ProgressBar1.Value = 0
                    lblmessage.Text = "Waiting..."
                    CloseComms()
                    ErrorMessage = "File Receive Error"
                    RaiseEvent EModemAbort()
                End If


            ElseIf m_Mode = Send Then
                If XModemTransmit() Then
                    TransferTimer.Enabled = False
                    InitiateTimer.Enabled = False
                    If m_AutoTransfer Then Wait(250)
                    Wait(1000)
                    ProgressBar1.Value = 0
                    lblmessage.Text = "Waiting..."
                    CloseComms()
                    RaiseEvent EModemOk()
                Else
                    TransferTimer.Enabled = False
                    InitiateTimer.Enabled = False
                    If m_AutoTransfer Then Wait(250)
                    Wait(1000)
                    ProgressBar1.Value = 0
                    lblmessage.Text = "Waiting..."
                    CloseComms()
                    ErrorMessage = "File Send Error"
                    RaiseEvent EModemAbort()
                End If


            ElseIf m_Mode = Both Then
                If XModemTransmit() Then
                    TransferTimer.Enabled = False
                    InitiateTimer.Enabled = False
                    If m_AutoTransfer Then Wait(250)
                    Wait(1000)
                    ProgressBar1.Value = 0
                    lblmessage.Text = "File transmitted OK."
                    If XModemReceive() Then
                        TransferTimer.Enabled = False
                        InitiateTimer.Enabled = False
                        If m_AutoTransfer Then Wait(250)
                        Wait(1000)
                        ProgressBar1.Value = 0
                        lblmessage.Text = "File received OK."
                        CloseComms()
                        RaiseEvent EModemOk()
                    Else
                        TransferTimer.Enabled = False
                        InitiateTimer.Enabled = False
                        If m_AutoTransfer Then Wait(250)
                        Wait(1000)
                        ProgressBar1.Value = 0
                        lblmessage.Text = IIf(Abort, "Transfer Aborted", "ERROR receiving file.")
                        CloseComms()
                        ErrorMessage = "File Receive Error"
                        RaiseEvent EModemAbort()
                    End If
                Else
                    TransferTimer.Enabled = False
                    InitiateTimer.Enabled = False
                    If m_AutoTransfer Then Wait(250)
                    Wait(1000)
                    ProgressBar1.Value = 0
                    lblmessage.Text = IIf(Abort, "Transfer Aborted", "ERROR transmitting file.")
                    CloseComms()
                    ErrorMessage = "File Send Error"
                    RaiseEvent EModemAbort()
                End If


            End If

        Else 'if using modem

            ' A number that is empty or only spaces selects answer mode, which waits for an
            ' incoming call. Any other number is dialled by PlaceCall.
            If Len(Trim(m_TelephoneNo)) = 0 Then 'No remote number specified

                'First, wait for incoming call

                If Not WaitForCall() Then
                    TransferTimer.Enabled = False
                    InitiateTimer.Enabled = False
                    ProgressBar1.Value = 0
                    lblmessage.Text = "No call detected"
                    ' Hangup runs before CloseComms because it toggles DTR on the port, and it
                    ' reopens the port if it is already closed.
                    Hangup()
                    CloseComms()
                    ErrorMessage = "No call detected"
                    RaiseEvent EModemAbort()
                Else
                    If m_Mode = Receive Then
                        If XModemReceive() Then
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = "File received OK."
                            Hangup()
                            CloseComms()
                            RaiseEvent EModemOk()
                        Else
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = IIf(Abort, "Transfer Aborted", "ERROR receiving file.")
                            Hangup()
                            CloseComms()
                            ErrorMessage = "File Receive Error"
                            RaiseEvent EModemAbort()
                        End If
                    ElseIf m_Mode = Send Then
                        If XModemTransmit() Then
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = "File transmitted OK."
                            Hangup()
                            CloseComms()
                            RaiseEvent EModemOk()
                        Else
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = IIf(Abort, "Transfer Aborted", "ERROR transmitting file.")
                            Hangup()
                            CloseComms()
                            ErrorMessage = "File Send Error"
                            RaiseEvent EModemAbort()
                        End If
                    ElseIf m_Mode = Both Then
                        If XModemTransmit() Then
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = "File transmitted OK."
                            If XModemReceive() Then
                                TransferTimer.Enabled = False
                                InitiateTimer.Enabled = False
                                If m_AutoTransfer Then Wait(250)
                                Wait(1000)
                                ProgressBar1.Value = 0
                                lblmessage.Text = "File received OK."
                                Hangup()
                                CloseComms()
                                RaiseEvent EModemOk()
                            Else
                                TransferTimer.Enabled = False
                                InitiateTimer.Enabled = False
                                If m_AutoTransfer Then Wait(250)
                                Wait(1000)
                                ProgressBar1.Value = 0
                                lblmessage.Text = IIf(Abort, "Transfer Aborted", "ERROR receiving file.")
                                Hangup()
                                CloseComms()
                                ErrorMessage = "File Receive Error"
                                RaiseEvent EModemAbort()
                            End If
                        Else
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = IIf(Abort, "Transfer Aborted", "ERROR transmitting file.")
                            Hangup()
                            CloseComms()
                            ErrorMessage = "File Send Error"
                            RaiseEvent EModemAbort()
                        End If

                    End If

                End If

            Else 'A remote number specified

                'First, place the call

                If Not PlaceCall() Then
                    ' ErrorMessage keeps whatever PlaceCall last set, such as "Busy" or "Dial
                    ' Error".
                    TransferTimer.Enabled = False
                    InitiateTimer.Enabled = False
                    ProgressBar1.Value = 0
                    lblmessage.Text = "Call Error"
                    Hangup()
                    CloseComms()
                    RaiseEvent EModemAbort()

                Else
                    If m_Mode = Receive Then
                        If XModemReceive() Then
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = "File received OK."
                            Hangup()
                            CloseComms()
                            RaiseEvent EModemOk()
                        Else
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = IIf(Abort, "Transfer Aborted", "ERROR receiving file.")
                            Hangup()
                            CloseComms()
                            ErrorMessage = "File Receive Error"
                            RaiseEvent EModemAbort()
                        End If
                    ElseIf m_Mode = Send Then
                        If XModemTransmit() Then
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = "File transmitted OK."
                            Hangup()
                            CloseComms()
                            RaiseEvent EModemOk()
                        Else
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = IIf(Abort, "Transfer Aborted", "ERROR transmitting file.")
                            Hangup()
                            CloseComms()
                            ErrorMessage = "File Send Error"
                            RaiseEvent EModemAbort()
                        End If
                    ElseIf m_Mode = Both Then
                        If XModemTransmit() Then
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = "File transmitted OK."
                            If XModemReceive() Then
                                TransferTimer.Enabled = False
                                InitiateTimer.Enabled = False
                                If m_AutoTransfer Then Wait(250)
                                Wait(1000)
                                ProgressBar1.Value = 0
                                lblmessage.Text = "File received OK."
                                Hangup()
                                CloseComms()
                                RaiseEvent EModemOk()
                            Else
                                TransferTimer.Enabled = False
                                InitiateTimer.Enabled = False
                                If m_AutoTransfer Then Wait(250)
                                Wait(1000)
                                ProgressBar1.Value = 0
                                lblmessage.Text = IIf(Abort, "Transfer Aborted", "ERROR receiving file.")
                                Hangup()
                                CloseComms()
                                ErrorMessage = "File Receive Error"
                                RaiseEvent EModemAbort()
                            End If
                        Else
                            TransferTimer.Enabled = False
                            InitiateTimer.Enabled = False
                            If m_AutoTransfer Then Wait(250)
                            Wait(1000)
                            ProgressBar1.Value = 0
                            lblmessage.Text = IIf(Abort, "Transfer Aborted", "ERROR transmitting file.")
                            Hangup()
                            CloseComms()
                            ErrorMessage = "File Send Error"
                            RaiseEvent EModemAbort()
                        End If
                    End If

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Receives one file. It waits for the device's &amp;H15 start request, replies &amp;H1C, then
    ''' accepts packets until the end byte &amp;H4 arrives. Every good packet is answered with
    ''' &amp;H6 and every bad one with &amp;H15. Data is kept in memory and written to
    ''' DownloadFilename only after the whole file has arrived. On failure it shows a message box,
    ''' or only a label when AutoTransfer is set.
    ''' </summary>
    Private Function XModemReceive() As Boolean
        On Error Resume Next
        Dim inputstring As String
        Dim receive_data As String
        Dim finished As Boolean
        Dim ErrorFlag As Boolean
        Dim PacketStarted As Boolean
        Dim CanErrorCount As Short
        Dim outstring As String
        Dim retry As Short
        Dim MarkerPos As Integer

        ErrorCount = 0
        LastPacketCount = 0
        '///
        ErrorFlag = True
        outstring = ""
        CanErrorCount = 0

        ' Checked before anything is sent, so a download that could not be saved never starts. The
        ' check deletes its test file.
        If Not TestWriteAccess() Then
            If m_AutoTransfer Then
                lblmessage.Text = "Cannot write to disk!"
                Exit Function
            End If
            MsgBox("An error has occurred whilst trying to write to the local disk." & vbNewLine & vbNewLine & _
                   "Please check you have full access rights to the directory this application is installed, then try again", _
                   MsgBoxStyle.Critical, "Download Error")
            Exit Function
        End If

        lblmessage.Text = "Waiting for scanner response on " & Port & " ..."
        ProgressBar1.Value = 0
        ' Drops stale bytes so the start-request search below sees only fresh input.
        SerialPort1.DiscardInBuffer()
        SerialPort1.DiscardOutBuffer()

        ' Each pass waits up to 1.5 s for a first byte, then keeps reading while more bytes arrive
        ' within 10 ms. After 50 passes without &H15, which is roughly 75 s of silence, the
        ' scanner is reported as not responding.
        Do
            inputstring = ""
            '///
            TransferTimer.Enabled = False
            TransferTimer.Interval = 1500
            TransferTimer.Enabled = True

            Application.DoEvents()
            Err.Clear()
            While SerialPort1.BytesToRead = 0 And TransferTimer.Enabled = True And Not Abort
                Application.DoEvents()
                If Err.Number <> 0 Then Exit While
                If Abort Then Exit While
            End While
            Err.Clear()
            While SerialPort1.BytesToRead > 0 And Not Abort
                inputstring = inputstring & SerialPort1.ReadExisting()
                Wait(10)
                Application.DoEvents()
                If Err.Number <> 0 Then Exit While
                If Abort Then Exit While
            End While

            ' &H15 may appear anywhere in what was read, but the size parsed below assumes it is
            ' the first byte.
            If InStr(1, inputstring, Chr(&H15)) <> 0 Then
                Exit Do
            Else
                CanErrorCount = CanErrorCount + 1
            End If
        Loop Until CanErrorCount = 50 Or Abort

        If Abort Then
            XModemReceive = False
            Exit Function
        End If

        ' Sends &H1D followed by 14 digits for year, month, day, hour, minute and second. The 500
        ' ms pause gives the device time to take them before the start byte follows.
        If m_SendDTS Then
            SerialPort1Write(Chr(&H1D) & Format(Now, "yyyyMMddHHmmss"))
            Wait(500)
        End If


        ' The start byte the device waits for. XModemTransmit in this class waits for the same
        ' &H1C from its peer.
        SerialPort1Write(Chr(&H1C))

        ' Reads the digits after the first byte as the total size. For example, XModemTransmit
        ' sends &H15 followed by "00000300", which gives 300. Values below 128, including text
        ' that is not a number and so reads as 0, become 128.
        ProgressBar1.Maximum = IIf(Val(Mid$(inputstring, 2)) < 128, 128, Val(Mid$(inputstring, 2)))
        ' CanErrorCount is below 50 only when the handshake loop exited because it found &H15.
        If CanErrorCount < 50 Then

            lblmessage.Text = "Receiving Data from Scanner..."
            RaiseEvent EModemTransferActive()

            Do
                '///
                TransferTimer.Enabled = False
                TransferTimer.Interval = 1500
                TransferTimer.Enabled = True

                inputstring = ""
                '//;
                PacketStarted = False
                ' Before a packet starts, bytes ahead of the first Chr(1) are dropped. A lone &H4
                ' anywhere is taken as the end of the file. Collection stops at 132 characters, at
                ' the 1.5 s timeout or at the end byte.
                Do
                    receive_data = SerialPort1.ReadExisting()

                    If Len(receive_data) > 0 Then

                        If Not PacketStarted Then

                            MarkerPos = InStr(1, receive_data, Chr(1))
                            If MarkerPos > 0 Then
                                inputstring = Mid$(receive_data, MarkerPos)
                                PacketStarted = True
                            Else
                                MarkerPos = InStr(1, receive_data, Chr(&H4))
                                If MarkerPos > 0 Then
                                    inputstring = Chr(&H4)
                                    PacketStarted = True
                                End If
                            End If
                        Else
                            inputstring = inputstring & receive_data
                        End If

                    End If

                    Application.DoEvents()

                Loop While (TransferTimer.Enabled = True) And (Len(inputstring) < 132) And (Mid$(inputstring, 1, 1) <> Chr(&H4))

                ' When more than 132 characters arrive, only the first 132 are checked. The rest
                ' are lost because inputstring is reset on the next pass.
                If Len(inputstring) >= 132 Then ' a 132 byte data packet has been RX.

                    ErrorFlag = PacketOK(Mid$(inputstring, 1, 132))
                Else
                    ' The end byte is acknowledged and ends the loop with success only while fewer
                    ' than three retries are outstanding.
                    If Mid$(inputstring, 1, 1) = Chr(&H4) And retry < 3 Then
                        SerialPort1Write(Chr(6))
                        '///
                        XModemReceive = True
                        Exit Do
                    Else
                        ErrorFlag = False
                    End If
                End If

                ' A good packet is answered with &H6, and its 128 data bytes from position 4 are
                ' appended, including any padding. For example, with Maximum 300 the bar goes 128,
                ' 256, then is capped at 300.
                If ErrorFlag Then
                    SerialPort1Write(Chr(&H6))
                    retry = 0
                    outstring = outstring & Mid$(inputstring, 4, 128)
                    LastPacketCount = LastPacketCount + 1
                    If ProgressBar1.Value + 128 >= ProgressBar1.Maximum Then
                        ProgressBar1.Value = ProgressBar1.Maximum
                    Else
                        ProgressBar1.Value = ProgressBar1.Value + 128
                    End If

                Else
                    ' Not ErrorFlag (tx has sent more than 128 bytes, so error)
                    If retry > 2 Then
                        XModemReceive = False
                        If m_AutoTransfer Then
                            lblmessage.Text = "Transfer Error - Excessive Retries!"
                            Exit Function
                        End If
                        MsgBox("An error has occurred whilst downloading the scanner [Retry Count Exceeded]" & vbNewLine & vbNewLine & _
                               "Please check all connections and try again", _
                               MsgBoxStyle.Critical, "Download Error")
                        Exit Function
                    End If
                    ' A failed packet is answered with &H15 so the sender repeats it. Retry goes
                    ' 1, 2, 3 over three failures, and a fourth failure in a row gives up above.
                    SerialPort1Write(Chr(&H15))
                    retry = retry + 1
                    ErrorCount = ErrorCount + 1
                End If

            Loop Until finished = True

            ProgressBar1.Value = ProgressBar1.Maximum

            ' This is the first time anything is written to disk; a failure here discards all the
            ' received data.
            If Not write_data(outstring) Then
                XModemReceive = False
                If m_AutoTransfer Then
                    lblmessage.Text = "Transfer Error - Local disk write access error!"
                    Exit Function
                End If
                MsgBox("An error has occurred whilst trying to write to the local disk." & vbNewLine & vbNewLine & _
                       "Please check you have full access rights to the directory this application is installed, then try again", _
                       MsgBoxStyle.Critical, "Download Error")
                Exit Function
            End If
        Else
            ' Reached when 50 handshake passes found no &H15. In AutoTransfer mode only the label
            ' changes before EModemError is raised.
            XModemReceive = False
            If m_AutoTransfer Then
                lblmessage.Text = "Scanner did not respond."
                RaiseEvent EModemError()
                Exit Function
            End If
            MsgBox("The scanner did not respond to the download request" & vbNewLine & vbNewLine & _
                    "Please check all connections and try again", MsgBoxStyle.Critical, _
                    "Download Error")

            RaiseEvent EModemError()
            Exit Function

        End If

        XModemReceive = True
        lblmessage.Text = "Download Complete"

    End Function

    ''' <summary>
    ''' Checks one 132-character packet: Chr(1), the id, 127 minus the id, 128 data bytes, and a
    ''' checksum byte. Any mismatch returns False, and the caller then answers with &amp;H15.
    ''' </summary>
    Private Function PacketOK(ByRef buff As String) As Boolean

        '   Returns TRUE if OK, False if not OK
        Dim Data As String
        Dim checksum As Integer
        Dim i As Short

        '   Check SOF character
        If Mid$(buff, 1, 1) <> Chr(1) Then
            PacketOK = False
            Exit Function
        End If

        ' Check packet id
        If CByte(127 - Asc(Mid$(buff, 3, 1))) <> CByte(Asc(Mid$(buff, 2, 1))) Then
            PacketOK = False
            Exit Function
        End If

        ' The sender counts 1 to 63 and then starts again at 1. Resetting 63 to 0 makes the
        ' expected id after 63 come out as 1. A repeat of the last accepted packet carries
        ' LastPacketCount itself, so it fails this test.
        If LastPacketCount = 63 Then LastPacketCount = 0
        'This novel bit of code sets the packet counter to zero if
        'it should be zero instead of 64, or else the packet count
        'will fail at every 64th packet
        If Asc(Mid$(buff, 2, 1)) <> LastPacketCount + 1 Then
            PacketOK = False
            Exit Function
        End If
        ' The 128 bytes that follow the start byte and the two id bytes.
        Data = Mid$(buff, 4, 128)

        checksum = 0
        For i = 1 To Len(Data)
            ' Calculate the check sum
            checksum = checksum + Asc(Mid$(Data, i, 1))
        Next i


        ' The last byte must equal the byte sum mod 126 plus 1. For example, 128 padding bytes of
        ' 26 sum to 3328; 3328 mod 126 is 52, so the byte must be Chr(53).
        If ((checksum Mod 126) + 1) <> Asc(Mid$(buff, Len(buff), 1)) Then
            PacketOK = False
            Exit Function
        End If

        PacketOK = True
    End Function

    ''' <summary>
    ''' Writes the whole received text to DownloadFilename, replacing any earlier file. Errors are
    ''' suppressed and detected afterwards through Err.Number.
    ''' </summary>
    Private Function write_data(ByRef buff As String) As Boolean
        '///
        On Error Resume Next

        ' FileClose with no argument closes every file opened through FileOpen before a fresh
        ' number is taken.
        FileClose()
        Dim filenum As Short = FreeFile()
        Err.Clear()
        '///
        FileOpen(filenum, m_DownloadFilename, OpenMode.Output)
        ' PrintLine adds a line ending after the data, so the file is the received bytes plus that
        ' ending.
        PrintLine(filenum, buff)
        FileClose(filenum)
        If Err.Number Then
            write_data = False
            Exit Function
        End If


        write_data = True

    End Function


    ''' <summary>
    ''' Sends UploadFilename. It repeats &amp;H15 plus the file size until the device answers
    ''' &amp;H1C, then sends 128-byte blocks as packets. Each block moves on after &amp;H6, is
    ''' resent after &amp;H15 or silence, and the transfer fails after more than three such failures
    ''' in a row. A final &amp;H4 must also be answered with &amp;H6.
    ''' </summary>
    Private Function XModemTransmit() As Boolean
        '///
        ' Revised 07/02/2007
        '///
        On Error Resume Next
        Dim inputstring As String
        Dim DataBlock As String
        Dim TXdata As String
        Dim finished As Boolean
        Dim EndOfFile As Boolean
        Dim SentOK As Boolean
        Dim filesize As Integer
        ' These locals hide the class fields of the same name, so the fields are not changed by a
        ' transmit.
        Dim ByteCount As Integer
        Dim ErrorCount As Short
        Dim CanErrorCount As Short

        finished = True
        EndOfFile = False
        SentOK = False
        CanErrorCount = 0
        TXfileno = FreeFile()
        ' If the file cannot be opened the function returns False before anything is sent.
        FileOpen(TXfileno, m_UploadFilename, OpenMode.Input, OpenAccess.Read)
        If Err.Number Then
            XModemTransmit = False
            Exit Function
        End If
        filesize = LOF(TXfileno)
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0

        PacketCount = 1
        ErrorCount = 0
        inputstring = ""
        DataBlock = ""
        lblmessage.Text = "Waiting for scanner response on " & Port & " ..."
        SerialPort1.DiscardInBuffer()
        SerialPort1.DiscardOutBuffer()
        TransferTimer.Enabled = False
        '///
        TransferTimer.Interval = 200 ' used to be 100
        '///
        Do

            ' The request carries the size as eight digits; for example, a 300-byte file sends
            ' "00000300". It repeats every 200 ms until a reply contains &H1C.
            SerialPort1Write(Chr(&H15) & Format(filesize, "00000000"))

            TransferTimer.Enabled = False
            TransferTimer.Interval = 200 ' used to be 500
            TransferTimer.Enabled = True

            Err.Clear()
            While SerialPort1.BytesToRead = 0 And TransferTimer.Enabled = True And Not Abort

                Application.DoEvents()
                If Err.Number <> 0 Then Exit While
                If Abort Then Exit While
            End While
            inputstring = SerialPort1.ReadExisting()

            ' Exit loop when 8300 replies to request
            If InStr(1, inputstring, Chr(&H1C)) <> 0 Then
                Exit Do
            Else
                ' In AutoTransfer mode ErrorCount stays 0, so this loop ends only on &H1C or
                ' Abort.
                If Not m_AutoTransfer Then ErrorCount = ErrorCount + 1
            End If

        Loop Until ErrorCount = 50 Or Abort
        If Abort Then
            XModemTransmit = False
            FileClose(TXfileno)
            Exit Function
        End If

        If ErrorCount < 50 Then

            lblmessage.Text = "Sending Data to Scanner..."
            RaiseEvent EModemTransferActive()
            TransferTimer.Enabled = False
            TransferTimer.Interval = 1500


            inputstring = ""
            Do

                ' finished is True only after the previous block was acknowledged. Otherwise the
                ' same DataBlock and PacketCount are sent again.
                If finished = True Then
                    DataBlock = GetDataBlock()
                    ByteCount = ByteCount + Len(DataBlock)
                    finished = False
                End If


                ' GetDataBlock returns &H4 once the file is used up. Sending it alone marks the
                ' end, and the next &H6 sets SentOK.
                If Mid$(DataBlock, 1, 1) = Chr(&H4) Then
                    SerialPort1Write(Chr(&H4))
                    EndOfFile = True
                Else
                    ' Percentage of bytes read so far. For example, 256 of a 1000-byte file gives
                    ' 26 (25.6 rounded). The padded last block counts past the file size, so it
                    ' stops at 100.
                    ProgressBar1.Value = Math.Min(100, CInt((ByteCount * 100) / filesize))
                    TXdata = CreateDataPacket(DataBlock, PacketCount)
                    SerialPort1Write(TXdata)
                End If

                ' Up to 3 s is allowed for the device's reply to each packet.
                TransferTimer.Enabled = False
                TransferTimer.Interval = 3000 ' used to be 5000
                TransferTimer.Enabled = True

                Err.Clear()
                Do
                    inputstring = SerialPort1.ReadExisting()
                    Application.DoEvents()
                    ' Check for TX errors
                    If Err.Number <> 0 Then Exit Do
                    If Abort Then Exit Do
                Loop While (TransferTimer.Enabled = True) And (inputstring = "") And Not Abort

                If inputstring <> "" Then

                    ' An &H6 reply moves on to the next block. PacketCount goes 63, then 64, which
                    ' becomes 1, matching the receiver's reset of 63 to 0.
                    If Mid$(inputstring, 1, 1) = Chr(6) Then
                        PacketCount = PacketCount + 1
                        If PacketCount = 64 Then PacketCount = 1
                        finished = True
                        CanErrorCount = 0
                        If EndOfFile = True Then SentOK = True
                    ElseIf Mid$(inputstring, 1, 1) = Chr(&H15) Then
                        finished = False
                        CanErrorCount = CanErrorCount + 1
                        If CanErrorCount > 3 Then
                            XModemTransmit = False
                            FileClose(TXfileno)
                            Exit Function
                        End If
                    End If

                Else
                    ' Silence for the full 3 s counts against the same limit as &H15.
                    finished = False
                    CanErrorCount = CanErrorCount + 1
                    If CanErrorCount > 3 Then
                        XModemTransmit = False
                        FileClose(TXfileno)
                        Exit Function
                    End If
                End If
            Loop Until SentOK = True

        Else

            XModemTransmit = False
            FileClose(TXfileno)
            Exit Function
        End If
        XModemTransmit = True
        FileClose(TXfileno)
        lblmessage.Text = "Upload Complete"
        ProgressBar1.Value = ProgressBar1.Maximum

    End Function

    ''' <summary>
    ''' Reads the next 128 bytes of TXfileno one character at a time. For example, a 300-byte file
    ''' yields blocks of 128, 128, then 44 bytes padded with 84 copies of Chr(26). The call after
    ''' that returns the single &amp;H4.
    ''' </summary>
    Private Function GetDataBlock() As String
        ' revised 07/02/2007
        On Error Resume Next
        Dim intcounter As Short
        Dim outputstring As String

        outputstring = ""

        If EOF(TXfileno) Then
            GetDataBlock = Chr(&H4)
            Exit Function
        Else
            intcounter = 0
            Do While (Not EOF(TXfileno)) And (intcounter < 128)
                outputstring = outputstring & InputString(TXfileno, 1)
                intcounter = intcounter + 1
            Loop
            If intcounter <> 128 Then
                For intcounter = Len(outputstring) + 1 To 128
                    outputstring = outputstring & Chr(26)
                Next
            End If
            GetDataBlock = outputstring
        End If

    End Function

    ''' <summary>
    ''' Builds Chr(1), the id, 127 minus the id, the block and the checksum byte. For id 5 the
    ''' header bytes are Chr(5) and Chr(122). PacketCount is passed ByRef but is not changed here.
    ''' </summary>
    Private Function CreateDataPacket(ByVal DataBlock As String, ByRef PacketCount As Short) As String
        ' revised 07/02/2007
        '///
        On Error Resume Next
        '///
        Dim packet As String
        Dim checksum As Integer
        Dim IntCounter As Short

        checksum = 0
        For IntCounter = 1 To Len(DataBlock)
            checksum = checksum + (Asc(Mid$(DataBlock, IntCounter, 1)))
        Next

        ' Same rule PacketOK checks. For a block of 128 bytes of 26 the sum is 3328, mod 126 gives
        ' 52, and Chr(53) is appended.
        checksum = (checksum Mod 126)
        packet = Chr(&H1)
        packet = packet & Chr(PacketCount)
        packet = packet & Chr(127 - PacketCount)
        packet = packet & DataBlock
        packet = packet & Chr(checksum + 1)

        CreateDataPacket = packet


    End Function

    ''' <summary>
    ''' Opens the port as 8 data bits, no parity, one stop bit and no handshake, with DTR and RTS
    ''' raised. On failure it sets ErrorMessage and raises EModemError itself.
    ''' </summary>
    Private Function OpenComms() As Boolean
        '///
        On Error Resume Next
        '///

        With SerialPort1

            ' The port is closed first because SerialPort does not allow PortName to change while
            ' it is open.
            If .IsOpen Then .Close()
            .PortName = m_Port
            ' A threshold of 1 makes DataReceived fire as soon as one byte is waiting.
            .ReceivedBytesThreshold = 1
            .DtrEnable = True
            .RtsEnable = True
            .WriteBufferSize = 10000
            .ReadBufferSize = 10000
            .Handshake = Handshake.None
            ' A Baud of 0 means 38400, which is also the rate InitializeIrDACradle9723 assumes for
            ' baud values it does not list.
            .BaudRate = IIf(m_Baud = 0, 38400, m_Baud)
            .DataBits = 8
            .Parity = Parity.None
            .StopBits = StopBits.One
            Err.Clear()
            .Open()

            If Err.Number <> 0 Then
                ErrorMessage = Err.Description
                If m_AutoTransfer Then
                    lblmessage.Text = "Cannot open " & .PortName
                    OpenComms = False
                    RaiseEvent EModemError()
                    Exit Function
                End If
                MsgBox("An error occured whilst trying to open " & .PortName & vbNewLine & vbNewLine & _
                       CStr(Err.Number) & " : " & Err.Description, MsgBoxStyle.Critical, _
                       "Communications Error")
                OpenComms = False
                RaiseEvent EModemError()
                Exit Function
            End If

        End With

        OpenComms = True


    End Function
    ''' <summary>
    ''' Writing StartTransfer False here goes through the property setter; the first such write
    ''' after a start is absorbed by MaskTransferStop. The port is disposed afterwards.
    ''' </summary>
    Private Sub CloseComms()
        '///
        On Error Resume Next
        '///
        StartTransfer = False
        SerialPort1.Close()
        SerialPort1.Dispose()

    End Sub


    ''' <summary>
    ''' Tries baud rates, sending Chr(&amp;HF) with RTS low and looking for it echoed back. On the
    ''' first echo it sends a three-byte sequence and switches to 115200. A second echo at 115200
    ''' ends the scan, so on success the port is left at 115200. The limit is nine attempts. It
    ''' returns True in every case.
    ''' </summary>
    Private Function InitializeIrDACradle8300() As Boolean
        ' Revised 07/02/2007

        '///
        On Error Resume Next
        '///
        Dim attemptCount As Short
        ' These locals start at 0 and False, so the first pass probes at 115200 with CradleFlag
        ' False.
        Dim Baud As Integer
        Dim dstring As String
        Dim Finished As Boolean
        Dim NoResponse As Boolean
        Dim CradleFlag As Boolean

        With SerialPort1

            .DtrEnable = True
            .RtsEnable = True

            Baud = 115200

            While (Not Finished) And (Not NoResponse)

                ' After the first echo, the next probe is forced back to 115200.
                If CradleFlag Then Baud = 115200

                .BaudRate = Baud

                ' Sets up the rate for the next pass. The order tried is 115200, 2400, 4800, 9600,
                ' 19200, 38400, 57600, 115200, 2400.
                Select Case Baud

                    Case 2400 : Baud = 4800
                    Case 4800 : Baud = 9600
                    Case 9600 : Baud = 19200
                    Case 19200 : Baud = 38400
                    Case 38400 : Baud = 57600
                    Case 57600 : Baud = 115200
                    Case 115200 : Baud = 2400

                End Select

                ' The probe byte is sent with RTS low. The reply is read after 100 ms, and RTS is
                ' raised again before the reply is judged.
                .RtsEnable = False
                .Write(Chr(&HF))

                Wait(100)

                dstring = .ReadExisting()

                .RtsEnable = True

                ' A first echo sends the three bytes and sets CradleFlag. A second echo ends the
                ' scan. An attempt with no echo clears CradleFlag, so the scan starts over at the
                ' next rate in order.
                If Mid$(dstring, 1, 1) = Chr(&HF) Then
                    If Not CradleFlag Then
                        .RtsEnable = False
                        Wait(5)
                        .Write(Chr(7)) 'hex 7
                        Wait(5)
                        .Write(Chr(54)) 'hex 36
                        Wait(5)
                        .Write(Chr(81)) 'hex 51
                        Wait(5)
                        .RtsEnable = True
                        CradleFlag = True
                    Else
                        Finished = True
                    End If
                Else
                    CradleFlag = False
                End If

                ' The counter goes 1 to 9, and the ninth attempt sets NoResponse.
                attemptCount = attemptCount + 1
                If attemptCount > 8 Then NoResponse = True
            End While

        End With

        InitializeIrDACradle8300 = True
        '///

    End Function

    Private Function InitializeIrDACradle9723() As Boolean
        ' Revised 07/02/2007
        'The initialising code is required to pre-empt the cradles for 9723s BEFORE
        'a) Sending any 9732 synch messages
        'b) Setting the 9723's desired baud rate.
        'c) Connecting to the 9723s.
        'If the initialising code does not carry out these three tasks,Then any connecting 9723
        'will timeout  and print the message FAIL.
        'The 9723s are normally pre-empted by strobing  DTR LOW then HIGH.
        '///

        On Error Resume Next
        Dim RateIndex As Short
        Dim x As Short
        Dim WaitTime As Short
        WaitTime = 5 '///
        ' RateIndex is the number of DTR pulses sent below. For example, 9600 gives 4 pulses and
        ' 115200 gives none. Any unlisted value, including 0, is treated like 38400 and gives 2.
        Select Case m_Baud
            Case 2400 : RateIndex = 6
            Case 4800 : RateIndex = 5
            Case 9600 : RateIndex = 4
            Case 19200 : RateIndex = 3
            Case 38400 : RateIndex = 2
            Case 57600 : RateIndex = 1
            Case 115200 : RateIndex = 0
            Case Else : RateIndex = 2

        End Select
        With SerialPort1
            .DtrEnable = True
            .RtsEnable = True
            ' The port first raises both lines for 10 ms and then drops RTS for 5 ms. Each DTR
            ' pulse after that takes 10 ms.
            Wait(WaitTime * 2)
            .RtsEnable = False
            Wait(WaitTime)
            .RtsEnable = True
            Wait(WaitTime)
            For x = 1 To RateIndex
                .DtrEnable = False
                Wait(WaitTime)
                .DtrEnable = True
                Wait(WaitTime)
            Next
        End With
        InitializeIrDACradle9723 = True

    End Function


    ''' <summary>
    ''' Sends the setup commands in a fixed order, showing each step in the label and pausing 100 ms
    ''' before each one. Any failed command returns False. Abort also makes it return False, because
    ''' the function result keeps its default.
    ''' </summary>
    Private Function InitializeModem() As Boolean

        On Error Resume Next


        lblmessage.Text = "Setting Factory Defaults"
        Wait(100)
        If Not SendMessage("AT&F0" & vbCr & vbLf) Then
            InitializeModem = False
            Exit Function
        Else
            If Abort Then Exit Function
        End If

        lblmessage.Text = "Setting Flow Control OFF"
        Wait(100)
        If Not SendMessage("AT&K0" & vbCr & vbLf) Then
            InitializeModem = False
            Exit Function
        Else
            If Abort Then Exit Function
        End If

        lblmessage.Text = "Setting Local Echo OFF"
        Wait(100)
        If Not SendMessage("ATE0" & vbCr & vbLf) Then
            InitializeModem = False
            Exit Function
        Else
            If Abort Then Exit Function
        End If
        ' Selects the auto-answer setting from ModemAutoAnswer. Without it, WaitForCall depends on
        ' ConnectTimer being started by RING.
        If ModemAutoAnswer Then
            lblmessage.Text = "Setting Auto Answer ON (1 Ring)"
            Wait(100)
            If Not SendMessage("ATS0=1" & vbCr & vbLf) Then
                InitializeModem = False
                Exit Function
            End If
        Else
            lblmessage.Text = "Setting Auto Answer OFF"
            Wait(100)
            If Not SendMessage("ATS0=0" & vbCr & vbLf) Then
                InitializeModem = False
                Exit Function
            End If
        End If

        If Abort Then Exit Function

        lblmessage.Text = "Setting Speaker Volume"
        Wait(100)
        ' m_ModemSpeaker is appended as a number; for example, a value of 2 sends "ATM2".
        If Not SendMessage("ATM" & m_ModemSpeaker & vbCr & vbLf) Then
            InitializeModem = False
            Exit Function
        Else
            If Abort Then Exit Function
        End If

        lblmessage.Text = "Setting Line Speed"
        Wait(100)
        If Not SendMessage("AT&B1&N0&U0" & vbCr & vbLf) Then
            InitializeModem = False
            Exit Function
        Else
            If Abort Then Exit Function
        End If

        lblmessage.Text = "Storing Settings..."
        Wait(100)
        If Not SendMessage("AT&W0" & vbCr & vbLf) Then
            InitializeModem = False
            Exit Function
        Else
            If Abort Then Exit Function
        End If

        lblmessage.Text = "Modem Initialized OK"
        If Abort Then Exit Function

        Wait(500)
        If Abort Then Exit Function
        InitializeModem = True

    End Function

    ''' <summary>
    ''' Writes one modem command and waits until ModemBuf, filled by the data handler, contains a
    ''' known reply or the timer lapses. It returns True only on OK or CONNECT. When Dial is set, it
    ''' raises EModemDialing instead of showing the waiting label.
    ''' </summary>
    Private Function SendMessage(ByRef Message As String, Optional ByRef Timeout As Integer = 0, Optional ByRef Dial As Boolean = False) As Boolean
        '///
        On Error Resume Next
        '///

        SerialPort1.DiscardInBuffer()
        SerialPort1.DiscardOutBuffer()

        ModemBuf = ""
        SerialPort1Write(Message)

        TransferTimer.Enabled = False
        ' The default timeout is 1 s. PlaceCall passes 60000 so a dial has a minute to get
        ' through.
        TransferTimer.Interval = IIf(Timeout <= 0, 1000, Timeout)
        TransferTimer.Enabled = True

        If Abort Then Exit Function

        If Dial = False Then
            lblmessage.Text = "Waiting for modem response..."
        Else
            RaiseEvent EModemDialing()
        End If

        ' "*NO*" also covers NO CARRIER, NO DIAL TONE and NO ANSWER. The loop ends on any listed
        ' word, on the timer's Tick disabling it, or on Abort.
        Do While ((TransferTimer.Enabled) And (ModemBuf Like "*OK*" = False) And (ModemBuf Like "*ERROR*" = False) _
                 And (ModemBuf Like "*NO*" = False) And (ModemBuf Like "*TIME*" = False) And (ModemBuf Like "*CONNECT*" = False) _
                 And (ModemBuf Like "*BUSY*" = False)) And Not Abort
            Application.DoEvents()
        Loop

        ' A timeout empties ModemBuf, so PlaceCall sees none of its patterns and reports "Dial
        ' Error".
        If TransferTimer.Enabled = False Then
            SendMessage = False
            ModemBuf = ""
            If Dial = False Then lblmessage.Text = "No response from modem!"
            Exit Function
        End If

        ' OK is tested before CONNECT and ERROR, so a buffer that holds OK counts as success
        ' whatever else it holds.
        If ModemBuf Like "*OK*" Then
            SerialPort1.DiscardInBuffer()
            SerialPort1.DiscardOutBuffer()
            SendMessage = True
            Exit Function
        End If

        If ModemBuf Like "*CONNECT*" Then
            RaiseEvent EModemConnected()
            SerialPort1.DiscardInBuffer()
            SerialPort1.DiscardOutBuffer()
            SendMessage = True
            Exit Function
        End If

        If ModemBuf Like "*ERROR*" Then
            lblmessage.Text = "ERROR"
            Wait(100)
            SerialPort1.DiscardInBuffer()
            SerialPort1.DiscardOutBuffer()
            SendMessage = False
            Exit Function
        End If

        ' On ERROR, NO, TIME or BUSY replies ModemBuf is kept, so PlaceCall can tell which one arrived.
        SerialPort1.DiscardInBuffer()
        SerialPort1.DiscardOutBuffer()
        SendMessage = False

    End Function

    ''' <summary>
    ''' Raises EModemDisconnect and then drops DTR for 250 ms. Including the pauses, a hang-up takes
    ''' about 1.75 s.
    ''' </summary>
    Private Sub Hangup()
        '///
        On Error Resume Next
        '///
        RaiseEvent EModemDisconnect()
        lblmessage.Text = "Disconnecting ..."
        Wait(500)

        ' The port is reopened if needed, because DTR can only be toggled on an open port.
        If Not SerialPort1.IsOpen Then SerialPort1.Open()

        SerialPort1.DtrEnable = False
        Wait(250)
        SerialPort1.DtrEnable = True
        lblmessage.Text = "Disconnected"
        Wait(1000)

        ' Clearing Connected lets the data handler fill ModemBuf again, and stopping ConnectTimer
        ' ends the silence watch.
        Connected = False
        ConnectTimer.Enabled = False


    End Sub

    ''' <summary>
    ''' Polls ModemBuf until CONNECT arrives, which returns True. Abort, including the one
    ''' ConnectTimer sets after 20 s of silence, ends the loop with the default False.
    ''' </summary>
    Private Function WaitForCall() As Boolean
        '///
        On Error Resume Next
        '///
        lblmessage.Text = "Waiting for call..."

        Do While (Abort = False) And (Connected = False)
            '///
            If ModemBuf Like "*CONNECT*" Then
                '///
                ModemBuf = ""
                lblmessage.Text = "Connected"
                Connected = True
                RaiseEvent EModemConnected()
                Wait(500)
                WaitForCall = True
                Exit Function
            ElseIf ModemBuf Like "*RING*" Then
                ' After RING, ConnectTimer starts watching for silence. If no byte arrives for
                ' more than 20 s it hangs up and sets Abort, which ends this loop.
                ModemBuf = ""

                lblmessage.Text = "Answering incoming call..."
                '///
                ConnectTimer.Interval = 1000
                ConnectTimer.Enabled = True
            ElseIf ModemBuf Like "*NO CARRIER*" Then
                ModemBuf = ""
                lblmessage.Text = "ERROR - No Carrier"
                Wait(1000)
                lblmessage.Text = "Waiting for call..."
            End If

            Application.DoEvents()

        Loop

    End Function

    ''' <summary>
    ''' Dials TelephoneNo up to DialAttempts times, pausing about 2 s after each failure. It returns
    ''' True as soon as a dial succeeds, and the default False when attempts run out or Abort is
    ''' set.
    ''' </summary>
    Private Function PlaceCall() As Boolean
        '///
        On Error Resume Next
        '///
        Dim attemptCount As Short

        attemptCount = 0

        Do While (Abort = False) And (Connected = False) And (attemptCount < m_DialAttempts)

            lblmessage.Text = "Calling remote modem..."
            ' SendMessage returns True on OK or CONNECT; CONNECT also raises EModemConnected
            ' inside it.
            If SendMessage("ATD" & m_TelephoneNo & vbCr & vbLf, 60000, True) Then
                '///
                ModemBuf = ""
                lblmessage.Text = "Connected"
                ' Setting Connected stops the data handler from copying into ModemBuf, so transfer
                ' bytes stay in the port. ConnectTimer then watches for more than 20 s of silence.
                Connected = True
                ConnectTimer.Interval = 1000
                ConnectTimer.Enabled = True
                Wait(250)
                PlaceCall = True
                Exit Function
            Else
                attemptCount = attemptCount + 1
                ' The reply left in ModemBuf decides ErrorMessage. A timeout empties the buffer
                ' first, so it ends up as "Dial Error".
                If ModemBuf Like "*NO CARRIER*" Then
                    ModemBuf = ""
                    lblmessage.Text = "ERROR - No Carrier"
                    Wait(1000)
                    ErrorMessage = "No Carrier"
                ElseIf ModemBuf Like "*NO DIAL TONE*" Then
                    ModemBuf = ""
                    lblmessage.Text = "ERROR - No Dialtone"
                    Wait(1000)
                    ErrorMessage = "No Dialtone"
                ElseIf ModemBuf Like "*BUSY*" Then
                    ModemBuf = ""
                    lblmessage.Text = "ERROR - Busy"
                    Wait(1000)
                    ErrorMessage = "Busy"
                ElseIf ModemBuf Like "*NO ANSWER*" Then
                    ModemBuf = ""
                    lblmessage.Text = "ERROR - No Answer"
                    Wait(1000)
                    ErrorMessage = "No Answer"
                Else
                    ModemBuf = ""
                    lblmessage.Text = "DIAL ERROR"
                    Wait(1000)
                    ErrorMessage = "Dial Error"
                End If
                Application.DoEvents()
                Wait(1000)
            End If

        Loop

        ' Only the label changes here; the function still returns False.
        If attemptCount >= m_DialAttempts Then
            ModemBuf = ""
            lblmessage.Text = "ERROR - Retries Exceeded"
            Wait(1000)
        End If

    End Function

    ''' <summary>
    ''' Busy-waits while pumping messages, so timer ticks, the data handler and the Abort button
    ''' keep working during the pause. For example, Wait(250) returns once TickCount has advanced
    ''' 250 ms.
    ''' </summary>
    Private Sub Wait(ByRef interval As Integer)
        '///
        On Error Resume Next
        '///
        Dim Stopp As Double

        Stopp = GetTickCount + interval

        While (GetTickCount < Stopp)
            Application.DoEvents()
        End While

    End Sub

    ''' <summary>
    ''' Millisecond deadlines set by TX and RX, after which LEDTimer dims the matching light.
    ''' </summary>
    Private TX_tick As Double
    Private RX_tick As Double


    ''' <summary>
    ''' Returns True only if DownloadFilename can be created and written. The test file is then
    ''' deleted, and any earlier file of that name is overwritten and removed as well.
    ''' </summary>
    Private Function TestWriteAccess() As Boolean
        '///
        On Error Resume Next
        '///
        Dim filenum As Integer

        'Test if we can write to the selected file
        filenum = FreeFile()
        Err.Clear()
        FileOpen(filenum, m_DownloadFilename, OpenMode.Output)
        PrintLine(filenum, "TEST")
        FileClose(filenum)
        If Err.Number = 0 Then TestWriteAccess = True
        ' The delete runs whether or not the write succeeded, and any error it raises is cleared.
        Kill(m_DownloadFilename)
        Err.Clear()

    End Function

    ''' <summary>
    ''' Runs once a second while a modem call is up or being answered. More than 20 s without a
    ''' received byte hangs up and sets Abort; otherwise the timer is re-armed.
    ''' </summary>
    Private Sub ConnectTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectTimer.Tick
        '///
        On Error Resume Next
        '///
        ConnectTimer.Enabled = False

        ' For example, if the last byte arrived at 10:00:00, a tick at 10:00:21 gives 21, which is
        ' over 20, and the call is dropped.
        If DateDiff(DateInterval.Second, tmReceive, Now) > 20 Then
            Connected = False
            Hangup()
            Abort = True
            Exit Sub

        Else
            ConnectTimer.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Records the time of arrival and flashes RX. Before a modem connects, it moves the waiting
    ''' bytes into ModemBuf. Otherwise it leaves them in the port for the transfer routines to read.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        '///
        On Error Resume Next
        '///
        RX()
        tmReceive = Now
        If m_UseModem And Not Connected Then ModemBuf = ModemBuf & SerialPort1.ReadExisting

    End Sub

    ''' <summary>
    ''' Every outgoing write passes through here, so the TX light flashes for each one.
    ''' </summary>
    Private Sub SerialPort1Write(ByVal buf As String)
        On Error Resume Next

        SerialPort1.Write(buf)
        TX()

    End Sub

    ''' <summary>
    ''' Stops both timers and sets Abort, so the running loop ends and InitiateTimer_Tick finishes
    ''' its failure path. That path overwrites ErrorMessage after any transfer failure, so the text
    ''' set here is replaced in those cases.
    ''' </summary>
    Private Sub cmdAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbort.Click

        '///
        On Error Resume Next
        '///
        TransferTimer.Enabled = False
        InitiateTimer.Enabled = False
        Abort = True

        lblmessage.Text = "Transfer Aborted"
        ErrorMessage = "Transfer aborted by operator"

    End Sub
    ''' <summary>
    ''' Disabling itself is the whole timeout signal. Loops poll TransferTimer.Enabled and can only
    ''' see the change because they call DoEvents.
    ''' </summary>
    Private Sub TransferTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferTimer.Tick
        TransferTimer.Enabled = False
    End Sub
    ''' <summary>
    ''' Runs every 5 ms from design time and dims each light whose deadline has passed; it also
    ''' hands bytes waiting in the port to the DataReceived handler, which Mono's SerialPort never
    ''' raises itself.
    ''' </summary>
    Private Sub LEDTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LEDTimer.Tick
        On Error Resume Next

        ' Deadlines are compared against the current tick count, so a light stays lit until
        ' LED_ON_TIME has passed since its last TX or RX call.
        If TX_tick <= GetTickCount() Then
            lblTX.BackColor = Color.DarkRed
        End If
        '///
        If RX_tick <= GetTickCount() Then
            lblRX.BackColor = Color.DarkGreen
        End If
        If SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0 Then SerialPort1_DataReceived(SerialPort1, Nothing)

    End Sub


End Class
