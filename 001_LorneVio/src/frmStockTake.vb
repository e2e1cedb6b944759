''' <summary>
''' Manual stock take: each product code and its counted quantity is stored as a stock-take
''' (type 3) transaction.
''' </summary>
Public Class frmStockTake

    Private ep1 As New ErrorProvider

    Private Sub frmStockTake_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Errors are ignored so the form still loads. OpenDB here is paired with CloseDB in
        ' FormClosing.
        If OpenDB() = False Then Me.Close()
    End Sub

    Private Sub frmStockTake_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        CloseDB()
    End Sub

    Private Sub btnStore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStore.Click
        ep1.Clear()
        lblStatus.Text = ""
        If tbProductCode.Text.Trim.Length = 0 Then
            ep1.SetError(tbProductCode, "Product code is missing!")
            Exit Sub
        End If
        ' Uses the same rule as manual movements: a number above 0.
        If frmMovements.BadQuantity(tbQuantity, ep1) Then Exit Sub

        Dim code As String = tbProductCode.Text.Trim
        ' A stock take carries no operator, reference or serial, only the counted quantity.
        ' Unknown codes are still stored, and the status line points to the exceptions report.
        If StoreMovement(TRXTypes.StockTake, "", "", code, "", Val(tbQuantity.Text), Now) Then
            lblStatus.Text = "Counted: " & tbQuantity.Text.Trim & " x " & code & _
                IIf(PK_Exist("Products", "ProductCode", code), "", " (unknown product: see the stock take exceptions)")
            tbProductCode.Clear()
            tbQuantity.Clear()
            ' The product code is cleared every time, ready for the next count.
            tbProductCode.Focus()
        End If
    End Sub

End Class
