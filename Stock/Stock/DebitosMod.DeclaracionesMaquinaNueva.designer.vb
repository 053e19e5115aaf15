Namespace Stock
Partial Class DebitosMod
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda146 As TxtMoneda.TxtMoneda
    Friend WithEvents Label133 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda151 As TxtMoneda.TxtMoneda
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda152 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda172 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda173 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda174 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda175 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda176 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda177 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda178 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda165 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda166 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda167 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda168 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda169 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda170 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda171 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda158 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda159 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda160 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda161 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda162 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda163 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda164 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label136 As System.Windows.Forms.Label
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
End Class
End Namespace
