Imports System.IO
Imports SelriLix

Public Class EModemTests

    Private Shared Function Sample(ByVal length As Integer) As Byte()
        Dim data(length - 1) As Byte
        For i As Integer = 0 To length - 1
            ' Mod binds tighter than +, so every byte lies between 32 and 121. Worked: i = 13
            ' gives 91 Mod 90 = 1, so the byte is 33.
            data(i) = CByte(32 + (i * 7) Mod 90)
        Next
        Return data
    End Function

    Private Shared Function NewEModem(ByVal d As Device, ByVal mode As EModem.EModemMode) As EModem
        Dim em As New EModem
        em.Port = d.Port
        em.Mode = mode
        em.AutoTransfer = True
        em.IrDACradle8300 = True
        em.DownloadFilename = Path.Combine(d.Folder, "DATA.TRX")
        em.UploadFilename = Path.Combine(d.Folder, "OUT.DAT")
        Return em
    End Function

    <Fact>
    Public Sub ReceivesAFileFromTheTerminal()
        ' 64 packets: the numbers run past 63 and start again at 1.
        Dim data As Byte() = Sample(128 * 64 + 50)
        ' 128 × 64 + 50 = 8242 bytes make 65 packets, numbered 1 to 63 and then 1 and 2 again. The
        ' last packet carries 50 bytes plus 78 bytes of Chr(26).
        Dim source As String = Path.GetTempFileName()
        File.WriteAllBytes(source, data)
        Using d As New Device(source)
            Dim em As EModem = NewEModem(d, EModem.EModemMode.WTF)
            Assert.Equal("OK", Device.Run(em))
            Dim got As Byte() = File.ReadAllBytes(em.DownloadFilename)
            ' The last block keeps its Chr(26) padding and PrintLine adds a line break.
            Dim expected As New List(Of Byte)(data)
            expected.AddRange(Enumerable.Repeat(CByte(26), 128 - 50))
            expected.AddRange(Text.Encoding.ASCII.GetBytes(vbCrLf))
            Assert.Equal(expected.ToArray, got)
        End Using
    End Sub

    <Fact>
    Public Sub SendsAFileToTheTerminal()
        Using d As New Device("-")
            Dim em As EModem = NewEModem(d, EModem.EModemMode.DTF)
            Dim data As Byte() = Sample(300)
            File.WriteAllBytes(em.UploadFilename, data)
            Assert.Equal("OK", Device.Run(em))
            Assert.Equal(data, File.ReadAllBytes(Path.Combine(d.Folder, "UPLOAD.DAT")))
        End Using
    End Sub

    <Fact>
    Public Sub AbortMidTransferRaisesEModemAbort()
        Using d As New Device("-")
            Dim em As EModem = NewEModem(d, EModem.EModemMode.DTF)
            File.WriteAllBytes(em.UploadFilename, Sample(128 * 40))
            ' Cancel is set as soon as the transfer becomes active, partway through a 40-packet
            ' upload.
            Assert.Equal("ABORT", Device.Run(em, Sub() em.Cancel = True))
            Assert.Equal("File Send Error", em.ErrorMessage)
            Assert.False(File.Exists(Path.Combine(d.Folder, "UPLOAD.DAT")))
        End Using
    End Sub

    Private Shared Function NewModemCall(ByVal d As Device, ByVal number As String) As EModem
        Dim em As EModem = NewEModem(d, EModem.EModemMode.WTF)
        em.IrDACradle8300 = False
        em.UseModem = True
        em.TelephoneNo = number
        em.ModemAutoAnswer = (number = "")
        em.DialAttempts = 2
        Return em
    End Function

    <Fact>
    Public Sub ReceivesOverTheModemByDiallingAndByAnswering()
        Dim data As Byte() = Sample(128 * 3)
        Dim source As String = Path.GetTempFileName()
        File.WriteAllBytes(source, data)
        For Each number As String In {"01234 567890", ""}
            Using d As New Device(source, "--modem", "--ring")
                Dim em As EModem = NewModemCall(d, number)
                Assert.Equal("OK", Device.Run(em))
                Dim got As Byte() = File.ReadAllBytes(em.DownloadFilename)
                ' Three full packets need no padding, so the data matches exactly and only the
                ' two-byte line break follows: 384 + 2 bytes.
                Assert.Equal(data, got.Take(data.Length).ToArray)
                Assert.Equal(data.Length + 2, got.Length)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub BusyOrRefusedNumberEndsInEModemAbort()
        For Each reply As String() In {New String() {"--busy=555", "Busy"}, New String() {"--error=555", "Dial Error"}}
            Using d As New Device("-", "--modem", reply(0))
                Dim em As EModem = NewModemCall(d, "555")
                ' With a single attempt, the one refused dial ends the session in EModemAbort.
                em.DialAttempts = 1
                Assert.Equal("ABORT", Device.Run(em))
                Assert.Equal(reply(1), em.ErrorMessage)
            End Using
        Next
    End Sub

End Class
