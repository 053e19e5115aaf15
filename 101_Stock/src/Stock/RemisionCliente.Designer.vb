Namespace Stock
Partial Class RemisionCliente
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtCiudadDestino As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblCiudad As System.Windows.Forms.Label

End Class
End Namespace
