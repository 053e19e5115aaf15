Namespace Stock
Partial Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form

End Class
End Namespace
