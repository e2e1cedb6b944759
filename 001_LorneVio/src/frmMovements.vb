''' <summary>
''' Manual stock movements: operator, reference and direction, then a product code, serial number
''' and quantity for each movement, stored one at a time. ForcedProductCode, when set, locks the
''' form to that product.
''' </summary>
Public Class frmMovements

    ''' <summary>
    ''' Set by the caller before the form is shown. An empty value allows free entry. Any other
    ''' value makes tbProductCode read-only and keeps the code after each store.
    ''' </summary>
    Public ForcedProductCode As String = ""
    Private ep1 As New ErrorProvider

    Private Sub frmMovements_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Errors are ignored so the form still loads. OpenDB here is paired with CloseDB in
        ' FormClosing.
        On Error Resume Next
        If OpenDB() = False Then Me.Close()
        With cbDirection
            .Items.Clear()
            .Items.Add("IN")
            .Items.Add("OUT")
        End With
        If ForcedProductCode.Length > 0 Then
            tbProductCode.Text = ForcedProductCode
            tbProductCode.ReadOnly = True
        End If
    End Sub

    Private Sub frmMovements_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        CloseDB()
    End Sub

    Private Sub btnStore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStore.Click
        ep1.Clear()
        lblStatus.Text = ""
        ' Or, not OrElse, evaluates every check. Each empty field therefore gets its own error
        ' mark at once, not only the first one found.
        If Missing(tbOperatorID, "Operator ID is missing!") Or Missing(tbRefNo, "Reference No is missing!") Or _
           Missing(cbDirection, "Direction is missing!") Or Missing(tbProductCode, "Product code is missing!") Or _
           BadQuantity(tbQuantity, ep1) Then Exit Sub

        Dim code As String = tbProductCode.Text.Trim
        ' "IN" maps to StockMovementIN and any other direction to StockMovementOUT. BadQuantity
        ' has already ensured that Val gives a number above 0.
        If StoreMovement(IIf(cbDirection.Text = "IN", TRXTypes.StockMovementIN, TRXTypes.StockMovementOUT), tbOperatorID.Text.Trim, tbRefNo.Text.Trim, _
                         code, tbSerialNo.Text.Trim, Val(tbQuantity.Text), Now) Then
            ' The product check runs after the store: an unknown code is still stored, and the
            ' status line says so.
            lblStatus.Text = "Stored: " & cbDirection.Text & " " & tbQuantity.Text.Trim & " x " & code & _
                IIf(PK_Exist("Products", "ProductCode", code), "", " (unknown product: kept as an exception)")
            tbSerialNo.Clear()
            tbQuantity.Clear()
            If ForcedProductCode.Length = 0 Then tbProductCode.Clear()
            ' With a forced product the code stays, so focus moves straight to quantity for the
            ' next movement.
            If ForcedProductCode.Length = 0 Then tbProductCode.Focus() Else tbQuantity.Focus()
        End If
    End Sub

    Private Function Missing(ByVal ctrl As Control, ByVal message As String) As Boolean
        ' Trim makes a field of only spaces count as missing.
        If ctrl.Text.Trim.Length > 0 Then Return False
        ep1.SetError(ctrl, message)
        Return True
    End Function

    ''' <summary>
    ''' A quantity must be a number above 0. Shared with frmStockTake.
    ''' </summary>
    Friend Shared Function BadQuantity(ByVal box As TextBox, ByVal ep As ErrorProvider) As Boolean
        ' AndAlso means Val is reached only for numeric text. "0", "-3" and "abc" are all
        ' rejected, while "3" passes.
        If IsNumeric(box.Text) AndAlso Val(box.Text) > 0 Then Return False
        ep.SetError(box, "Quantity must be a number above 0!")
        Return True
    End Function

End Class
