Imports CrystalDecisions.CrystalReports.Engine

' The report designs frmReports binds: each names its table, its text objects and the fields it
' prints, in order.

Module ReportDesign
    Public ReadOnly TextObjects As String() = {"txtTitle", "txtPrintedDate", "txtReportCriteria", "txtProducedBy"}
End Module

''' <summary>Current stock levels.</summary>
Public Class StockLevelsCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("Products", TextObjects, {"ProductCode", "LongDescription", "ProductGroup", "Zone", "SupplierCode", "MinStockLevel", "Quantity"})
    End Sub
End Class

''' <summary>Products below their reorder level.</summary>
Public Class StockReOrderCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("Products", TextObjects, {"ProductCode", "LongDescription", "SupplierCode", "MinStockLevel", "Quantity"})
    End Sub
End Class

''' <summary>Products out of stock.</summary>
Public Class StockOutOfStockCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("Products", TextObjects, {"ProductCode", "LongDescription", "SupplierCode", "Quantity"})
    End Sub
End Class

''' <summary>Stock movements.</summary>
Public Class StockMovementsCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("StockData", TextObjects, {"DTS", "TRXType", "OPID", "RefNo", "ProductCode", "LongDescription", "SerialNo", "ADJQuantity"})
    End Sub
End Class

''' <summary>Stock movements by product.</summary>
Public Class StockMovementsByProdCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("StockData", TextObjects, {"ProductCode", "LongDescription", "DTS", "TRXType", "OPID", "RefNo", "SerialNo", "ADJQuantity"})
    End Sub
End Class

''' <summary>Stock transactions (movements and quantity changes) by product.</summary>
Public Class StockTransactionsByProdCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("StockData", TextObjects, {"ProductCode", "LongDescription", "DTS", "TRXType", "OPID", "RefNo", "SerialNo", "ADJQuantity"})
    End Sub
End Class

''' <summary>Stock movements summary.</summary>
Public Class StockMovementsSummaryCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("StockData", TextObjects, {"SupplierCode", "ProductCode", "LongDescription", "TRXType", "ADJQuantity", "Quantity"})
    End Sub
End Class

''' <summary>Stock movements of unknown product codes.</summary>
Public Class StockExceptionsCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("StockData", TextObjects, {"DTS", "TRXType", "OPID", "RefNo", "ProductCode", "SerialNo", "ADJQuantity"})
    End Sub
End Class

''' <summary>Stock take: counted against held quantities.</summary>
Public Class StockTakeCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("Stocktake", TextObjects, {"ProductCode", "LongDescription", "Quantity", "ST_Quantity", "Difference", "DTS"})
    End Sub
End Class

''' <summary>Stock take counts of unknown product codes.</summary>
Public Class StockTakeExceptionsCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("Stocktake", TextObjects, {"ProductCode", "ST_Quantity", "DTS"})
    End Sub
End Class

''' <summary>Items on site: out less in, by reference.</summary>
Public Class ItemsOnSiteCER
    Inherits ReportClass
    Public Sub New()
        MyBase.New("ItemsOnSite", TextObjects, {"RefNo", "ProductCode", "LongDescription", "OUTcnt", "INcnt", "Difference", "SellPrice"})
    End Sub
End Class
