''' <summary>
''' Writes product, stock-movement and stocktake data from the application database to a file, and
''' the file's extension picks the format. For .xls, the Jet OLEDB provider opens the file as an
''' Excel sheet and one INSERT is run per row. For .txt and .csv, comma-separated text is built in
''' memory and written at the end. Each public function follows the same path: delete any existing
''' file, show the hourglass, open the database, fill a DataSet table named Export with the adapter
''' for config.ServerType, stop if there are no rows, then write the rows while a frmProgress bar
''' advances. They share the ProcessingAbort flag, which is checked before each row, and each
''' Finally block calls CloseDB and clears the hourglass. A function returns True only after every
''' row is written and the success message is shown, and False on any other exit.
''' </summary>
Module Export

    ''' <summary>
    ''' Exports every row of Products, with no filter, to filename. It returns False on a cancel, on
    ''' a database or file error already reported in a message box, when there are no rows, or when
    ''' the extension is not .xls, .txt or .csv.
    ''' </summary>
    Public Function ExportProducts(ByVal filename As String) As Boolean

        Dim ds As New DataSet
        Dim sql As String
        ' Counts only the rows actually written, so the success message reports exactly what
        ' reached the file.
        Dim rowcount As Integer = 0

        ' Check and overwrite file if already exists
        Try
            ' Deleting first means the Excel path starts from a workbook with no old sheet and the
            ' text path never mixes with old content. If the file cannot be deleted, for example
            ' because it is open elsewhere, Kill throws and the Catch below reports it.
            If System.IO.File.Exists(filename) Then Kill(filename)
        Catch ex As Exception
            MsgBox("Error trying to overwrite " & filename & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Export error!")
            ' Nothing has been opened yet, so leaving here needs no cleanup and the result stays
            ' at its default of False.
            Exit Function
        End Try

        Try

            ' The hourglass goes on before OpenDB, so the Finally block below, which turns it off,
            ' also covers the failed-open Return.
            Common.Hourglass(True)
            ' A failed connection returns False with no message of its own here, and Finally still
            ' calls CloseDB.
            If Not OpenDB() Then Return False

            ' Get all data
            sql = "SELECT ProductCode,ProductCode2,LongDescription,ShortDescription,BuyPrice,SellPrice,MinStockLevel,SupplierCode,ProductGroup,Zone,AF1,AF2,AF3,AF4,Quantity,Consumable FROM Products"

            ' Default all queries to config server type
            Select Case config.ServerType
                ' Both branches map the adapter's default result name "Table" to "Export", so the
                ' code after the Select finds the rows under ds.Tables("Export") whichever engine
                ' filled them.
                Case Common.ServerTypes.SQLCE
                    Dim da As New SqlServerCe.SqlCeDataAdapter(sql, cn_SQLCE)
                    da.TableMappings.Add("Table", "Export")
                    da.Fill(ds)
                    da.Dispose()
                ' If config.ServerType matches neither case, nothing is filled and
                ' ds.Tables("Export") is Nothing, so the row check below throws and the Catch
                ' shows the message.
                Case Common.ServerTypes.DBENGINE
                    Dim da As New SqlClient.SqlDataAdapter(sql, cn_SQL)
                    da.TableMappings.Add("Table", "Export")
                    da.Fill(ds)
                    da.Dispose()
            End Select

            ' An empty result warns and returns False before any new file is made, so a file
            ' deleted above is not replaced.
            If ds.Tables("Export").Rows.Count <= 0 Then
                Common.Hourglass(False)
                MsgBox("No products to export!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Export error")
                Return False
            End If

            ' The extension is lowercased, so "Stock.XLS" and "stock.xls" both take the Excel
            ' path. Any unlisted extension leaves the Select without writing, and the function
            ' returns False.
            Select Case System.IO.Path.GetExtension(filename).ToLower
                Case ".xls"
                    ' Save to Excel file using OLEDB
                    Dim table As String = "Products"
                    Dim cn As OleDb.OleDbConnection
                    cn = New OleDb.OleDbConnection
                    ' Jet treats the workbook at filename as a database. HDR=YES makes the first
                    ' sheet row hold the column names, so the CREATE TABLE below yields the header
                    ' row and each INSERT adds one row beneath it.
                    cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & filename & ";" & _
                                          "Extended Properties=""Excel 8.0;HDR=YES"""
                    cn.Open()
                    ' The sheet named by table gets char(255) text columns, with double for
                    ' prices, stock level, quantity and Consumable, in the same order the INSERT
                    ' lists them.
                    sql = "CREATE TABLE " & table & " ([ProductCode] char(255)," & _
                                                    " [ProductCode2] char(255)," & _
                                                    " [LongDescription] char(255)," & _
                                                    " [ShortDescription] char(255)," & _
                                                    " [BuyPrice] double," & _
                                                    " [SellPrice] double," & _
                                                    " [MinStockLevel] double," & _
                                                    " [SupplierCode] char(255)," & _
                                                    " [ProductGroup] char(255)," & _
                                                    " [Zone] char(255)," & _
                                                    " [AF1] char(255)," & _
                                                    " [AF2] char(255)," & _
                                                    " [AF3] char(255)," & _
                                                    " [AF4] char(255)," & _
                                                    " [Quantity] double," & _
                                                    " [Consumable] double )"
                    ' This one command is reused for every row by swapping its CommandText, and it
                    ' is disposed after the loop.
                    Dim cmd As New OleDb.OleDbCommand(sql, cn)
                    cmd.ExecuteNonQuery()
                    Dim frm As frmProgress = New frmProgress
                    frm.pb1.Maximum = ds.Tables("Export").Rows.Count
                    frm.pb1.Value = 0
                    frm.lblMessage.Text = "Exporting..."
                    frm.Show()
                    ' Reset before the loop, so a cancel left over from an earlier run does not
                    ' stop this one at its first row.
                    ProcessingAbort = False
                    For Each dr As DataRow In ds.Tables("Export").Rows
                        ' On cancel, the progress form and sheet connection are closed and the
                        ' function returns False. Rows inserted so far stay in the workbook, and
                        ' Finally still runs.
                        If ProcessingAbort Then
                            frm.Close()
                            cn.Close()
                            Exit Function
                        End If

                        ' Text values are wrapped in single quotes with any single quote doubled,
                        ' so a code O'Brien is written as 'O''Brien' inside the VALUES list.
                        sql = "INSERT INTO " & table & " ([ProductCode], " & _
                                                          "[ProductCode2], " & _
                                                          "[LongDescription], " & _
                                                          "[ShortDescription], " & _
                                                          "[BuyPrice], " & _
                                                          "[SellPrice], " & _
                                                          "[MinStockLevel], " & _
                                                          "[SupplierCode], " & _
                                                          "[ProductGroup], " & _
                                                          "[Zone], " & _
                                                          "[AF1], " & _
                                                          "[AF2], " & _
                                                          "[AF3], " & _
                                                          "[AF4], " & _
                                                          "[Quantity], " & _
                                                          "[Consumable] )" & _
                              "VALUES (" & "'" & dr.Item("ProductCode").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("ProductCode2").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("LongDescription").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("ShortDescription").ToString.Replace("'", "''") & "',"
                        ' Numeric fields go through SqlNumber, so a missing price becomes NULL
                        ' rather than an empty slot between two commas.
                        sql = sql & SqlNumber(dr.Item("BuyPrice")) & ","
                        sql = sql & SqlNumber(dr.Item("SellPrice")) & ","
                        sql = sql & SqlNumber(dr.Item("MinStockLevel")) & ","
                        sql = sql & "'" & dr.Item("SupplierCode").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("ProductGroup").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("Zone").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("AF1").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("AF2").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("AF3").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("AF4").ToString.Replace("'", "''") & "',"
                        sql = sql & SqlNumber(dr.Item("Quantity")) & ","
                        sql = sql & SqlNumber(dr.Item("Consumable")) & ")"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        rowcount = rowcount + 1
                        ' Refresh forces the bar and form to repaint after each row, because the
                        ' loop keeps the thread busy until it ends.
                        frm.pb1.Increment(1)
                        frm.pb1.Invalidate()
                        frm.pb1.Refresh()
                        frm.Refresh()
                    Next
                    frm.Close()
                    frm.Dispose()
                    cmd.Dispose()
                    ds.Dispose()
                    cn.Close()
                    cn.Dispose()
                    cn = Nothing
                    Common.Hourglass(False)
                    ' IIf chooses the plural: 1 gives "1 record exported successfully" and 250
                    ' gives "250 records exported successfully".
                    MsgBox(rowcount.ToString & " record" & IIf(rowcount = 1, "", "s") & " exported successfully", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Export Products")
                    Return True

                Case ".txt", ".csv"
                    ' Save to CSV/TXT file
                    Dim str As String
                    ' The header names the columns in SELECT order, and the loop below writes each
                    ' field by index in that same order.
                    str = "ProductCode,ProductCode2,LongDescription,ShortDescription,BuyPrice,SellPrice,MinStockLevel,SupplierCode,ProductGroup,Zone,AF1,AF2,AF3,AF4,Quantity,Consumable" & vbCrLf
                    Dim frm As frmProgress = New frmProgress
                    frm.pb1.Maximum = ds.Tables("Export").Rows.Count
                    frm.pb1.Value = 0
                    frm.lblMessage.Text = "Exporting..."
                    frm.Show()
                    ProcessingAbort = False
                    ' line is rebuilt for each row, while str holds the header and every line in
                    ' memory until the single write after the loop.
                    Dim line As String = ""
                    For Each dr As DataRow In ds.Tables("Export").Rows
                        If ProcessingAbort Then
                            frm.Close()
                            Exit Function
                        End If
                        line = ""

                        Dim i As Integer

                        ' A comma goes before every field except index 0. A DBNull field still
                        ' adds its comma and leaves the slot empty, so a missing ProductCode2
                        ' gives "A1,,Long text,...".
                        For i = 0 To dr.ItemArray.Length - 1
                            Dim v As String
                            ' Only three groups of type codes are handled: Empty or DBNull, Double
                            ' or Decimal, and String. A value with any other type code adds
                            ' neither text nor a separator.
                            Select Case System.Type.GetTypeCode(dr.Item(i).GetType)
                                Case TypeCode.Empty, TypeCode.DBNull
                                    If i > 0 Then line = line & ","

                                Case TypeCode.Double, TypeCode.Decimal
                                    If i > 0 Then line = line & ","
                                    ' Numbers use ToString in the current culture here, unlike the
                                    ' Excel path, which goes through SqlNumber.
                                    line = line & dr.Item(i).ToString

                                Case TypeCode.String
                                    ' Escape any existing quotes with another set of quotes
                                    v = dr.Item(i).ToString.Replace("""", """""")
                                    ' If there's a comma or a quote in this field then surround the WHOLE string with double quotes (""")
                                    If InStr(v, ",") > 0 Or InStr(v, """") > 0 Then v = """" & v & """"
                                    If i > 0 Then line = line & ","
                                    ' Trim runs after any quoting, so an unquoted value loses its
                                    ' outer spaces while a quoted one keeps its inner spaces. For
                                    ' example, the text 5" nail becomes 5"" nail and, now holding
                                    ' a quote, is written as "5"" nail".
                                    line = line & v.Trim
                            End Select
                        Next
                        str = str & line & vbCrLf
                        rowcount = rowcount + 1
                        frm.pb1.Increment(1)
                        frm.pb1.Invalidate()
                        frm.pb1.Refresh()
                        frm.Refresh()
                    Next
                    ' Appending is off, so the text replaces any file at filename. Because this
                    ' write happens only after the loop, a cancelled text export writes nothing.
                    My.Computer.FileSystem.WriteAllText(filename, str, False)
                    frm.Close()
                    frm.Dispose()
                    ds.Dispose()
                    Common.Hourglass(False)
                    MsgBox(rowcount.ToString & " record" & IIf(rowcount = 1, "", "s") & " exported successfully", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Export Products")
                    Return True
            End Select

        Catch ex As Exception
            ' Any exception in the query, sheet or write shows its message and leaves the result
            ' False. Rows already inserted into a workbook stay there.
            Common.Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Export error!")
        Finally
            ' Runs on every exit from this Try, including Return True, a cancel and the failed
            ' open, so the database is closed and the cursor restored each time.
            CloseDB()
            Common.Hourglass(False)
        End Try

    End Function

    ''' <summary>
    ''' Exports transactions oldest first by DTS, narrowed by where_clause. The clause text is
    ''' inserted as given after WHERE, and an empty string exports every transaction. TRXType codes
    ''' for stock in and out are written as IN and OUT in both formats.
    ''' </summary>
    Public Function ExportMovements(ByVal filename As String, ByVal where_clause As String) As Boolean

        Dim ds As New DataSet
        Dim sql As String
        Dim rowcount As Integer = 0

        ' Check and overwrite file if already exists
        Try
            If System.IO.File.Exists(filename) Then Kill(filename)
        Catch ex As Exception
            MsgBox("Error trying to overwrite " & filename & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Export error!")
            Exit Function
        End Try

        Try

            Common.Hourglass(True)
            If Not OpenDB() Then Return False

            ' Get all data
            sql = "SELECT TRXType,OpID,RefNo,ProductCode,SerialNo,Quantity,DTS FROM Transactions "
            ' The base text ends with a space and ORDER BY starts with one. For example,
            ' "ProductCode = 'A1'" yields "... FROM Transactions WHERE ProductCode = 'A1' ORDER BY
            ' DTS ASC".
            If where_clause.Length > 0 Then sql = sql & "WHERE " & where_clause
            sql = sql & " ORDER BY DTS ASC"

            ' Default all queries to config server type
            Select Case config.ServerType
                Case Common.ServerTypes.SQLCE
                    Dim da As New SqlServerCe.SqlCeDataAdapter(sql, cn_SQLCE)
                    da.TableMappings.Add("Table", "Export")
                    da.Fill(ds)
                    da.Dispose()
                Case Common.ServerTypes.DBENGINE
                    Dim da As New SqlClient.SqlDataAdapter(sql, cn_SQL)
                    da.TableMappings.Add("Table", "Export")
                    da.Fill(ds)
                    da.Dispose()
            End Select

            If ds.Tables("Export").Rows.Count <= 0 Then
                Common.Hourglass(False)
                MsgBox("No records to export!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Export error")
                ' As in ExportProducts, no file is created when the filter matches nothing.
                Return False
            End If

            Select Case System.IO.Path.GetExtension(filename).ToLower
                Case ".xls"
                    ' Save to Excel file using OLEDB
                    Dim table As String = "Movements"
                    Dim cn As OleDb.OleDbConnection
                    cn = New OleDb.OleDbConnection
                    cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & filename & ";" & _
                                          "Extended Properties=""Excel 8.0;HDR=YES"""
                    cn.Open()
                    ' The first sheet column is named Type, not TRXType, because it receives the
                    ' mapped text rather than the code. DTS is kept as text.
                    sql = "CREATE TABLE " & table & " ([Type] char(255)," & _
                                                    " [OpID] char(255)," & _
                                                    " [RefNo] char(255)," & _
                                                    " [ProductCode] char(255)," & _
                                                    " [SerialNo] char(255)," & _
                                                    " [Quantity] double," & _
                                                    " [DTS] char(255) )"
                    Dim cmd As New OleDb.OleDbCommand(sql, cn)
                    cmd.ExecuteNonQuery()
                    Dim frm As frmProgress = New frmProgress
                    frm.pb1.Maximum = ds.Tables("Export").Rows.Count
                    frm.pb1.Value = 0
                    frm.lblMessage.Text = "Exporting..."
                    frm.Show()
                    ProcessingAbort = False
                    For Each dr As DataRow In ds.Tables("Export").Rows
                        ' A cancel keeps the rows inserted so far and returns False. Finally still
                        ' closes the database.
                        If ProcessingAbort Then
                            frm.Close()
                            cn.Close()
                            Exit Function
                        End If

                        sql = "INSERT INTO " & table & " ([Type], " & _
                                                          "[OpID], " & _
                                                          "[RefNo], " & _
                                                          "[ProductCode], " & _
                                                          "[SerialNo], " & _
                                                          "[Quantity], " & _
                                                          "[DTS] )"
                        Dim transaction_type As String = ""
                        ' The cell is compared with each Common.TRXTypes value, and a code that
                        ' matches neither is written as its own text.
                        Select Case dr.Item("TRXType")
                            Case Common.TRXTypes.StockMovementIN
                                transaction_type = "IN"
                            Case Common.TRXTypes.StockMovementOUT
                                transaction_type = "OUT"
                            Case Else
                                transaction_type = dr.Item("TRXType").ToString
                        End Select

                        ' transaction_type now holds IN, OUT, or the code's text from the Select
                        ' above.
                        sql = sql & "VALUES ('" & transaction_type & "',"
                        sql = sql & "'" & dr.Item("OpID").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("RefNo").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("ProductCode").ToString.Replace("'", "''") & "',"
                        sql = sql & "'" & dr.Item("SerialNo").ToString.Replace("'", "''") & "',"
                        sql = sql & SqlNumber(dr.Item("Quantity")) & ","
                        ' DTS is written in the form its ToString gives under the current culture
                        ' and lands in the char(255) text column.
                        sql = sql & "'" & dr.Item("DTS").ToString & "'"
                        sql = sql & ")"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        rowcount = rowcount + 1
                        frm.pb1.Increment(1)
                        frm.pb1.Invalidate()
                        frm.pb1.Refresh()
                        frm.Refresh()
                    Next
                    frm.Close()
                    frm.Dispose()
                    cmd.Dispose()
                    ds.Dispose()
                    cn.Close()
                    cn.Dispose()
                    cn = Nothing
                    Common.Hourglass(False)
                    MsgBox(rowcount.ToString & " record" & IIf(rowcount = 1, "", "s") & " exported successfully", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Export Stock Movements")
                    Return True

                Case ".txt", ".csv"
                    ' Save to CSV/TXT file
                    Dim str As String
                    ' Type replaces TRXType in the header to match the mapped values written at
                    ' index 0.
                    str = "Type,OpID,RefNo,ProductCode,SerialNo,Quantity,DTS" & vbCrLf
                    Dim frm As frmProgress = New frmProgress
                    frm.pb1.Maximum = ds.Tables("Export").Rows.Count
                    frm.pb1.Value = 0
                    frm.lblMessage.Text = "Exporting..."
                    frm.Show()
                    ProcessingAbort = False
                    Dim line As String = ""
                    For Each dr As DataRow In ds.Tables("Export").Rows
                        If ProcessingAbort Then
                            frm.Close()
                            Exit Function
                        End If
                        line = ""

                        Dim i As Integer

                        For i = 0 To dr.ItemArray.Length - 1
                            Select Case System.Type.GetTypeCode(dr.Item(i).GetType)
                                Case TypeCode.Empty, TypeCode.DBNull
                                    If i > 0 Then line = line & ","

                                ' TRXType is the first selected column, so a numeric value at
                                ' index 0 is mapped. Val parses its text, so a Double 1 gives "1",
                                ' then 1, which is compared with the enum values.
                                Case TypeCode.Double, TypeCode.Decimal
                                    If i > 0 Then line = line & ","
                                    If i = 0 Then
                                        ' Transaction Type
                                        Select Case Val(dr.Item(i).ToString)
                                            Case Common.TRXTypes.StockMovementIN
                                                line = line & "IN"
                                            Case Common.TRXTypes.StockMovementOUT
                                                line = line & "OUT"
                                            Case Else
                                                line = line & dr.Item(i).ToString.Trim
                                        End Select
                                    Else
                                        ' Other numeric fields, such as Quantity, are written in
                                        ' current-culture ToString form and trimmed.
                                        line = line & dr.Item(i).ToString.Trim
                                    End If

                                ' DateTime values take the text path, so DTS is written in its
                                ' ToString form and quoted if that text contains a comma.
                                Case TypeCode.DateTime, TypeCode.String
                                    ' Escape any existing quotes with another set of quotes
                                    Dim v As String = dr.Item(i).ToString.Replace("""", """""")
                                    ' If there's a comma or a quote in this field then surround the WHOLE string with double quotes (""")
                                    If InStr(v, ",") > 0 Or InStr(v, """") > 0 Then v = """" & v.Trim & """"
                                    If i > 0 Then line = line & ","
                                    ' Here Trim also runs inside the quotes, so " a,b " is written
                                    ' as "a,b". ExportProducts keeps the inner spaces instead.
                                    line = line & v.Trim
                            End Select
                        Next
                        str = str & line & vbCrLf
                        rowcount = rowcount + 1
                        frm.pb1.Increment(1)
                        frm.pb1.Invalidate()
                        frm.pb1.Refresh()
                        frm.Refresh()
                    Next
                    ' As in ExportProducts, a cancelled run reaches this write never, so it leaves
                    ' no file.
                    My.Computer.FileSystem.WriteAllText(filename, str, False)
                    frm.Close()
                    frm.Dispose()
                    ds.Dispose()
                    Common.Hourglass(False)
                    MsgBox(rowcount.ToString & " record" & IIf(rowcount = 1, "", "s") & " exported successfully", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Export Stock Movements")
                    Return True
            End Select

        Catch ex As Exception
            Common.Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Export error!")
        Finally
            CloseDB()
            Common.Hourglass(False)
        End Try

    End Function

    ''' <summary>
    ''' Exports the same filtered, DTS-ordered transaction query as ExportMovements, but keeps only
    ''' ProductCode, Quantity and DTS in both formats. The remaining selected columns are read and
    ''' then dropped while writing.
    ''' </summary>
    Public Function ExportStocktake(ByVal filename As String, ByVal where_clause As String) As Boolean

        Dim ds As New DataSet
        Dim sql As String
        Dim rowcount As Integer = 0

        ' Check and overwrite file if already exists
        Try
            If System.IO.File.Exists(filename) Then Kill(filename)
        Catch ex As Exception
            MsgBox("Error trying to overwrite " & filename & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Export error!")
            Exit Function
        End Try

        Try

            Common.Hourglass(True)
            If Not OpenDB() Then Return False

            ' Get all data
            sql = "SELECT TRXType,OpID,RefNo,ProductCode,SerialNo,Quantity,DTS FROM Transactions "
            If where_clause.Length > 0 Then sql = sql & "WHERE " & where_clause
            sql = sql & " ORDER BY DTS ASC"

            ' Default all queries to config server type
            Select Case config.ServerType
                Case Common.ServerTypes.SQLCE
                    Dim da As New SqlServerCe.SqlCeDataAdapter(sql, cn_SQLCE)
                    da.TableMappings.Add("Table", "Export")
                    da.Fill(ds)
                    da.Dispose()
                Case Common.ServerTypes.DBENGINE
                    Dim da As New SqlClient.SqlDataAdapter(sql, cn_SQL)
                    da.TableMappings.Add("Table", "Export")
                    da.Fill(ds)
                    da.Dispose()
            End Select

            If ds.Tables("Export").Rows.Count <= 0 Then
                Common.Hourglass(False)
                MsgBox("No records to export!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Export error")
                Return False
            End If

            Select Case System.IO.Path.GetExtension(filename).ToLower
                Case ".xls"
                    ' Save to Excel file using OLEDB
                    Dim table As String = "Stocktake"
                    Dim cn As OleDb.OleDbConnection
                    cn = New OleDb.OleDbConnection
                    cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & filename & ";" & _
                                          "Extended Properties=""Excel 8.0;HDR=YES"""
                    cn.Open()
                    ' Only three sheet columns are created, matching the three-field INSERT below.
                    sql = "CREATE TABLE " & table & " ([ProductCode] char(255)," & _
                                                    " [Quantity] double," & _
                                                    " [DTS] char(255) )"
                    Dim cmd As New OleDb.OleDbCommand(sql, cn)
                    cmd.ExecuteNonQuery()
                    Dim frm As frmProgress = New frmProgress
                    frm.pb1.Maximum = ds.Tables("Export").Rows.Count
                    frm.pb1.Value = 0
                    frm.lblMessage.Text = "Exporting..."
                    frm.Show()
                    ProcessingAbort = False
                    For Each dr As DataRow In ds.Tables("Export").Rows
                        If ProcessingAbort Then
                            frm.Close()
                            cn.Close()
                            Exit Function
                        End If

                        sql = "INSERT INTO " & table & " ([ProductCode], " & _
                                                          "[Quantity], " & _
                                                          "[DTS] )"

                        ' The opening quote for ProductCode sits in "VALUES ('", so the next line
                        ' closes it after doubling any single quote in the code.
                        sql = sql & "VALUES ('"
                        sql = sql & dr.Item("ProductCode").ToString.Replace("'", "''") & "',"
                        sql = sql & SqlNumber(dr.Item("Quantity")) & ","
                        sql = sql & "'" & dr.Item("DTS").ToString & "'"
                        sql = sql & ")"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        rowcount = rowcount + 1
                        frm.pb1.Increment(1)
                        frm.pb1.Invalidate()
                        frm.pb1.Refresh()
                        frm.Refresh()
                    Next
                    frm.Close()
                    frm.Dispose()
                    cmd.Dispose()
                    ds.Dispose()
                    cn.Close()
                    cn.Dispose()
                    cn = Nothing
                    Common.Hourglass(False)
                    MsgBox(rowcount.ToString & " record" & IIf(rowcount = 1, "", "s") & " exported successfully", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Export Stock Take")
                    Return True

                Case ".txt", ".csv"
                    ' Save to CSV/TXT file
                    Dim str As String
                    ' The header lists only the three kept columns, in the order they occur in the
                    ' SELECT.
                    str = "ProductCode,Quantity,DTS" & vbCrLf
                    Dim frm As frmProgress = New frmProgress
                    frm.pb1.Maximum = ds.Tables("Export").Rows.Count
                    frm.pb1.Value = 0
                    frm.lblMessage.Text = "Exporting..."
                    frm.Show()
                    ProcessingAbort = False
                    Dim line As String = ""
                    For Each dr As DataRow In ds.Tables("Export").Rows
                        If ProcessingAbort Then
                            frm.Close()
                            Exit Function
                        End If
                        line = ""

                        Dim i As Integer
                        ' Each field's value is worked out first and kept only if its column is
                        ' one of the three. With the seven selected columns, that keeps indexes 3,
                        ' 5 and 6.
                        For i = 0 To dr.ItemArray.Length - 1
                            Dim v As String = ""
                            Select Case System.Type.GetTypeCode(dr.Item(i).GetType)
                                Case TypeCode.Empty, TypeCode.DBNull
                                    ' Empty or DBNull gives an empty value. A type code outside
                                    ' the three cases also leaves v as the empty string it started
                                    ' with.
                                    v = ""

                                Case TypeCode.Double, TypeCode.Decimal
                                    ' Numbers keep their current-culture ToString form and are not
                                    ' trimmed on this path.
                                    v = dr.Item(i).ToString

                                Case TypeCode.DateTime, TypeCode.String
                                    ' Escape any existing quotes with another set of quotes
                                    Dim s As String = dr.Item(i).ToString.Replace("""", """""")
                                    ' If there's a comma or a quote in this field then surround the WHOLE string with double quotes (""")
                                    If InStr(s, ",") > 0 Or InStr(s, """") > 0 Then s = """" & s & """"
                                    v = s
                            End Select
                            ' Column names are compared uppercased, so the match does not depend
                            ' on the case the database returns them in.
                            Dim c As String = ds.Tables("Export").Columns(i).ColumnName.ToUpper
                            If c = "PRODUCTCODE" OrElse c = "QUANTITY" OrElse c = "DTS" Then
                                ' The separator depends on line already holding text rather than
                                ' on the index, because the first kept field sits at index 3, not
                                ' 0.
                                If line.Length > 0 Then line = line & ","
                                line = line & v
                            End If
                        Next
                        str = str & line & vbCrLf
                        rowcount = rowcount + 1
                        frm.pb1.Increment(1)
                        frm.pb1.Invalidate()
                        frm.pb1.Refresh()
                        frm.Refresh()
                    Next
                    ' The whole stocktake text is written in one call after the loop, replacing
                    ' any file at filename.
                    My.Computer.FileSystem.WriteAllText(filename, str, False)
                    frm.Close()
                    frm.Dispose()
                    ds.Dispose()
                    Common.Hourglass(False)
                    MsgBox(rowcount.ToString & " record" & IIf(rowcount = 1, "", "s") & " exported successfully", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Export Stock Take")
                    Return True
            End Select

        Catch ex As Exception
            ' Shows the exception text and leaves the result False. Finally below still closes the
            ' database.
            Common.Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Export error!")
        Finally
            CloseDB()
            Common.Hourglass(False)
        End Try

    End Function

    ''' <summary>
    ''' A number as a literal for the spreadsheet's INSERT: NULL when it is empty, and with a point
    ''' as the decimal separator whatever the culture.
    ''' </summary>
    Private Function SqlNumber(ByVal value As Object) As String
        If IsDBNull(value) Then Return "NULL"
        ' For example, a Decimal 12.5 under a culture that writes "12,5" comes out as "12.5".
        ' Inside the VALUES list, "12,5" would be read as two separate values.
        Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
    End Function

End Module
