' Program-wide instances of two report datasets and an origin text.
Namespace stock
    Module rptStockDia
        Public DsRptStockDia As New DsRptStockDia
        Public DsRptStockDia2 As New DsRptStockDia2
        Public TextOrigenStockDia As String = String.Empty

    End Module
End Namespace
