Namespace stock
Partial Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    Friend WithEvents RbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RbCotizacion2Venta As System.Windows.Forms.RadioButton
    Friend WithEvents TxtCotizacion2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtCantidad As TxtMoneda.TxtMoneda
    Friend WithEvents TxtProductoPrecio As TxtMoneda.TxtMoneda
    Friend WithEvents TxtDetalleExenta As TxtMoneda.TxtMoneda
    Friend WithEvents TxtDetalleGravada As TxtMoneda.TxtMoneda
    Friend WithEvents TxtSubTotalExenta As TxtMoneda.TxtMoneda
    Friend WithEvents TxtSubTotalGravada As TxtMoneda.TxtMoneda
    Friend WithEvents TxtTotal As TxtMoneda.TxtMoneda
    Friend WithEvents TxtTotalDescuento As TxtMoneda.TxtMoneda
    Friend WithEvents TxtTotalIva As TxtMoneda.TxtMoneda
    Friend WithEvents TxtTotalFactura As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CmdEliminar As System.Windows.Forms.Button
    Friend WithEvents CmdNuevo As System.Windows.Forms.Button
    Friend WithEvents CmdPrimero As System.Windows.Forms.Button
    Friend WithEvents CmdBuscar As System.Windows.Forms.Button
    Friend WithEvents CmdCancelar As System.Windows.Forms.Button
    Friend WithEvents CmdGrabar As System.Windows.Forms.Button
    Friend WithEvents CmdUltimo As System.Windows.Forms.Button
    Friend WithEvents CmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents CmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtVendedor As System.Windows.Forms.TextBox
    Friend WithEvents LblVendedor As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtDescuento As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtTipoventa As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda

End Class
End Namespace
