Imports Funcion
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.Drawing
Imports SentPresupuestoVenta
Imports LaMarvin.Windows.Forms
Imports SentPC
Imports TxtMoneda.TxtMoneda
Imports SentIva
Imports SentSaldoCliente
Imports SentVentas
Imports MetroFramework
Imports SentDetallePc
Imports System.Data.SqlClient
Imports SentVentas.Ventas

Namespace stock
Partial Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "
    Private ReadOnly sentFuncion As Funcion.Funcion
    Private sentfuncion2 As Funcion.Cadenas
    Private ReadOnly sentPresupuestoVenta As SentPresupuestoVenta.PresupuestoVenta
    Private ReadOnly sentIva As SentIva.Iva
    Private ReadOnly SentSaldoCliente As SentSaldoCliente.SaldoCliente
    Private ReadOnly sentdetpc As SentDetallePc.DetPc
    Private ReadOnly SentVentas As SentVentas.Ventas
    Private myDataSet As Object
    Private myDataSet2 As Object
    Private detPresupuestoVentas As DataTable
    Private detCobranza As DataTable
    Private detPrecio As DataTable
    Private CargarFormaPago As Integer
    Private porcentaje_Iva As Decimal
    Private Color1 As String
    Private Color2 As String
    Private Linea As Integer
    Private Linea_2 As Integer
    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer
    Private CargarDatos As Boolean
    Private dsRecorrer As DataSet
    Private dsMoverPresupuestoVentas As DataSet
    Private dr As SqlDataReader
    Private TablesAlreadyAdded As Boolean
    Private codmoneda As Long
    Private tipocliente As Long
    Private tipoPrecio As Integer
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
    Private decimales As Integer
    Private canDecimales As Integer
    Private numero As String
    Private NumeroAnterior As Integer
    Private diasVencimiento As Integer
    Private Estado As Integer
    Private existePXsucursal As Boolean
    Private cantidadcuotas As Decimal
    Private frecuencia As Decimal
    Private madre As String
    Private madretabla As String
    Private detPresupuestoVentas2 As DataTable
    Private ultimafila As Integer
    Private ivaprueba As Decimal
    Private m As Integer
    Private con As Integer
    Private ban As Integer
    Private ReadOnly txtPrecio As TxtMoneda.TxtMoneda
    Private ReadOnly estadotxt As TextBox
    Private porcen As Decimal
    Private cotizacionMP As Decimal
    Private TablaIva As DataTable
    Private dsIva2 As DataSet
    Private TablaDescuento As DataTable
    Private dsDescuento As DataSet
    Private sino As String
    Private ultimocosto As Decimal
    Private sinodesc As String
    Private ruc As String
    Private cedula As String
    Private direccion1 As String
    Private chequerechazado As String
    Private chequenodepositado As String
    Private precioventabruto1 As Decimal
    Private precioventaneto1 As Object
    Private implx As String
    Private desct As Decimal
    Private preciobrutociva As Decimal
    Private precionetociva As Decimal
    Private preciobrutosiva As Decimal
    Private precionetosiva As Decimal
    Friend WithEvents cb_remision As CheckBox
    Private ReadOnly tipoventaneta As Integer
    Friend WithEvents Chk_Anticipo As CheckBox
    Private DecimalesSet2 As Integer
    Private CONSULTADESC As Decimal
    Friend WithEvents btnPresupuestoPerdido As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents cbx_motivoPPerdido As ComboBox
    Friend WithEvents Button3 As Button
    Public presupuestoboutique As Boolean
    'NECESARIO PARA EL DISEÑADOR DE WINDOWS FORMS
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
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
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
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
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Button1 As Button
    Private predeterminado As String
#End Region

End Class
End Namespace
