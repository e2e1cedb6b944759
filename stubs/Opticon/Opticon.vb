' Stand-in for the Opticon csp2 SDK (Opticon.csp2.net) that talks to an OPN-2001 scanner: the
' members frmDataTransfer_OPN calls. The scanner on COMn is the text file COMn.opn in the working
' folder, one stored scan a line: barcode,yyyyMMddHHmmss. No file means no scanner on that port.
Imports System.IO

Namespace Opticon.csp2.net

    Public Class Csp2

        Private Shared port As String = ""
        Private Shared scans As New List(Of String())

        ''' <summary>Opens the scanner on COM port n: 0 when it answers, -1 when not.</summary>
        Public Shared Function Init(ByVal comPort As Integer) As Integer
            port = "COM" & comPort.ToString & ".opn"
            scans.Clear()
            Return If(File.Exists(port), 0, -1)
        End Function

        ''' <summary>Reads the stored scans and returns how many there are (-1 when none answers).</summary>
        Public Shared Function ReadData() As Integer
            If Not File.Exists(port) Then Return -1
            scans = File.ReadAllLines(port).Where(Function(l) l.Trim.Length > 0).Select(Function(l) l.Split(","c)).ToList
            Return scans.Count
        End Function

        Public Shared Function GetBarcode(ByVal index As Integer) As String
            Return scans(index)(0).Trim
        End Function

        Public Shared Function GetTimeStamp(ByVal index As Integer) As Date
            Return Date.ParseExact(scans(index)(1).Trim, "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Empties the scanner's memory.</summary>
        Public Shared Function ClearData() As Integer
            If Not File.Exists(port) Then Return -1
            File.WriteAllText(port, "")
            scans.Clear()
            Return 0
        End Function

    End Class

End Namespace
