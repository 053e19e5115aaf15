Namespace Stock
Partial Class Cobro
    Inherits System.Windows.Forms.Form

End Class
End Namespace
