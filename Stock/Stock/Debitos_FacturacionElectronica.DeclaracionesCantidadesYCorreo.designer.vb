Namespace Stock
Partial Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda187 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda188 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda145 As TxtMoneda.TxtMoneda
    Friend WithEvents Label161 As System.Windows.Forms.Label
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents Label160 As System.Windows.Forms.Label
    Friend WithEvents Label159 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda61 As TxtMoneda.TxtMoneda
    Friend WithEvents Label158 As System.Windows.Forms.Label
    Friend WithEvents Label157 As System.Windows.Forms.Label
    Friend WithEvents Label156 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda181 As TxtMoneda.TxtMoneda
    Friend WithEvents Label154 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda182 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda179 As TxtMoneda.TxtMoneda
    Friend WithEvents Label153 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda180 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda156 As TxtMoneda.TxtMoneda
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda157 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda154 As TxtMoneda.TxtMoneda
    Friend WithEvents Label151 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda155 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda172 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda173 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda174 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda175 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda176 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda177 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda178 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda165 As TxtMoneda.TxtMoneda
    Friend WithEvents correoCliente As frmCorreoCliente
    Friend WithEvents TxtMoneda166 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda167 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda168 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda169 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda170 As TxtMoneda.TxtMoneda
End Class
End Namespace
