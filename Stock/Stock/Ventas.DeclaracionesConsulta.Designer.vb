Namespace stock
Partial Class Ventas
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdConsulta As System.Windows.Forms.Button
End Class
End Namespace
