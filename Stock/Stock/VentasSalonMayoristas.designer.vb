Namespace Stock
Partial Class VentasSalonMayoristas
  Inherits System.Windows.Forms.Form

  Private dtCodigo As DataTable
  Private dtDescripcion As DataTable
  Private detPrecio As DataTable
  Private detVentas As DataTable
  Private detCobranza As DataTable
  Private dtPresupuestoVenta As DataTable
  Private dtEnvase As DataTable
  Private Color1 As String
  Private Color2 As String
  Private LimiteCredito As Decimal

  Private saldo As Decimal
  Private ClienteExento As Integer
  Private diasVencimiento As Integer
  Private precioventalista As Decimal
  Private CargarFormaPago As Integer
  Private PrecioSinIva As Decimal
  Private actualizaDetalle As Boolean

  Private Linea As Integer
  Private Linea_2 As Integer
  Private Linea_3 As Integer
  Private Linea_6 As Integer
  Private Linea_7 As Integer
  Private Linea_8 As Integer
  Private Linea_9 As Integer
  Private EstadoDetalle As Integer
  Private EstadoDetalle2 As Integer
  Private EstadoDetalle3 As Integer
  Private EstadoDetalle6 As Integer
  Private EstadoDetalle7 As Integer
  Private EstadoDetalle8 As Integer
  Private EstadoDetalle9 As Integer
  Private codmoneda As Long
  Private cantidadcuotas As Decimal
  Private frecuencia As Decimal
  Private descuentogra As Decimal
  Private descuentoexe As Decimal

  Public RetornarPrioridad As Integer

  Private productoDescuento As Boolean
  Private canDecimales As Integer
  Private codSucursalPertenece As Long
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox4 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents Label19 As System.Windows.Forms.Label
  Friend WithEvents Label20 As System.Windows.Forms.Label
  Friend WithEvents txtFocus As System.Windows.Forms.TextBox

  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
  Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
  Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
  Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
  Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
  Friend WithEvents Label13 As System.Windows.Forms.Label
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
  Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
  Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents cmdEliminar As System.Windows.Forms.Button
  Friend WithEvents cmdNuevo As System.Windows.Forms.Button
  Friend WithEvents cmdPrimero As System.Windows.Forms.Button
  Friend WithEvents cmdBuscar As System.Windows.Forms.Button
  Friend WithEvents cmdCancelar As System.Windows.Forms.Button
  Friend WithEvents cmdGrabar As System.Windows.Forms.Button
  Friend WithEvents cmdUltimo As System.Windows.Forms.Button
  Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
  Friend WithEvents cmdAnterior As System.Windows.Forms.Button
  Friend WithEvents Label28 As System.Windows.Forms.Label
  Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
  Friend WithEvents Label29 As System.Windows.Forms.Label
  Friend WithEvents Label18 As System.Windows.Forms.Label
  Friend WithEvents Label17 As System.Windows.Forms.Label
  Friend WithEvents Label16 As System.Windows.Forms.Label
  Friend WithEvents Label15 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label30 As System.Windows.Forms.Label
  Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
  Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
  Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
  Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
  Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
  Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
  Friend WithEvents Label31 As System.Windows.Forms.Label
  Friend WithEvents Label32 As System.Windows.Forms.Label
  Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
  Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
  Friend WithEvents Label34 As System.Windows.Forms.Label
  Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
  Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
  Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
  Friend WithEvents btCancelar As System.Windows.Forms.Button
  Friend WithEvents btAceptar As System.Windows.Forms.Button
  Friend WithEvents Label27 As System.Windows.Forms.Label
  Friend WithEvents Label26 As System.Windows.Forms.Label
  Friend WithEvents Label25 As System.Windows.Forms.Label
  Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
  Friend WithEvents Label24 As System.Windows.Forms.Label
  Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
  Friend WithEvents Label23 As System.Windows.Forms.Label
  Friend WithEvents Label22 As System.Windows.Forms.Label
  Friend WithEvents textfocus2 As System.Windows.Forms.TextBox
  Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
  Friend WithEvents Fecha1 As Fecha.Fecha
  Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
  Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
  Friend WithEvents WinPopup1 As WinPopup.WinPopup
  Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid

  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents cmdImprimir As System.Windows.Forms.Button
  Friend WithEvents CheckBox2 As vbWindowsUI.FlatCheckBox
  Friend WithEvents Panel4 As System.Windows.Forms.Panel
  Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
  Friend WithEvents Label43 As System.Windows.Forms.Label
  Friend WithEvents pbEliminarPresupuestoVenta As System.Windows.Forms.PictureBox
  Friend WithEvents pbActualizarPresupuestoVenta As System.Windows.Forms.PictureBox
  Friend WithEvents Label62 As System.Windows.Forms.Label
  Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
  Friend WithEvents cmdCancelarPresupuesto As System.Windows.Forms.Button
  Friend WithEvents cmdAceptarPresupuesto As System.Windows.Forms.Button
  Friend WithEvents dgPresupuestoVenta As System.Windows.Forms.DataGrid
  Friend WithEvents Label63 As System.Windows.Forms.Label
  Friend WithEvents Panel3 As System.Windows.Forms.Panel
  Friend WithEvents cmdCancelarEnvase As System.Windows.Forms.Button
  Friend WithEvents cmdAceptarEnvase As System.Windows.Forms.Button
  Friend WithEvents dgEnvase As System.Windows.Forms.DataGrid
  Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents Label21 As System.Windows.Forms.Label
  Friend WithEvents Label33 As System.Windows.Forms.Label
  Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
  Friend WithEvents Label36 As System.Windows.Forms.Label
  Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
  Friend WithEvents Label37 As System.Windows.Forms.Label
  Friend WithEvents Label38 As System.Windows.Forms.Label
  Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
  Friend WithEvents Label39 As System.Windows.Forms.Label
  Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
  Friend WithEvents Label40 As System.Windows.Forms.Label
  Friend WithEvents VolcarEnvase1 As System.Windows.Forms.PictureBox
  Friend WithEvents BorrarEnvase1 As System.Windows.Forms.PictureBox
  Friend WithEvents VolcarEnvase2 As System.Windows.Forms.PictureBox
  Friend WithEvents BorrarEnvase2 As System.Windows.Forms.PictureBox
  Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
  Friend WithEvents Label41 As System.Windows.Forms.Label
  Friend WithEvents PbActualizarPresupuestoVenta1 As System.Windows.Forms.PictureBox
  Friend WithEvents PbEliminarPresupuestoVenta1 As System.Windows.Forms.PictureBox
  Friend WithEvents Label42 As System.Windows.Forms.Label
  Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
  Friend WithEvents Label35 As System.Windows.Forms.Label
  Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
  Friend WithEvents Label44 As System.Windows.Forms.Label
  Friend WithEvents Label45 As System.Windows.Forms.Label
  Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda37 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda38 As TxtMoneda.TxtMoneda
  Friend WithEvents TxtMoneda39 As TxtMoneda.TxtMoneda
  Friend WithEvents Label46 As System.Windows.Forms.Label
  Friend WithEvents Label47 As System.Windows.Forms.Label
  Friend WithEvents Label48 As System.Windows.Forms.Label
  Friend WithEvents Label49 As System.Windows.Forms.Label
End Class
End Namespace
