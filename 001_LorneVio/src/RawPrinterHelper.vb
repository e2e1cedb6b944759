''' <summary>
''' Sends raw printer commands (the label printer's own language) to a printer through the system
''' spooler: CUPS's lp with the raw option, so the bytes reach the printer unchanged.
''' </summary>
Public Module RawPrinterHelper

    Public Function SendStringToPrinter(ByVal szPrinterName As String, ByVal jobName As String, ByVal szString As String) As Boolean
        Try
            Dim info As New ProcessStartInfo("lp", "-d """ & szPrinterName & """ -t """ & jobName & """ -o raw")
            info.UseShellExecute = False
            info.RedirectStandardInput = True
            info.RedirectStandardOutput = True
            Using p As Process = Process.Start(info)
                Dim bytes() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(szString)
                p.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
                p.StandardInput.Close()
                p.WaitForExit()
                Return p.ExitCode = 0
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot print to " & szPrinterName)
            Return False
        End Try
    End Function

End Module
