Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda45 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda46 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda47 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda48 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda49 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda50 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda51 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda52 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda53 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda54 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda55 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda56 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda57 As TxtMoneda.TxtMoneda
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtMoneda58 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda59 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda60 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda61 As TxtMoneda.TxtMoneda
    Friend WithEvents Label32 As System.Windows.Forms.Label
End Class
End Namespace
