Namespace stock
Partial Class ComprasImportacion
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdCargarGastosCompras As System.Windows.Forms.Button
    Friend WithEvents cmdCargarOrdenesCompra As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents dgGastoCompra As System.Windows.Forms.DataGrid
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents cmdCargarPorcentajePrecio As System.Windows.Forms.Button
    Friend WithEvents dgPorcentajePrecio As System.Windows.Forms.DataGrid
    Friend WithEvents pbEliminarPorcentaje As System.Windows.Forms.PictureBox
    Friend WithEvents pbActualizarPorcentaje As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancelarPorcentaje As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarPorcentaje As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cmdConsulta As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
End Class
End Namespace
