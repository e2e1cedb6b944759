' Searches the Products table, shows the matches in a grid, and sends each selected row to a label
' printer as a raw command built from up to four chosen label lines. Load fills the printer,
' media, search-field and line combos and restores the saved choices from Config. The search
' button builds a SELECT from the chosen field and text and binds the result to dgSearch. The
' selection and line-choice handlers enable btnPrint only when rows are selected and at least one
' line is not None. Printing saves the choices, asks for a printer and totals the label height
' once. It then loops over the selected rows, building and sending one command per row until the
' shared ProcessingAbort flag is set.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe

Public Class frmBarcodePrinting

#Region "Form load"

    Private Sub frmBarcodePrinting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not OpenDB() Then Me.Close()

        With Me.cbPrinterType
            .Items.Clear()
            .Items.Add(PrinterTypes.Toshiba_EV4T_GS13_QM_R)
            .Items.Add(PrinterTypes.Zebra_GX420t)
            Try
                ' FindStringExact returns -1 when the saved name is not in the list, for example
                ' when it is blank, so the first entry is used instead; the Catch covers any
                ' exception raised while reading the setting.
                Dim idxPrinter As Integer = .FindStringExact(Config.BLP_PrinterType)
                .SelectedIndex = IIf(idxPrinter < 0, 0, idxPrinter)
            Catch ex As Exception
                .SelectedIndex = 0
            End Try
        End With

        With Me.cbMediaType
            .Items.Clear()
            .Items.Add(MediaTypes.ZSelect_70x32)
            Try
                Dim idxMedia As Integer = .FindStringExact(Config.BLP_MediaType)
                .SelectedIndex = IIf(idxMedia < 0, 0, idxMedia)
            Catch ex As Exception
                .SelectedIndex = 0
            End Try
        End With

        'Populate all comboboxes with DB fields
        With Me.cbFieldCombo
            ' tsbSearchbtn_Click picks its WHERE clause by SelectedIndex 0 to 12, so adding or
            ' reordering items here must be matched there. For most indices the item text is also
            ' used as the sort column name, so it must equal a column alias in the SELECT.
            .Items.Clear()
            .Items.Add("All")
            .Items.Add("Product Code")
            .Items.Add("Secondary Product Code")
            .Items.Add("Product Code + Secondary Product Code")
            .Items.Add("Long Description")
            .Items.Add("Short Description")
            .Items.Add("Supplier Code")
            .Items.Add("Product Group")
            .Items.Add("Zone")
            ' A blank custom label falls back to the generic name, which is the same fallback the
            ' search SELECT uses for its column aliases.
            .Items.Add(IIf(Config.AF1.Trim <> "", Config.AF1.Trim, "Additional Field 1"))
            .Items.Add(IIf(Config.AF2.Trim <> "", Config.AF2.Trim, "Additional Field 2"))
            .Items.Add(IIf(Config.AF3.Trim <> "", Config.AF3.Trim, "Additional Field 3"))
            .Items.Add(IIf(Config.AF4.Trim <> "", Config.AF4.Trim, "Additional Field 4"))
            .MaxDropDownItems = .Items.Count
            .SelectedIndex = 0
        End With

        'Line 1
        With Me.cbLine1
            ' btnPrint_Click reads these by index: 0 (None) adds no height, 2 and 3 (the two
            ' barcode entries) add barcode height, and any other index adds text height. Inserting
            ' or reordering items changes the label layout.
            .Items.Clear()
            .Items.Add("None")
            .Items.Add("Product Code")
            .Items.Add("Product Code (Code 39 Barcode)")
            .Items.Add("Product Code (Code 128 Barcode)")
            .Items.Add("Secondary Product Code")
            .Items.Add("Long Description")
            .Items.Add("Short Description")
            .Items.Add("Buy Price")
            .Items.Add("Sell Price")
            .Items.Add("Re-order Level")
            .Items.Add("Supplier Code")
            .Items.Add("Product Group")
            .Items.Add("Zone")
            .Items.Add(IIf(Config.AF1.Trim <> "", Config.AF1.Trim, "Additional Field 1"))
            .Items.Add(IIf(Config.AF2.Trim <> "", Config.AF2.Trim, "Additional Field 2"))
            .Items.Add(IIf(Config.AF3.Trim <> "", Config.AF3.Trim, "Additional Field 3"))
            .Items.Add(IIf(Config.AF4.Trim <> "", Config.AF4.Trim, "Additional Field 4"))
        End With

        For Each item As String In cbLine1.Items
            cbLine2.Items.Add(item)
            cbLine3.Items.Add(item)
            cbLine4.Items.Add(item)
        Next

        Dim idx As Integer

        ' Setting SelectedIndex raises SelectedValueChanged and runs cbLine_SelectedValueChanged.
        ' No grid rows exist yet, so the print button stays disabled.
        With Me.cbLine1
            .MaxDropDownItems = .Items.Count
            Try
                idx = .FindStringExact(Config.BLP_cbLine1)
                .SelectedIndex = IIf(idx < 0, 0, idx)
            Catch ex As Exception
                .SelectedIndex = 0
            End Try
        End With
        With Me.cbLine2
            .MaxDropDownItems = .Items.Count
            Try
                idx = .FindStringExact(Config.BLP_cbLine2)
                .SelectedIndex = IIf(idx < 0, 0, idx)
            Catch ex As Exception
                .SelectedIndex = 0
            End Try
        End With
        With Me.cbLine3
            .MaxDropDownItems = .Items.Count
            Try
                idx = .FindStringExact(Config.BLP_cbLine3)
                .SelectedIndex = IIf(idx < 0, 0, idx)
            Catch ex As Exception
                .SelectedIndex = 0
            End Try
        End With
        With Me.cbLine4
            .MaxDropDownItems = .Items.Count
            Try
                idx = .FindStringExact(Config.BLP_cbLine4)
                .SelectedIndex = IIf(idx < 0, 0, idx)
            Catch ex As Exception
                .SelectedIndex = 0
            End Try
        End With

        ' Printing reads this through Val, so an empty or non-numeric box gives 0 copies.
        tbCopies.Text = "1"

        ' Focus set while the form is not yet visible may not take, which is why the Shown handler
        ' sets it again.
        tsbSearch.Focus()
        Hourglass(False)
    End Sub

    Private Sub frmBarcodePrinting_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        On Error Resume Next
        tsbSearch.Focus()
    End Sub

#End Region

    Private Sub tbCopies_GotFocus(sender As Object, e As System.EventArgs)
        ' Selecting the whole text means typing replaces the copy count instead of adding to it.
        tbCopies.SelectAll()
    End Sub

    Private Sub tbCopies_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Backspace (character code 8) passes through; any other key that IsNumeric rejects is
        ' swallowed by setting Handled.
        If Asc(e.KeyChar) = 8 Then Exit Sub
        If Not IsNumeric(e.KeyChar) Then e.Handled = True
    End Sub

#Region "Search methods"

    Private Sub tsbSearchbtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSearchbtn.Click
        Dim strText As String = tsbSearch.Text.Trim
        ' The query text stays selected, so the next search can be typed straight over it.
        tsbSearch.SelectAll()
        tsbSearch.Focus()

        ' An empty query returns before the grid is touched, so the previous results stay on
        ' screen.
        If strText.Length = 0 Then Exit Sub

        Hourglass(True)
        ' The aliases become the grid column names, so they must match the sort names taken from
        ' cbFieldCombo. A custom AF label is placed inside square brackets as the alias.
        Dim sql_fields As String = "SELECT ProductCode AS [Product Code], ProductCode2 AS [Secondary Product Code], LongDescription AS [Long Description], ShortDescription AS [Short Description], BuyPrice AS [Buy Price], SellPrice AS [Sell Price], MinStockLevel AS [Re-order Level], SupplierCode AS [Supplier Code], ProductGroup AS [Product Group], Zone, AF1 AS [" & IIf(Config.AF1.Trim <> "", Config.AF1, "Additional Field 1") & "], " & _
                                            "AF2 AS [" & IIf(Config.AF2.Trim <> "", Config.AF2, "Additional Field 2") & "], " & _
                                            "AF3 AS [" & IIf(Config.AF3.Trim <> "", Config.AF3, "Additional Field 3") & "], " & _
                                            "AF4 AS [" & IIf(Config.AF4.Trim <> "", Config.AF4, "Additional Field 4") & "] " & _
                                  "FROM Products "

        Dim sortfield As String = ""

        'Replace any user wildcard in search text with sql wildcard
        Dim sql_like As String = ""
        ' Without an asterisk the search is exact: "AB12" becomes = 'AB12'. With one it becomes a
        ' pattern: "AB*" becomes LIKE 'AB%', which matches any value starting with AB.
        If Not strText.Contains("*") Then
            sql_like = "=" 'equals
        Else
            sql_like = "LIKE" 'resort to sql wildcard
            strText = strText.Replace("*", "%")
        End If

        'Escape quotes in search text
        strText = strText.Replace("'", "''")

        'Add final part of SQL
        Dim sql_where As String = ""
        ' Cases 0 and 3 sort by Product Code because their item text is not a column name. Every
        ' other case sorts by its own item text, so that text must match an alias.
        Select Case cbFieldCombo.SelectedIndex
            Case 0 'all
                sql_where = "WHERE [ProductCode] " & sql_like & " '" & strText & "' OR [ProductCode2] " & sql_like & " '" & strText & "' OR [LongDescription] " & sql_like & " '" & strText & "' OR [ShortDescription] " & sql_like & " '" & strText & "' OR [SupplierCode] " & sql_like & " '" & strText & "' OR [ProductGroup] " & sql_like & " '" & strText & "' OR [Zone] " & sql_like & " '" & strText & "' OR [AF1] " & sql_like & " '" & strText & "' OR [AF2] " & sql_like & " '" & strText & "' OR [AF3] " & sql_like & " '" & strText & "' OR [AF4] " & sql_like & " '" & strText & "'"
                sortfield = "Product Code"
            Case 1 'Product Code
                sql_where = "WHERE [ProductCode] " & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case 2 'Secondary Product Code
                sql_where = "WHERE [ProductCode2] " & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case 3 'Product Code and Secondary Product Code
                sql_where = "WHERE [ProductCode] " & sql_like & " '" & strText & "' OR [ProductCode2] " & sql_like & " '" & strText & "'"
                sortfield = "Product Code"
            Case 4 'Long Desc
                sql_where = "WHERE [LongDescription] " & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case 5 'Short Desc
                sql_where = "WHERE [ShortDescription]" & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case 6 'Supplier Code
                sql_where = "WHERE [SupplierCode]" & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case 7 'Product Group
                sql_where = "WHERE [ProductGroup]" & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case 8 'Zone
                sql_where = "WHERE [Zone]" & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case 9 'AF1
                sql_where = "WHERE [AF1]" & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case 10 'AF2
                sql_where = "WHERE [AF2]" & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case 11 'AF3
                sql_where = "WHERE [AF3]" & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case 12 'AF4
                sql_where = "WHERE [AF4]" & sql_like & " '" & strText & "'"
                sortfield = cbFieldCombo.SelectedItem
            Case Else
                Exit Sub
        End Select
        sql_fields = sql_fields & sql_where

        'Set and fill dataset
        Try
            Dim ds As New DataSet
            ' Config.ServerType selects the adapter class for the module-level connection: the
            ' compact-edition connection cn_SQLCE or the SQL Server connection cn_SQL.
            Select Case Config.ServerType
                Case ServerTypes.SQLCE
                    Dim da As New SqlCeDataAdapter(sql_fields, cn_SQLCE)
                    ' The adapter's default result table is named "Table", so it is renamed here
                    ' to match the DataMember set below.
                    da.TableMappings.Add("Table", "SearchResults")
                    da.Fill(ds)
                    da.Dispose()
                Case ServerTypes.DBENGINE
                    Dim da As New SqlDataAdapter(sql_fields, cn_SQL)
                    da.TableMappings.Add("Table", "SearchResults")
                    da.Fill(ds)
                    da.Dispose()
            End Select
            dgSearch.DataSource = ds
            dgSearch.DataMember = "SearchResults"

            'Sort
            dgSearch.Sort(dgSearch.Columns(sortfield), System.ComponentModel.ListSortDirection.Ascending)
            ' Clearing the selection leaves no row selected until the user picks one. It also
            ' raises SelectionChanged, which updates the counter and the print button.
            dgSearch.ClearSelection()

            Hourglass(False)
        Catch ex As Exception
            Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating search results.")
        End Try

        ' The box is reset for the new results. If it was ticked, unticking it raises
        ' CheckedChanged, which clears the selection again.
        Me.cbSelectALL.Checked = False
    End Sub

    Private Sub dgSearch_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgSearch.SelectionChanged
        On Error Resume Next

        ' The counter shows, for example, "3 of 40 selected".
        lblSelectedCounter.Text = dgSearch.SelectedRows.Count.ToString & " of " & dgSearch.RowCount.ToString & " selected"

        ' Printing needs at least one selected row and at least one line other than None.
        ' cbLine_SelectedValueChanged applies the same rule, so the two must be kept in step.
        Dim enableprint As Boolean = IIf(cbLine1.SelectedIndex > 0 Or cbLine2.SelectedIndex > 0 Or cbLine3.SelectedIndex > 0 Or cbLine4.SelectedIndex > 0, True, False)
        btnPrint.Enabled = IIf(dgSearch.SelectedRows.Count > 0 And enableprint, True, False)
    End Sub

    Private Sub cbSelectALL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSelectALL.CheckedChanged
        On Error Resume Next
        If Me.cbSelectALL.Checked Then
            dgSearch.SelectAll()
        Else
            dgSearch.ClearSelection()
        End If
    End Sub

    Private Sub tsbSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tsbSearch.KeyPress
        Try
            ' Enter runs the search handler directly; the Nothing arguments are fine because the
            ' handler ignores sender and e.
            If e.KeyChar = ChrW(Keys.Enter) Then tsbSearchbtn_Click(Nothing, Nothing)
        Catch ex As Exception
            'don't care
        End Try
    End Sub

    Private Sub cbFieldCombo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbFieldCombo.KeyPress
        Try
            If e.KeyChar = ChrW(Keys.Enter) Then tsbSearchbtn_Click(Nothing, Nothing)
        Catch ex As Exception
            'don't care
        End Try
    End Sub

#End Region

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        'Save the user's chooses for next time.
        Config.BLP_PrinterType = cbPrinterType.SelectedItem
        Config.BLP_MediaType = cbMediaType.SelectedItem
        Config.BLP_cbLine1 = cbLine1.SelectedItem
        Config.BLP_cbLine2 = cbLine2.SelectedItem
        Config.BLP_cbLine3 = cbLine3.SelectedItem
        Config.BLP_cbLine4 = cbLine4.SelectedItem
        WriteINIfile()

        Dim f As New frmSelectPrinter
        f.Text = "Select printer for " & cbPrinterType.SelectedItem
        ' On cancel the dialog is disposed and the form is left enabled; it was not disabled yet
        ' at this point.
        If f.ShowDialog <> Windows.Forms.DialogResult.OK Then
            f.Close()
            f.Dispose()
            f = Nothing
            Me.Enabled = True
            Exit Sub
        End If

        Me.Enabled = False
        Dim rawcmd As String = "", JobID As String = ""
        Dim RequiredHeight As Integer = 0

        'Remember the printer used
        Config.BLP_LastPrinterUsed = f.PrinterName
        WriteINIfile()

        'Work out the height in mm of the lines to print, each with the gap below it
        Select Case cbLine1.SelectedIndex
            Case 0 'None
                RequiredHeight += 0
            Case 2, 3 'this is a barcode
                RequiredHeight += BARCODE_HEIGHT
                RequiredHeight += GAP
            Case Else 'anything else is a normal text line
                RequiredHeight += TEXT_HEIGHT
                RequiredHeight += GAP
        End Select

        Select Case cbLine2.SelectedIndex
            Case 0 'None
                RequiredHeight += 0
            Case 2, 3 'this is a barcode
                RequiredHeight += BARCODE_HEIGHT
                RequiredHeight += GAP
            Case Else
                RequiredHeight += TEXT_HEIGHT
                RequiredHeight += GAP
        End Select

        Select Case cbLine3.SelectedIndex
            Case 0 'None
                RequiredHeight += 0
            Case 2, 3 'this is a barcode
                RequiredHeight += BARCODE_HEIGHT
                RequiredHeight += GAP
            Case Else
                RequiredHeight += TEXT_HEIGHT
                RequiredHeight += GAP
        End Select

        Select Case cbLine4.SelectedIndex
            Case 0 'None
                RequiredHeight += 0
            Case 2, 3 'this is a barcode
                RequiredHeight += BARCODE_HEIGHT
                RequiredHeight += GAP
            Case Else
                RequiredHeight += TEXT_HEIGHT
                RequiredHeight += GAP
        End Select

        Dim pf As New frmProgress
        ' The maximum is the selected row count. Incrementing before each label makes the message
        ' count from 1, for example "Printing 1 of 5".
        pf.pb1.Maximum = dgSearch.SelectedRows.Count
        pf.pb1.Value = 0
        pf.lblMessage.Text = ""
        pf.TopMost = True
        pf.Show()

        ' The shared flag is reset before the loop and checked at the start of each row, so an
        ' abort stops printing between labels, not in the middle of one.
        ProcessingAbort = False
        Try
            For Each dr As DataGridViewRow In dgSearch.SelectedRows
                If ProcessingAbort Then Exit For

                With pf
                    .pb1.Increment(1)
                    .pb1.Invalidate()
                    .lblMessage.Text = "Printing " & pf.pb1.Value.ToString & " of " & pf.pb1.Maximum.ToString
                    .lblMessage.Invalidate()
                    .lblMessage.Refresh()
                    .pb1.Refresh()
                    .Refresh()
                End With

                ' Val reads the copy count and CInt turns it into an integer. The printer and
                ' media type, the row and the four line combos are passed as they are.
                rawcmd = BarcodePrinting.ConstructRAW(cbPrinterType.SelectedItem, cbMediaType.SelectedItem, dr, cbLine1, cbLine2, cbLine3, cbLine4, CInt(Val(tbCopies.Text)), RequiredHeight)
                ' When the built command is empty, nothing is sent for that row, but it is still
                ' counted in the progress bar.
                If rawcmd.Length > 0 Then
                    ' The job name numbers each label the same way as the progress message.
                    JobID = "LorneVio label " & pf.pb1.Value.ToString & " of " & pf.pb1.Maximum.ToString
                    RawPrinterHelper.SendStringToPrinter(f.PrinterName, JobID, rawcmd)
                End If
                ' Pending window messages are handled between labels, so the progress form can
                ' repaint and respond while the loop runs.
                Application.DoEvents()
            Next
        Catch ex As Exception
            ' The topmost progress closes first so the message shows; the form is enabled again below.
            pf.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot print the labels")
        End Try

        ' This cleanup runs after both a normal finish and a caught error, so the progress form
        ' and the printer dialog are always disposed.
        pf.Close()
        pf.Dispose()
        pf = Nothing
        f.Close()
        f.Dispose()
        f = Nothing

        ' The form is enabled again after the printer dialog was accepted and the loop has
        ' finished or failed.
        Me.Enabled = True
    End Sub

    Private Sub cbLine_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cbLine4.SelectedValueChanged, cbLine3.SelectedValueChanged, cbLine2.SelectedValueChanged, cbLine1.SelectedValueChanged
        On Error Resume Next
        ' This is the same enable rule as in dgSearch_SelectionChanged, re-checked when any of the
        ' four line choices changes.
        Dim enableprint As Boolean = IIf(cbLine1.SelectedIndex > 0 Or cbLine2.SelectedIndex > 0 Or cbLine3.SelectedIndex > 0 Or cbLine4.SelectedIndex > 0, True, False)
        btnPrint.Enabled = IIf(dgSearch.SelectedRows.Count > 0 And enableprint, True, False)
    End Sub

End Class
