Namespace stock
Partial Class TransferenciaCOPIA
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
End Class
End Namespace
