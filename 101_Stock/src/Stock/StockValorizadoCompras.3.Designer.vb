Namespace Stock
Partial Class StockValorizadoCompras
    Inherits MetroFramework.Forms.MetroForm

End Class
End Namespace
