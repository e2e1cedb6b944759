Imports System.IO

Public Class TransferTests

    ''' <summary>
    ''' Pumps the message loop in 5 ms steps for up to 40 seconds until some message contains the
    ''' text. It then returns every message joined by a vertical bar, so a failing assertion shows
    ''' them all.
    ''' </summary>
    Private Shared Function WaitFor(ByVal d As Dialogs, ByVal text As String) As String
        Dim until As Date = Now.AddSeconds(40)
        Do While Not d.Messages.Any(Function(m) m.Contains(text)) AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return String.Join("|", d.Messages)
    End Function

    <Fact>
    Public Sub CptDownloadIsStoredAndUploadCarriesTheProducts()
        TestDb.Fresh()
        AddProduct("T1", 0)
        LicenceInfo = New LicenceStructure With {.Modules = 2, .Expired = "0"}
        config.ConnectViaUSB = False
        config.RS232_COMport = "COM7"
        Dim trx As String = Path.GetTempFileName()
        ' The two lines are a type 1 of 6 and a type 2 of 2, which take T1 from 0 to 4.
        File.WriteAllText(trx, "1,OP1,REF1,T1,,6,20260301101500" & vbCrLf & "2,OP1,REF1,T1,SN1,2,20260301101600" & vbCrLf)
        Using d As New Dialogs, terminal As New Device(trx)
            Dim f As New frmDataTransfer_CPT
            f.Show()
            f.btnDownload.PerformClick()
            Assert.Equal("2 of 2 transactions stored.", WaitFor(d, "transactions stored"))
            ' After a successful download, no DATA.TRX is left in the common application data
            ' folder.
            Assert.False(File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "/ERS/LorneVio/DATA.TRX"))
            f.btnUpload.PerformClick()
            Dim upload As String = Path.Combine(terminal.Folder, "UPLOAD.DAT")
            Dim until As Date = Now.AddSeconds(30)
            ' The loop pumps events for up to 30 seconds until UPLOAD.DAT appears in the terminal
            ' folder.
            Do While Not File.Exists(upload) AndAlso Now < until
                Application.DoEvents()
            Loop
            Assert.Equal({"ASK,1,1,1,1,0,0,0,0,1,1", "T1,,"}, File.ReadAllLines(upload))

            ' An upload file that cannot be made leaves both buttons for another try.
            until = Now.AddSeconds(30)
            ' The second try waits until the upload button is visible again after the first
            ' upload.
            Do While Not f.btnUpload.Visible AndAlso Now < until
                Application.DoEvents()
            Loop
            Dim made As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "/ERS/LorneVio/UPLOAD.DAT"
            File.Delete(made)
            ' A directory at the path of the local UPLOAD.DAT means the file cannot be written,
            ' and Finally removes it whatever the outcome.
            Directory.CreateDirectory(made)
            Try
                f.btnUpload.PerformClick()
            Finally
                Directory.Delete(made)
            End Try
            Assert.Equal("Upload aborted!", d.Messages.Last)
            Assert.True(f.btnDownload.Visible And f.btnUpload.Visible)
            f.Close()
        End Using
        Assert.Equal(4D, Scalar("SELECT Quantity FROM Products WHERE ProductCode = 'T1'"))
    End Sub

End Class
