Namespace stock
Partial Class Ventas
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label31 As Label
End Class
End Namespace
