Namespace stock
Partial Class Devolucion
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
End Class
End Namespace
