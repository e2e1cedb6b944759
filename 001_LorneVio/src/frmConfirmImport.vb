''' <summary>
''' Shows the user a summary of a pending import, read from Common.ImportDetails: the file name, the
''' chosen worksheet, whether existing records are merged or deleted, and the field mapping. Each
''' button closes the dialog with a distinct result (Retry, Cancel or OK) for the caller to act on.
''' FLASHTimer makes the overwrite warning flash.
''' </summary>
Public Class frmConfirmImport

  Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

    On Error Resume Next

    ' Setting DialogResult closes the modal form and hands Retry back to the caller.
    Me.DialogResult = Windows.Forms.DialogResult.Retry

  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    On Error Resume Next

    Me.DialogResult = Windows.Forms.DialogResult.Cancel

  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

    On Error Resume Next

    Me.DialogResult = Windows.Forms.DialogResult.OK

  End Sub

  Private Sub frmConfirmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Dim fm() As String

    lblFilename.Text = IO.Path.GetFileName(Common.ImportDetails.Filename)
    lblWorksheet.Text = Common.ImportDetails.SelectedWorksheet
    ' With no worksheet selected the text is empty, so both worksheet labels are hidden.
    lblWorksheet.Visible = IIf(lblWorksheet.Text.Length > 0, True, False)
    lblws.Visible = lblWorksheet.Visible
    lblOverwriteWarning.Text = IIf(Common.ImportDetails.ImportOverwrites = False, "Imported data will be merged into the existing database.", "All existing records will be deleted from the database!")

    For Each s As String In Common.ImportDetails.FieldMap

      ' An entry "A|B" fills two columns; an entry without "|" fills only the first.
      fm = s.Split("|"c)

      Dim x As ListViewItem = lvdest.Items.Add(fm(0).ToString)

      If fm.Length > 1 Then
        x.SubItems.Add(fm(1).ToString)
      End If

    Next

  End Sub

  Private Sub FLASHTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FLASHTimer.Tick

    On Error Resume Next

    With lblOverwriteWarning

      ' Each tick swaps between DarkRed and Red, and Refresh repaints at once.
      If .ForeColor = Color.DarkRed Then
        .ForeColor = Color.Red
      Else
        .ForeColor = Color.DarkRed
      End If
      .Refresh()
    End With

  End Sub
End Class
