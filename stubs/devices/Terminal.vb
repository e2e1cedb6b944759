' Stand-in for a CipherLab CPT-8001 terminal in its 8300 IrDA cradle, reached over a serial port.
' It opens a pseudo-terminal, links it as the given COMn path (Mono opens SerialPort.PortName as a
' path) and answers as the terminal side of EModem's block protocol:
'   cradle probe  Chr(&HF) is echoed; the three bytes that follow it are taken and ignored
'   download      it offers Chr(&H15) + the size in 8 digits until Chr(&H1C) comes back (after an
'                 optional Chr(&H1D) + 14 digits of date and time), then sends 132-byte packets:
'                 Chr(1), n, 127 - n, 128 data bytes (the last padded with Chr(26)), the sum of
'                 the data mod 126 + 1; n runs 1 to 63 and starts again at 1; resent on NAK or
'                 silence; Chr(4) ends it once every packet has its ACK
'   upload        it answers the PC's Chr(&H15) + size with Chr(&H1C), checks each packet the same
'                 way with ACK/NAK and, at Chr(4), saves the first size bytes as UPLOAD.DAT
' With --modem a Hayes modem stands in front of it: AT commands get OK, ATD<number> gets CONNECT
' (BUSY for --busy=<number>, NO CARRIER for --nocarrier=<number>, ERROR for --error=<number>),
' --ring calls the PC once it has set auto answer (RING, then CONNECT), and the call ends when
' the PC closes the port.
' Usage: mono Devices.exe LINK SENDFILE SAVEFOLDER [--modem [--ring] [--busy=N] [--nocarrier=N] [--error=N]]
' (SENDFILE "-" offers nothing)
Imports System.IO
Imports System.Runtime.InteropServices

Module Terminal

    Private Const ACK As Byte = 6
    Private Const NAK As Byte = &H15
    Private Const EOT As Byte = 4

    Private fd As Integer
    Private pending As New Queue(Of Byte)

    <StructLayout(LayoutKind.Sequential)>
    Private Structure PollFd
        Public fd As Integer
        Public events As Short
        Public revents As Short
    End Structure

    <DllImport("libc", SetLastError:=True)> Private Function posix_openpt(ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function grantpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function unlockpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function ptsname(ByVal fd As Integer) As IntPtr
    End Function
    <DllImport("libc")> Private Function open(ByVal path As String, ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function tcgetattr(ByVal fd As Integer, ByVal termios As Byte()) As Integer
    End Function
    <DllImport("libc")> Private Sub cfmakeraw(ByVal termios As Byte())
    End Sub
    <DllImport("libc")> Private Function tcsetattr(ByVal fd As Integer, ByVal optional_actions As Integer, ByVal termios As Byte()) As Integer
    End Function
    <DllImport("libc")> Private Function symlink(ByVal target As String, ByVal link As String) As Integer
    End Function
    <DllImport("libc")> Private Function poll(ByRef fds As PollFd, ByVal n As Integer, ByVal timeout As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function read(ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc")> Private Function readlink(ByVal path As String, ByVal buf As Byte(), ByVal size As IntPtr) As IntPtr
    End Function
    <DllImport("libc")> Private Function write(ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    End Function

    Sub Main(ByVal args As String())
        If args(0) = "--printer" Then
            Printer.Run(CInt(args(1)), args(2))
            Return
        End If
        Dim offerFile As String = args(1)
        Dim saveFolder As String = args(2)
        fd = posix_openpt(&H102) ' O_RDWR | O_NOCTTY
        grantpt(fd)
        unlockpt(fd)
        Dim slaveName As String = Marshal.PtrToStringAnsi(ptsname(fd))
        ' The slave stays open here, raw, so the line neither echoes nor hangs up between sessions.
        Dim slave As Integer = open(slaveName, &H102)
        Dim t(63) As Byte
        tcgetattr(slave, t)
        cfmakeraw(t)
        tcsetattr(slave, 0, t)
        If File.Exists(args(0)) OrElse Directory.Exists(args(0)) Then File.Delete(args(0))
        symlink(slaveName, args(0))
        Console.WriteLine("READY " & args(0) & " -> " & slaveName)

        Dim modem As Boolean = args.Contains("--modem")
        Dim online As Boolean = Not modem
        Dim checked As Date = Now
        Do
            If modem AndAlso online AndAlso Now > checked.AddMilliseconds(300) Then
                checked = Now
                online = PortOpenElsewhere(slaveName)
            End If
            If Not online Then
                online = ModemCommand(args)
                Continue Do
            End If
            Dim b As Integer = ReadByte(1000)
            Select Case b
                Case -1
                    If offerFile <> "-" Then Send(String.Format("{0}{1:00000000}", Chr(NAK), New FileInfo(offerFile).Length))
                Case &HF
                    Send(Chr(&HF))
                Case NAK
                    Dim size As String = ReadText(8, 1000)
                    If size.Length = 8 AndAlso IsNumeric(size) Then
                        Send(Chr(&H1C))
                        ReceiveFile(CInt(size), Path.Combine(saveFolder, "UPLOAD.DAT"))
                    End If
                Case &H1C
                    If offerFile <> "-" Then SendFile(File.ReadAllBytes(offerFile))
                Case &H1D
                    ReadText(14, 1000)
            End Select
        Loop
    End Sub

    Private commandLine As String = ""
    Private ringAt As Date = Date.MaxValue

    ' The modem in command mode: one byte of an AT command, or the ring when it is due. True once
    ' a call is connected.
    Private Function ModemCommand(ByVal args As String()) As Boolean
        Dim b As Integer = ReadByte(100)
        If b = -1 Then
            If Now < ringAt Then Return False
            ringAt = Date.MaxValue
            Send(vbCrLf & "RING" & vbCrLf)
            Threading.Thread.Sleep(300)
            Send(vbCrLf & "CONNECT 9600" & vbCrLf)
            Return True
        End If
        If b <> 13 Then
            If b <> 10 Then commandLine &= Chr(b)
            Return False
        End If
        Dim command As String = commandLine.Trim.ToUpper
        commandLine = ""
        If command.StartsWith("ATD") Then
            Dim number As String = command.Substring(3)
            Threading.Thread.Sleep(500)
            If args.Contains("--busy=" & number) Then
                Send(vbCrLf & "BUSY" & vbCrLf)
            ElseIf args.Contains("--nocarrier=" & number) Then
                Send(vbCrLf & "NO CARRIER" & vbCrLf)
            ElseIf args.Contains("--error=" & number) Then
                Send(vbCrLf & "ERROR" & vbCrLf)
            Else
                Send(vbCrLf & "CONNECT 9600" & vbCrLf)
                Return True
            End If
        ElseIf command.StartsWith("AT") Then
            If command = "ATS0=1" AndAlso args.Contains("--ring") Then ringAt = Now.AddSeconds(2)
            Send(vbCrLf & "OK" & vbCrLf)
        End If
        Return False
    End Function

    ' True while another process holds the port open: the call ends when the PC closes it.
    Private Function PortOpenElsewhere(ByVal slaveName As String) As Boolean
        Dim own As String = Process.GetCurrentProcess.Id.ToString
        Dim buf(255) As Byte
        For Each dir As String In Directory.GetDirectories("/proc")
            If Not IsNumeric(Path.GetFileName(dir)) OrElse Path.GetFileName(dir) = own Then Continue For
            Try
                For Each link As String In Directory.GetFiles(Path.Combine(dir, "fd"))
                    Dim n As Integer = readlink(link, buf, New IntPtr(buf.Length)).ToInt32
                    If n > 0 AndAlso Text.Encoding.ASCII.GetString(buf, 0, n) = slaveName Then Return True
                Next
            Catch ex As Exception
            End Try
        Next
        Return False
    End Function

    ' Download: numbered packets, each resent until its ACK, then EOT.
    Private Sub SendFile(ByVal data As Byte())
        Dim n As Integer = 1
        For offset As Integer = 0 To data.Length - 1 Step 128
            Dim packet(131) As Byte
            packet(0) = 1
            packet(1) = CByte(n)
            packet(2) = CByte(127 - n)
            Dim sum As Integer = 0
            For i As Integer = 0 To 127
                packet(3 + i) = If(offset + i < data.Length, data(offset + i), CByte(26))
                sum += packet(3 + i)
            Next
            packet(131) = CByte(sum Mod 126 + 1)
            If Not SendUntilAck(packet) Then Return
            n += 1
            If n = 64 Then n = 1
        Next
        SendUntilAck(New Byte() {EOT})
    End Sub

    Private Function SendUntilAck(ByVal packet As Byte()) As Boolean
        For attempt As Integer = 1 To 5
            pending.Clear()
            write(fd, packet, New IntPtr(packet.Length))
            Dim reply As Integer = ReadByte(3000)
            If reply = ACK Then Return True
        Next
        Return False
    End Function

    ' Upload: checks each packet as EModem's PacketOK does; the size that came with the request
    ' cuts off the padding.
    Private Sub ReceiveFile(ByVal size As Integer, ByVal target As String)
        Dim data As New List(Of Byte)
        Dim expected As Integer = 1
        Do
            Dim b As Integer = ReadByte(5000)
            If b = -1 Then Return
            If b = EOT Then
                Send(Chr(ACK))
                File.WriteAllBytes(target, data.GetRange(0, Math.Min(size, data.Count)).ToArray)
                Console.WriteLine("RECEIVED " & target)
                Return
            End If
            If b <> 1 Then Continue Do
            Dim p As New List(Of Byte)
            For i As Integer = 1 To 131
                Dim c As Integer = ReadByte(1000)
                If c = -1 Then Exit For
                p.Add(CByte(c))
            Next
            Dim sum As Integer = 0
            For i As Integer = 2 To Math.Min(129, p.Count - 1)
                sum += p(i)
            Next
            If p.Count = 131 AndAlso p(0) = expected AndAlso p(1) = 127 - expected AndAlso p(130) = sum Mod 126 + 1 Then
                data.AddRange(p.GetRange(2, 128))
                expected += 1
                If expected = 64 Then expected = 1
                Send(Chr(ACK))
            Else
                Send(Chr(NAK))
            End If
        Loop
    End Sub

    Private Function ReadByte(ByVal timeout As Integer) As Integer
        If pending.Count = 0 Then
            Dim p As New PollFd With {.fd = fd, .events = 1}
            If poll(p, 1, timeout) <= 0 Then Return -1
            Dim buf(4095) As Byte
            Dim n As Integer = read(fd, buf, New IntPtr(buf.Length)).ToInt32
            For i As Integer = 0 To n - 1
                pending.Enqueue(buf(i))
            Next
            If pending.Count = 0 Then Return -1
        End If
        Return pending.Dequeue
    End Function

    Private Function ReadText(ByVal count As Integer, ByVal timeout As Integer) As String
        Dim s As String = ""
        Do While s.Length < count
            Dim b As Integer = ReadByte(timeout)
            If b = -1 Then Exit Do
            s &= Chr(b)
        Loop
        Return s
    End Function

    Private Sub Send(ByVal s As String)
        Dim bytes As Byte() = Text.Encoding.GetEncoding(28591).GetBytes(s)
        write(fd, bytes, New IntPtr(bytes.Length))
    End Sub

End Module
