Namespace Stock
Partial Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lblPedido As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents ConsultaCli As System.Windows.Forms.Button
    Friend WithEvents ConsultaPro As System.Windows.Forms.Button
    Friend WithEvents cmdPedido As System.Windows.Forms.Button
    Friend WithEvents cmdImpBorrador As System.Windows.Forms.Button
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txtTipoComprobante2 As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda63 As TxtMoneda.TxtMoneda
    Friend WithEvents txtTipoComprobante3 As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents txtTipoComprobante4 As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Label92 As Label
    Friend WithEvents TxtMoneda64 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda65 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda78 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda79 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda80 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda81 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda82 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda83 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda84 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda85 As TxtMoneda.TxtMoneda
End Class
End Namespace
