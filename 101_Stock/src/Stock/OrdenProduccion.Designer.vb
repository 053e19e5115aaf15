Namespace stock
Partial Class OrdenProduccion
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents calculo As System.Windows.Forms.Button
    Friend WithEvents cmdConsulta As System.Windows.Forms.Button
End Class
End Namespace
