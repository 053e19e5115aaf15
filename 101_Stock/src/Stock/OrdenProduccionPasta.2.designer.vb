Namespace Stock
Partial Class OrdenProduccionPasta
    Inherits System.Windows.Forms.Form

End Class
End Namespace
