Namespace Stock
Partial Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda38 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda39 As TxtMoneda.TxtMoneda
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents cmdImportacion As System.Windows.Forms.Button
    Friend WithEvents Label51 As System.Windows.Forms.Label
End Class
End Namespace
