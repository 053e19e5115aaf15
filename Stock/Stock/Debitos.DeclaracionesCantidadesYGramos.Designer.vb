Namespace Stock
Partial Class Debitos
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda37 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda38 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda39 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda40 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda41 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda42 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda43 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda44 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda45 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda62 As TxtMoneda.TxtMoneda
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda66 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda67 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda68 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda69 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda70 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda71 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda72 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda73 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda74 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda75 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda76 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda77 As TxtMoneda.TxtMoneda
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda61 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda53 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda54 As TxtMoneda.TxtMoneda
End Class
End Namespace
