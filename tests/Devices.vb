Imports System.IO

''' <summary>
''' Starts the stand-in terminal (stubs/devices) on the link COM7 in the working folder, its files
''' in a fresh folder, and runs an EModem session on a shown form until one of its outcome events.
''' </summary>
Public Class Device
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "lv" & Guid.NewGuid.ToString("N"))
    Public ReadOnly Port As String = Path.Combine(Environment.CurrentDirectory, "COM7")
    Private ReadOnly proc As Process

    Public Sub New(ByVal sendFile As String, ParamArray extra As String())
        Me.New({"{port}", sendFile, "{folder}"}.Concat(extra))
    End Sub

    ''' <summary>The stand-in label printer on 127.0.0.1:printerPort, writing to Labels.</summary>
    Public Sub New(ByVal printerPort As Integer)
        Me.New({"--printer", printerPort.ToString, "{folder}/labels.prn"})
    End Sub

    Public ReadOnly Property Labels As String
        Get
            Return Path.Combine(Folder, "labels.prn")
        End Get
    End Property

    Private Sub New(ByVal args As IEnumerable(Of String))
        Directory.CreateDirectory(Folder)
        Dim info As New ProcessStartInfo("mono", String.Join(" ", {Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Devices.exe")}.Concat(args).Select(Function(a) a.Replace("{port}", Port).Replace("{folder}", Folder))))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        proc = Process.Start(info)
        Assert.StartsWith("READY", proc.StandardOutput.ReadLine())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        proc.Kill()
        proc.WaitForExit()
        File.Delete(Port)
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>Runs the session and returns "OK", "ABORT" or "ERROR".</summary>
    Public Shared Function Run(ByVal em As SelriLix.EModem, Optional ByVal whenActive As Action = Nothing) As String
        Dim result As String = ""
        Dim f As New Form
        f.Controls.Add(em)
        AddHandler em.EModemOk, Sub() result = "OK"
        AddHandler em.EModemAbort, Sub() result = "ABORT"
        AddHandler em.EModemError, Sub() result = "ERROR"
        If whenActive IsNot Nothing Then AddHandler em.EModemTransferActive, Sub() whenActive()
        f.Show()
        em.StartTransfer = True
        Dim until As Date = Now.AddSeconds(60)
        Do While result = "" AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        Loop
        f.Close()
        Return result
    End Function

End Class
