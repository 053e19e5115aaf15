Namespace Stock
Partial Class CompraCOPIA
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
End Class
End Namespace
