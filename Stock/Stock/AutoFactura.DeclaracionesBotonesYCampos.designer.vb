Namespace Stock
Partial Class AutoFactura
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdModificar As Button
    Friend WithEvents cmdUltimo As Button
    Friend WithEvents cmdSiguiente As Button
    Friend WithEvents cmdAnterior As Button
    Friend WithEvents Label28 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents TextBox8 As TextBox
End Class
End Namespace
