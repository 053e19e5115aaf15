Namespace stock
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo


    Private Color1 As System.String ' para almacenar el color de la fuente.
    Private Color2 As System.String ' para almacenar el color del background.


    Private Codindicadorpresencia As Long
    Private CargarFormaPago As Short
    Private Linea, Linea_2 As Integer
    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer

    Private codmoneda As Int64
    Private tipocliente As Long
    Private precioventalista As Decimal
    Private ultimocostociva As Decimal
    Private preciofinal As Decimal

    Private VencimientoFactura As Integer
    Private PorcientoDescuento As Decimal
    Private LimiteCredito As Decimal
    Private totalsaldo As Decimal
    Private ControlLimite As Integer
    Private ModificaPrecio As Integer
    Private StockNegativo As Integer

    Private cuentacuota As Long
    Private fechaPV As String
    Private canDecimales As Integer
    Private numero As String
    Private Estado As Integer
    Private diasVencimiento As Integer
    Private cantidadcuotas As Decimal
    Private frecuencia As Decimal
    Private Const CantidadDatos As Short = 5
    Private ultimaLinea As Integer
    Private tipoprecio As Integer

    'para guardar el ultimo comprobante (remision)
    Private existeCompro As Long
    Private drVentas As SqlClient.SqlDataReader
    Private codcompro As Long
    Private numcompro As String

    Private minimafecha As String

    'Guardar el descuento en la base de datos
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    Private porcen As Decimal

    Private UsuarioVenta As Long
    Private porcencomision As Decimal

    'Para grabar el id de los regietros insertados en  IVA.


    Private sino As String

    Private ultimocosto As Decimal
    Private costopro As Decimal

    Private rango1 As String
    Private rango2 As String

    Private ultimoinventario As String

    'Para los datos del cliente
    Private ruc As String
    Private cedula As String
    Private dirCliente As String
    Private telCliente As String

    Private preciobrutociva As Decimal
    Private precionetociva As Decimal

    'Información para el timbrado.
    Private Timbrado As String
    Private iniciovigencia As String
    Private finvigencia As String
    Private ModalidadPago As Short

    'Remision
    Private FormatoDecimales As String
    Private CONSULTADESC As Decimal
    Private dr As SqlClient.SqlDataReader


    Friend WithEvents Label44 As Label
    Friend WithEvents TxtObra As TextBox
    Friend WithEvents LblObra As Label
    Friend WithEvents Tb_numremision As TextBox
    Friend WithEvents Label49 As Label
    Friend WithEvents Txt_Transaccion As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents LblAnticipo As Label
    Friend WithEvents TxtPorcenAnticipo As TxtMoneda.TxtMoneda
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label50 As Label
    Friend WithEvents Label52 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button

    Friend WithEvents Label3 As Label
    Friend WithEvents Txt_Presupuestos As TextBox
    Friend WithEvents TxtObservacion As TextBox
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents LblTipoTransaccion As Label
    Friend WithEvents HScrollBar1 As HScrollBar
    Friend WithEvents LinkLblFacturaDE As LinkLabel
    Friend WithEvents Label2 As Label
    Friend WithEvents DGPresupuestos As DataGridView
    Friend WithEvents PRESUPUESTO As DataGridViewTextBoxColumn
    Friend WithEvents TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents TxtTotalPresupuestos As TxtMoneda.TxtMoneda
    Friend WithEvents cmdEnviarMail As Button
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents DataGrid1 As DataGrid
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel5 As Panel
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents NumericUpDown3 As NumericUpDown
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents Button6 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Label21 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents DataGrid2 As DataGrid
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents Label42 As Label
    Friend WithEvents TxtTotalAnticipo As TxtMoneda.TxtMoneda
    Friend WithEvents Label35 As Label
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TxtCodventa As TextBox
    Friend WithEvents Lbl_Tipocomprobante As Label
    Friend WithEvents Lbl_Numero As Label
    Friend WithEvents TxtTipoComprobante As TextBox
    Friend WithEvents TxtNumVenta As TextBox
    Friend WithEvents Lbl_Fecha As Label
    Friend WithEvents TxtFechaVenta As TextBox
    Friend WithEvents Lbl_Cotizacion1 As Label
    Friend WithEvents Lbl_Cotizacion2 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents LblCliente As Label
    Friend WithEvents LblTipoComprobante As Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TxtFocus As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Nuevo2 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents Copiar2 As PictureBox
    Friend WithEvents Zoom2 As PictureBox
    Friend WithEvents Copiar1 As PictureBox
    Friend WithEvents Zoom1 As PictureBox
    Friend WithEvents Nuevo1 As PictureBox
    Friend WithEvents TxtCliente As TextBox
    Friend WithEvents TxtProductoDescripcion As TextBox
    Friend WithEvents TxtProducto As TextBox
    Friend WithEvents DgDetalle As DataGrid
    Friend WithEvents Linea5 As Label
    Friend WithEvents Linea3 As Label
    Friend WithEvents Linea4 As Label
    Friend WithEvents Linea6 As Label
    Friend WithEvents Linea1 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents TextBox22 As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents TextBox25 As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Textfocus2 As TextBox
    Friend WithEvents DgCuotas As DataGrid
    Friend WithEvents Linea2 As Label
    Friend WithEvents BtCancelar As Button
    Friend WithEvents BtAceptar As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents TxtCotizacion1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents RbCotizacion1Venta As RadioButton
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents RbCotizacion2Venta As RadioButton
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
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As Panel
    Friend WithEvents CmdEliminar As Button
    Friend WithEvents CmdNuevo As Button
    Friend WithEvents CmdPrimero As Button
    Friend WithEvents CmdBuscar As Button
    Friend WithEvents CmdCancelar As Button
    Friend WithEvents CmdGrabar As Button
    Friend WithEvents CmdUltimo As Button
    Friend WithEvents CmdSiguiente As Button
    Friend WithEvents CmdAnterior As Button
    Friend WithEvents Label28 As Label
    Friend WithEvents TxtVendedor As TextBox
    Friend WithEvents LblVendedor As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Lbl_Cliente As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents TxtDescuento As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents TxtTipoventa As TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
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
