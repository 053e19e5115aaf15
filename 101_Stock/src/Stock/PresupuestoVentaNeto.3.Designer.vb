Namespace stock
Partial Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

End Class
End Namespace
