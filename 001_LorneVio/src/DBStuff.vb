Option Strict Off

Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' Database access for both server types: SQL Server Compact (cn_SQLCE, the file in
''' config.SQLCE_DBPath) and the Database Engine (cn_SQL, from the DBE_* settings). Every routine
''' works on whichever config.ServerType names, opening it when needed; callers close it with
''' CloseDB. New SQL binds its values as @p0, @p1, ... in the order they are given.
''' </summary>
Public Module DBStuff

    ''' <summary>
    ''' Two shared connections, one for each server type, live as long as the module. OpenDB sets up
    ''' and opens only the one that config.ServerType names. CloseDB closes both. Every routine here
    ''' reuses them, so a connection opened by one call stays open for the next until CloseDB runs.
    ''' </summary>
    Public cn_SQLCE As New SqlCeConnection
    Public cn_SQL As New SqlConnection

    ''' <summary>
    ''' Form values are kept as text. ProductValues turns BUYPrice, SELLPrice, ReorderLevel and
    ''' Quantity into numbers with Val before binding them, so "" gives 0 and "12.50abc" gives 12.5.
    ''' Consumable is bound as a Boolean.
    ''' </summary>
    Structure ProductStructure
        Public ProductCode As String
        Public SecondaryProductCode As String
        Public Description As String
        Public ShortDescription As String
        Public ProductGroup As String
        Public Zone As String
        Public BUYPrice As String
        Public SELLPrice As String
        Public SupplierCode As String
        Public ReorderLevel As String
        Public AF1 As String
        Public AF2 As String
        Public AF3 As String
        Public AF4 As String
        Public Quantity As String
        Public ImageFilename As String
        Public Consumable As Boolean
    End Structure

    ''' <summary>
    ''' Operator, reference and direction that frmAutoEntry collects for a batch of movements.
    ''' </summary>
    Structure ManualEntryStructure
        Public OpID As String
        Public RefNo As String
        Public TRXType As Integer
        Public ProductCode As String
        Public Quantity As String
        Public Direction_str As String
    End Structure
    ''' <summary>
    ''' StoreMovementDataFile reads only TRXType, OpID and RefNo from here, after frmAutoEntry
    ''' closes with OK. Each scanned barcode supplies the product code, and the quantity is fixed at
    ''' 1.
    ''' </summary>
    Public GlobalManualEntry As ManualEntryStructure

    ''' <summary>
    ''' The database structure: each table with its column definitions.
    ''' </summary>
    Private ReadOnly Tables As New Dictionary(Of String, String()) From {
        {"Products", {"ProductCode NVARCHAR(50) NOT NULL PRIMARY KEY", "ProductCode2 NVARCHAR(50)", "LongDescription NVARCHAR(100)",
                      "ShortDescription NVARCHAR(30)", "BuyPrice MONEY", "SellPrice MONEY", "MinStockLevel NUMERIC(18,0)",
                      "SupplierCode NVARCHAR(50)", "ProductGroup NVARCHAR(50)", "Zone NVARCHAR(50)", "AF1 NVARCHAR(50)",
                      "AF2 NVARCHAR(50)", "AF3 NVARCHAR(50)", "AF4 NVARCHAR(50)", "Quantity NUMERIC(18,0)", "Consumable NUMERIC(18,0)",
                      "ImageFilename NVARCHAR(255)"}},
        {"Transactions", {"TRXType NUMERIC(18,0) NOT NULL", "OpID NVARCHAR(20)", "RefNo NVARCHAR(50)", "ProductCode NVARCHAR(50) NOT NULL",
                          "SerialNo NVARCHAR(50)", "Quantity NUMERIC(18,0)", "DTS DATETIME", "Exception BIT"}}}

    ''' <summary>
    ''' A line of DATA.TRX, the terminal's transactions: TRXType,OpID,RefNo,ProductCode,SerialNo,
    ''' Quantity,yyyyMMddHHmmss. Line 1 of UPLOAD.DAT: ASK and the ten prompt settings as 0/1;
    ''' then a line a product: ProductCode,ProductCode2,ShortDescription (commas in the text
    ''' become spaces).
    ''' </summary>
    Private Const TRX_FIELDS As Integer = 7

    ''' <summary>
    ''' The connection string is set only while the connection is closed, because a connection
    ''' string cannot be changed on an open connection. A connection that is already open is left as
    ''' it is and still gives True, so callers can call OpenDB before every statement. On failure it
    ''' shows the error and gives False, and each public routine stops there.
    ''' </summary>
    Public Function OpenDB() As Boolean
        Try
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    If cn_SQLCE.State <> ConnectionState.Open Then
                        ' Max Database Size is the SQL Server Compact limit in megabytes, taken
                        ' from config.SQLCE_Max_DB_Size.
                        cn_SQLCE.ConnectionString = "Data Source=" & config.SQLCE_DBPath & ";Max Database Size=" & config.SQLCE_Max_DB_Size.ToString
                        cn_SQLCE.Open()
                    End If
                Case ServerTypes.DBENGINE
                    If cn_SQL.State <> ConnectionState.Open Then
                        ' The stored password goes through Crypto.decrypt before it is placed in
                        ' the connection string.
                        cn_SQL.ConnectionString = "Data Source=" & config.DBE_ServerName & ";Initial Catalog=" & config.DBE_DatabaseName & _
                            ";User ID=" & config.DBE_Username & ";Password=" & Crypto.decrypt(config.DBE_Password) & _
                            ";Connect Timeout=" & config.DBE_Connection_Timeout.ToString & ";Encrypt=false"
                        cn_SQL.Open()
                    End If
            End Select
            Return True
        Catch ex As Exception
            MsgBox("Cannot open the database." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Database error")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' With On Error Resume Next, an error while closing one connection does not stop the other
    ''' from being closed. No error reaches the caller, including for a connection that was never
    ''' opened.
    ''' </summary>
    Public Sub CloseDB()
        On Error Resume Next
        cn_SQLCE.Close()
        cn_SQL.Close()
    End Sub

    ''' <summary>
    ''' Gives back the shared connection for the current server type, typed as IDbConnection, so
    ''' Command, Execute and Query work with either provider. Any type other than DBENGINE gets the
    ''' Compact connection. It does not open the connection, so callers run OpenDB first.
    ''' </summary>
    Private Function Connection() As IDbConnection
        If config.ServerType = ServerTypes.DBENGINE Then Return cn_SQL
        Return cn_SQLCE
    End Function

    Private Function Command(ByVal cn As IDbConnection, ByVal sql As String, ByVal values() As Object) As IDbCommand
        Dim cmd As IDbCommand = cn.CreateCommand()
        cmd.CommandText = sql
        If config.ServerType = ServerTypes.DBENGINE Then cmd.CommandTimeout = config.DBE_Execution_Timeout
        For i As Integer = 0 To values.Length - 1
            Dim p As IDbDataParameter = cmd.CreateParameter()
            p.ParameterName = "@p" & i.ToString
            p.Value = IIf(values(i) Is Nothing, DBNull.Value, values(i))
            cmd.Parameters.Add(p)
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Gives back the number of rows affected. Through ParamArray, callers can list values inline
    ''' or pass a ready Object() array, as ProductValues does, which binds its items one by one.
    ''' </summary>
    Private Function Execute(ByVal cn As IDbConnection, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Return Command(cn, sql, values).ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' All rows are loaded into a DataTable, and the reader is disposed before the method returns.
    ''' This frees the shared connection for the next command, which matters because a SqlConnection
    ''' without MARS allows only one open reader.
    ''' </summary>
    Private Function Query(ByVal cn As IDbConnection, ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using r As IDataReader = Command(cn, sql, values).ExecuteReader()
            dt.Load(r)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Number of rows in the table, or -1 when it cannot be counted.
    ''' </summary>
    Public Function GetRecordCount(ByVal table As String) As Integer
        Try
            If Not OpenDB() Then Return -1
            ' COUNT(*) always gives exactly one row. The table name is joined into the SQL as
            ' text, so it must be a real table name. Any error gives -1 and shows no message.
            Return CInt(Query(Connection, "SELECT COUNT(*) FROM " & table).Rows(0)(0))
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function ClearProducts() As Boolean
        Try
            If Not OpenDB() Then Return False
            ' Only Products is emptied. Rows in Transactions for the removed codes stay.
            Execute(Connection, "DELETE FROM Products")
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot clear the products")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The table and field names are joined into the SQL as text, and only the value is bound. A
    ''' failed open or query also gives False, the same result as "no such row".
    ''' </summary>
    Public Function PK_Exist(ByVal table As String, ByVal field As String, ByVal value As String) As Boolean
        Try
            If Not OpenDB() Then Return False
            Return CInt(Query(Connection, "SELECT COUNT(*) FROM " & table & " WHERE " & field & " = @p0", value).Rows(0)(0)) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The table's columns as "name|TYPE|length", with "*" after the name of a column that must
    ''' have a value and "|PRIMARY KEY" after the key.
    ''' </summary>
    Public Function GetDBColumnDetails(ByVal table As String) As String()
        ' When the open or the query fails, the list stays empty, so the caller gets an empty
        ' array.
        Dim retval As New List(Of String)
        Try
            If OpenDB() Then
                For Each r As DataRow In Query(Connection, "SELECT c.COLUMN_NAME, c.DATA_TYPE, c.CHARACTER_MAXIMUM_LENGTH, c.IS_NULLABLE, k.COLUMN_NAME " & _
                        "FROM INFORMATION_SCHEMA.COLUMNS c LEFT JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE k ON k.TABLE_NAME = c.TABLE_NAME AND k.COLUMN_NAME = c.COLUMN_NAME " & _
                        "WHERE c.TABLE_NAME = @p0 ORDER BY c.ORDINAL_POSITION", table).Rows
                    ' Here is a worked example. The row (ProductCode, nvarchar, 50, NO,
                    ' ProductCode) gives "ProductCode*|NVARCHAR|50|PRIMARY KEY". A nullable MONEY
                    ' column has a NULL length and no key row, so it gives "BuyPrice|MONEY|".
                    retval.Add(r(0).ToString & IIf(r(3).ToString = "NO", "*", "") & "|" & r(1).ToString.ToUpper & "|" & r(2).ToString & IIf(IsDBNull(r(4)), "", "|PRIMARY KEY"))
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot read the database structure")
        End Try
        Return retval.ToArray
    End Function

    ''' <summary>
    ''' Stores one transaction. An IN or OUT movement also moves Products.Quantity, and one for a
    ''' product code that is not in Products is kept as an exception (a stock-take count of an
    ''' unknown code is found by the reports' join instead). Manual movements, stock take, the
    ''' terminal downloads and the data-file import all store through here.
    ''' </summary>
    Public Function StoreMovement(ByVal TRXType As Integer, ByVal OpID As String, ByVal RefNo As String, ByVal ProductCode As String, ByVal SerialNo As String, ByVal Quantity As Double, ByVal DTS As Date) As Boolean
        Try
            If Not OpenDB() Then Return False
            ' The product is looked up before the insert, so the Exception flag shows whether the
            ' code existed at this moment. PK_Exist gives False on any error, so an error also
            ' marks the row as unknown.
            Dim known As Boolean = PK_Exist("Products", "ProductCode", ProductCode)
            Dim movement As Boolean = (TRXType = TRXTypes.StockMovementIN Or TRXType = TRXTypes.StockMovementOUT)
            ' Exception is True only for an IN or OUT movement of an unknown code. Every other
            ' TRXType is stored with False. A Nothing value, such as an empty OpID passed as
            ' Nothing, is stored as NULL.
            Execute(Connection, "INSERT INTO Transactions (TRXType, OpID, RefNo, ProductCode, SerialNo, Quantity, DTS, Exception) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", _
                TRXType, OpID, RefNo, ProductCode, SerialNo, Quantity, DTS, movement And Not known)
            If known And movement Then
                ' IN adds and OUT subtracts. COALESCE counts a NULL quantity as 0. For example, a
                ' NULL quantity followed by an OUT of 3 gives -3, since nothing keeps the quantity
                ' from going below zero.
                Execute(Connection, "UPDATE Products SET Quantity = COALESCE(Quantity, 0) + @p0 WHERE ProductCode = @p1", IIf(TRXType = TRXTypes.StockMovementIN, Quantity, -Quantity), ProductCode)
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot store the transaction")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Records a quantity adjustment; the SETQTY types also set the product's quantity.
    ''' </summary>
    Public Function StoreADJUSTMENT(ByVal TRXType As TRXTypes, ByVal ProductCode As String, ByVal Quantity As Integer) As Boolean
        ' The adjustment is first stored as a transaction with an empty OpID, RefNo and SerialNo,
        ' stamped with the current time. An IN or OUT type also moves the quantity there.
        If Not StoreMovement(TRXType, "", "", ProductCode, "", Quantity, Now) Then Return False
        ' For the SETQTY types, StoreMovement leaves the quantity alone, because they are not
        ' movements. This UPDATE then sets it outright: a quantity of 7 with SETQTY 10 becomes 10.
        ' An unknown code matches no row.
        If TRXType = TRXTypes.StockMovementSETQTY Or TRXType = TRXTypes.StockMovementSETQTYBYIMPORT Then
            Execute(Connection, "UPDATE Products SET Quantity = @p0 WHERE ProductCode = @p1", Quantity, ProductCode)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Creates the tables and columns of the structure that the database does not have yet.
    ''' </summary>
    Private Sub UpdateStructure(ByVal cn As IDbConnection)
        ' A table with no columns in INFORMATION_SCHEMA does not exist yet, so it is created with
        ' every definition. Otherwise only the missing columns are added. Existing columns are
        ' never altered or dropped, so changing a type in Tables leaves existing databases as they
        ' are.
        For Each t As KeyValuePair(Of String, String()) In Tables
            Dim existing As New List(Of String)
            For Each r As DataRow In Query(cn, "SELECT COLUMN_NAME FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @p0", t.Key).Rows
                existing.Add(r(0).ToString.ToUpper)
            Next
            If existing.Count = 0 Then
                Execute(cn, "CREATE TABLE " & t.Key & " (" & String.Join(", ", t.Value) & ")")
            Else
                For Each c As String In t.Value
                    ' The column name is the first word of the definition, compared in upper case.
                    ' For example, "Quantity NUMERIC(18,0)" is checked as QUANTITY.
                    If Not existing.Contains(c.Split(" "c)(0).ToUpper) Then Execute(cn, "ALTER TABLE " & t.Key & " ADD " & c)
                Next
            End If
        Next
    End Sub

    Public Function UpdateDBStructure() As Boolean
        Try
            If Not OpenDB() Then Return False
            UpdateStructure(Connection)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot update the database structure")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' This opens its own connection to the given file, regardless of config.ServerType and the
    ''' shared connections. The Using block closes it even when the update fails.
    ''' </summary>
    Public Function UpdateDBStructure_SQLCE(ByVal file As String) As Boolean
        Try
            Using cn As New SqlCeConnection("Data Source=" & file)
                cn.Open()
                UpdateStructure(cn)
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot update the database structure")
            Return False
        End Try
    End Function

    ' Runs one SqlCeEngine job on the file; a failure is shown under the given title.
    Private Function EngineJob(ByVal file As String, ByVal job As Action(Of SqlCeEngine), ByVal title As String) As Boolean
        Try
            Using engine As New SqlCeEngine("Data Source=" & file)
                job(engine)
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, title)
            Return False
        End Try
    End Function

    Public Function CreateDB_SQLCE(ByVal file As String) As Boolean
        ' AndAlso builds the structure only when the file was created.
        Return EngineJob(file, Sub(engine) engine.CreateDatabase(), "Cannot create the database") AndAlso UpdateDBStructure_SQLCE(file)
    End Function

    Public Function ShrinkDB_SQLCE(ByVal file As String) As Boolean
        Return EngineJob(file, Sub(engine) engine.Shrink(), "Cannot shrink the database")
    End Function

    Public Function RepairDB_SQLCE(ByVal file As String) As Boolean
        Return EngineJob(file, Sub(engine) engine.Repair(Nothing, RepairOption.RecoverCorruptedRows), "Cannot repair the database")
    End Function

    Private Function ProductValues(ByVal ps As ProductStructure) As Object()
        With ps
            Return New Object() {.ProductCode, .SecondaryProductCode, .Description, .ShortDescription, Val(.BUYPrice), Val(.SELLPrice), _
                Val(.ReorderLevel), .SupplierCode, .ProductGroup, .Zone, .AF1, .AF2, .AF3, .AF4, Val(.Quantity), .Consumable, .ImageFilename}
        End With
    End Function

    Public Function CreateNewProduct(ByVal ps As ProductStructure) As Boolean
        Try
            If Not OpenDB() Then Return False
            ' Inserting a code that is already in Products breaks the primary key. The error is
            ' shown and the method gives False.
            Execute(Connection, "INSERT INTO Products (ProductCode, ProductCode2, LongDescription, ShortDescription, BuyPrice, SellPrice, MinStockLevel, SupplierCode, " & _
                "ProductGroup, Zone, AF1, AF2, AF3, AF4, Quantity, Consumable, ImageFilename) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16)", _
                ProductValues(ps))
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot add the product")
            Return False
        End Try
    End Function

    Public Function UpdateProduct(ByVal ps As ProductStructure) As Boolean
        Try
            If Not OpenDB() Then Return False
            ' ProductCode (@p0) appears only in the WHERE, so the key cannot be changed here. An
            ' unknown code updates no row and still gives True. Quantity is overwritten with the
            ' form's value, and no transaction is stored for the change.
            Execute(Connection, "UPDATE Products SET ProductCode2 = @p1, LongDescription = @p2, ShortDescription = @p3, BuyPrice = @p4, SellPrice = @p5, MinStockLevel = @p6, " & _
                "SupplierCode = @p7, ProductGroup = @p8, Zone = @p9, AF1 = @p10, AF2 = @p11, AF3 = @p12, AF4 = @p13, Quantity = @p14, Consumable = @p15, ImageFilename = @p16 " & _
                "WHERE ProductCode = @p0", ProductValues(ps))
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot save the product")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when another product already uses the secondary code, as its primary or secondary code.
    ''' </summary>
    Public Function DuplicateSPC(ByVal ProductCode As String, ByVal SecondaryProductCode As String) As Boolean
        Try
            If Not OpenDB() Then Return False
            ' The product's own row is left out by ProductCode <> @p0, so saving a product again
            ' with its own secondary code is not a duplicate. If product A has ProductCode2 "X",
            ' saving B with secondary code "X" gives True. The same happens if "X" is the primary
            ' code of another product.
            Return CInt(Query(Connection, "SELECT COUNT(*) FROM Products WHERE ProductCode <> @p0 AND (ProductCode2 = @p1 OR ProductCode = @p1)", ProductCode, SecondaryProductCode).Rows(0)(0)) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function DeleteProductRecords(ByVal ProductCode As String) As Boolean
        Try
            If Not OpenDB() Then Return False
            ' The product's transactions are deleted first, then the product. These are two
            ' separate statements.
            Execute(Connection, "DELETE FROM Transactions WHERE ProductCode = @p0", ProductCode)
            Execute(Connection, "DELETE FROM Products WHERE ProductCode = @p0", ProductCode)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot delete the product")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the combo with the distinct values of the column its name stands for, filtered by
    ''' the condition when one is given.
    ''' </summary>
    Public Sub LoadCombo(ByVal combo As ComboBox, ByVal where As String)
        ' Any name not listed takes the column named by the rest of the control name after its
        ' first two characters, in Products. For example, cbAF3 reads AF3.
        Dim table As String = "Products"
        Dim column As String
        Select Case combo.Name
            Case "cbGroup" : column = "ProductGroup"
            Case "cbZone" : column = "Zone"
            Case "cbSupplier", "cbSupplierCode" : column = "SupplierCode"
            Case "cbRef" : column = "RefNo" : table = "Transactions"
            Case "cbOPID" : column = "OpID" : table = "Transactions"
            Case "cbSerialNo" : column = "SerialNo" : table = "Transactions"
            Case Else : column = combo.Name.Substring(2) ' cbAF1 to cbAF4
        End Select
        Try
            If Not OpenDB() Then Exit Sub
            ' The items are cleared only after the database opens, so a failed open leaves the old
            ' list in place.
            combo.Items.Clear()
            ' The condition "<> ''" drops blank values and NULLs alike. The where text is placed
            ' in parentheses, so an OR inside it cannot undo the blank filter. For example, cbZone
            ' with "ProductGroup = 'A'" runs "... WHERE Zone <> '' AND (ProductGroup = 'A') ORDER
            ' BY Zone".
            For Each r As DataRow In Query(Connection, "SELECT DISTINCT " & column & " FROM " & table & " WHERE " & column & " <> ''" & _
                    IIf(where.Length > 0, " AND (" & where & ")", "") & " ORDER BY " & column).Rows
                combo.Items.Add(r(0).ToString)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot load the list")
        End Try
    End Sub

    ''' <summary>
    ''' Autocompletes a description box from the descriptions already in Products.
    ''' </summary>
    Public Sub LoadCustomSource(ByVal box As TextBox, ByVal where As String)
        ' Every box except txtShortDescription is filled from LongDescription.
        Dim column As String = IIf(box.Name = "txtShortDescription", "ShortDescription", "LongDescription")
        Try
            If Not OpenDB() Then Exit Sub
            Dim source As New AutoCompleteStringCollection
            For Each r As DataRow In Query(Connection, "SELECT DISTINCT " & column & " FROM Products WHERE " & column & " <> ''" & _
                    IIf(where.Length > 0, " AND (" & where & ")", "")).Rows
                source.Add(r(0).ToString)
            Next
            ' The collection is filled completely before it is assigned, so the box never shows a
            ' partly loaded list.
            box.AutoCompleteCustomSource = source
            box.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            box.AutoCompleteSource = AutoCompleteSource.CustomSource
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot load the descriptions")
        End Try
    End Sub

    Private Sub ClearTransactions(ByVal kind As String, ByVal where As String)
        Try
            If Not OpenDB() Then Exit Sub
            ' The kind and where conditions are joined with AND. The where text is placed in
            ' parentheses, so its own OR stays inside it. An empty where deletes every row of that
            ' kind.
            Execute(Connection, "DELETE FROM Transactions WHERE " & kind & IIf(where.Length > 0, " AND (" & where & ")", ""))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot clear the data")
        End Try
    End Sub

    ''' <summary>
    ''' Each of the three clears its kind of transactions; "" clears all of that kind.
    ''' </summary>
    Public Sub ClearExceptions(ByVal where As String)
        ' The exceptions have the same TRXType condition as ClearMovements, so clearing movements
        ' removes them as well.
        ClearTransactions("Exception = 1 AND (TRXType = 1 OR TRXType = 2)", where)
    End Sub

    Public Sub ClearMovements(ByVal where As String)
        ClearTransactions("(TRXType = 1 OR TRXType = 2)", where)
    End Sub

    Public Sub ClearStocktake(ByVal where As String)
        ClearTransactions("TRXType = 3", where)
    End Sub

    Private Function DataFolder() As String
        ' This is the same folder that LicenceFile uses for the licence file.
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & My.Application.Info.CompanyName & "\" & My.Application.Info.AssemblyName
    End Function

    ''' <summary>
    ''' Stores the transactions of the downloaded DATA.TRX (EModem pads its last block with
    ''' Chr(26) and adds a line break) and moves the file into HISTORY, so it is stored once.
    ''' </summary>
    Public Function CPT_ProcessDownloadedData(ByVal form As frmDataTransfer_CPT) As Boolean
        Dim file As String = DataFolder() & "\DATA.TRX"
        Dim stored As Integer = 0
        Try
            ' Chr(26) is removed throughout, and the text is split on CRLF or LF with empty
            ' entries dropped. The padding and the final line break therefore produce no lines.
            Dim lines() As String = IO.File.ReadAllText(file).Replace(Chr(26), "").Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            form.pnlProgress.Visible = True
            ' Math.Max keeps the maximum at least 1, so the progress bar range stays valid for an
            ' empty file.
            form.pb1.Maximum = Math.Max(lines.Length, 1)
            form.pb1.Value = 0
            form.Message = "Processing transactions..."
            For Each line As String In lines
                Dim f() As String = line.Split(","c)
                ' A line without seven fields is skipped but still counted in the total. For
                ' example, 10 lines with one short line give "9 of 10" and a result of False.
                If f.Length = TRX_FIELDS Then
                    ' An unreadable date makes ParseExact throw, and control jumps to Catch. The
                    ' lines before it stay stored, and the file stays where it is. If
                    ' StoreMovement fails, the loop stops, but the file is still moved.
                    If Not StoreMovement(CInt(Val(f(0))), f(1).Trim, f(2).Trim, f(3).Trim, f(4).Trim, Val(f(5)), _
                        Date.ParseExact(f(6).Trim, "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)) Then Exit For
                    stored += 1
                End If
                form.pb1.Increment(1)
            Next
            ' The move takes the file out of the download location, so it is not stored a second
            ' time. The HISTORY folder must already exist for File.Move to succeed.
            IO.File.Move(file, DataFolder() & "\HISTORY\DATA_" & Format(Now, "yyyyMMddHHmmss") & ".TRX")
            form.Message = stored.ToString & " of " & lines.Length.ToString & " transactions stored."
            MsgBox(form.Message, MsgBoxStyle.Information, "Download results")
            ' True only when every line was stored.
            Return stored = lines.Length
        Catch ex As Exception
            MsgBox("Cannot process the downloaded transactions." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Download results")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores a stock movement data file (a scan a line: barcode,yyyyMMddHHmmss) as movements of
    ''' one each, under the operator, reference and direction asked for in frmAutoEntry. Returns
    ''' how many were stored, or -1 when the entry is cancelled.
    ''' </summary>
    Public Function StoreMovementDataFile(ByVal filename As String) As Integer
        Dim entry As New frmAutoEntry
        ' Cancelling the dialog gives -1 before the file is read.
        If entry.ShowDialog() <> DialogResult.OK Then Return -1
        Dim stored As Integer = 0
        ' The file is read outside any Try, so a missing or locked file throws to the caller.
        ' Lines that are skipped are not counted, and the total number of lines is not reported.
        For Each line As String In File.ReadAllLines(filename)
            Dim f() As String = line.Split(","c)
            Dim dts As Date
            ' A line without two fields or with a bad date/time is skipped.
            If f.Length = 2 AndAlso Date.TryParseExact(f(1).Trim, "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dts) AndAlso _
                    StoreMovement(GlobalManualEntry.TRXType, GlobalManualEntry.OpID, GlobalManualEntry.RefNo, f(0).Trim, "", 1, dts) Then stored += 1
        Next
        MsgBox(stored.ToString & " stock movements stored.", MsgBoxStyle.Information, "Stock Movement Data")
        Return stored
    End Function

    ''' <summary>
    ''' Writes the terminal's upload file: the prompt settings, then the products.
    ''' </summary>
    Public Function CreateProductUploadFile(ByVal file As String, ByVal form As frmDataTransfer_CPT) As Boolean
        Try
            If Not OpenDB() Then Return False
            Dim flags() As Boolean = {config.ASKOPID_SI, config.ASKOPID_SO, config.ASKREF_SI, config.ASKREF_SO, config.ASKSNO_SI, config.ASKSNO_SO, _
                config.ASKSNOLOOP_SI, config.ASKSNOLOOP_SO, config.ASKQTY_SI, config.ASKQTY_SO}
            Dim products As DataTable = Query(Connection, "SELECT ProductCode, ProductCode2, ShortDescription FROM Products ORDER BY ProductCode")
            form.pnlProgress.Visible = True
            form.pb1.Maximum = Math.Max(products.Rows.Count, 1)
            form.pb1.Value = 0
            form.Message = "Preparing products..."
            ' False overwrites any existing file.
            Using w As New StreamWriter(file, False)
                w.Write("ASK")
                For Each b As Boolean In flags
                    w.Write("," & IIf(b, "1", "0"))
                Next
                w.WriteLine()
                For Each r As DataRow In products.Rows
                    ' Each line holds the three selected columns. A comma in a value becomes a
                    ' space, so every line keeps exactly three fields, and a NULL value becomes
                    ' "". For example, ("A1", NULL, "Bolt, M6") is written as "A1,,Bolt  M6".
                    w.WriteLine(String.Join(",", r.ItemArray.Select(Function(v) v.ToString.Replace(",", " ")).ToArray))
                    form.pb1.Increment(1)
                Next
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot create the upload file")
            Return False
        End Try
    End Function

End Module
