Namespace Stock
Partial Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda171 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda158 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda159 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda160 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda161 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda162 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda163 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda164 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda151 As TxtMoneda.TxtMoneda
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda152 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda149 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda150 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda147 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda148 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda146 As TxtMoneda.TxtMoneda
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda137 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda138 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda139 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda140 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda141 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda142 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda143 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda144 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda129 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda130 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda131 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda132 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda133 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda134 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda135 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda136 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda70 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda71 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda72 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda73 As TxtMoneda.TxtMoneda
End Class
End Namespace
