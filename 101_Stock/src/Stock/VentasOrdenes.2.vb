Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form

End Class
End Namespace
