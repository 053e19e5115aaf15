Namespace stock
Partial Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

End Class
End Namespace
