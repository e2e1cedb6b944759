''' <summary>
''' Collects an operator ID, a reference number and an IN/OUT direction, then copies them into the
''' shared DBStuff.GlobalManualEntry record and closes with OK. Loading the form resets that record
''' and fills the direction list. Next checks the fields through EntryFieldError, stores the trimmed
''' values and derives TRXType from the direction. Return in each field moves focus to the next one,
''' and Return in the direction box presses Next. Closing the form any other way always yields
''' Cancel.
''' </summary>
Public Class frmAutoEntry

    Private ep1 As New ErrorProvider

    Private Sub frmAutoEntry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any result other than OK, including closing with the window's close box, becomes Cancel,
        ' so callers only need to test for OK.
        If DialogResult <> Windows.Forms.DialogResult.OK Then DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmAutoEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        ' Resets the shared record before input, so a cancelled dialog does not leave values from
        ' an earlier run.
        DBStuff.GlobalManualEntry.OpID = ""
        DBStuff.GlobalManualEntry.RefNo = ""
        DBStuff.GlobalManualEntry.TRXType = 0
        DBStuff.GlobalManualEntry.ProductCode = ""
        DBStuff.GlobalManualEntry.Quantity = ""

        ' populate the direction dropdown
        With cbDirection
            .Items.Clear()
            .Items.Add("IN")
            .Items.Add("OUT")
        End With

        ' clear all error conditions
        With ep1
            ' With this style, an error icon blinks only when its message changes.
            .BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
            .Clear()
        End With
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        On Error Resume Next
        ' If a field is invalid, its error is shown and DialogResult stays unset, so the dialog
        ' remains open.
        If EntryFieldError() Then Exit Sub

        DBStuff.GlobalManualEntry.OpID = tbOperatorID.Text.Trim
        DBStuff.GlobalManualEntry.RefNo = tbRefNo.Text.Trim
        ' The direction is stored as typed. Only "IN", in any case, gives StockMovementIN. Any
        ' other non-empty text, such as "out" or "x", gives StockMovementOUT.
        DBStuff.GlobalManualEntry.Direction_str = cbDirection.Text

        ' The value 0 set on load means no direction has been confirmed yet.
        DBStuff.GlobalManualEntry.TRXType = CInt(IIf(DBStuff.GlobalManualEntry.Direction_str.ToUpper = "IN", TRXTypes.StockMovementIN, TRXTypes.StockMovementOUT))

        ' Product code and quantity are blanked here whatever the shared record held before.
        DBStuff.GlobalManualEntry.ProductCode = ""
        DBStuff.GlobalManualEntry.Quantity = ""

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Function EntryFieldError() As Boolean
        Dim strError As String = ""
        Dim error_found As Boolean = False
        ' Every invalid field gets its own error icon, but select_done lets only the first one
        ' take focus. The order is operator ID, then reference number, then direction.
        Dim select_done As Boolean = False

        ' clear previous error conditions
        ep1.Clear()

        With tbOperatorID
            If .Text.Trim.Length = 0 Then
                strError = "Operator ID is missing!"
                ep1.SetError(tbOperatorID, strError)
                error_found = True
                If Not select_done Then
                    select_done = True
                    .SelectAll()
                    .Focus()
                End If
            End If
        End With

        With tbRefNo
            If .Text.Trim.Length = 0 Then
                strError = "Reference No is missing!"
                ep1.SetError(tbRefNo, strError)
                error_found = True
                If Not select_done Then
                    select_done = True
                    .SelectAll()
                    .Focus()
                End If
            End If
        End With

        With cbDirection
            ' Unlike the text boxes, the direction text is not trimmed, so an entry of only spaces
            ' passes this check.
            If .Text.Length = 0 Then
                strError = "Direction is missing!"
                ep1.SetError(cbDirection, strError)
                error_found = True
                If Not select_done Then
                    select_done = True
                    .SelectAll()
                    .Focus()
                End If
            End If
        End With

        EntryFieldError = error_found
    End Function

    Private Sub tbOperatorID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbOperatorID.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            tbRefNo.SelectAll()
            tbRefNo.Focus()
        End If
    End Sub

    Private Sub tbRefNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbRefNo.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            cbDirection.SelectAll()
            cbDirection.Focus()
        End If
    End Sub

    Private Sub cbDirection_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbDirection.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            ' Clears this box's error first. Next validates every field again and sets errors
            ' where they still apply.
            ep1.SetError(CType(sender, Control), "")
            ' Passing Nothing works because btnNext_Click uses neither sender nor e.
            btnNext_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Editing any field removes that field's icon at once, without waiting for the next
    ''' validation.
    ''' </summary>
    Private Sub MyTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbOperatorID.TextChanged, tbRefNo.TextChanged, cbDirection.TextChanged
        ' clear error condition
        ep1.SetError(CType(sender, Control), "")
    End Sub

    Private Sub frmAutoEntry_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        On Error Resume Next

        ' Focus is set on Shown rather than Load because controls can only take focus once the
        ' form is visible.
        tbOperatorID.Focus()
    End Sub
End Class
