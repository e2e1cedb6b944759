' Lets a user search the Products table, show one product with its transaction history, edit and
' save it, add or delete products, and attach an image from the configured image folder. A search
' builds a SELECT from the toolbar text and the chosen field, runs it on either a SQL CE or a SQL
' Server connection depending on Common.config.ServerType, and then shows the single hit through
' ShowProduct or lets frmSearchResults pick one. Any edit enables the Save button, which is the
' form's only changed flag; SaveAnyChanges reads it before a search, an add or a close. The mask
' field stops that change tracking while code fills the controls. Each control's Tag keeps the
' last loaded value, which Escape restores and which is compared against the entered quantity to
' decide whether to record a SETQTY adjustment.
Imports System.Data.SqlServerCe
Imports System.Data.SqlClient
Imports System.IO

Public Class frmProducts
    ''' <summary>
    ''' Shared by EntryFieldError, which sets a message on each failing control, and by the handlers
    ''' that clear those messages once the user edits or the screen is reset.
    ''' </summary>
    Private ep1 As New ErrorProvider
    ''' <summary>
    ''' While True, DataHasChanged ignores TextChanged events, so values written by code do not mark
    ''' the form changed; Resize also leaves the tooltip alone. It is raised and lowered around
    ''' ShowProduct, the Escape restore and the Add dialog.
    ''' </summary>
    Private mask As Boolean

    Private Sub tsbSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tsbSearch.KeyPress
        Try
            ' Enter, which arrives as character 13, runs the same search as clicking the search
            ' button.
            If e.KeyChar = Chr(13) Then
                tsbSearchbtn_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the search text and the field chosen in cbFieldCombo, offers to save pending edits,
    ''' runs the query, and then shows the product directly or opens a results list.
    ''' </summary>
    Private Sub tsbSearchbtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSearchbtn.Click
        ' With Resume Next, a failing Fill does not raise; the Err.Number test after the query is
        ' the only place such a failure reaches the user.
        On Error Resume Next

        Dim ds As New DataSet
        Dim count As Integer
        Dim cmd As String = tsbSearch.Text.Trim
        Dim sortby As String
        ' The box is emptied before any check, so it is also blank after an empty or abandoned
        ' search.
        tsbSearch.Clear()

        'Check something has been entered
        If cmd.Length = 0 Then Exit Sub

        'Has anything changed on the screen?
        If SaveAnyChanges() = Windows.Forms.DialogResult.Cancel Then
            ' SaveAnyChanges returns Cancel only when the user chose to save and validation or the
            ' update failed. Answering No returns No, and the CleanStart below then discards the
            ' edits.
            Exit Sub
        End If

        'Clear data entry fields
        CleanStart()

        ' The four additional fields are aliased to their configured captions, or to "Additional
        ' Field n" when a caption is blank. Consumable 0 or 1 becomes No or Yes. The alias
        ' [Product Code] is what the single-hit path reads back below. The WHERE clause is
        ' appended later.
        Dim sSQL As String = "SELECT ProductCode AS [Product Code], ProductCode2 AS [Secondary Product Code], LongDescription AS [Long Description], ProductGroup AS [Product Group], SupplierCode AS [Supplier Code], Quantity, ShortDescription AS [Short Description], BuyPrice AS [Buy Price], SellPrice AS [Sell Price], MinStockLevel AS [Reorder Level], Zone, AF1 AS [" & IIf(Not Common.config.AF1.Trim = "", Common.config.AF1, "Additional Field 1") & "], " & "AF2 AS [" & IIf(Not Common.config.AF2.Trim = "", Common.config.AF2, "Additional Field 2") & "], " & "AF3 AS [" & IIf(Not Common.config.AF3.Trim = "", Common.config.AF3, "Additional Field 3") & "], " & "AF4 AS [" & IIf(Not Common.config.AF4.Trim = "", Common.config.AF4, "Additional Field 4") & "], " & "CASE " & "WHEN [Consumable] = 0 then 'No'  " & "WHEN [Consumable] = 1 then 'Yes' " & "END AS Consumable,  " & "ImageFilename AS [Image Filename] " & "FROM Products "

        'SQL Command etc
        sortby = "" 'Set default sort by the specific field selected

        Dim [operator] As String = ""

        ' Without an asterisk the match is exact. Any asterisk switches to LIKE, and each *
        ' becomes the SQL wildcard %. For example, AB* becomes LIKE 'AB%' and matches every value
        ' starting with AB, while AB alone matches only AB.
        If Not cmd.Contains("*") Then
            [operator] = "="
        Else
            [operator] = "LIKE"
            cmd = cmd.Replace("*", "%")
        End If

        'Quotes in the search text are doubled so they stay inside the string literal
        cmd = cmd.Replace("'", "''")

        'Select Field 
        Dim cmdsearch As String = ""
        ' The indexes follow the order of the items added to cbFieldCombo in frmProducts_Load, so
        ' that list and these cases have to change together. Any other index, such as -1 when
        ' nothing is selected, ends the search without running a query.
        Select Case cbFieldCombo.SelectedIndex
            Case 0 'All
                ' "All" ORs the same test over every searchable column, so a term can match any of
                ' them, and the results are sorted by product code.
                cmdsearch = "WHERE [ProductCode] " & [operator] & " '" & cmd & "' OR " & _
                        "[ProductCode2] " & [operator] & " '" & cmd & "' OR " & _
                        "[LongDescription] " & [operator] & " '" & cmd & "' OR " & _
                        "[ShortDescription] " & [operator] & " '" & cmd & "' OR " & _
                        "[SupplierCode] " & [operator] & " '" & cmd & "' OR " & _
                        "[ProductGroup] " & [operator] & " '" & cmd & "' OR " & _
                        "[Zone] " & [operator] & " '" & cmd & "' OR " & _
                        "[AF1] " & [operator] & " '" & cmd & "' OR " & _
                        "[AF2] " & [operator] & " '" & cmd & "' OR " & _
                        "[AF3] " & [operator] & " '" & cmd & "' OR " & _
                        "[AF4] " & [operator] & " '" & cmd & "'"
                sortby = "Product Code"

            Case 1 'Product Code
                cmdsearch = "WHERE [ProductCode] " & [operator] & " '" & cmd & "'"
                ' For single-field searches, the combo's text is handed to frmSearchResults as the
                ' column to sort by; it has the same wording as that column's alias in the SELECT.
                sortby = cbFieldCombo.SelectedItem

            Case 2 'Secondary Product Code
                cmdsearch = "WHERE [ProductCode2] " & [operator] & " '" & cmd & "'"
                sortby = cbFieldCombo.SelectedItem

            Case 3 'Product Code + Secondary Product Code
                ' Matches when either the primary or the secondary code satisfies the test.
                cmdsearch = "WHERE [ProductCode] " & [operator] & " '" & cmd & "' OR " & _
                                    "[ProductCode2] " & [operator] & " '" & cmd & "'"
                sortby = "Product Code"

            Case 4 'Long Description
                cmdsearch = "WHERE [LongDescription] " & [operator] & " '" & cmd & "'"
                sortby = cbFieldCombo.SelectedItem

            Case 5 'Short Description
                cmdsearch = "WHERE [ShortDescription]" & [operator] & " '" & cmd & "'"
                sortby = cbFieldCombo.SelectedItem

            Case 6 'Supplier Code
                cmdsearch = "WHERE [SupplierCode]" & [operator] & " '" & cmd & "'"
                sortby = cbFieldCombo.SelectedItem

            Case 7 'Product Group 
                cmdsearch = "WHERE [ProductGroup]" & [operator] & " '" & cmd & "'"
                sortby = cbFieldCombo.SelectedItem

            Case 8 'Zone
                cmdsearch = "WHERE [Zone]" & [operator] & " '" & cmd & "'"
                sortby = cbFieldCombo.SelectedItem

            Case 9 'AF1
                cmdsearch = "WHERE [AF1]" & [operator] & " '" & cmd & "'"
                sortby = cbFieldCombo.SelectedItem

            Case 10 'AF2
                cmdsearch = "WHERE [AF2]" & [operator] & " '" & cmd & "'"
                sortby = cbFieldCombo.SelectedItem

            Case 11 'AF3
                cmdsearch = "WHERE [AF3]" & [operator] & " '" & cmd & "'"
                sortby = cbFieldCombo.SelectedItem

            Case 12 'AF4
                cmdsearch = "WHERE [AF4]" & [operator] & " '" & cmd & "'"
                sortby = cbFieldCombo.SelectedItem

            Case Else
                Exit Sub
        End Select

        'Add everything up
        sSQL += cmdsearch

        'Set up and run query
        Err.Clear()
        ' Err was cleared just above, so errors swallowed earlier in this method do not count as a
        ' search failure. Both adapters map the default "Table" result to "SearchResults", which
        ' is the name the row count and the results form use.
        Select Case Common.config.ServerType
            Case Common.ServerTypes.SQLCE
                Dim dascn As SqlCeDataAdapter
                dascn = New SqlCeDataAdapter(sSQL, DBStuff.cn_SQLCE)
                dascn.TableMappings.Add("Table", "SearchResults")
                dascn.Fill(ds)
                dascn.Dispose()

            Case Common.ServerTypes.DBENGINE
                Dim dasql As SqlDataAdapter
                dasql = New SqlDataAdapter(sSQL, DBStuff.cn_SQL)
                dasql.TableMappings.Add("Table", "SearchResults")
                dasql.Fill(ds)
                dasql.Dispose()
        End Select
        ' A non-zero Err here means the Fill failed, for example from a closed connection or
        ' rejected SQL. The message is shown and the screen is left cleared.
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Search error")
            Exit Sub
        End If

        'Determin number of results
        count = ds.Tables("SearchResults").Rows.Count

        ' If no adapter ran, there is no SearchResults table; under Resume Next the count
        ' assignment is skipped, count stays 0, and the user sees "No record found".
        Select Case count
            Case 0
                MsgBox("No record found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Search result")
                Exit Sub

            ' With exactly one hit, the product is loaded by its Product Code alias. mask is
            ' raised so that filling the controls does not enable Save, and it is lowered on both
            ' outcomes.
            Case 1 'Go straight to row
                mask = True
                cmd = ds.Tables("SearchResults").Rows(0).Item("Product Code").ToString
                If ShowProduct(cmd) = False Then
                    MsgBox("No record found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Search result")
                    mask = False
                    Exit Sub
                Else
                    mask = False
                End If

            Case Else 'Popup form with multiple results
                ' With several hits, the results form receives the dataset and sort column and
                ' returns the chosen code through its ProductCode property, which is preset to
                ' empty.
                Dim frm As New frmSearchResults
                frm.ds = ds
                frm.sortby = sortby
                frm.ProductCode = ""

                Dim x As DialogResult = frm.ShowDialog()
                ' The chosen code is read before the form is disposed.
                cmd = frm.ProductCode
                frm.Close()
                frm.Dispose()

                'User pressed escape
                If x = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                ' Same masking as the single-hit path, now for the code picked from the list.
                mask = True
                'Found a product?
                If ShowProduct(cmd) = False Then
                    MsgBox("No record found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Search result")
                    mask = False
                    Exit Sub
                Else
                    mask = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Puts the screen back into its pre-search state. It is called before a search loads a
    ''' product, before Add, after Delete and on Load.
    ''' </summary>
    Sub CleanStart()
        ' The loop uses late-bound Text and checked calls on Object, and Resume Next keeps a
        ' failing control from stopping the rest of the reset.
        On Error Resume Next

        'Clean up screen and buttons ready for a search
        dgMain.DataSource = Nothing

        ' Only controls placed directly on Panel1 are visited. TypeName returns the exact class
        ' name, so only plain TextBox, ComboBox and CheckBox controls match.
        For Each ctrl As Object In SplitContainer1.Panel1.Controls
            'Select Case
            Select Case TypeName(ctrl)
                Case "TextBox", "ComboBox"
                    ctrl.Text = ""

                Case "CheckBox"
                    ctrl.checked = False
            End Select
        Next

        ' This block has to follow the clearing loop: blanking the fields raises TextChanged,
        ' which DataHasChanged answers by retitling the form and enabling Save, and the lines here
        ' undo both.
        With Me
            .Text = frmProductsTitle
            .SplitContainer1.Visible = False
            .tsbAdd.Enabled = True
            .tsbDelete.Enabled = False
            .tsbSave.Enabled = False

            'Colour the "Quantity" text box
            .txtQuantity.BackColor = Color.White
            .txtQuantity.ForeColor = Color.Black

            .tsbSearch.Focus()

        End With

        'Clear any errors
        With ep1
            ' Once an error is showing, its icon blinks again only when its message changes.
            .BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError 'don't constantly blink!
            .Clear()
        End With

    End Sub

    ''' <summary>
    ''' Escape puts back the value ShowProduct stored in the control's Tag, and mask keeps that
    ''' restore from marking the form changed. For txtQuantity the Tag holds the number from Val, so
    ''' a loaded "007" comes back as "7".
    ''' </summary>
    Private Sub MyEsc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescription.KeyDown, txtSecondaryProductCode.KeyDown, txtShortDescription.KeyDown, txtBUYPrice.KeyDown, txtSELLPrice.KeyDown, txtQuantity.KeyDown, txtReorderLevel.KeyDown, txtProductCode.KeyDown, txtAF1.KeyDown, txtAF2.KeyDown, txtAF3.KeyDown, txtAF4.KeyDown, cbZone.KeyDown, cbGroup.KeyDown, cbSupplierCode.KeyDown

        ' When licence module flag 16 is set, every key in these fields is swallowed before Escape
        ' handling, so they cannot be typed into. The price and quantity fields also run their own
        ' key filters for the same key press.
        If (Licence.LicenceInfo.Modules And 16) = 16 Then
            e.SuppressKeyPress = True
            e.Handled = True
            Exit Sub
        End If

        Try
            If e.KeyCode = Keys.Escape Then
                mask = True
                sender.text = sender.tag
                mask = False
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Any edit marks the form changed by retitling it and enabling Save. It is skipped while mask
    ''' is set or licence flag 16 is on.
    ''' </summary>
    Private Sub DataHasChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged, txtSecondaryProductCode.TextChanged, txtShortDescription.TextChanged, txtProductCode.TextChanged, txtBUYPrice.TextChanged, txtSELLPrice.TextChanged, txtQuantity.TextChanged, txtReorderLevel.TextChanged, txtAF1.TextChanged, txtAF2.TextChanged, txtAF3.TextChanged, txtAF4.TextChanged, cbZone.TextChanged, cbGroup.TextChanged, cbSupplierCode.TextChanged, ckbConsumable.CheckedChanged
        'Deliberately fires when form is loaded

        If mask Then Exit Sub
        If (Licence.LicenceInfo.Modules And 16) = 16 Then Exit Sub

        ' The enabled state of tsbSave is the changed flag that SaveAnyChanges tests.
        Text = frmProductsTitle & " - [changed]"
        tsbSave.Enabled = True

        'Clean up any previous errors
        ep1.Clear()

    End Sub


    ''' <summary>
    ''' Asks only when Save is enabled. Yes validates and writes the product and returns Cancel if
    ''' either step fails. No is returned unchanged, and callers then discard the edits. Ignore
    ''' means nothing was changed. Callers only test for Cancel.
    ''' </summary>
    Public Function SaveAnyChanges() As DialogResult
        Dim ret As DialogResult = DialogResult.Ignore

        If tsbSave.Enabled = True Then
            ' MsgBoxResult and DialogResult share numeric values for Yes and No, so the cast
            ' result can be compared against DialogResult cases.
            ret = CType(MsgBox("Changes have been made to the product details. " & vbCrLf & vbCrLf & "Commit changes to database ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Save changes ?"), DialogResult)

            Select Case ret
                Case DialogResult.Yes
                    'Clean up any previous errors
                    ep1.Clear()

                    'Bail out on any errors in entry fields
                    If EntryFieldError() Then
                        ' The failing fields already show their messages through ep1; Cancel makes
                        ' the caller keep the user on this screen.
                        Return DialogResult.Cancel
                    End If

                    ' The same trimmed copy of the fields is built in tsbSave_Click, so the two
                    ' lists must be kept in step.
                    Dim ps As DBStuff.ProductStructure
                    With ps
                        .ProductCode = txtProductCode.Text.Trim
                        .SecondaryProductCode = txtSecondaryProductCode.Text.Trim
                        .Description = txtDescription.Text.Trim
                        .ShortDescription = txtShortDescription.Text.Trim
                        .ProductGroup = cbGroup.Text.Trim
                        .Zone = cbZone.Text.Trim
                        .BUYPrice = txtBUYPrice.Text.Trim
                        .SELLPrice = txtSELLPrice.Text.Trim
                        .SupplierCode = cbSupplierCode.Text.Trim
                        .ReorderLevel = txtReorderLevel.Text.Trim
                        .AF1 = txtAF1.Text.Trim
                        .AF2 = txtAF2.Text.Trim
                        .AF3 = txtAF3.Text.Trim
                        .AF4 = txtAF4.Text.Trim
                        .Quantity = txtQuantity.Text.Trim
                        ' The image filename is the path relative to ImageFolder that ShowProduct,
                        ' btnChoosePicture and the clear-image menu keep in the picture box Tag.
                        .ImageFilename = pctProductImage.Tag.ToString.Trim
                        .Consumable = ckbConsumable.Checked
                    End With

                    ' A failed update turns the result into Cancel, which makes callers keep the
                    ' user on this screen, and stores no adjustment.
                    If Not UpdateProduct(ps) Then ret = DialogResult.Cancel

                    'If quantity is changed then add a 'Setqty' transaction
                    If ret <> DialogResult.Cancel AndAlso Val(ps.Quantity) <> txtQuantity.Tag Then
                        StoreADJUSTMENT(Common.TRXTypes.StockMovementSETQTY, ps.ProductCode, CInt(Val(ps.Quantity)))
                    End If

                ' These results leave the database untouched and are returned as they are.
                Case DialogResult.Cancel, DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore, DialogResult.No
                    'Do nothing
            End Select
        End If
        ' Ignore reaches here when Save was disabled, so no question was asked.
        Return ret
    End Function

    ''' <summary>
    ''' A Cancel from SaveAnyChanges keeps the form open. Otherwise the database is closed and the
    ''' hourglass cursor is reset.
    ''' </summary>
    Private Sub frmProducts_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If anything below raises, Resume Next skips it, so an error cannot block the close.
        On Error Resume Next

        'Has anything changed on the screen?
        If SaveAnyChanges() = Windows.Forms.DialogResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If

        Call DBStuff.CloseDB()
        Call Common.Hourglass(False)
    End Sub

    ''' <summary>
    ''' Runs in this order: open the database, reset the screen, set the additional-field captions,
    ''' fill the search-field list, apply the licence restrictions, then size the form for images.
    ''' </summary>
    Private Sub frmProducts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next

        'See if database failed to open
        If Not OpenDB() Then Me.Close()

        'Clear form
        CleanStart()


        'Dynamically set up the catpoints on Additional Fields form
        If Common.config.AF1.Trim <> "" Then lblAF1.Text = Mid(Common.config.AF1.Trim, 1, 20)
        ' Each additional-field label takes the first 20 characters of its configured caption; a
        ' 25-character caption shows only its first 20. Blank captions leave the designer text.
        If Common.config.AF2.Trim <> "" Then lblAF2.Text = Mid(Common.config.AF2.Trim, 1, 20)
        If Common.config.AF3.Trim <> "" Then lblAF3.Text = Mid(Common.config.AF3.Trim, 1, 20)
        If Common.config.AF4.Trim <> "" Then lblAF4.Text = Mid(Common.config.AF4.Trim, 1, 20)

        'Add combo box entries here to avoid duplication
        With cbFieldCombo
            ' The position of each item is the index that the search's Select Case relies on.
            ' Items 9 to 12 show the configured captions or their fallbacks.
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
            .Items.Add(IIf(Not Common.config.AF1.Trim = "", Common.config.AF1.Trim, "Additional Field 1"))
            .Items.Add(IIf(Not Common.config.AF2.Trim = "", Common.config.AF2.Trim, "Additional Field 2"))
            .Items.Add(IIf(Not Common.config.AF3.Trim = "", Common.config.AF3.Trim, "Additional Field 3"))
            .Items.Add(IIf(Not Common.config.AF4.Trim = "", Common.config.AF4.Trim, "Additional Field 4"))

            ' "All" is the default field, and MaxDropDownItems equal to the item count lets all 13
            ' entries show without scrolling.
            .SelectedIndex = 0
            .MaxDropDownItems = .Items.Count
        End With

        'Check for view only licence upgrade
        If (Licence.LicenceInfo.Modules And 16) = 16 Then
            ' With flag 16, the add, delete, save and movement buttons are hidden, the combos
            ' become Simple style, and image choosing and clearing are removed. Together with the
            ' key suppression and the DataHasChanged check, the form only displays products.
            Me.tsbAdd.Visible = False
            Me.tsbDelete.Visible = False
            Me.tsbSave.Visible = False
            Me.tsbManualStockMovement.Visible = False
            Me.ToolStripSeparator1.Visible = False
            Me.ToolStripSeparator2.Visible = False
            Me.cbGroup.DropDownStyle = ComboBoxStyle.Simple
            Me.cbSupplierCode.DropDownStyle = ComboBoxStyle.Simple
            Me.cbZone.DropDownStyle = ComboBoxStyle.Simple
            Me.btnChoosePicture.Visible = False
            Me.pctProductImage.ContextMenuStrip = Nothing
        End If

        ' Runs after the licence block, so the form size and image panel are settled last.
        Setup4Images()

        'everything's loaded
        Hourglass(False)

    End Sub

    ''' <summary>
    ''' When the image folder is missing, images are turned off and the form is fixed at 774 by 643.
    ''' Otherwise the width is 956 when images are shown and 774 when they are not. MinimumSize
    ''' equals Size, so the form cannot be shrunk below that.
    ''' </summary>
    Private Sub Setup4Images()

        'Re-configure form to show/hide image control
        If Not Directory.Exists(Common.config.ImageFolder) Then
            ' This changes the shared configuration object, so other code reading ShowImages
            ' afterwards also sees False.
            Common.config.ShowImages = False
            Dim formSize As New Size
            formSize.Width = 774
            formSize.Height = 643
            Me.MinimumSize = formSize
            Me.Size = formSize
            pnlProductImage.Visible = False
        Else
            'Recommended size : Width:950 and Height:643
            Dim formSize As New Size
            formSize.Width = IIf(Common.config.ShowImages = False, 774, 956)
            formSize.Height = 643
            Me.MinimumSize = formSize
            Me.Size = formSize

            pnlProductImage.Visible = Common.config.ShowImages
        End If
    End Sub

    ''' <summary>
    ''' Follows the Yes path of SaveAnyChanges, then reloads the product, which disables Save,
    ''' refreshes every Tag and shows any new SETQTY transaction in the grid.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        'Clean up any previous errors
        ep1.Clear()

        'Bail out on any errors in entry fields
        If EntryFieldError() Then Exit Sub

        Dim ps As DBStuff.ProductStructure
        With ps
            .ProductCode = txtProductCode.Text.Trim
            .SecondaryProductCode = txtSecondaryProductCode.Text.Trim
            .Description = txtDescription.Text.Trim
            .ShortDescription = txtShortDescription.Text.Trim
            .ProductGroup = cbGroup.Text.Trim
            .Zone = cbZone.Text.Trim
            .BUYPrice = txtBUYPrice.Text.Trim
            .SELLPrice = txtSELLPrice.Text.Trim
            .SupplierCode = cbSupplierCode.Text.Trim
            .ReorderLevel = txtReorderLevel.Text.Trim
            .AF1 = txtAF1.Text.Trim
            .AF2 = txtAF2.Text.Trim
            .AF3 = txtAF3.Text.Trim
            .AF4 = txtAF4.Text.Trim
            .Quantity = txtQuantity.Text.Trim
            .ImageFilename = pctProductImage.Tag.ToString.Trim
            .Consumable = ckbConsumable.Checked
        End With

        ' A failed update keeps the edits on screen and stores no adjustment.
        If Not UpdateProduct(ps) Then Exit Sub

        'If quantity is changed then add a 'Setqty' transaction
        If Val(ps.Quantity) <> txtQuantity.Tag Then
            ' Example: loaded quantity 5 and entered "8" store a SETQTY of 8 before the reload
            ' below.
            StoreADJUSTMENT(Common.TRXTypes.StockMovementSETQTY, ps.ProductCode, CInt(Val(ps.Quantity)))
        End If

        'Update screen
        ShowProduct(ps.ProductCode)
    End Sub

    ''' <summary>
    ''' Offers to save, resets the screen and opens the add dialog. A newly added product is not
    ''' shown here until it is searched for.
    ''' </summary>
    Private Sub tsbAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAdd.Click
        'Has anything changed on the screen?
        If SaveAnyChanges() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        'Initialise
        CleanStart()

        Hourglass(True)

        'Brings up Add Product Form
        mask = True
        Dim frm As frmAddProduct = New frmAddProduct()
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
        mask = False
    End Sub

    ''' <summary>
    ''' Refits the transaction grid columns to the new width. The tooltip is hidden only when mask
    ''' is not set.
    ''' </summary>
    Private Sub frmProducts_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next

        FormatProductsGrid(dgMain)

        'Stops the tooltip annoyingly showing when changing controls
        If mask = False Then
            ToolTip1.Hide(Me)
        End If
    End Sub

    Private Sub frmProducts_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        On Error Resume Next

        ' A balloon tooltip appears just above and to the right of the search box's left edge for
        ' 10 seconds. HideToolTip removes it early on mouse entry, typing or a field change.
        tsbSearch.Focus()
        With ToolTip1
            .IsBalloon = True
            .ToolTipIcon = ToolTipIcon.Info
            .ToolTipTitle = "Products Database"
            .UseAnimation = True
            .UseFading = True

            Dim x, y As Integer
            With tsbSearch.Bounds
                x = .Left + 10
                y = -15
            End With

            .Show("Enter your product search here...", Me, x, y, 10000)
        End With

        'Just in case!
        mask = False

    End Sub

    ''' <summary>
    ''' Two confirmations are required. Deletion uses the code as currently typed in txtProductCode,
    ''' trimmed, not the value stored in its Tag when the product was loaded.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click

        If MsgBox("Delete current product and all transaction data?" & vbNewLine & vbNewLine & "Are you sure?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete product") = MsgBoxResult.Yes Then
            If MsgBox("Continuing will delete the current product and ALL transaction data for that product." & vbNewLine & vbNewLine & "Are you ABSOLUTELY sure?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Delete product") = MsgBoxResult.Yes Then
                DeleteProductRecords(txtProductCode.Text.Trim)
                CleanStart()
            End If
        End If
    End Sub

    Private Sub dgMain_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.Sorted
        On Error Resume Next

        ' Sorting rebuilds the column display, so the fill mode and quantity alignment are applied
        ' again.
        FormatProductsGrid(dgMain)

    End Sub

    ''' <summary>
    ''' On each tick, text boxes on Panel1 that are red or sandy brown swap with their darker shade,
    ''' so the quantity colours set by ShowProduct flash. White boxes are left alone.
    ''' </summary>
    Private Sub FlashTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlashTimer.Tick
        On Error Resume Next

        For Each ctrl As Control In SplitContainer1.Panel1.Controls
            'Select Case
            Select Case TypeName(ctrl)
                Case "TextBox"
                    If ctrl.BackColor = Color.Red Then
                        ctrl.BackColor = Color.DarkRed
                    ElseIf ctrl.BackColor = Color.DarkRed Then
                        ctrl.BackColor = Color.Red
                    End If

                    If ctrl.BackColor = Color.SandyBrown Then
                        ctrl.BackColor = Color.SaddleBrown
                    ElseIf ctrl.BackColor = Color.SaddleBrown Then
                        ctrl.BackColor = Color.SandyBrown
                    End If

            End Select
        Next
    End Sub

    ''' <summary>
    ''' Checks every rule without stopping at the first failure, so the user sees all messages at
    ''' once. Each failure sets an ep1 message on its control, and the result is True if any rule
    ''' failed.
    ''' </summary>
    Private Function EntryFieldError() As Boolean
        Dim retval As Boolean
        Dim errmsg As String
        errmsg = ""
        retval = False

        With txtProductCode
            ' Only a missing product code moves the focus, selecting its text.
            If .Text.Length = 0 Then
                errmsg = "Product code is missing!"
                ep1.SetError(txtProductCode, errmsg)
                retval = True
                .SelectAll()
                .Focus()
            End If
        End With

        With txtSecondaryProductCode
            If .Text.Length > 0 Then
                'Same as main product code
                If .Text.Trim = txtProductCode.Text.Trim Then
                    errmsg = "Primary and secondary product codes cannot be the same!"
                    ep1.SetError(txtSecondaryProductCode, errmsg)
                    retval = True
                End If

                'Secondary product code already exists in db
                If DuplicateSPC(txtProductCode.Text.Trim, txtSecondaryProductCode.Text.Trim) Then
                    errmsg = "Secondary product code already exists in the database!"
                    ep1.SetError(txtSecondaryProductCode, errmsg)
                    retval = True
                End If
            End If
        End With

        'Numeric fields and mandantory fields
        With txtBUYPrice
            If .Text.Length > 0 Then
                ' Empty prices and an empty reorder level pass; only non-empty text has to be
                ' numeric.
                If Not IsNumeric(.Text) Then
                    errmsg = "Buy price must be numeric!"
                    ep1.SetError(txtBUYPrice, errmsg)
                    retval = True
                End If
            End If
        End With
        With txtSELLPrice
            If .Text.Length > 0 Then
                If Not IsNumeric(.Text) Then
                    errmsg = "Sell price must be numeric!"
                    ep1.SetError(txtSELLPrice, errmsg)
                    retval = True
                End If
            End If
        End With
        With txtReorderLevel
            If .Text.Length > 0 Then
                If Not IsNumeric(.Text) Then
                    errmsg = "Re-order level must be numeric!"
                    ep1.SetError(txtReorderLevel, errmsg)
                    retval = True
                End If
            End If
        End With
        With txtQuantity
            ' An empty quantity fails both checks, because IsNumeric("") is False, so the second
            ' message replaces the first and the user sees "Quantity must be numeric!".
            If .Text.Length = 0 Then
                errmsg = "Quantity is missing!"
                ep1.SetError(txtQuantity, errmsg)
                retval = True
            End If

            'Quantity must always be numeric
            If Not IsNumeric(.Text) Then
                errmsg = "Quantity must be numeric!"
                ep1.SetError(txtQuantity, errmsg)
                retval = True
            End If

        End With

        Return retval
    End Function

    ''' <summary>
    ''' The comma key is always blocked. Only the numeric-pad decimal key is checked, and it is
    ''' refused once the text already contains a point.
    ''' </summary>
    Private Sub PriceKeyFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBUYPrice.KeyDown, txtSELLPrice.KeyDown
        'Disallow multple decimal points

        Select Case e.KeyValue
            Case Keys.Oemcomma ' prevent a comma!
                e.SuppressKeyPress = True
                e.Handled = True

            Case Keys.Decimal 'Numeric pad decimal point ["."]
                Dim txt As TextBox = sender
                If txt.Text.Contains(".") Then
                    e.SuppressKeyPress = True
                    e.Handled = True
                End If
        End Select
    End Sub

    Private Sub QtyKeyFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtReorderLevel.KeyDown, txtQuantity.KeyDown
        'Disallow decimal points and commas in quantity fields
        Select Case e.KeyValue
            ' Quantities are whole numbers, so the comma and both decimal point keys (main
            ' keyboard and numeric pad) are blocked.
            Case Keys.Oemcomma, Keys.Decimal, Keys.OemPeriod ' prevent a comma!
                e.SuppressKeyPress = True
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Clears the error only on the control being edited. DataHasChanged clears them all unless
    ''' mask or licence flag 16 stops it.
    ''' </summary>
    Private Sub MyTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProductCode.TextChanged, txtSecondaryProductCode.TextChanged, txtBUYPrice.TextChanged, txtSELLPrice.TextChanged, txtReorderLevel.TextChanged, txtQuantity.TextChanged
        ep1.SetError(sender, "")
    End Sub

    ''' <summary>
    ''' Opens the movement form fixed to the current product, reopens the database afterwards, and
    ''' then re-displays the product by searching for its code.
    ''' </summary>
    Private Sub tsbManualStockMovement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbManualStockMovement.Click
        On Error Resume Next

        'brings up Manual Stock Movement Form
        Dim frm As frmMovements = New frmMovements()
        frm.ForcedProductCode = txtProductCode.Text.Trim
        frm.ShowDialog()
        frm.Close()
        frm.Dispose()

        'Just in case!
        If OpenDB() = False Then Me.Close()

        'Re-display product data
        tsbSearch.Text = txtProductCode.Text.Trim
        ' The re-display goes through the normal search, so it uses the field chosen in
        ' cbFieldCombo. With "All", the code may also match other products' fields and open the
        ' results list, and pending edits trigger the save prompt first.
        Call tsbSearchbtn_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Dismisses the startup tooltip as soon as the user reaches for the search box or the field
    ''' list.
    ''' </summary>
    Private Sub HideToolTip(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSearch.MouseEnter, tsbSearch.TextChanged, cbFieldCombo.SelectedIndexChanged, cbFieldCombo.MouseEnter
        On Error Resume Next
        ToolTip1.Hide(Me)
    End Sub

    Private Sub btnChoosePicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoosePicture.Click
        'Check for view only licence upgrade
        If Not (Licence.LicenceInfo.Modules And 16) = 16 Then

            Dim pfn As String

            'If no image tag then try to find an image file
            If pctProductImage.Tag.ToString.Length = 0 Then
                pfn = FindProductImageFile(txtProductCode.Text)
                If pfn.Length > 0 Then
                    Dim i As Integer = InStr(pfn, Common.config.ImageFolder, CompareMethod.Text)
                    pctProductImage.Tag = Mid(pfn, i + Common.config.ImageFolder.Length)
                End If
            End If

            With OpenFileDialog1
                .Title = "Select an image for product..."

                ' With a stored image, the dialog opens in that image's subfolder with its file
                ' name preselected.
                If pctProductImage.Tag.ToString.Length = 0 Then
                    .InitialDirectory = Common.config.ImageFolder
                    .FileName = ""
                Else
                    .InitialDirectory = Common.config.ImageFolder & Path.GetDirectoryName(pctProductImage.Tag.ToString)
                    .FileName = Path.GetFileName(pctProductImage.Tag.ToString.Trim)
                End If


                .Filter = "Image Files (*.bmp,*.gif,*.jpg,*.jpeg,*.png)|*.bmp;*.gif;*.jpg;*.jpeg;*.png"
                .FilterIndex = 1
                .CheckFileExists = True
                .CheckPathExists = True
                .Multiselect = False

                If .ShowDialog = DialogResult.OK Then

                    'Check the chosen image file is within the path or sub folder
                    If InStr(.FileName, Common.config.ImageFolder, CompareMethod.Text) = 0 Then
                        MsgBox("You have selected an image file which is not within the configured image path or sub folder!" & vbNewLine & vbNewLine & "Configured Image Path is : " & Common.config.ImageFolder, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Image selection error")
                        Exit Sub
                    End If

                    Try
                        If File.Exists(.FileName) Then
                            Dim il As Image
                            Dim i As Integer
                            il = Drawing.Image.FromFile(.FileName)

                            'Alter image size if it is bigger than pictureboxcontainer
                            If pctProductImage.Size.Height < il.Size.Height Or pctProductImage.Size.Width < il.Size.Width Then
                                Dim newsize As Size = GetScaledImageDimension(il.Size.Width, il.Size.Height, pctProductImage.Size.Width, pctProductImage.Size.Height)
                                Dim b As New Bitmap(il, newsize.Width, newsize.Height)
                                pctProductImage.Image = b
                                il.Dispose()

                            Else
                                pctProductImage.Image = il
                            End If

                            ' The stored Tag is again the path relative to ImageFolder, the same
                            ' form that ShowProduct joins back onto the folder.
                            i = InStr(.FileName, Common.config.ImageFolder, CompareMethod.Text)
                            pctProductImage.Tag = Mid(.FileName, i + Common.config.ImageFolder.Length)
                            pctProductImage.Visible = True
                            lblNoImage.Visible = False
                            btnChoosePicture.Text = "Change Image File"

                            ' Changing the picture raises no TextChanged, so the changed state is
                            ' set here by hand.
                            Text = frmProductsTitle & " - [changed]"
                            tsbSave.Enabled = True

                            'Clean up any previous errors
                            ep1.Clear()

                        End If
                    Catch ex As Exception
                        Hourglass(False)
                        MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Cannot load product image!")
                    End Try
                End If

            End With
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, empties the picture and its Tag, so the next save stores an empty image
    ''' filename. The file itself is left where it is.
    ''' </summary>
    Private Sub ClearImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearImageToolStripMenuItem.Click

        If MsgBox("Are you sure ?" & vbNewLine & vbNewLine & "(This will not delete the original image file from the configured image folder)", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear Image") = MsgBoxResult.No Then Exit Sub

        With pctProductImage
            .Image = Nothing
            .Tag = ""
            .Visible = False
        End With
        lblNoImage.Visible = True

        Text = frmProductsTitle & " - [changed]"
        tsbSave.Enabled = True
        btnChoosePicture.Text = "Select Image File"

        'Clean up any previous errors
        ep1.Clear()

    End Sub

    ''' <summary>
    ''' Fills the fields from the product, keeping each value in its control's Tag for Escape (and
    ''' the quantity in txtQuantity.Tag for the SETQTY check), shows its image and its
    ''' transactions. The quantity is red at or below zero and sandy brown at or below the reorder
    ''' level. False when there is no such product.
    ''' </summary>
    Private Function ShowProduct(ByVal ProductCode As String) As Boolean
        ' Both queries use the same @p0 parameter. The loop's index pairs each SQL string with its
        ' table name. Transactions come newest first, with TRXType 1 to 5 shown as labels and any
        ' other type as null.
        Try
            Dim ds As New DataSet
            Dim sql() As String = {"SELECT ProductCode, ProductCode2, LongDescription, ShortDescription, BuyPrice, SellPrice, MinStockLevel, SupplierCode, ProductGroup, Zone, " & _
                "AF1, AF2, AF3, AF4, Quantity, Consumable, ImageFilename FROM Products WHERE ProductCode = @p0", _
                "SELECT CASE TRXType WHEN 1 THEN 'IN' WHEN 2 THEN 'OUT' WHEN 3 THEN 'STOCK TAKE' WHEN 4 THEN 'SET QTY' WHEN 5 THEN 'SET QTY (IMPORT)' END AS [Type], " & _
                "OpID AS [Operator], RefNo AS [Reference], SerialNo AS [Serial No], Quantity, DTS AS [Date/Time] FROM Transactions WHERE ProductCode = @p0 ORDER BY DTS DESC"}
            Dim names() As String = {"Product", "Transactions"}
            For i As Integer = 0 To 1
                Select Case Common.config.ServerType
                    Case Common.ServerTypes.SQLCE
                        Dim da As New SqlCeDataAdapter(sql(i), DBStuff.cn_SQLCE)
                        da.SelectCommand.Parameters.AddWithValue("@p0", ProductCode)
                        da.Fill(ds, names(i))
                    Case Common.ServerTypes.DBENGINE
                        Dim da As New SqlDataAdapter(sql(i), DBStuff.cn_SQL)
                        da.SelectCommand.Parameters.AddWithValue("@p0", ProductCode)
                        da.Fill(ds, names(i))
                End Select
            Next
            If ds.Tables("Product").Rows.Count = 0 Then Return False

            Dim r As DataRow = ds.Tables("Product").Rows(0)
            ' r(i) is read by position, so this array must follow the first SELECT's column order:
            ' index 6 is MinStockLevel into txtReorderLevel, and index 14 is Quantity into
            ' txtQuantity.
            Dim fields() As Control = {txtProductCode, txtSecondaryProductCode, txtDescription, txtShortDescription, txtBUYPrice, txtSELLPrice, txtReorderLevel, _
                cbSupplierCode, cbGroup, cbZone, txtAF1, txtAF2, txtAF3, txtAF4, txtQuantity}
            For i As Integer = 0 To fields.Length - 1
                ' ShowProduct does not set mask itself. When a caller leaves mask off, these
                ' writes enable Save, and the final block turns it off again.
                fields(i).Text = r(i).ToString
                fields(i).Tag = fields(i).Text
            Next
            ' The text copy stored by the loop is replaced by the numeric value that the SETQTY
            ' checks compare with.
            txtQuantity.Tag = Val(txtQuantity.Text)
            ckbConsumable.Checked = (Val(r("Consumable").ToString) <> 0)

            With txtQuantity
                ' Example: quantity 0 turns red, 3 with a reorder level of 5 turns sandy brown,
                ' and 6 stays white. A blank reorder level reads as 0, so every positive quantity
                ' stays white.
                If Val(.Text) <= 0 Then
                    .BackColor = Color.Red
                ElseIf Val(.Text) <= Val(txtReorderLevel.Text) Then
                    .BackColor = Color.SandyBrown
                Else
                    .BackColor = Color.White
                End If
            End With

            pctProductImage.Tag = r("ImageFilename").ToString
            pctProductImage.Image = Nothing
            ' The image is loaded only when the stored relative path is non-empty and the file
            ' exists under ImageFolder. It is downscaled when the scaled width is smaller than the
            ' original.
            If pctProductImage.Tag.ToString.Length > 0 AndAlso File.Exists(Common.config.ImageFolder & pctProductImage.Tag.ToString) Then
                Dim il As Image = Drawing.Image.FromFile(Common.config.ImageFolder & pctProductImage.Tag.ToString)
                Dim newsize As Size = GetScaledImageDimension(il.Width, il.Height, pctProductImage.Width, pctProductImage.Height)
                pctProductImage.Image = IIf(newsize.Width < il.Width, New Bitmap(il, newsize.Width, newsize.Height), il)
            End If
            ' If the stored file is missing, the no-image label shows, but the button still reads
            ' "Change Image File" because the Tag is non-empty.
            pctProductImage.Visible = pctProductImage.Image IsNot Nothing
            lblNoImage.Visible = Not pctProductImage.Visible
            btnChoosePicture.Text = IIf(pctProductImage.Tag.ToString.Length > 0, "Change Image File", "Select Image File")

            lblSMT.Text = "Transactions for " & ProductCode
            dgMain.DataSource = ds.Tables("Transactions")
            FormatProductsGrid(dgMain)

            ' Setting the title and Save state last overrides whatever the field writes above
            ' triggered.
            Text = frmProductsTitle
            SplitContainer1.Visible = True
            tsbDelete.Enabled = True
            tsbSave.Enabled = False
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot show the product")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fits the transaction grid's columns to its width, the quantity right-aligned.
    ''' </summary>
    Private Sub FormatProductsGrid(ByVal grid As DataGridView)
        ' An unbound grid, such as after CleanStart clears its DataSource, has no columns and is
        ' skipped. A bound grid must have a Quantity column.
        If grid.Columns.Count = 0 Then Exit Sub
        grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grid.Columns("Quantity").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

End Class
