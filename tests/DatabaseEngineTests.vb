Imports System.IO

''' <summary>
''' The stand-in SQL Server (stubs/SqlServer) on 127.0.0.1, started for these tests.
''' </summary>
Public Class SqlServerStandIn
    Implements IDisposable

    Public Const Port As Integer = 14331
    ''' <summary>
    ''' A fresh folder for each fixture instance, deleted with everything in it by Dispose.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "lvsql" & Guid.NewGuid.ToString("N"))
    Private ReadOnly proc As Process

    Public Sub New()
        ' The arguments are the program path, the port, the data folder, a user and a password.
        ' UseDatabaseEngine connects with the same user and password.
        Dim info As New ProcessStartInfo("mono", String.Join(" ", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlServer.exe"), Port, Folder, "stock", "Pa55word"))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        proc = Process.Start(info)
        Assert.StartsWith("READY", proc.StandardOutput.ReadLine())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        proc.Kill()
        proc.WaitForExit()
        Directory.Delete(Folder, True)
    End Sub

End Class

''' <summary>
''' IClassFixture starts one SqlServerStandIn for all tests of this class. Each test still gets its
''' own database through a random eight-character suffix in UseDatabaseEngine.
''' </summary>
Public Class DatabaseEngineTests
    Implements IClassFixture(Of SqlServerStandIn)

    ' Options as a user sets them for the Database Engine, on a fresh database; licence bit 1 set
    ' behind the check.
    Private Shared Function UseDatabaseEngine() As String
        ' The open database is closed and the settings are re-read before config is switched to
        ' the engine, so no earlier connection or setting carries over.
        CloseDB()
        ReadINIfile()
        LicenceInfo = New LicenceStructure With {.Modules = 1 Or 32, .Expired = "0"}
        config.ServerType = ServerTypes.DBENGINE
        config.DBE_ServerName = "127.0.0.1," & SqlServerStandIn.Port
        config.DBE_DatabaseName = "Stock" & Guid.NewGuid.ToString("N").Substring(0, 8)
        config.DBE_Username = "stock"
        config.DBE_Password = Crypto.encrypt("Pa55word")
        Using d As New Dialogs
            ' UpdateDBStructure must create the new database without showing any message box.
            Assert.True(UpdateDBStructure())
            Assert.Empty(d.Messages)
        End Using
        Return config.DBE_DatabaseName
    End Function

    <Fact>
    Public Sub ProductIsCreatedFoundAndReportedOnTheDatabaseEngine()
        UseDatabaseEngine()
        AddProduct("E1", 4)
        AddProduct("E2", 0)
        Using d As New Dialogs
            Assert.False(CreateNewProduct(New ProductStructure With {.ProductCode = "E1", .ImageFilename = ""}))
            ' The duplicate that SQL CE reports as UNIQUE comes back from this server as a PRIMARY
            ' KEY violation.
            Assert.Contains("Violation of PRIMARY KEY", d.Messages.Single)
        End Using
        Assert.True(StoreMovement(TRXTypes.StockMovementIN, "OP", "R", "E1", "", 3, Now))

        Dim p As New frmProducts
        p.Show()
        p.tsbSearch.Text = "E1"
        p.tsbSearchbtn.PerformClick()
        ' Worked: the product started at 4 and the IN movement added 3, giving 7.
        Assert.Equal("7", p.txtQuantity.Text)
        Assert.Equal(1, p.dgMain.Rows.Count)
        p.Close()

        Dim criteria As String = ""
        Assert.Equal("E1,E2", ReportTests.Codes(ReportTests.RunReport(0, Sub(r) Return, criteria)))
    End Sub

    <Fact>
    Public Sub TextImportInsertsThenUpdatesOnTheDatabaseEngine()
        UseDatabaseEngine()
        ' Demo is set False explicitly, since DataTests shows that a demo import keeps only five
        ' rows.
        LicenceInfo.Demo = False
        Assert.Equal(Import_RV.OK, DataTests.ImportCsv({"Code,Name,Quantity", "T1,First,5", "T2,Second,6"}))
        Assert.Equal(Import_RV.OK, DataTests.ImportCsv({"Code,Name,Quantity", "T2,Second again,9"}))
        Assert.Equal(2, GetRecordCount("Products"))
        ' PK_Exist is used here as a plain existence check on any column and value.
        Assert.True(PK_Exist("Products", "LongDescription", "Second again"))
        Assert.True(PK_Exist("Products", "Quantity", "9"))
    End Sub

    ' A first setup: nothing saved yet, the user and password only typed in Options.
    <Fact>
    Public Sub BrowseListsTheServersDatabasesWithTheUserTypedInOptions()
        Dim name As String = UseDatabaseEngine()
        ' With the saved user and password blank, only the text typed into the Options form can
        ' reach the server. The database appearing in the list therefore shows that Browse used
        ' those fields.
        config.DBE_Username = ""
        config.DBE_Password = Crypto.encrypt("")
        Dim listed As New List(Of String)
        Dim o As frmOptions = Global.LorneVio.My.MyProject.Forms.frmOptions
        Using d As New Dialogs
            d.On(Of frmBrowse4)(Sub(f)
                                    listed.AddRange(f.lbItems.Items.Cast(Of String))
                                    f.Close()
                                End Sub)
            o.Show()
            o.tbSQLUsername.Text = "stock"
            o.tbSQLPassword.Text = "Pa55word"
            o.btnBrowseDatabases.PerformClick()
            o.Close()
        End Using
        Assert.Contains(name, listed)
    End Sub

End Class
