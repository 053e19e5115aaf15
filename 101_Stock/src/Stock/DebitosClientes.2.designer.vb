Namespace stock
Partial Class DebitosClientes
    Inherits System.Windows.Forms.Form

End Class
End Namespace
