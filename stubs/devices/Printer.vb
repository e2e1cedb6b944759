' Stand-in for a network label printer (Zebra GX420t, Toshiba EV4T) behind a CUPS raw queue with
' the socket backend: it listens on 127.0.0.1:PORT and appends every byte of every job it is sent
' to FILE, unchanged.
' Usage: mono Devices.exe --printer PORT FILE
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Module Printer

    Sub Run(ByVal port As Integer, ByVal target As String)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("READY printer on 127.0.0.1:" & port.ToString)
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), output As New FileStream(target, FileMode.Append)
                client.GetStream().CopyTo(output)
            End Using
        Loop
    End Sub

End Module
