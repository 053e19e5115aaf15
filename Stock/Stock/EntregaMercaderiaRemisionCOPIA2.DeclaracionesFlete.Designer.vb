Namespace Stock
Partial Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox37 As TextBox
    Friend WithEvents Label60 As Label
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents Label63 As Label
    Friend WithEvents TextBox40 As TextBox
    Friend WithEvents TextBox42 As TextBox
    Friend WithEvents Label65 As Label
    Friend WithEvents Label67 As Label
    Friend WithEvents cmdImprimir As Button
    Friend WithEvents Label66 As Label
    Friend WithEvents Label64 As Label
    Friend WithEvents TextBox41 As TextBox
    Friend WithEvents TextBox39 As TextBox
    Friend WithEvents TextBox38 As TextBox
    Friend WithEvents Label61 As Label
    Friend WithEvents Label62 As Label
    Friend WithEvents CheckBox2 As CheckBox
End Class
End Namespace
