Namespace SentComprasFennobex
''' <summary>
''' The purchases of the CompraCOPIAFennobex screen: the purchases of SentCompras.Compras, which
''' the screen also uses under that name, with the phones, SIM cards and prepaid cards bought.
''' </summary>
Public Class SentComprasFennobex
    Inherits SentCompras.Compras
End Class
End Namespace
