Namespace stock
Partial Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
End Class
End Namespace
