Namespace Stock
Partial Class ReposicionNuevo
    Inherits System.Windows.Forms.Form

End Class
End Namespace
