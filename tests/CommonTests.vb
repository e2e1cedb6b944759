''' <summary>
''' Checks three pieces of the program's shared global state: INI settings survive a write and a
''' fresh read, a password stored through Crypto comes back unchanged, and a missing or unusable
''' licence file leaves the program in demo. The INI test puts the earlier config back and rewrites
''' the file in Finally, so later tests read the settings they started with.
''' </summary>
Public Class CommonTests

    <Fact>
    Public Sub IniFileKeepsTheSettingsBetweenWriteAndRead()
        Assert.True(ReadINIfile())
        Dim saved As ConfigFileStructure = config
        Try
            config.SQLCE_DBPath = "/tmp/elsewhere.sdf"
            config.DBE_Execution_Timeout = 45
            config.ShowImages = True
            config.RS232_COMport = "COM9"
            Assert.True(WriteINIfile())
            ' Replacing config with an empty structure before the read means the asserts can pass
            ' only if the values came from the file, not from memory.
            config = New ConfigFileStructure
            Assert.True(ReadINIfile())
            Assert.Equal("/tmp/elsewhere.sdf", config.SQLCE_DBPath)
            Assert.Equal(45, config.DBE_Execution_Timeout)
            Assert.True(config.ShowImages)
            Assert.Equal("COM9", config.RS232_COMport)
        Finally
            config = saved
            WriteINIfile()
        End Try
    End Sub

    <Fact>
    Public Sub StoredPasswordDecryptsToWhatWasEncrypted()
        Dim stored As String = Crypto.encrypt("s3cret Pa55word!")
        Assert.Matches("^[0-9A-F]+$", stored)
        Assert.NotEqual("s3cret Pa55word!", stored)
        Assert.Equal("s3cret Pa55word!", Crypto.decrypt(stored))
        ' Three hex digits, an odd count, decrypt to an empty string instead of raising an error.
        Assert.Equal("", Crypto.decrypt("ABC"))
    End Sub

    <Fact>
    Public Sub WithoutAValidLicenceFileTheProgramIsInDemo()
        CreateFileWorkspace()
        Assert.False(IO.File.Exists(LicenceFile()))
        Assert.False(ReadLicence())
        Assert.True(LicenceInfo.Demo)
        Try
            ' The file holds a value that does decrypt, but its last field is not a date; the
            ' program must still refuse it and stay in demo with Modules at 0.
            IO.File.WriteAllText(LicenceFile(), Crypto.encrypt("Someone|63|not a date"))
            Assert.False(ReadLicence())
            Assert.True(LicenceInfo.Demo)
            Assert.Equal(0, LicenceInfo.Modules)
        Finally
            IO.File.Delete(LicenceFile())
        End Try
    End Sub

End Class
