Namespace stock
Partial Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

End Class
End Namespace
