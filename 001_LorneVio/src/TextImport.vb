' Imports rows of a delimited text file into the Products table, walking the user through a chain
' of dialogs before anything is written. ImportTextFile runs a small state machine over
' promptlevels (delimiter, field mapping, update-or-overwrite, confirm) and keeps the choices in
' the shared ImportDetails structure. It then loops over the rows already loaded in
' ImportDetails.rs and builds a parameterised INSERT or UPDATE for each one. GetTEXTColumnNames
' supplies the source column list for mapping, and AddValueParameters binds the collected values
' to the @pN placeholders for whichever server type config selects. Split is a standalone splitter
' that understands a quote-style qualifier.
Option Strict Off

Imports System.Reflection
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Data.DataTable
Imports System.Environment
Imports System.Drawing.Printing
Imports System.Data.OleDb

Imports SelriLix
#If DEVADVANCED Then
Imports Opticon.csp2.net
#End If

Module TextImport

    ''' <summary>
    ''' Stages of the dialog chain. Stage starts at the enum's default value, so the first pass of
    ''' the loop in ImportTextFile always lands on OPENTEXTFILE.
    ''' </summary>
    Private Enum promptlevels
        OPENTEXTFILE
        MAPPING
        UPDATE_OR_OVERWRITE
        CONFIRM
    End Enum

    ''' <summary>
    ''' Returns the column names of the already loaded ImportDetails.rs in column order, growing the
    ''' array by one slot per column. Any failure shows a message and yields an empty array, which
    ''' ImportTextFile treats as a reason to abandon the import.
    ''' </summary>
    Public Function GetTEXTColumnNames() As String()

        Dim retval(-1) As String
        Dim i As Integer

        Try
            For i = 0 To ImportDetails.rs.Columns.Count - 1
                ReDim Preserve retval(retval.Length)
                retval(retval.Length - 1) = ImportDetails.rs.Columns(i).ColumnName.ToString
            Next i
        Catch e As Exception
            MsgBox("Cannot determine column names within import file!" & ControlChars.NewLine & ControlChars.NewLine & e.Message, MsgBoxStyle.Exclamation, " Import error")
            ReDim retval(-1)
        End Try

        Return retval

    End Function

    ''' <summary>
    ''' Runs the whole import and returns FAIL, RETRY or OK. Cancel in any dialog leaves retval at
    ''' FAIL, and Retry in the first two dialogs returns RETRY. OK is returned once the row loop has
    ''' ended, even if it stopped early on a database error. An abort from the progress form, or a
    ''' failed open, clear or demo trim, returns FAIL.
    ''' </summary>
    Public Function ImportTextFile(ByVal filename As String) As Import_RV

        Dim Stage As promptlevels
        Dim ImportResn As DialogResult
        Dim Dest_Columns() As String

        Dim retval As Import_RV = Import_RV.FAIL

        ' ImportDetails is shared state, and resetting it here keeps a previous import's mapping
        ' or overwrite choice out of this one.
        ImportDetails.Filename = filename
        ImportDetails.filebuf = ""
        ImportDetails.SelectedWorksheet = ""
        ImportDetails.ImportOverwrites = False
        ReDim ImportDetails.FieldMap(-1)

        ' Each pass shows one dialog. A result not handled below leaves Stage unchanged, so the
        ' same dialog simply reappears. Only OK in CONFIRM leaves the loop, and every other exit
        ' jumps to ImportFail.
        Do

            Select Case Stage

                Case promptlevels.OPENTEXTFILE
                    Common.Hourglass(True)
                    Dim f As New frmDelimiter

                    Select Case f.ShowDialog    ' call a form asking for the delimiter to use
                        Case DialogResult.Cancel
                            GoTo ImportFail

                        Case DialogResult.Retry
                            retval = Import_RV.RETRY
                            GoTo ImportFail

                        Case Else
                            f.Dispose()
                            Stage = promptlevels.MAPPING
                    End Select

                Case promptlevels.MAPPING
                    ' ImportDetails.rs must already hold the parsed file here. An empty source or
                    ' destination column list ends the import as FAIL without showing the mapping
                    ' dialog.
                    Dim Src_Columns() As String = GetTEXTColumnNames()
                    Dest_Columns = DBStuff.GetDBColumnDetails("Products")

                    If Src_Columns.Length <= 0 Or Dest_Columns.Length <= 0 Then
                        GoTo ImportFail
                    End If

                    Dim map As New frmFieldMapping

                    map.dest_columns = Dest_Columns
                    map.src_columns = Src_Columns

                    ImportResn = map.ShowDialog
                    Select Case ImportResn
                        Case DialogResult.Cancel
                            GoTo ImportFail

                        Case DialogResult.Retry
                            retval = Import_RV.RETRY
                            GoTo ImportFail

                        Case Else
                            ' Each FieldMap entry is read later as destination|source. A * in the
                            ' destination part marks a column whose source value must not be
                            ' empty.
                            ImportDetails.FieldMap = map.FieldMap
                            map.Dispose()
                            Stage = promptlevels.UPDATE_OR_OVERWRITE
                    End Select

                Case promptlevels.UPDATE_OR_OVERWRITE
                    ' A count of -1 is treated as an error. An empty table has nothing to
                    ' preserve, so overwrite is chosen without asking. Otherwise the query dialog
                    ' decides: Retry goes back to mapping, OK keeps existing rows and updates
                    ' them, and Yes clears the table first.
                    Select Case DBStuff.GetRecordCount("Products")

                        Case -1 : GoTo ImportFail ' error in data - just quit

                        Case 0 ' found no records, so must definately overwrite
                            ImportDetails.ImportOverwrites = True
                            Stage = promptlevels.CONFIRM

                        Case Else
                            Dim o As New frmOverwriteQuery
                            Select Case o.ShowDialog()

                                Case DialogResult.Retry
                                    Stage = promptlevels.MAPPING

                                Case DialogResult.Cancel
                                    GoTo ImportFail

                                Case DialogResult.OK
                                    ImportDetails.ImportOverwrites = False
                                    Stage = promptlevels.CONFIRM

                                Case DialogResult.Yes
                                    ImportDetails.ImportOverwrites = True
                                    Stage = promptlevels.CONFIRM

                            End Select
                    End Select

                Case promptlevels.CONFIRM
                    Dim m As New frmConfirmImport

                    Select Case m.ShowDialog()
                        Case DialogResult.Cancel
                            GoTo ImportFail

                        Case DialogResult.Retry
                            ' Retry re-reads the count because the table may have changed since
                            ' the earlier choice. An empty table goes back to mapping, and a
                            ' populated one goes back to the overwrite question.
                            Select Case DBStuff.GetRecordCount("Products")

                                Case -1 : GoTo ImportFail ' error in data - just quit

                                Case 0 : Stage = promptlevels.MAPPING ' no records, do mapping now and then check records

                                Case Else : Stage = promptlevels.UPDATE_OR_OVERWRITE  ' revalidate

                            End Select

                        Case DialogResult.OK
                            Exit Do

                    End Select

            End Select

        Loop

        ' Clearing happens only after final confirmation, so cancelling any earlier dialog leaves
        ' the table untouched.
        If ImportDetails.ImportOverwrites Then
            If Not DBStuff.ClearProducts Then
                GoTo ImportFail
            End If
        End If

        ' Each entry is split later as name|type|length, with an optional fourth PRIMARY KEY part.
        ' The type picks how the value is converted, and the length caps text values.
        Dim Fields() As String = DBStuff.GetDBColumnDetails("Products")

        ' the following stuff deals with loading the TEXT into the database

        If DBStuff.OpenDB Then

            ' Rows are deleted from the end backwards so that indexes below the limit are
            ' unaffected. AcceptChanges then drops the deleted rows, so the loop below never sees
            ' them. With a limit of 50 and 120 rows, indexes 119 down to 50 go and 50 rows remain.
            If Licence.LicenceInfo.Demo Then
                Try
                    MsgBox("Import is limited to " & DEMO_RECORD_LIMIT.ToString & " products only!", MsgBoxStyle.Information, "Demonstration Version")
                    If ImportDetails.rs.Rows.Count > 0 Then
                        For i As Integer = ImportDetails.rs.Rows.Count - 1 To 0 Step -1
                            If i >= DEMO_RECORD_LIMIT Then
                                ImportDetails.rs.Rows.Item(i).Delete()
                            End If
                        Next i
                        ImportDetails.rs.AcceptChanges()
                    End If
                Catch ex As Exception
                    MsgBox("Error enforcing demonstration limits upon text import!" & ControlChars.NewLine & ControlChars.NewLine & ex.Message, MsgBoxStyle.Exclamation)
                    GoTo ImportFail
                End Try
            End If

            ' ProcessingAbort is cleared before the loop and tested once per row. Once it is true,
            ' the import stops at the next row and returns FAIL without showing the summary.
            ProcessingAbort = False
            Dim pfrm As New frmProgress
            pfrm.pb1.Maximum = ImportDetails.rs.Rows.Count

            pfrm.pb1.Value = 0

            pfrm.lblMessage.Text = "Importing..."

            pfrm.Show()

            Dim lines As Integer = 0

            Dim insertcount As Integer = 0
            Dim updatecount As Integer = 0
            Dim skipcount As Integer = 0

            Dim IsQty As Boolean
            Dim StockQty As Double

            Dim SkipLine As Boolean = False

            ' For each row, the code builds the column list, the VALUES placeholders and the SET
            ' list from the mapping. It then inserts the row when its key is new, or updates it
            ' when the key already exists.
            For Each row As DataRow In ImportDetails.rs.Rows

                lines += 1

                pfrm.pb1.Increment(1)
                pfrm.pb1.Invalidate()
                pfrm.pb1.Refresh()
                pfrm.Refresh()

                If ProcessingAbort Then
                    pfrm.Close()
                    GoTo ImportFail
                End If

                Dim flist As String = ""
                Dim vlist As String = ""
                Dim ulist As String = ""
                Dim PKFld As String = ""
                Dim PKVal As String = ""
                Dim PKRaw As String = ""
                ' pvals holds the values in placeholder order. Each placeholder is named @p plus
                ' the list count before its value is added, so @p0 pairs with pvals(0), which is
                ' the order AddValueParameters relies on.
                Dim pvals As New ArrayList()

                StockQty = 0.0
                IsQty = False

                Try
                    Dim str As String
                    Dim parts() As String
                    Dim i As Integer

                    For Each str In ImportDetails.FieldMap

                        parts = str.Split("|"c)

                        If parts.Length > 1 Then
                            If parts(1).Length > 0 Then
                                If flist.Length > 0 Then flist = flist + ", "
                                If ulist.Length > 0 Then ulist = ulist + ", "

                                ' A * in the destination part makes the column required. An empty
                                ' source value then skips the whole row and counts it as skipped.
                                If InStr(parts(0).ToString, "*", CompareMethod.Binary) > 0 Then
                                    If row(parts(1).ToString).ToString.Length = 0 Then
                                        skipcount = skipcount + 1
                                        SkipLine = True
                                        GoTo SkipCheck
                                    End If
                                End If

                                flist = flist & parts(0).ToString.Replace("*", "").Trim
                                ulist = ulist & parts(0).ToString.Replace("*", "").Trim & " = "
                                If vlist.Length > 0 Then vlist = vlist + ", "

                                ' Looks up the destination's details by its trimmed name. Only the
                                ' two type groups below produce a placeholder and a value.
                                i = FindStrInArray(Fields, parts(0).ToString.Trim)

                                If i > -1 Then

                                    Dim p() As String = Fields(i).Split("|"c)

                                    If p.Length >= 2 Then

                                        Select Case p(1).ToUpper

                                            Case "NVARCHAR", "VARCHAR"
                                                Dim pname As String = "@p" & pvals.Count.ToString
                                                ' Text is cut to the declared length in the third
                                                ' part. A 40-character source going into a column of
                                                ' length 30 stores its first 30 characters.
                                                pvals.Add(Microsoft.VisualBasic.Left(row(parts(1).ToString).ToString, Val(p(2))))
                                                vlist = vlist & pname
                                                ulist = ulist & pname

                                            Case "MONEY", "NUMERIC"
                                                Dim ITEM As String = row(parts(1).ToString).ToString
                                                ' An empty numeric cell becomes 0. Parsing uses the
                                                ' invariant culture and accepts thousands
                                                ' separators, a decimal point and exponents, so
                                                ' 1,234.50 gives 1234.50 whatever the machine's
                                                ' regional settings.
                                                If ITEM.Length = 0 Then ITEM = "0"
                                                Dim SQLItem As Decimal = Decimal.Parse(ITEM, Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.InvariantCulture)
                                                Dim pname As String = "@p" & pvals.Count.ToString
                                                pvals.Add(SQLItem)
                                                vlist = vlist & pname
                                                ulist = ulist & pname
                                                ' When the source column is named QUANTITY, in any
                                                ' letter case, its value also feeds the stock
                                                ' adjustment recorded after a successful write.
                                                If parts(1).ToString.ToUpper = "QUANTITY" Then
                                                    StockQty = SQLItem
                                                    IsQty = True
                                                End If
                                        End Select

                                        If p.Length = 4 Then
                                            If p(3).ToUpper = "PRIMARY KEY" Then

                                                ' PKRaw keeps the truncated key for the @pk
                                                ' parameter. PKVal is the same value with single
                                                ' quotes doubled, and it is the form passed to
                                                ' PK_Exist and StoreADJUSTMENT.
                                                PKFld = parts(0).ToString.Replace("*", "").Trim
                                                PKRaw = Microsoft.VisualBasic.Left(row(parts(1).ToString).ToString, Val(p(2)))
                                                PKVal = PKRaw.Replace("'", "''")

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next str
                Catch ex As Exception
                    ' A lookup or conversion failure here ends the row loop at ImportEnd. Rows
                    ' already written stay in the table, and the summary is still shown with an OK
                    ' result.
                    pfrm.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                    GoTo ImportEnd
                End Try
SkipCheck:
                ' Jumping to Line_Skip bypasses both writes and goes straight to the next row.
                ' SkipLine is reset first because it is declared outside the row loop.
                If SkipLine Then
                    SkipLine = False
                    GoTo Line_Skip
                End If

                ' A key not yet in Products is inserted. Otherwise control falls through to the
                ' UPDATE below, and a successful insert jumps past that update.
                If Not DBStuff.PK_Exist("Products", PKFld, PKVal) Then        ' new record - no primary key

                    Dim sqlstr As String = "INSERT INTO Products (" & flist & ") VALUES (" & vlist & ")"

                    Try
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                Dim icmd As New SqlCeCommand(sqlstr, cn_SQLCE)
                                AddValueParameters(icmd.Parameters, pvals)
                                icmd.ExecuteNonQuery()
                                icmd.Dispose()
                            Case ServerTypes.DBENGINE
                                Dim icmd As New SqlCommand(sqlstr, cn_SQL)
                                AddValueParameters(icmd.Parameters, pvals)
                                icmd.ExecuteNonQuery()
                                icmd.Dispose()
                        End Select

                        insertcount += 1

                        If IsQty Then
                            ' The quantity is recorded as a stock movement keyed by the escaped
                            ' key. CInt rounds to the nearest whole number with ties to even, so
                            ' 2.5 becomes 2.
                            DBStuff.StoreADJUSTMENT(TRXTypes.StockMovementSETQTYBYIMPORT, PKVal, CInt(StockQty))
                        End If

                        GoTo line_ok

                    Catch ex As SqlCeException
                        ' A duplicate key stops the whole import with a message, and any other SQL
                        ' CE error stops it too. An exception with no error entries is ignored,
                        ' and that row counts as neither inserted nor updated.
                        If ex.Errors.Count > 0 Then
                            If ex.Errors(0).NativeError = 25016 Then  ' duplicate key
                                pfrm.Close()
                                MsgBox("You have got a duplicate entry in your import file at line " & (lines + 1).ToString & " which is mapped to the ProductCode field." & ControlChars.NewLine & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                GoTo ImportEnd
                            Else
                                pfrm.Close()
                                MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                GoTo ImportEnd
                            End If
                        End If
                        GoTo line_ok
                    Catch ex As SqlException
                        If ex.Errors.Count > 0 Then
                            If ex.Errors(0).Number = 2627 Or ex.Errors(0).Number = 2601 Then  ' duplicate key
                                pfrm.Close()
                                MsgBox("You have got a duplicate entry in your import file at line " & (lines + 1).ToString & " which is mapped to the ProductCode field." & ControlChars.NewLine & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                GoTo ImportEnd
                            Else
                                pfrm.Close()
                                MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                GoTo ImportEnd
                            End If
                        End If
                        GoTo line_ok
                    Catch ex As Exception
                        pfrm.Close()
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                        GoTo ImportEnd
                    End Try

                End If

                ' The SET list assigns every mapped column, key included, from the same @pN values
                ' the insert would have used. @pk is added after them with the unescaped key,
                ' since it is bound as a parameter.
                Dim sqlstrx As String = "UPDATE Products SET " & ulist & " WHERE " & PKFld & " = @pk"

                Try
                    Select Case config.ServerType
                        Case ServerTypes.SQLCE
                            Dim ucmd As New SqlCeCommand(sqlstrx, cn_SQLCE)
                            AddValueParameters(ucmd.Parameters, pvals)
                            ucmd.Parameters.AddWithValue("@pk", PKRaw)
                            ucmd.ExecuteNonQuery()
                            ucmd.Dispose()
                        Case ServerTypes.DBENGINE
                            Dim ucmd As New SqlCommand(sqlstrx, cn_SQL)
                            AddValueParameters(ucmd.Parameters, pvals)
                            ucmd.Parameters.AddWithValue("@pk", PKRaw)
                            ucmd.ExecuteNonQuery()
                            ucmd.Dispose()
                    End Select

                    updatecount += 1

                    If IsQty Then
                        DBStuff.StoreADJUSTMENT(TRXTypes.StockMovementSETQTYBYIMPORT, PKVal, CInt(StockQty))
                    End If

                    GoTo line_ok

                Catch ex As SqlCeException
                    ' Any reported update error stops the import at ImportEnd. An exception with
                    ' no error entries falls through to LINE_OK, and that row is not counted.
                    If ex.Errors.Count > 0 Then
                        pfrm.Close()
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Import UPDATE error!")
                        GoTo ImportEnd
                    End If
                Catch ex As SqlException
                    If ex.Errors.Count > 0 Then
                        pfrm.Close()
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Import UPDATE error!")
                        GoTo ImportEnd
                    End If
                Catch ex As Exception
                    pfrm.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Import UPDATE error!")
                    GoTo ImportEnd
                End Try
' Clears the quantity state so it cannot carry into the next row's adjustment.
LINE_OK:
                StockQty = 0.0
                IsQty = False
Line_Skip:
            Next row

' Reached after the last row or from any error stop inside the loop. lines counts only the rows
' reached so far, and the plural s is dropped when it is 1.
ImportEnd:
            pfrm.Close()
            pfrm.Dispose()
            MsgBox("Import complete." & ControlChars.NewLine & ControlChars.NewLine & _
            (insertcount.ToString + " of " + lines.ToString + " record" + IIf(lines = 1, "", "s") + " inserted.") & ControlChars.NewLine & _
            (updatecount.ToString + " of " + lines.ToString + " record" + IIf(lines = 1, "", "s") + " updated.") & ControlChars.NewLine & _
            (skipcount.ToString + " of " + lines.ToString + " record" + IIf(lines = 1, "", "s") + " skipped."), MsgBoxStyle.Information, "Import result")
            retval = Import_RV.OK
        End If

' Success and failure paths both end here, so CloseDB runs after either.
ImportFail:
        CloseDB()
        ImportTextFile = retval

    End Function

    Private Sub AddValueParameters(ByVal params As SqlCeParameterCollection, ByVal values As ArrayList)
        For k As Integer = 0 To values.Count - 1
            params.AddWithValue("@p" & k.ToString, values(k))
        Next k
    End Sub

    Private Sub AddValueParameters(ByVal params As SqlParameterCollection, ByVal values As ArrayList)
        For k As Integer = 0 To values.Count - 1
            params.AddWithValue("@p" & k.ToString, values(k))
        Next k
    End Sub

    ''' <summary>
    ''' Splits expression on delimiter except inside text wrapped in qualifier, and ignoreCase
    ''' controls how both are matched. Qualifier characters stay in the output, so a,"b,c",d with
    ''' delimiter , and qualifier " gives a, "b,c" and d. A leading delimiter yields an empty first
    ''' element, a trailing one adds no empty last element, and an empty expression returns an empty
    ''' array.
    ''' </summary>
    Public Function Split(ByVal expression As String, ByVal delimiter As String, ByVal qualifier As String, ByVal ignoreCase As Boolean) As String()
        On Error Resume Next
        Dim inString As Boolean = False
        Dim curr As Integer = 0
        Dim LastElement As Integer = 0
        Dim myArray As New ArrayList()
        Dim j As Integer = 0
        For j = 0 To expression.Length - 1
            If (Not qualifier Is Nothing) Then
                ' Near the end of the string, this Substring can ask for more characters than
                ' remain, and On Error Resume Next swallows that error.
                If String.Compare(expression.Substring(j, qualifier.Length), qualifier, ignoreCase) = 0 Then
                    inString = Not inString
                End If
            End If
            If Not inString AndAlso Not delimiter Is Nothing AndAlso String.Compare(expression.Substring(j, delimiter.Length), delimiter, ignoreCase) = 0 Then
                myArray.Add(expression.Substring(LastElement, j - LastElement))
                ' Moves exactly one character past the delimiter, so with a longer delimiter its
                ' remaining characters start the next element.
                LastElement = j + 1
            End If
        Next j
        If LastElement < expression.Length Then
            myArray.Add(expression.Substring(LastElement, expression.Length - LastElement))
        End If
        Dim myStrings(myArray.Count - 1) As String
        myArray.CopyTo(myStrings)
        Return myStrings
    End Function
End Module
