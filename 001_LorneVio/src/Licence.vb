Option Strict Off

''' <summary>
''' The licence state. The licence file (LorneVio.lic in the program's data folder) holds, through
''' Crypto.encrypt, "licensee|modules|expiry date as yyyyMMdd". Module bits: 1 Database Engine,
''' 2 CPT, 4 OPN, 8 label printing, 16 view only, 32 stock take.
''' </summary>
Public Module Licence

    Structure LicenceStructure
        Public Demo As Boolean
        Public Modules As Integer
        Public Expired As String
        Public ExpiryDate As Date
        Public Licensee As String
    End Structure
    Public LicenceInfo As LicenceStructure

    Public Function LicenceFile() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & My.Application.Info.CompanyName & "\" & My.Application.Info.AssemblyName & "\" & My.Application.Info.AssemblyName & ".lic"
    End Function

    ''' <summary>
    ''' False (DEMO, no modules) when the file is missing or does not hold valid fields. An
    ''' expired licence is read, but sets Expired and grants no modules.
    ''' </summary>
    Public Function ReadLicence() As Boolean
        LicenceInfo = New LicenceStructure With {.Demo = True, .Modules = 0, .Expired = "0", .Licensee = ""}
        Try
            If Not IO.File.Exists(LicenceFile()) Then Return False
            Dim f() As String = Crypto.decrypt(IO.File.ReadAllText(LicenceFile()).Trim).Split("|"c)
            Dim expiry As Date
            If f.Length <> 3 OrElse Not Integer.TryParse(f(1), 0) OrElse _
               Not Date.TryParseExact(f(2), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, expiry) Then Return False
            LicenceInfo.Demo = False
            LicenceInfo.Licensee = f(0)
            LicenceInfo.ExpiryDate = expiry
            If expiry < Today Then
                LicenceInfo.Expired = "1"
            Else
                LicenceInfo.Modules = CInt(f(1))
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
