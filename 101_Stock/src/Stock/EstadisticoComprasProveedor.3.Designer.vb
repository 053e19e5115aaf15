Namespace Stock
Partial Class EstadisticoComprasProveedor
    Inherits MetroFramework.Forms.MetroForm

End Class
End Namespace
