Namespace stock
Partial Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents RbCotizacion1Compra As RadioButton
    Friend WithEvents RbCotizacion2Compra As RadioButton
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents CmdAnular As Button
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents TxtSaldoCliente As TxtMoneda.TxtMoneda
    Friend WithEvents TxtSucursal As TextBox
    Friend WithEvents LblSucursal As Label
    Friend WithEvents Lbl_Sucursal As Label
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtTotalCantidad As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As Label
    Friend WithEvents CmdModificar As Button
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label34 As Label
    Friend WithEvents TxtDirEnvio As TextBox
    Friend WithEvents GroupPresupuesto As GroupBox
    Friend WithEvents Label37 As Label
    Friend WithEvents TxtPresupuestoCompro As TextBox
    Friend WithEvents TxtPresupuesto As TextBox
    Friend WithEvents TxtCodPresupuesto As TextBox
    Friend WithEvents Lbl_Moneda As Label
    Friend WithEvents TxtMonedaPrincipal As TextBox
    Friend WithEvents LblMonedaPrincipal As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents TxtProfesional As TextBox
    Friend WithEvents LblProfesional As Label
    Friend WithEvents TxtComisionProfesional As TxtMoneda.TxtMoneda
    Friend WithEvents Label45 As Label
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label36 As Label
    Friend WithEvents TxtCondicionPago As TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents LblNroPresupuesto As Label
    Friend WithEvents TxtCondicionVenta As TextBox
    Friend WithEvents LblCondicionVenta As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents CmdImprimir As Button
    Friend WithEvents LblFecgra As Label
    Friend WithEvents LblCondicionPago As Label
End Class
End Namespace
