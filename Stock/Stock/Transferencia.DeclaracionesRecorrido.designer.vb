Namespace stock
Partial Class Transferencia
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Label29 As System.Windows.Forms.Label
End Class
End Namespace
