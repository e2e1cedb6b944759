''' <summary>
''' Collects the fields for a new product, checks them and hands them to DBStuff.CreateNewProduct,
''' closing the form only when that call returns True. Loading fills the combo boxes and
''' autocomplete sources, puts the configured AF captions on labels and sizes the form to match
''' whether product images are shown. Validation marks every bad field through the shared
''' ErrorProvider ep1, and each marked box clears its own mark when its text changes. The chosen
''' picture is kept in pctProductImage.Tag as a path relative to config.ImageFolder, which both the
''' picture dialog and the OK handler read.
''' </summary>
Public Class frmAddProduct
    Dim ep1 As New ErrorProvider

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        On Error Resume Next
        Close()
    End Sub

    Private Sub frmAddProduct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        ' Each combo and the two description boxes are filled by DBStuff with an empty second
        ' argument, before any user input.
        DBStuff.LoadCombo(cbGroup, "")

        DBStuff.LoadCombo(cbZone, "")

        DBStuff.LoadCombo(cbSupplierCode, "")


        DBStuff.LoadCustomSource(txtDescription, "")
        DBStuff.LoadCustomSource(txtShortDescription, "")

        ' Each AF caption replaces the label only when it is not blank, and is cut to its first 20
        ' characters, so a 25-character caption shows just the first 20 and a blank one keeps the
        ' designer text.
        If config.AF1.Trim <> "" Then
            lblAF1.Text = Mid(config.AF1.Trim, 1, 20)
        End If

        If config.AF2.Trim <> "" Then
            lblAF2.Text = Mid(config.AF2.Trim, 1, 20)
        End If

        If config.AF3.Trim <> "" Then
            lblAF3.Text = Mid(config.AF3.Trim, 1, 20)
        End If

        If config.AF4.Trim <> "" Then
            lblAF4.Text = Mid(config.AF4.Trim, 1, 20)
        End If

        With ep1
            .BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
            .Clear()
        End With

        Setup4Images()

        ' Tag starts out as Nothing, and the picture code and btnOK_Click call Tag.ToString, so it
        ' is set to an empty string, which also means no image is chosen yet.
        pctProductImage.Tag = ""

        Hourglass(False)
    End Sub

    Private Sub Setup4Images()
        ' A missing image folder turns config.ShowImages off, which also affects later reads of
        ' that setting; the form then uses the narrow 735 width and hides the image panel.
        If Not IO.Directory.Exists(config.ImageFolder) Then
            config.ShowImages = False
            Dim lMinSize As System.Drawing.Size
            lMinSize.Width = 735
            lMinSize.Height = 359
            Me.MinimumSize = lMinSize
            Me.Size = lMinSize
            pnlProductImage.Visible = False
        Else
            Dim lMinSize As System.Drawing.Size
            ' With the folder present, the form is 975 wide when images are shown and 735 when
            ' they are not, and the panel's visibility follows the same setting.
            lMinSize.Width = IIf(config.ShowImages = False, 735, 975)
            lMinSize.Height = 359
            Me.MinimumSize = lMinSize
            Me.Size = lMinSize
            pnlProductImage.Visible = config.ShowImages
        End If
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim pstr As DBStuff.ProductStructure

        On Error Resume Next

        ' Errors from an earlier attempt are cleared first, so only faults found in this pass are
        ' marked.
        ep1.Clear()

        ' Validation marks every bad field before returning, so a failed save leaves the form open
        ' with all problems shown at once.
        If EntryFieldError() Then Exit Sub

        With pstr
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
            ' Holds the image path relative to config.ImageFolder, or an empty string when no
            ' picture was chosen.
            .ImageFilename = pctProductImage.Tag.ToString.Trim
            .Consumable = ckbConsumable.Checked
        End With

        ' When the save fails the form stays open with the entered values, so the user can correct
        ' them and press OK again.
        If Not DBStuff.CreateNewProduct(pstr) Then Exit Sub

        Close()

    End Sub

    Private Sub txtQuantity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuantity.Enter
        ' Selecting the whole quantity on focus or click means typing replaces the value instead
        ' of adding to it.
        txtQuantity.SelectAll()
    End Sub

    Private Sub txtQuantity_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtQuantity.MouseDown
        txtQuantity.SelectAll()
    End Sub

    Private Function EntryFieldError() As Boolean

        Dim s As String = ""
        ' The result starts False and any failed check sets it True; checks do not stop early, and
        ' only a missing product code moves the focus.
        EntryFieldError = False

        With txtProductCode
            If .Text.Length = 0 Then
                s = "Product code is missing!"
                ep1.SetError(txtProductCode, s)
                EntryFieldError = True
                .SelectAll()
                .Focus()
            End If
        End With

        With txtSecondaryProductCode
            If .Text.Length > 0 Then
                ' Both rules can fail together; each SetError call on the same control replaces
                ' the earlier message, so the duplicate-in-database message is the one shown.
                If .Text.Trim = txtProductCode.Text.Trim Then
                    s = "Primary and secondary product codes cannot be the same!"
                    ep1.SetError(txtSecondaryProductCode, s)
                    EntryFieldError = True
                End If
                If DBStuff.DuplicateSPC(txtProductCode.Text.Trim, txtSecondaryProductCode.Text.Trim) = True Then
                    s = "Secondary product code already exists in the database!"
                    ep1.SetError(txtSecondaryProductCode, s)
                    EntryFieldError = True
                End If
            End If
        End With

        With txtBUYPrice
            ' Buy price, sell price and reorder level may be left empty; they are only tested for
            ' being numeric when something was typed.
            If .Text.Length > 0 Then
                If Not IsNumeric(.Text) Then
                    s = "Buy price must be numeric!"
                    ep1.SetError(txtBUYPrice, s)
                    EntryFieldError = True
                End If
            End If
        End With

        With txtSELLPrice
            If .Text.Length > 0 Then
                If Not IsNumeric(.Text) Then
                    s = "Sell price must be numeric!"
                    ep1.SetError(txtSELLPrice, s)
                    EntryFieldError = True
                End If
            End If
        End With

        With txtReorderLevel
            If .Text.Length > 0 Then
                If Not IsNumeric(.Text) Then
                    s = "Re-order level must be numeric!"
                    ep1.SetError(txtReorderLevel, s)
                    EntryFieldError = True
                End If
            End If
        End With

        With txtQuantity
            ' An empty quantity fails both tests, because IsNumeric("") is False, so the box ends
            ' up showing "Quantity must be numeric!".
            If .Text.Length = 0 Then
                s = "Quantity is missing!"
                ep1.SetError(txtQuantity, s)
                EntryFieldError = True
            End If
            If Not IsNumeric(.Text) Then
                s = "Quantity must be numeric!"
                ep1.SetError(txtQuantity, s)
                EntryFieldError = True
            End If
        End With

    End Function

    Private Sub PriceKeyFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSELLPrice.KeyDown, txtBUYPrice.KeyDown

        Dim t As TextBox
        Dim PeriodKeyPressed As Boolean = False

        ' A comma is always blocked, while the keypad decimal key is blocked only when the text
        ' already holds a period, so a price keeps at most one period typed from that key; the
        ' main keyboard period key is not handled here.
        Select Case e.KeyValue
            Case Keys.Oemcomma
                e.SuppressKeyPress = True
                e.Handled = True
            Case Keys.Decimal
                t = CType(sender, TextBox)
                PeriodKeyPressed = t.Text.Contains(".")
                If PeriodKeyPressed Then
                    e.SuppressKeyPress = True
                    e.Handled = True
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Quantity and reorder level accept neither a comma nor a decimal point key.
    ''' </summary>
    Private Sub QtyKeyFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQuantity.KeyDown, txtReorderLevel.KeyDown
        ' Both the keypad decimal key and the main keyboard period are blocked, leaving quantity
        ' and reorder level without a fractional part typed from those keys.
        Select Case e.KeyValue
            Case Keys.Oemcomma
                e.SuppressKeyPress = True
                e.Handled = True
            Case Keys.Decimal, Keys.OemPeriod
                e.SuppressKeyPress = True
                e.Handled = True
        End Select
    End Sub

    Private Sub MyTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSecondaryProductCode.TextChanged, txtQuantity.TextChanged, txtProductCode.TextChanged, txtBUYPrice.TextChanged, txtSELLPrice.TextChanged, txtReorderLevel.TextChanged
        ' Clears the mark on whichever box raised the event, so a flagged field loses its error as
        ' soon as the user edits it.
        ep1.SetError(CType(sender, System.Windows.Forms.Control), "")
    End Sub

    Private Sub btnChoosePicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoosePicture.Click

        Dim s As String
        Dim i As Integer

        Dim img As System.Drawing.Image
        Dim iw As Integer
        Dim bm As System.Drawing.Bitmap
        Dim sz As System.Drawing.Size

        ' When no image is set yet and a product code is entered, FindProductImageFile is used to
        ' find an existing file for that code, so the dialog can open on it.
        If pctProductImage.Tag.ToString.Length = 0 And txtProductCode.Text.Trim.Length > 0 Then
            s = FindProductImageFile(txtProductCode.Text)
            If s.Length > 0 Then
                ' With ImageFolder "C:\Img\" and a file "C:\Img\Tools\drill.jpg", InStr returns 1
                ' and Mid from 1 + 7 = 8 leaves "Tools\drill.jpg" as the relative Tag.
                i = InStr(s, config.ImageFolder, CompareMethod.Text)
                pctProductImage.Tag = Mid(s, i + config.ImageFolder.Length)
            End If
        End If

        With OpenFileDialog1
            .Title = "Select an image for product..."
            If pctProductImage.Tag.ToString.Length = 0 Then
                ' Without a stored image the dialog opens at the image folder root with no file
                ' name filled in.
                .InitialDirectory = config.ImageFolder
                .FileName = ""
            Else
                ' Rebuilds the absolute folder from the relative Tag, so Tag must stay in the form
                ' produced above and after the dialog.
                .InitialDirectory = config.ImageFolder & IO.Path.GetDirectoryName(pctProductImage.Tag.ToString)
                .FileName = IO.Path.GetFileName(pctProductImage.Tag.ToString.Trim)
            End If

            .Filter = "Image Files (*.bmp,*.gif,*.jpg,*.jpeg,*.png)|*.bmp;*.gif;*.jpg;*.jpeg;*.png"
            .FilterIndex = 1
            .CheckFileExists = True
            .CheckPathExists = True
            .Multiselect = False
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The case-insensitive InStr returns 0 when the chosen path does not contain the
                ' image folder, and such a file is refused so the relative Tag can always be
                ' rebuilt.
                If InStr(.FileName, config.ImageFolder, CompareMethod.Text) = 0 Then
                    MsgBox("You have selected an image file which is not within the configured image path or sub folder!" & vbCrLf & vbCrLf & _
                        "Configured Image Path is : " & config.ImageFolder, vbExclamation, "Image selection error")
                    Exit Sub
                Else
                    Try
                        If IO.File.Exists(.FileName) Then
                            img = Image.FromFile(.FileName)
                            '
                            '                       Resize the image if it's too large
                            '
                            If (pctProductImage.Size.Height < img.Size.Height) Or (pctProductImage.Size.Width < img.Size.Width) Then
                                sz = GetScaledImageDimension(img.Size.Width, img.Size.Height, pctProductImage.Size.Width, pctProductImage.Size.Height)
                                bm = New Bitmap(img, sz.Width, sz.Height)
                                pctProductImage.Image = bm
                                img.Dispose()
                            Else
                                pctProductImage.Image = img
                            End If
                            iw = InStr(.FileName, config.ImageFolder, CompareMethod.Text)
                            ' Same relative-path rule as above. Tag changes only after the image has
                            ' loaded.
                            pctProductImage.Tag = Mid(.FileName, iw + config.ImageFolder.Length)
                        End If
                    Catch ex As Exception
                        ' Any failure while loading leaves the previous image and Tag in place, so
                        ' a bad file does not change what will be saved.
                        Hourglass(False)
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot load product image!")
                    End Try
                End If
            End If
        End With
    End Sub


End Class
