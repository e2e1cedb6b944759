''' <summary>
''' Asks how an import meets the products already stored: OK updates them, Yes overwrites them
''' all, Retry goes back to the mapping and Cancel stops. Each button sets its DialogResult.
''' </summary>
Public Class frmOverwriteQuery

End Class
