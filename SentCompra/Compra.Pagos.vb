''' <summary>
''' The payments of a purchase as the purchase screen (Compras) reloads them: its cheques, cards and
''' credit notes, which the consignment purchases' class reads from the same tables.
''' </summary>
Partial Public Class Compra

    Public Function DsRecorrerCheque(ByVal CodigoCompra As Long) As DataTable
        Return New SentComprasConsignaciones.ComprasConsignaciones().DsRecorrerCheque(CodigoCompra)
    End Function

    Public Function DsRecorrerTarjeta(ByVal CodigoCompra As Long) As DataTable
        Return New SentComprasConsignaciones.ComprasConsignaciones().DsRecorrerTarjeta(CodigoCompra)
    End Function

    Public Function DsRecorrerNotaCredito(ByVal CodigoCompra As Long) As DataTable
        Return New SentComprasConsignaciones.ComprasConsignaciones().DsRecorrerNotaCredito(CodigoCompra)
    End Function

End Class
