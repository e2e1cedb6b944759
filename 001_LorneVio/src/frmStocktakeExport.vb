''' <summary>
''' Filter for the stock take export: frmClear's stock take filter (dates), with the stock take
''' transaction type added to its WHERE_CLAUSE.
''' </summary>
Public Class frmStocktakeExport
    Inherits frmClear

    Public Sub New()
        Mode = ClearModes.StockTake
    End Sub

    Private Sub frmStocktakeExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Export stock take data..."
    End Sub

    ' Runs after frmClear's own OK handler, which sets WHERE_CLAUSE and the result.
    Private Sub btnOK_AddType(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then WHERE_CLAUSE = "TRXType = 3 AND " & WHERE_CLAUSE
    End Sub

End Class
