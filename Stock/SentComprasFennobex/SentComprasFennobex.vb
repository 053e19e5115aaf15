Namespace SentComprasFennobex
''' <summary>
''' The purchases of the CompraCOPIAFennobex screen: SentCompras.Compras, which the screen also
''' uses under that name.
''' </summary>
Public Class SentComprasFennobex
    Inherits SentCompras.Compras
End Class
End Namespace
