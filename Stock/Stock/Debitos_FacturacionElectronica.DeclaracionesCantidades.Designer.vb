Namespace Stock
Partial Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda74 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda75 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda76 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda77 As TxtMoneda.TxtMoneda
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda50 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda48 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda49 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda46 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda47 As TxtMoneda.TxtMoneda
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda62 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda39 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda40 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda41 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda42 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda43 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda44 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda45 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda38 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda37 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
End Class
End Namespace
