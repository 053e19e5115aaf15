Namespace Stock
''' <summary>
''' The data set of the stock-of-the-day report, which rptStockDia keeps for the whole program; the
''' report that uses it adds its tables.
''' </summary>
Public Class DsRptStockDia
    Inherits DataSet

    Public Sub New()
        DataSetName = "DsRptStockDia"
    End Sub
End Class

''' <summary>
''' The second data set of the stock-of-the-day report, kept beside DsRptStockDia.
''' </summary>
Public Class DsRptStockDia2
    Inherits DataSet

    Public Sub New()
        DataSetName = "DsRptStockDia2"
    End Sub
End Class
End Namespace
