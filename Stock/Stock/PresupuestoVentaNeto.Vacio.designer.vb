Namespace stock
Partial Class PresupuestoVentaNeto
    Inherits Form

End Class
End Namespace
