Namespace Stock
Partial Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label35 As Label
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents Label44 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents Timer1 As Timer
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda37 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda38 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda39 As TxtMoneda.TxtMoneda
    Friend WithEvents Label46 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents Label50 As Label
    Friend WithEvents cmdImportacion As Button
    Friend WithEvents Label51 As Label
End Class
End Namespace
