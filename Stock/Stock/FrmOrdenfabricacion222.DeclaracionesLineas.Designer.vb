Namespace Stock
Partial Class FrmOrdenfabricacion222
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda39 As TxtMoneda.TxtMoneda
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda53 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda52 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda51 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda50 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda49 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda48 As TxtMoneda.TxtMoneda
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda47 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda46 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda45 As TxtMoneda.TxtMoneda
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda44 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda43 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda42 As TxtMoneda.TxtMoneda
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda62 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda61 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda60 As TxtMoneda.TxtMoneda
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda59 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda58 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda57 As TxtMoneda.TxtMoneda
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda56 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda55 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda54 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda65 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda64 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda63 As TxtMoneda.TxtMoneda
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda68 As TxtMoneda.TxtMoneda
End Class
End Namespace
