Namespace Stock
Partial Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

End Class
End Namespace
