Namespace stock
Partial Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    Friend WithEvents Lbl_Cotizacion2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LblCliente As System.Windows.Forms.Label
    Friend WithEvents LblTipoComprobante As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TxtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtCliente As System.Windows.Forms.TextBox
    Friend WithEvents TxtProductoDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents TxtProducto As System.Windows.Forms.TextBox
    Friend WithEvents DgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Textfocus2 As System.Windows.Forms.TextBox
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents BtCancelar As System.Windows.Forms.Button
    Friend WithEvents BtAceptar As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtCotizacion1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
End Class
End Namespace
