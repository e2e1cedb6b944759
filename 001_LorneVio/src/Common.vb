''' <summary>
''' Holds the application-wide state shared through this module (the config settings, the import
''' details and an abort flag) together with small helpers. Settings live in one INI file named
''' after the assembly, inside the company and assembly folders under CommonApplicationData, all in
''' a single section named after the assembly plus " Parameters". ReadINIfile, WriteINIfile and
''' WriteINIFileParameter each first call CreateFileWorkspace so the folders exist. When no file is
''' found they create one of defaults through CreateDefaultINIFile, then open it with IniFile.
''' ReadINIfile fills config key by key and WriteINIfile stores config back; the other functions
''' search string arrays, switch the cursor, scale image sizes and look up product image files.
''' </summary>
Public Module Common

    ''' <summary>
    ''' Members carry explicit values starting at 1, so adding or reordering members leaves existing
    ''' numbers unchanged.
    ''' </summary>
    Enum TRXTypes
        StockMovementIN = 1
        StockMovementOUT = 2
        StockTake = 3
        StockMovementSETQTY = 4
        StockMovementSETQTYBYIMPORT = 5
    End Enum
    ''' <summary>
    ''' SQLCE is 0, the value an uninitialised ServerTypes field holds. ReadINIfile casts the stored
    ''' integer with CType and no range check, so a number other than 0 or 1 yields a value matching
    ''' neither member.
    ''' </summary>
    Enum ServerTypes
        SQLCE = 0
        DBENGINE = 1
    End Enum

    ''' <summary>
    ''' One field per setting, read by ReadINIfile and written by WriteINIfile under a key of nearly
    ''' the same name. A new setting needs a matching key in those two functions and in
    ''' CreateDefaultINIFile, or its default exists only as the fallback in ReadINIfile.
    ''' </summary>
    Structure ConfigFileStructure
        Public ServerType As ServerTypes
        Public SQLCE_DBPath As String
        Public SQLCE_Connection_Timeout As Integer
        Public SQLCE_Execution_Timeout As Integer
        Public SQLCE_Max_DB_Size As Integer
        Public DBE_ServerName As String
        Public DBE_DatabaseName As String
        Public DBE_Username As String
        Public DBE_Password As String
        Public DBE_Connection_Timeout As Integer
        Public DBE_Execution_Timeout As Integer
        Public AF1 As String
        Public AF2 As String
        Public AF3 As String
        Public AF4 As String
        Public Maximized As Boolean
        Public DT_LastTerminalUsed As String
        Public ConnectViaUSB As Boolean
        Public USB_COMport As String
        ''' <summary>
        ''' CreateDefaultINIFile writes no RS232_COMport key, so until WriteINIfile stores one,
        ''' ReadINIfile falls back to NOTSELECTED.
        ''' </summary>
        Public RS232_COMport As String
        Public ASKOPID_SI As Boolean
        Public ASKOPID_SO As Boolean
        Public ASKREF_SI As Boolean
        Public ASKREF_SO As Boolean
        Public ASKSNO_SI As Boolean
        Public ASKSNO_SO As Boolean
        Public ASKSNOLOOP_SI As Boolean
        Public ASKSNOLOOP_SO As Boolean
        Public ASKQTY_SI As Boolean
        Public ASKQTY_SO As Boolean
        Public OPN_USB_COMport As Integer
        Public OPN_SM_Path As String
        Public BLP_LastPrinterUsed As String
        Public BLP_PrinterType As String
        Public BLP_MediaType As String
        Public BLP_cbLine1 As String
        Public BLP_cbLine2 As String
        Public BLP_cbLine3 As String
        Public BLP_cbLine4 As String
        Public ImageFolder As String
        Public ShowImages As Boolean
    End Structure
    Structure FileImportStructure
        Public Filename As String
        Public filebuf As String
        Public SelectedWorksheet As String
        Public ImportOverwrites As Boolean
        Public FieldMap() As String
        Public rs As DataTable
    End Structure
    ''' <summary>
    ''' Single shared instance, so one import's settings stay visible to every caller until
    ''' overwritten. Being a Structure, assigning it to a local makes a copy whose field changes
    ''' don't reach this one, though FieldMap and rs still refer to the same array and table.
    ''' </summary>
    Public ImportDetails As FileImportStructure
    ''' <summary>
    ''' OK is -1 and FAIL is 0, the integer values Visual Basic gives True and False, so CInt of a
    ''' Boolean result maps straight onto them.
    ''' </summary>
    Enum Import_RV
        FAIL = 0
        OK = -1
        RETRY = 4
    End Enum

    ''' <summary>
    ''' Filled by ReadINIfile and saved by WriteINIfile. As a Structure, copying it into a local
    ''' copies every field, so edits meant to be saved must go to Common.config itself.
    ''' </summary>
    Public config As ConfigFileStructure
    Public Const DEMO_RECORD_LIMIT                  As Integer = 5
    ''' <summary>
    ''' Used as the COM port default both in the file written by CreateDefaultINIFile and as
    ''' ReadINIfile's fallback.
    ''' </summary>
    Public Const NOTSELECTED                        As String = "Not selected"
    Public Const frmProductsTitle                   As String = "Products Database"
    Public ProcessingAbort                          As Boolean = False

    ''' <summary>
    ''' Creates the company folder, the assembly folder inside it and a HISTORY folder inside that.
    ''' Each level is checked in turn, so existing folders are left alone and a run that stopped
    ''' partway fills in only what is missing. On failure it shows a message and clears the error
    ''' but reports nothing back, so callers carry on and meet any problem when they touch the INI
    ''' file.
    ''' </summary>
    Sub CreateFileWorkspace()
        Dim d As String
        On Error GoTo errorhandler
        ' The trailing backslash lets the folder names below be appended directly.
        d = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString + "\"
        If Not My.Computer.FileSystem.DirectoryExists(d + My.Application.Info.CompanyName.ToString) Then MkDir(d + My.Application.Info.CompanyName.ToString)
        If Not My.Computer.FileSystem.DirectoryExists(d + My.Application.Info.CompanyName.ToString + "\" + My.Application.Info.AssemblyName.ToString) Then MkDir(d + My.Application.Info.CompanyName.ToString + "\" + My.Application.Info.AssemblyName.ToString)
        If Not My.Computer.FileSystem.DirectoryExists(d + My.Application.Info.CompanyName.ToString + "\" + My.Application.Info.AssemblyName.ToString + "\HISTORY") Then MkDir(d + My.Application.Info.CompanyName.ToString + "\" + My.Application.Info.AssemblyName.ToString + "\HISTORY")

        Exit Sub
errorhandler:
        MsgBox("An error has ocurred whilst creating the " + My.Application.Info.AssemblyName.ToString + " working directories." + vbCrLf + vbCrLf + Err.Description + vbCrLf + vbCrLf + "Please check your directory/file access permissions and try again.", MsgBoxStyle.Critical, Nothing)
        Err.Clear()


    End Sub
    ''' <summary>
    ''' Returns True only after every key has been read. The implicit Boolean return stays False
    ''' when the default file cannot be created or any read throws, and config then keeps whatever
    ''' fields were assigned before the failure.
    ''' </summary>
    Public Function ReadINIfile() As Boolean
        Dim lpApp                                   As String
        Dim lpKey                                   As String
        Dim fname                                   As String
        Dim oIniFile                                As IniFile
        Dim b                                       As Boolean
        Dim i                                       As Integer
        Dim s                                       As String

        Try
            Dim u As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString + "\" + My.Application.Info.CompanyName.ToString + "\" + My.Application.Info.AssemblyName.ToString
            ' Must come before the file check, because CreateDefaultINIFile does not create the
            ' folders itself.
            CreateFileWorkspace()

            fname = u + "\" + My.Application.Info.AssemblyName.ToString + ".INI"
            ' Dir returns an empty string when no file matches, so a missing file is first filled
            ' with defaults. If that fails, Exit Try skips to the end and the function returns
            ' False.
            If Dir(fname) = "" Then
                If Not CreateDefaultINIFile(fname) Then Exit Try
            End If
            oIniFile = New IniFile(fname)
            lpApp = My.Application.Info.AssemblyName.ToString + " Parameters"

            lpKey = "ServerType"
            ' Each Get call passes a default as its third argument. For example, a file without
            ' ServerType gives 0 and thus SQLCE, while a stored 1 gives DBENGINE.
            i = oIniFile.GetInteger(lpApp, lpKey, ServerTypes.SQLCE)
            config.ServerType = CType(i, ServerTypes)

            lpKey = "SQLCE_DBPath"
            ' Unlike CreateDefaultINIFile, which stores a path to LorneVio.sdf inside the
            ' workspace folder, the fallback here is an empty string.
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.SQLCE_DBPath = s

            lpKey = "SQLCE_Connection_Timeout"
            i = oIniFile.GetInteger(lpApp, lpKey, 15)
            config.SQLCE_Connection_Timeout = i

            lpKey = "SQLCE_Execution_Timeout"
            i = oIniFile.GetInteger(lpApp, lpKey, 30)
            config.SQLCE_Execution_Timeout = i

            lpKey = "SQLCE_Max_DB_Size"
            i = oIniFile.GetInteger(lpApp, lpKey, 256)
            config.SQLCE_Max_DB_Size = i

            lpKey = "DBE_ServerName"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.DBE_ServerName = s

            lpKey = "DBE_DatabaseName"
            s = oIniFile.GetString(lpApp, lpKey, "LorneVio")
            config.DBE_DatabaseName = s

            lpKey = "DBE_Username"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.DBE_Username = s

            lpKey = "DBE_Password"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.DBE_Password = s

            lpKey = "DBE_Connection_Timeout"
            i = oIniFile.GetInteger(lpApp, lpKey, 15)
            config.DBE_Connection_Timeout = i

            lpKey = "DBE_Execution_Timeout"
            i = oIniFile.GetInteger(lpApp, lpKey, 0)
            config.DBE_Execution_Timeout = i

            lpKey = "AF1"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.AF1 = s

            lpKey = "AF2"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.AF2 = s

            lpKey = "AF3"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.AF3 = s

            lpKey = "AF4"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.AF4 = s

            lpKey = "ConnectViaUSB"
            ' The Boolean and string defaults below repeat those in CreateDefaultINIFile, so a
            ' changed default has to be made in both places to keep fresh and older files reading
            ' alike.
            b = oIniFile.GetBoolean(lpApp, lpKey, True)
            config.ConnectViaUSB = b

            lpKey = "USB_COMport"
            s = oIniFile.GetString(lpApp, lpKey, NOTSELECTED)
            config.USB_COMport = s

            lpKey = "RS232_COMport"
            s = oIniFile.GetString(lpApp, lpKey, NOTSELECTED)
            config.RS232_COMport = s

            lpKey = "ASKOPID_SI"
            b = oIniFile.GetBoolean(lpApp, lpKey, True)
            config.ASKOPID_SI = b

            lpKey = "ASKOPID_SO"
            b = oIniFile.GetBoolean(lpApp, lpKey, True)
            config.ASKOPID_SO = b

            lpKey = "ASKREF_SI"
            b = oIniFile.GetBoolean(lpApp, lpKey, True)
            config.ASKREF_SI = b

            lpKey = "ASKREF_SO"
            b = oIniFile.GetBoolean(lpApp, lpKey, True)
            config.ASKREF_SO = b

            lpKey = "ASKSNO_SI"
            b = oIniFile.GetBoolean(lpApp, lpKey, False)
            config.ASKSNO_SI = b

            lpKey = "ASKSNO_SO"
            b = oIniFile.GetBoolean(lpApp, lpKey, False)
            config.ASKSNO_SO = b

            lpKey = "ASKSNOLOOP_SI"
            b = oIniFile.GetBoolean(lpApp, lpKey, False)
            config.ASKSNOLOOP_SI = b

            lpKey = "ASKSNOLOOP_SO"
            b = oIniFile.GetBoolean(lpApp, lpKey, False)
            config.ASKSNOLOOP_SO = b

            lpKey = "ASKQTY_SI"
            b = oIniFile.GetBoolean(lpApp, lpKey, True)
            config.ASKQTY_SI = b

            lpKey = "ASKQTY_SO"
            b = oIniFile.GetBoolean(lpApp, lpKey, True)
            config.ASKQTY_SO = b

            lpKey = "MAXIMIZED"
            b = oIniFile.GetBoolean(lpApp, lpKey, False)
            config.Maximized = b

            lpKey = "OPN_USB_COMport"
            i = oIniFile.GetInteger(lpApp, lpKey, 0)
            config.OPN_USB_COMport = i

            lpKey = "OPN_SM_Path"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.OPN_SM_Path = s

            lpKey = "BLP_LastPrinterUsed"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.BLP_LastPrinterUsed = s

            lpKey = "BLP_PrinterType"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.BLP_PrinterType = s

            lpKey = "BLP_MediaType"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.BLP_MediaType = s

            lpKey = "BLP_cbLine1"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.BLP_cbLine1 = s

            lpKey = "BLP_cbLine2"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.BLP_cbLine2 = s

            lpKey = "BLP_cbLine3"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.BLP_cbLine3 = s

            lpKey = "BLP_cbLine4"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.BLP_cbLine4 = s

            lpKey = "DT_LastTerminalUsed"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.DT_LastTerminalUsed = s

            lpKey = "ImageFolder"
            s = oIniFile.GetString(lpApp, lpKey, "")
            config.ImageFolder = s

            lpKey = "ShowImages"
            b = oIniFile.GetBoolean(lpApp, lpKey, False)
            config.ShowImages = b

            ' Reached only when no read threw, so a True result means every field above was
            ' refreshed.
            ReadINIfile = True

        Catch ex As Exception
            ' The message is shown here and not rethrown, so callers learn of failure only through
            ' the False return.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot read configuration file")
        End Try

    End Function
    ''' <summary>
    ''' Writes every config field back under the same section, with the same keys ReadINIfile reads.
    ''' If the file is missing, a default one is created first and then every value is overwritten
    ''' from config. After a message, it returns False when the file cannot be created or any write
    ''' throws, possibly after some keys were already written.
    ''' </summary>
    Public Function WriteINIfile() As Boolean
        Dim lpApp                                   As String
        Dim lpKey                                   As String
        Dim fname                                   As String
        Dim oIniFile                                As IniFile

        Try
            lpApp = ""
            lpKey = ""

            Dim u As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString + "\" + My.Application.Info.CompanyName.ToString + "\" + My.Application.Info.AssemblyName.ToString
            CreateFileWorkspace()

            fname = u + "\" + My.Application.Info.AssemblyName.ToString + ".INI"
            If Dir(fname) = "" Then
                If Not CreateDefaultINIFile(fname) Then Exit Try
            End If
            oIniFile = New IniFile(fname)
            lpApp = My.Application.Info.AssemblyName.ToString + " Parameters"

            lpKey = "ServerType"
            ' The enum is written as its integer value, 0 for SQLCE and 1 for DBENGINE, which is
            ' what ReadINIfile's GetInteger reads back.
            oIniFile.WriteInteger(lpApp, lpKey, config.ServerType)

            lpKey = "SQLCE_DBpath"
            oIniFile.WriteString(lpApp, lpKey, config.SQLCE_DBPath)

            lpKey = "SQLCE_Connection_Timeout"
            oIniFile.WriteInteger(lpApp, lpKey, config.SQLCE_Connection_Timeout)

            lpKey = "SQLCE_Execution_Timeout"
            oIniFile.WriteInteger(lpApp, lpKey, config.SQLCE_Execution_Timeout)

            lpKey = "SQLCE_Max_DB_Size"
            oIniFile.WriteInteger(lpApp, lpKey, config.SQLCE_Max_DB_Size)

            lpKey = "DBE_ServerName"
            oIniFile.WriteString(lpApp, lpKey, config.DBE_ServerName)

            lpKey = "DBE_DatabaseName"
            oIniFile.WriteString(lpApp, lpKey, config.DBE_DatabaseName)

            lpKey = "DBE_Username"
            oIniFile.WriteString(lpApp, lpKey, config.DBE_Username)

            lpKey = "DBE_Password"
            oIniFile.WriteString(lpApp, lpKey, config.DBE_Password)

            lpKey = "DBE_Connection_Timeout"
            oIniFile.WriteInteger(lpApp, lpKey, config.DBE_Connection_Timeout)

            lpKey = "DBE_Execution_Timeout"
            oIniFile.WriteInteger(lpApp, lpKey, config.DBE_Execution_Timeout)

            lpKey = "AF1"
            oIniFile.WriteString(lpApp, lpKey, config.AF1)

            lpKey = "AF2"
            oIniFile.WriteString(lpApp, lpKey, config.AF2)

            lpKey = "AF3"
            oIniFile.WriteString(lpApp, lpKey, config.AF3)

            lpKey = "AF4"
            oIniFile.WriteString(lpApp, lpKey, config.AF4)

            lpKey = "ConnectViaUSB"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ConnectViaUSB)

            lpKey = "USB_COMport"
            oIniFile.WriteString(lpApp, lpKey, config.USB_COMport)

            lpKey = "RS232_COMport"
            oIniFile.WriteString(lpApp, lpKey, config.RS232_COMport)

            lpKey = "ASKOPID_SI"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ASKOPID_SI)

            lpKey = "ASKOPID_SO"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ASKOPID_SO)

            lpKey = "ASKREF_SI"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ASKREF_SI)

            lpKey = "ASKREF_SO"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ASKREF_SO)

            lpKey = "ASKSNO_SI"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ASKSNO_SI)

            lpKey = "ASKSNO_SO"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ASKSNO_SO)

            lpKey = "ASKSNOLOOP_SI"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ASKSNOLOOP_SI)

            lpKey = "ASKSNOLOOP_SO"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ASKSNOLOOP_SO)

            lpKey = "ASKQTY_SI"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ASKQTY_SI)

            lpKey = "ASKQTY_SO"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ASKQTY_SO)

            lpKey = "MAXIMIZED"
            oIniFile.WriteBoolean(lpApp, lpKey, config.Maximized)

            lpKey = "OPN_USB_COMport"
            oIniFile.WriteInteger(lpApp, lpKey, config.OPN_USB_COMport)

            lpKey = "OPN_SM_Path"
            oIniFile.WriteString(lpApp, lpKey, config.OPN_SM_Path)

            lpKey = "BLP_LastPrinterUsed"
            oIniFile.WriteString(lpApp, lpKey, config.BLP_LastPrinterUsed)

            lpKey = "BLP_PrinterType"
            oIniFile.WriteString(lpApp, lpKey, config.BLP_PrinterType)

            lpKey = "BLP_MediaType"
            oIniFile.WriteString(lpApp, lpKey, config.BLP_MediaType)

            lpKey = "BLP_cbLine1"
            oIniFile.WriteString(lpApp, lpKey, config.BLP_cbLine1)

            lpKey = "BLP_cbLine2"
            oIniFile.WriteString(lpApp, lpKey, config.BLP_cbLine2)

            lpKey = "BLP_cbLine3"
            oIniFile.WriteString(lpApp, lpKey, config.BLP_cbLine3)

            lpKey = "BLP_cbLine4"
            oIniFile.WriteString(lpApp, lpKey, config.BLP_cbLine4)

            lpKey = "DT_LastTerminalUsed"
            oIniFile.WriteString(lpApp, lpKey, config.DT_LastTerminalUsed)

            lpKey = "ImageFolder"
            oIniFile.WriteString(lpApp, lpKey, config.ImageFolder)

            lpKey = "ShowImages"
            oIniFile.WriteBoolean(lpApp, lpKey, config.ShowImages)

            WriteINIfile = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot write configuration file")
        End Try
    End Function
    ''' <summary>
    ''' Writes a full set of default settings to lpFilename and returns True, or shows a message and
    ''' returns False. It assumes the folder already exists, which its callers ensure by calling
    ''' CreateFileWorkspace first. DFP repeats their path, so the default database file sits beside
    ''' the INI file.
    ''' </summary>
    Private Function CreateDefaultINIFile(ByVal lpFilename As String) As Boolean
        Dim lpApp           As String
        Dim oIniFile        As IniFile
        Dim DFP             As String

        Try
            DFP = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString + "\" + My.Application.Info.CompanyName.ToString + "\" + My.Application.Info.AssemblyName.ToString
            oIniFile = New IniFile(lpFilename)
            lpApp = My.Application.Info.AssemblyName.ToString + " Parameters"
            With oIniFile
                .WriteInteger(lpApp, "ServerType", ServerTypes.SQLCE)
                .WriteString(lpApp, "SQLCE_DBPath", DFP + "\LorneVio.sdf")
                .WriteInteger(lpApp, "SQLCE_Connection_Timeout", 15)
                .WriteInteger(lpApp, "SQLCE_Execution_Timeout", 30)
                .WriteInteger(lpApp, "SQLCE_Max_DB_Size", 256)

                .WriteString(lpApp, "DBE_ServerName", "")
                .WriteString(lpApp, "DBE_DatabaseName", "LorneVio")
                .WriteString(lpApp, "DBE_Username", "")
                .WriteString(lpApp, "DBE_Password", "")
                .WriteInteger(lpApp, "DBE_Connection_Timeout", 15)
                .WriteInteger(lpApp, "DBE_Execution_Timeout", 0)

                .WriteString(lpApp, "AF1", "")
                .WriteString(lpApp, "AF2", "")
                .WriteString(lpApp, "AF3", "")
                .WriteString(lpApp, "AF4", "")

                .WriteBoolean(lpApp, "ConnectViaUSB", True)
                .WriteString(lpApp, "USB_COMport", NOTSELECTED)
                .WriteBoolean(lpApp, "ASKOPID_SI", True)
                .WriteBoolean(lpApp, "ASKOPID_SO", True)
                .WriteBoolean(lpApp, "ASKREF_SI", True)
                .WriteBoolean(lpApp, "ASKREF_SO", True)
                .WriteBoolean(lpApp, "ASKSNO_SI", False)
                .WriteBoolean(lpApp, "ASKSNO_SO", False)
                .WriteBoolean(lpApp, "ASKSNOLOOP_SI", False)
                .WriteBoolean(lpApp, "ASKSNOLOOP_SO", False)
                .WriteBoolean(lpApp, "ASKQTY_SI", True)
                .WriteBoolean(lpApp, "ASKQTY_SO", True)
                .WriteBoolean(lpApp, "MAXIMIZED", False)
                .WriteInteger(lpApp, "OPN_USB_COMport", 0)
                .WriteString(lpApp, "OPN_SM_Path", "")
                .WriteString(lpApp, "BLP_LastPrinterUsed", "")
                .WriteString(lpApp, "BLP_PrinterType", "")
                .WriteString(lpApp, "BLP_MediaType", "")
                .WriteString(lpApp, "BLP_cbLine1", "")
                .WriteString(lpApp, "BLP_cbLine2", "")
                .WriteString(lpApp, "BLP_cbLine3", "")
                .WriteString(lpApp, "BLP_cbLine4", "")
                .WriteString(lpApp, "DT_LastTerminalUsed", "")
                .WriteString(lpApp, "ImageFolder", "")
                .WriteBoolean(lpApp, "ShowImages", False)
            End With
            CreateDefaultINIFile = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot create configuration file")
        End Try

    End Function
    ''' <summary>
    ''' Stores one string under any section and key, first creating the workspace and the default
    ''' file if needed. It leaves config untouched, so the in-memory value differs from the file
    ''' until ReadINIfile runs again. A later WriteINIfile replaces any key of the parameters
    ''' section with config's value.
    ''' </summary>
    Public Function WriteINIFileParameter(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal value_str As String) As Boolean
        Dim Text                As String
        Dim oIniFile            As IniFile

        Try

            Dim d As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString + "\" + My.Application.Info.CompanyName.ToString + "\" + My.Application.Info.AssemblyName.ToString
            CreateFileWorkspace()

            Text = d + "\" + My.Application.Info.AssemblyName.ToString + ".INI"
            If Dir(Text) = "" Then
                If Not CreateDefaultINIFile(Text) Then Exit Try
            End If

            oIniFile = New IniFile(Text)
            oIniFile.WriteString(lpAppName, lpKeyName, value_str)
            WriteINIFileParameter = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot update configuration file")
        End Try

    End Function
    ''' <summary>
    ''' Returns the index of the first element whose text before the first '|' equals searchstr,
    ''' ignoring case, or -1 when none does. For example, with {"Code|Product code",
    ''' "Desc|Description"} and "desc", element 1 yields "Desc" and 1 is returned. An element
    ''' without '|' is compared whole.
    ''' </summary>
    Public Function FindStrInArray(ByVal arr() As String, ByVal searchstr As String) As Integer
        Dim parts() As String
        Dim i As Integer
        On Error Resume Next
        For i = LBound(arr) To UBound(arr)
            ' Appending an empty string turns a Nothing element into "" so Split does not fail on
            ' it. Split always returns at least one part, so parts(0) exists.
            parts = (arr(i) & "").Split("|"c)
            If parts.Length > 0 Then
                If String.Compare(parts(0), searchstr, True) = 0 Then
                    Return i
                End If
            End If
        Next
        Return -1
    End Function
    Public Sub Hourglass(ByVal show As Boolean)
        'This sub shows the hour glass while processing.
        On Error Resume Next
        Cursor.Current = IIf(show = True, Cursors.WaitCursor, Cursors.Default)
    End Sub
    ''' <summary>
    ''' Returns the largest size with the source's aspect ratio that fits inside the target, scaling
    ''' up or down. The cross-multiplied test compares SrcWd/SrcHt with TgtWd/TgtHt without
    ''' dividing: a relatively wider source is limited by the target width, otherwise by the target
    ''' height.
    ''' </summary>
    Public Function GetScaledImageDimension(ByVal SrcWd As Integer, ByVal SrcHt As Integer, ByVal TgtWd As Integer, ByVal TgtHt As Integer) As Size
        Dim sf As Double
        ' Example: a 400x200 source into 100x100 gives 40000 > 20000, so sf = 100/400 = 0.25 and
        ' the result is 100x50. A 200x400 source takes the other branch with sf = 0.25, giving
        ' 50x100.
        If (SrcWd * TgtHt > SrcHt * TgtWd) Then
            ' The / operator yields a Double, so 100/400 stays 0.25 instead of truncating to 0 as
            ' integer division would.
            sf = TgtWd / SrcWd
        Else
            sf = TgtHt / SrcHt
        End If
        ' CInt rounds to the nearest integer, with ties to even, so a dimension may come out one
        ' pixel off the exact proportion.
        GetScaledImageDimension = New Size(CInt(SrcWd * sf), CInt(SrcHt * sf))
    End Function
    ''' <summary>
    ''' Looks for a file named pc with a .bmp, .gif, .jpg or .png extension anywhere under
    ''' config.ImageFolder and its subfolders, and returns the full path of the first one found.
    ''' Extensions are tried in that order, so pc.bmp wins over pc.png. An empty result means either
    ''' no match or that the search threw, for example when the folder does not exist.
    ''' </summary>
    Public Function FindProductImageFile(ByVal pc As String) As String
        Dim effn As String()
        Dim fn As String
        Dim FileArray As String()
        Try
            ' Joining the names with '|' and splitting them again yields the four exact file names
            ' to search for.
            Dim ef As String = pc + ".bmp|" + pc + ".gif|" + pc + ".jpg|" + pc + ".png"
            effn = ef.Split("|"c)
            For Each fn In effn
                FileArray = System.IO.Directory.GetFiles(config.ImageFolder, fn, IO.SearchOption.AllDirectories)
                ' When the same name exists in several subfolders, only the first path GetFiles
                ' returns is used.
                If FileArray.Length > 0 Then
                    Return FileArray(0).ToString
                End If
            Next
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Module
