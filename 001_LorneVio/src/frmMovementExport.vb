''' <summary>
''' Filter for the stock movement export: frmClear's movement filter (IN, OUT or both, and dates),
''' whose WHERE_CLAUSE keeps to transaction types 1 and 2.
''' </summary>
Public Class frmMovementExport
    Inherits frmClear

    Public Sub New()
        Mode = ClearModes.Transactions
    End Sub

    Private Sub frmMovementExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Export stock movement data..."
    End Sub

End Class
