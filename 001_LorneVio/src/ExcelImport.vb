' Imports one worksheet of an Excel file into the Products table. The user is walked through a
' looped series of dialogs, and then each sheet row is written as an INSERT or an UPDATE.
' ImportExcelFile runs a state machine over promptlevels: open the file on the shared XLScn
' connection, pick a sheet with GetSheetNames, map columns with GetEXCELColumnNames, choose update
' or overwrite, then confirm. Retry answers step back a stage. Choices are kept in ImportDetails,
' which the row loop reads afterwards. DisableExcelRowDataTypeGuessing must be called with True
' before reading and with False at the end, because the value it restores is held in a static
' variable between those two calls.
Imports System.Data.OleDb
Imports Microsoft.Win32
Module ExcelImport
    ''' <summary>
    ''' ImportExcelFile shares this connection across its stages and closes it at its end.
    ''' GetSheetNames and GetEXCELColumnNames take a parameter of the same name, which hides this
    ''' field inside them.
    ''' </summary>
    Public XLScn As OleDbConnection

    ''' <summary>
    ''' Stages of the ImportExcelFile dialog loop. Each stage sets the next one and Retry answers
    ''' set an earlier one; the numeric values are never compared.
    ''' </summary>
    Private Enum promptlevels
        ' goes until CONFIRM stage to display the resultant table in a datagrid for the user to view before committing directly to the database.
        ' if someone thinks this is overkill then they can send it to the database pre-confirmation through the mapping stage in one hit, or need to relax!
        OPENEXCELFILE = 0
        WORKSHEET = 1
        MAPPING = 2
        UPDATE_OR_OVERWRITE = 3
        CONFIRM = 4
    End Enum
    ''' <summary>
    ''' Writes the Jet Excel engine's TypeGuessRows value under HKEY_LOCAL_MACHINE. On any failure
    ''' it warns the user and returns False, but ImportExcelFile ignores the result and goes on.
    ''' </summary>
    Private Function DisableExcelRowDataTypeGuessing(ByVal mode As Boolean) As Boolean
        ' mode=TRUE --> disable
        ' mode=FALSE --> re-enable
        ' returns TRUE if the action was successful.

        Static PreviousTypeGuessRowsValue As Integer = 0
        Try
            If mode = True Then
                ' The Static variable keeps the old value from the disabling call to the
                ' re-enabling call. A missing value reads as the default 0. A re-enable call with
                ' no earlier disable call writes the initial 0.
                PreviousTypeGuessRowsValue = CInt(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Jet\4.0\Engines\Excel", "TypeGuessRows", 0))
                ' Setting TypeGuessRows to 0 makes the driver look past the first few rows before
                ' fixing a column's type, so a column whose first cells are blank is less likely
                ' to be typed wrongly.
                Call My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Jet\4.0\Engines\Excel", "TypeGuessRows", 0, RegistryValueKind.DWord)
            Else
                Call My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Jet\4.0\Engines\Excel", "TypeGuessRows", PreviousTypeGuessRowsValue, RegistryValueKind.DWord)
            End If
        Catch ex As Exception
            MsgBox("Unable to change the default MSExcel guess data type row scanning value in system registry." _
                   & vbCrLf & vbCrLf _
                   & "This may have an affect on importing data from MSExcel as the incorrect data type may be " _
                   & "assumed.", MsgBoxStyle.Exclamation, "")
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Lists the table names the Excel provider reports for the open file, which for a workbook
    ''' include its sheets, in schema row order. When the schema query fails it shows a message and
    ''' returns an empty array, so callers test Length = 0 rather than Nothing.
    ''' </summary>
    Public Function GetSheetNames(ByVal XLScn As System.Data.OleDb.OleDbConnection) As String()
        Dim i As Integer
        Dim SheetNames() As String = {}
        Dim dt As System.Data.DataTable

        Try
            ' The fourth restriction filters TABLE_TYPE to TABLE, which leaves out system tables
            ' and views.
            dt = XLScn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

            For i = 0 To dt.Rows.Count - 1
                ' Grows the array by one per row. With Length 2 the ReDim makes the upper bound 2,
                ' so the new name lands at index 2; starting from the empty {}, the first name
                ' goes to index 0.
                ReDim Preserve SheetNames(SheetNames.Length)
                SheetNames(SheetNames.GetUpperBound(0)) = dt.Rows(i)("TABLE_NAME").ToString
            Next

            dt.Dispose()
        Catch ex As Exception
            MsgBox("Cannot determine sheet names within import file!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, " Import error")
            ' ReDim to -1 gives a zero-length array and drops any names gathered before the error.
            ReDim SheetNames(-1)
        End Try

        GetSheetNames = SheetNames

    End Function
    ''' <summary>
    ''' Follows the GetSheetNames pattern, but the third restriction (TABLE_NAME) limits the column
    ''' schema to one sheet. Worksheet must therefore be spelled exactly as GetSheetNames returned
    ''' it.
    ''' </summary>
    Public Function GetEXCELColumnNames(ByVal XLScn As System.Data.OleDb.OleDbConnection, ByVal Worksheet As String) As String()
        Dim i As Integer
        Dim ColumnNames() As String = {}
        Dim dt As System.Data.DataTable

        Try
            dt = XLScn.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, Worksheet, Nothing})

            For i = 0 To dt.Rows.Count - 1
                ReDim Preserve ColumnNames(ColumnNames.Length)
                ColumnNames(ColumnNames.GetUpperBound(0)) = dt.Rows(i)("COLUMN_NAME").ToString
            Next


            dt.Dispose()
        Catch ex As Exception
            MsgBox("Cannot determine column names within import file!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, " Import error")
            ' An empty result makes the MAPPING stage end the import with FAIL.
            ReDim ColumnNames(-1)
        End Try

        GetEXCELColumnNames = ColumnNames
    End Function
    ''' <summary>
    ''' Returns FAIL unless the row loop is reached, and RETRY only when the sheet form answers
    ''' Retry. It returns OK once the summary is shown, even when the loop was left early through
    ''' leave_loop after a database error. Every path ends at finished, which closes both
    ''' connections and restores the registry value.
    ''' </summary>
    Public Function ImportExcelFile(ByVal filename As String) As Common.Import_RV
        Dim PL As promptlevels
        Dim dialog_result As DialogResult
        Dim dt As DataTable
        Dim field As String
        Dim dbFields() As String
        Dim progress As frmProgress
        Dim skipRecord As Boolean

        ' Set first so that any GoTo finished before the end reports failure.
        ImportExcelFile = Import_RV.FAIL

        ' Called before the connection is opened. The matching False call sits at finished, which
        ' every exit passes through.
        DisableExcelRowDataTypeGuessing(True)
        PL = promptlevels.OPENEXCELFILE

        ' Resets the shared ImportDetails so choices from an earlier import cannot carry over;
        ' FieldMap becomes a zero-length array.
        ImportDetails.Filename = filename
        ImportDetails.SelectedWorksheet = ""
        ImportDetails.ImportOverwrites = False
        ReDim ImportDetails.FieldMap(-1)

        ' The loop runs until CONFIRM gets OK (Exit Do); every other way out is GoTo finished. A
        ' dialog result that a stage does not handle leaves PL unchanged, so the same dialog shows
        ' again.
        Do
            Select Case PL
                Case promptlevels.OPENEXCELFILE
                    ' ask user to confirm the filename
                    ' attempt to open the selected file
                    Try
                        If Not IsNothing(XLScn) Then
                            If Not XLScn.State = ConnectionState.Open Then XLScn.Close()
                        End If
                        ' Jet 4.0 with the Excel 8.0 format. IMEX=1 makes the provider read
                        ' columns with mixed data as text.
                        Dim SCN As String = "provider=Microsoft.Jet.OLEDB.4.0; data source=" & ImportDetails.Filename _
                                            & "; Extended Properties= ""Excel 8.0; IMEX=1;MaxScanRows=0;"""

                        XLScn = New OleDbConnection(SCN)
                        XLScn.Open()
                    Catch ex As Exception
                        MsgBox("Cannot open selected import file!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, " Import error")
                        GoTo finished
                    End Try
                    PL = promptlevels.WORKSHEET

                Case promptlevels.WORKSHEET
                    ' ask user to select worksheet
                    ' store selection

                    Dim SheetNames() As String = GetSheetNames(XLScn)
                    ' No sheets, or a failed schema query, ends the import with FAIL.
                    If SheetNames.Length = 0 Then GoTo finished

                    ' A workbook with a single sheet is used without asking.
                    If SheetNames.Length > 1 Then
                        Dim SelectSheet As New frmSelectSheet
                        SelectSheet.sheets = SheetNames

                        dialog_result = SelectSheet.ShowDialog()
                        If dialog_result = DialogResult.Cancel Then
                            GoTo finished
                        ElseIf dialog_result = DialogResult.Retry Then
                            ' Retry sets PL but then leaves at once, so the caller receives RETRY
                            ' and this stage value is never used again.
                            PL = promptlevels.OPENEXCELFILE
                            ImportExcelFile = Import_RV.RETRY
                            GoTo finished
                        End If
                        ' The sheet name is taken from the form's combo box selection after it
                        ' closes.
                        ImportDetails.SelectedWorksheet = CType(SelectSheet.cbSheets.SelectedItem, String)
                        SelectSheet.Dispose()
                    Else
                        ImportDetails.SelectedWorksheet = SheetNames(0)
                    End If
                    PL = promptlevels.MAPPING

                Case promptlevels.MAPPING
                    ' get source columns (excel)
                    ' get destination columns (products table)
                    ' show mapping form
                    ' store field mapping 

                    Dim ExcelColumns() As String = GetEXCELColumnNames(XLScn, ImportDetails.SelectedWorksheet)
                    ' Database column details come back as strings. The row loop later splits each
                    ' one on | into name, type, length and an optional PRIMARY KEY marker.
                    Dim DBColumns() As String = GetDBColumnDetails("Products")

                    ' Both lists must be non-empty; otherwise the import ends with FAIL.
                    If ExcelColumns.Length > 0 And DBColumns.Length > 0 Then
                        Dim Mapping As New frmFieldMapping
                        Mapping.dest_columns = DBColumns
                        Mapping.src_columns = ExcelColumns
                        dialog_result = Mapping.ShowDialog() ' process it
                        Select Case dialog_result
                            Case DialogResult.Cancel
                                GoTo finished
                            Case DialogResult.Retry
                                PL = promptlevels.WORKSHEET
                                Continue Do
                            Case Else
                                ' FieldMap entries are read later as dbField|excelColumn. A * in
                                ' the database part marks a column whose empty cell makes the row
                                ' be skipped.
                                ImportDetails.FieldMap = Mapping.FieldMap
                                Mapping.Dispose()
                        End Select
                        PL = promptlevels.UPDATE_OR_OVERWRITE
                    Else
                        GoTo finished
                    End If

                Case promptlevels.UPDATE_OR_OVERWRITE
                    ' check type of sync: update or overwrite
                    Select Case DBStuff.GetRecordCount("Products")
                        Case -1 ' db error
                            GoTo finished
                        Case 0 ' empty table
                            ' no point asking about so set default
                            ImportDetails.ImportOverwrites = True
                            PL = promptlevels.CONFIRM
                        Case Else
                            Dim QueryOverwrite As New frmOverwriteQuery
                            dialog_result = QueryOverwrite.ShowDialog()
                            QueryOverwrite.Dispose()
                            ' OK keeps existing products and updates matches, Yes overwrites, and
                            ' Retry goes back to mapping. Any other answer, such as No, shows the
                            ' form again.
                            Select Case dialog_result
                                Case DialogResult.Cancel
                                    GoTo finished
                                Case DialogResult.OK
                                    ImportDetails.ImportOverwrites = False
                                    PL = promptlevels.CONFIRM
                                Case DialogResult.Yes
                                    ImportDetails.ImportOverwrites = True
                                    PL = promptlevels.CONFIRM
                                Case DialogResult.Retry
                                    PL = promptlevels.MAPPING
                                    Continue Do
                            End Select
                    End Select

                Case promptlevels.CONFIRM
                    ' present table to the user with data that has been read in for final confirmation prior to committing to the database.
                    Dim Conf As New frmConfirmImport
                    dialog_result = Conf.ShowDialog()
                    Conf.Dispose()
                    Select Case dialog_result
                        Case DialogResult.OK
                            Exit Do
                        Case DialogResult.Retry
                            ' Retry returns to the stage shown before. With an empty table the
                            ' overwrite question was skipped, so it goes back to MAPPING;
                            ' otherwise it goes to UPDATE_OR_OVERWRITE.
                            Select Case DBStuff.GetRecordCount("Products")
                                Case -1 ' db error
                                    GoTo finished
                                Case 0 ' empty table --> this shouldn't happen at this point because the logic should prevent this occurring, but it's a good extra safety check!
                                    PL = promptlevels.MAPPING
                                    Continue Do
                                Case Else
                                    PL = promptlevels.UPDATE_OR_OVERWRITE
                                    Continue Do
                            End Select
                        Case DialogResult.Cancel
                            GoTo finished
                    End Select

            End Select
        Loop

        Dim vFields() As String
        Dim intCtr, RecordCtr, SkipCtr, lastRecord As Integer
        Dim sExInsUpd, sDBInsert, sDBUpdate, sPK_fldname, sPK_value As String
        Dim StockQty As Double
        Dim IsQty As Boolean

        Try
            Dim da As OleDb.OleDbDataAdapter
            Dim ds As DataSet

            ' In the demo, TOP limits the rows read, so the progress bar and the summary count at
            ' most that many rows.
            If Not Licence.LicenceInfo.Demo Then
                ' The sheet name is bracketed because provider names such as Sheet1$ contain
                ' characters not allowed in a bare identifier.
                da = New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM [" & ImportDetails.SelectedWorksheet & "] ", XLScn)
            Else
                MsgBox("Import is limited to " & DEMO_RECORD_LIMIT.ToString & " products only!", MsgBoxStyle.Information, "Demonstration Version")
                da = New System.Data.OleDb.OleDbDataAdapter("SELECT TOP " & DEMO_RECORD_LIMIT.ToString & " * FROM [" & ImportDetails.SelectedWorksheet & "] ", XLScn)
            End If

            ds = New DataSet
            da.Fill(ds)
            ' The first table holds the sheet rows. The sheet's header row becomes the column
            ' names, which the Excel side of FieldMap refers to.
            dt = ds.Tables(0)

        Catch ex As Exception
            MsgBox("Cannot select data from import file!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, " Import error")
            GoTo finished
        End Try

        ' Fetched again because the MAPPING stage's list was local to that Case.
        dbFields = GetDBColumnDetails("Products")

        ' OpenDB must succeed before ClearProducts and the commands below run. CloseDB at finished
        ' is called however the import ends.
        If Not OpenDB() Then GoTo finished

        ' This runs only after the user confirmed, the sheet rows were read and the database
        ' opened, so a failure before here leaves the products as they were. Everything below
        ' works against an empty Products table.
        If ImportDetails.ImportOverwrites Then
            ' clear the products table
            If Not DBStuff.ClearProducts Then
                ' A failed clear ends the import with FAIL before any row is written.
                GoTo finished
            End If
        End If

        ' Reset so that an abort flag left from an earlier run cannot stop this one. It is checked
        ' once per row.
        ProcessingAbort = False
        progress = New frmProgress
        ' Maximum equals the row count, so one Increment per row fills the bar exactly.
        progress.pb1.Maximum = dt.Rows.Count
        progress.pb1.Value = 0
        progress.lblMessage.Text = "Importing..."
        progress.Show()

        lastRecord = 0
        intCtr = 0
        RecordCtr = 0
        SkipCtr = 0


        skipRecord = False
        For Each dr As DataRow In dt.Rows
            ' Counts every data row reached, whether inserted, updated, skipped or failing. It
            ' feeds the summary and the sheet line number in the duplicate message.
            lastRecord += 1

            progress.pb1.Increment(1)
            ' these don't seem to assist the progress bar to indicate in real-time much at all...
            progress.pb1.Invalidate() '..needs a kick start
            progress.pb1.Refresh() '....could be a lot of frames
            progress.Refresh() '........maybe I'm missing something!

            If ProcessingAbort Then
                progress.Close()
                ' An abort jumps past the summary, so the result is FAIL even though earlier rows
                ' are already written.
                GoTo finished
            End If

            ' Per-row buffers: sExInsUpd holds the column list, sDBInsert the values and sDBUpdate
            ' the column = value pairs. All are built in the same FieldMap order so positions
            ' match.
            sExInsUpd = ""
            sDBInsert = "" ' INSERT INTO Products (ProductCode, ProductDesc, Quantity) VALUES ('WHAT','EVER','DOH')
            sDBUpdate = "" ' UPDATE Products SET ProductCode = 'WHAT', ProductDesc = 'EVER', Quantity = 'DOH' WHERE ProductCode = 'WHAT'
            sPK_fldname = ""
            sPK_value = ""

            StockQty = 0
            IsQty = False

            Try
                For Each field In ImportDetails.FieldMap
                    ' vFields(0) is the database column, possibly with *, and vFields(1) is the
                    ' Excel column.
                    vFields = field.Split(CChar("|"))
                    If vFields.Length > 1 Then
                        ' Entries with nothing on the Excel side are unmapped and add nothing to
                        ' the statements.
                        If vFields(1).Length > 0 Then
                            If sExInsUpd.Length > 0 Then
                                sExInsUpd &= ", "
                            End If
                            If sDBUpdate.Length > 0 Then
                                sDBUpdate &= ", "
                            End If
                            ' For example, ProductCode*|Code with an empty Code cell counts the
                            ' row as skipped. The half-built strings are thrown away because they
                            ' are reset at the top of the next row.
                            If InStr(vFields(0).ToString, "*") > 0 Then
                                If dr.Item(vFields(1).ToString).ToString.Length = 0 Then
                                    ' suppressed empty string
                                    SkipCtr += 1
                                    skipRecord = True
                                    GoTo get_out
                                End If
                            End If

                            ' The * marker is removed before the name goes into the SQL.
                            sExInsUpd &= vFields(0).ToString.Replace("*", "").Trim
                            sDBUpdate &= vFields(0).ToString.Replace("*", "").Trim & " = "

                            If sDBInsert.Length > 0 Then
                                sDBInsert &= ", "
                            End If
                            Dim fieldDetail As Integer
                            Dim dbvFields() As String
                            ' The lookup uses the trimmed name with any * still in it.
                            fieldDetail = FindStrInArray(dbFields, vFields(0).ToString.Trim)
                            If fieldDetail > -1 Then
                                dbvFields = dbFields(fieldDetail).Split(CChar("|"))
                                If dbvFields.Length >= 2 Then
                                    Select Case dbvFields(1).ToUpper
                                        Case "NVARCHAR", "VARCHAR"
                                            ' Text values have quotes doubled and are then cut to
                                            ' the column length from dbvFields(2). For example,
                                            ' O'Neil into a length-10 column becomes 'O''Neil'.
                                            sDBInsert &= "'" & Left$(dr.Item(vFields(1).ToString).ToString.Replace("'", "''"), CInt(Val(dbvFields(2)))) & "'"
                                            sDBUpdate &= "'" & Left$(dr.Item(vFields(1).ToString).ToString.Replace("'", "''"), CInt(Val(dbvFields(2)))) & "'"
                                        Case "MONEY", "NUMERIC"
                                            ' Val reads the leading number, so 12.5kg gives 12.5
                                            ' and an empty or non-numeric cell gives 0. No quotes
                                            ' are added.
                                            sDBInsert &= Val(dr.Item(vFields(1).ToString).ToString).ToString
                                            sDBUpdate &= Val(dr.Item(vFields(1).ToString).ToString).ToString
                                            ' The Quantity test is on the Excel column name,
                                            ' ignores case, and applies only to the numeric
                                            ' database types.
                                            If vFields(1).ToString.ToUpper = "QUANTITY" Then
                                                StockQty = Val(dr.Item(vFields(1).ToString).ToString)
                                                IsQty = True
                                            End If
                                    End Select
                                    ' Only details carrying the key marker have four parts.
                                    If dbvFields.Length = 4 Then
                                        If dbvFields(3).ToUpper = "PRIMARY KEY" Then
                                            sPK_fldname = vFields(0).ToString.Replace("*", "").Trim
                                            ' The key value is always treated as text, escaped and
                                            ' truncated. It is used by PK_Exist and in the
                                            ' UPDATE's WHERE clause.
                                            sPK_value = Left$(dr.Item(vFields(1).ToString).ToString.Replace("'", "''"), CInt(Val(dbvFields(2))))
                                        End If
                                    End If

                                End If
                            End If


                        End If
                    End If
                Next field
            Catch ex As Exception
                ' Any error while building, such as a mapped column absent from the sheet
                ' (DataRow.Item throws), stops the whole import through leave_loop.
                progress.Close()
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                GoTo leave_loop
            End Try

get_out:
            ' Skipped rows write nothing and record no stock movement.
            If skipRecord Then
                skipRecord = False
                Continue For
            End If

            ' PK_Exist decides between insert and update. In overwrite mode the table was cleared,
            ' so a key repeated within the sheet finds the earlier imported row and updates it.
            If Not PK_Exist("Products", sPK_fldname, sPK_value) Then

                ' The column list and the value list match position for position because both were
                ' filled in the same FieldMap order.
                sDBInsert = "INSERT INTO Products (" & sExInsUpd & ") VALUES (" & sDBInsert & ")"

                Try
                    Select Case config.ServerType
                        Case ServerTypes.SQLCE
                            Dim cmdInsert As New System.Data.SqlServerCe.SqlCeCommand(sDBInsert, cn_SQLCE)
                            cmdInsert.ExecuteNonQuery()
                            cmdInsert.Dispose()
                        Case ServerTypes.DBENGINE
                            Dim cmdInsert As New System.Data.SqlClient.SqlCommand(sDBInsert, cn_SQL)
                            cmdInsert.ExecuteNonQuery()
                            cmdInsert.Dispose()
                    End Select
                    intCtr += 1
                    ' The stock movement is recorded only after the statement succeeds. CInt
                    ' rounds halves to even, so 2.5 gives 2 and 3.5 gives 4.
                    If IsQty Then StoreADJUSTMENT(TRXTypes.StockMovementSETQTYBYIMPORT, sPK_value, CInt(StockQty))
                Catch ex As System.Data.SqlServerCe.SqlCeException
                    ' When the exception carries no error entries, nothing is shown and the loop
                    ' goes on with the row counted nowhere.
                    If ex.Errors.Count > 0 Then
                        ' Native error 25016 is SQL Server Compact's duplicate value in a unique
                        ' index.
                        If ex.Errors(0).NativeError = 25016 Then
                            ' PRIMARY KEY duplicate error!
                            progress.Close()
                            MsgBox("You have got a duplicate entry in your import file at line " & (lastRecord + 1).ToString & " which is mapped to the ProductCode field." & vbCrLf & vbCrLf & ex.Message, _
                                   MsgBoxStyle.Critical, "Import INSERT error!")
                            GoTo leave_loop
                        Else
                            progress.Close()
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                            GoTo leave_loop
                        End If
                    End If
                Catch ex As System.Data.SqlClient.SqlException
                    If ex.Errors.Count > 0 Then
                        ' 2627 is a unique constraint violation and 2601 a duplicate key in a
                        ' unique index.
                        If ex.Errors(0).Number = 2627 Or ex.Errors(0).Number = 2601 Then
                            ' PRIMARY KEY duplicate error!
                            progress.Close()
                            MsgBox("You have got a duplicate entry in your import file at line " & (lastRecord + 1).ToString & " which is mapped to the ProductCode field." & vbCrLf & vbCrLf & ex.Message, _
                                   MsgBoxStyle.Critical, "Import INSERT error!")
                            GoTo leave_loop
                        Else
                            progress.Close()
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                            GoTo leave_loop
                        End If
                    End If
                Catch ex As Exception
                    progress.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                    GoTo leave_loop
                End Try

            Else

                ' The key value is quoted in the WHERE clause whatever the column's type.
                sDBUpdate = "UPDATE Products SET " & sDBUpdate & " WHERE " & sPK_fldname & " = '" & sPK_value & "'"

                Try
                    Select Case config.ServerType
                        Case ServerTypes.SQLCE
                            Dim cmdUpdate As New System.Data.SqlServerCe.SqlCeCommand(sDBUpdate, cn_SQLCE)
                            cmdUpdate.ExecuteNonQuery()
                            cmdUpdate.Dispose()
                        Case ServerTypes.DBENGINE
                            Dim cmdUpdate As New System.Data.SqlClient.SqlCommand(sDBUpdate, cn_SQL)
                            cmdUpdate.ExecuteNonQuery()
                            cmdUpdate.Dispose()
                    End Select
                    ' RecordCtr counts updates only; inserts are counted in intCtr.
                    RecordCtr += 1
                    If IsQty Then StoreADJUSTMENT(TRXTypes.StockMovementSETQTYBYIMPORT, sPK_value, CInt(StockQty))
                Catch ex As System.Data.SqlServerCe.SqlCeException
                    ' UPDATE shouldn't throw a primary key violation error, but if it does, the app will tell you here, instead of crashing!
                    If ex.Errors.Count > 0 Then
                        progress.Close()
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Import UPDATE error!")
                        GoTo leave_loop
                    End If
                Catch ex As System.Data.SqlClient.SqlException
                    ' UPDATE shouldn't throw a primary key violation error, but if it does, the app will tell you here, instead of crashing!
                    If ex.Errors.Count > 0 Then
                        progress.Close()
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Import UPDATE error!")
                        GoTo leave_loop
                    End If
                Catch ex As Exception
                    progress.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Import UPDATE error!")
                    GoTo leave_loop
                End Try

            End If

            ' reset this variable for the next iteration of the loop to prevent continuous re-adding logic.
            StockQty = 0
            IsQty = False

        Next dr

' Reached after the last row, or from any row error. Rows already written stay written.
leave_loop:

        progress.Close()
        progress.Dispose()

        ' For example, 10 rows with 6 inserted, 3 updated and 1 skipped. After an early stop, the
        ' failing row is counted in lastRecord but in none of the three counters.
        MsgBox("Import complete." & vbCrLf & vbCrLf _
                & intCtr.ToString & " of " & lastRecord.ToString & " record" & IIf(lastRecord = 1, "", "s") & " inserted." & vbCrLf _
                & RecordCtr.ToString & " of " & lastRecord.ToString & " record" & IIf(lastRecord = 1, "", "s") & " updated." & vbCrLf _
                & SkipCtr.ToString & " of " & lastRecord.ToString & " record" & IIf(lastRecord = 1, "", "s") & " skipped.", MsgBoxStyle.Information, "Import result")

        ' Set only after the summary; the abort path and errors before the loop skip this.
        ImportExcelFile = Import_RV.OK

finished:

        ' Runs on every exit path, including those before the database was opened.
        XLScn.Close()
        DBStuff.CloseDB()

        ' Puts back the TypeGuessRows value saved by the True call at the start.
        Call DisableExcelRowDataTypeGuessing(False)
        Return ImportExcelFile
    End Function

End Module
