' Declares the state of the VentasManual Windows Forms window in the Stock namespace. It imports
' SQL Server data access, printing and several helper libraries, then declares helper instances
' from those libraries, DataTables and DataSets for line items and payments, numeric and string
' settings, and the WithEvents controls the form shows. Field initializers build the helper
' objects and the three named DataTables when the form is constructed. Every other object field
' starts as Nothing and every numeric field as zero, so code that reads them must run after they
' are assigned. Because the class is Partial, these fields belong to the single VentasManual type
' formed from all its Partial declarations.
Imports System.Data.SqlClient
Imports System.Data.dataset

Imports System.Drawing.Printing
Imports Funcion


Imports SentVentas.Ventas
Imports SentIva.IVA
Imports SentSaldoCliente.SaldoCliente
Imports SentAutorizacion.Autorizacion
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers create one of each helper per form instance, inside the constructor after
    ''' MyBase.New, so they exist before any event handler runs.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas


    ''' <summary>
    ''' Each form gets its own instance of these five library classes, so state held inside them is
    ''' not shared between two open VentasManual windows.
    ''' </summary>
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.IVA
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentautorizacion As New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Declared without New, so this and the payment tables below stay Nothing until assigned, and
    ''' reading their Rows first would throw a NullReferenceException.
    ''' </summary>
    Dim dtFormaCobro As DataTable

    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    Dim dtDeposito As DataTable
    Dim vuelto As String
    Dim banimpreso As Integer
    ''' <summary>
    ''' Unlike the tables around them, these three are instantiated here with a TableName. A DataSet
    ''' rejects two tables with the same name, so these names must stay distinct if the tables are
    ''' added to one.
    ''' </summary>
    Dim detVentas As New DataTable("detVentas")
    Dim detCobranza As New DataTable("detCobranza")
    Dim detAjustes As New DataTable("detAjustes")
    Dim detPrecio As DataTable
    Dim detRemision As DataTable
    Dim detallePedido As DataTable
    Dim apoyos As DataTable
    Dim detallePresupuesto As DataTable
    Dim detPedidoNo As DataTable
    Dim CargarFormaPago As Int32
    Dim porcentaje_Iva As Decimal
    Private Color1 As String
    Private Color2 As String
    Private Linea As Integer
    Private Linea_2 As Integer
    ''' <summary>
    ''' One As clause gives both names the Integer type, and both start at 0.
    ''' </summary>
    Private EstadoDetalle, EstadoDetalle2 As Integer
    Private CargarDatos As Boolean
    Dim dsRecorrer As DataSet
    Dim dsMoverVentas As DataSet
    ''' <summary>
    ''' Both readers are Nothing until a command fills them. An open SqlDataReader keeps its
    ''' connection busy until it is closed.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Dim dr1 As SqlClient.SqlDataReader
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to whatever grid is assigned here, and assigning a
    ''' different grid moves those handlers to it.
    ''' </summary>
    Friend WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Boolean fields default to False, so this starts False.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean

    ''' <summary>
    ''' These Int64, Int32 and Decimal fields start at zero and the String fields among them at
    ''' Nothing, so a zero here can mean either "not loaded yet" or a real zero.
    ''' </summary>
    Dim codmoneda As Int64
    Dim tipocliente As Int64
    Dim listaprecio As Int64
    Dim ClienteExento As Int32
    Dim NUMPRECIOLISTA As String
    Dim ESTAODCLIENTE As Int32
    Dim precioventalista As Decimal
    Dim precioventalistaActual As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Int32
    Dim ModificaPrecio As Int32
    Dim StockNegativo As Int32
    Dim cuentacuota As Int64
    Dim fechaPV As String
    ''' <summary>
    ''' A single As clause makes both names Int32.
    ''' </summary>
    Dim decimales, canDecimales As Int32
    Dim numero As String
    Dim NumeroAnterior As Integer
    Dim Estado As Integer
    Dim diasVencimiento As Integer
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim detVentas2 As DataTable
    ''' <summary>
    ''' All four names are Int32 and start at 0.
    ''' </summary>
    Dim ultimafila, m, con, ban As Int32
    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can attach to this TxtMoneda.TxtMoneda
    ''' reference.
    ''' </summary>
    Private txtPrecio As TxtMoneda.TxtMoneda 'Variables para controlar la edicion
    Dim tipoprecio As Int32
    Dim codcompro As Int64
    Dim numcompro As String
    Dim diasPendientes As Integer
    Dim minimafecha As String
    Dim autorizavenci As Int64
    Dim autorizalimi As Int64
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    Dim porcen As Decimal
    Dim UsuarioVenta As Int64
    Private estadotxt As TextBox
    Dim nombrereport As String
    Dim cotizacionMP As Decimal
    Private activotxt As TextBox
    Dim porcenComision As Decimal
    Dim TablaIva As DataTable 'Variable para la tabla de IVA 19072011
    Dim dsIva2 As DataSet 'Variable para la tabla de IVA 19072011
    Dim TablaDescuento As DataTable 'Variable para la tabla de descuento 06072015
    Dim dsDescuento As DataSet 'Variable para la tabla de descuento 06072015

    ''' <summary>
    ''' These cost and commission Decimals start at 0, so any sum built in them begins from zero
    ''' unless they are reset between uses.
    ''' </summary>
    Dim ultimaLinea As Int32
    Private ultimocosto As Decimal
    Private sino As String
    Private candisponible As Decimal
    Private costopro As Decimal
    Private costoacumulado As Decimal
    Private costoahora As Decimal
    Private costoproorigen As Decimal
    Private comision As Decimal
    Private cantidadLineas As Int32
    Private promediocomision As Decimal
    Private men As String
    Private codSucursalPertenece As Int64
    Private numSucursalPertenece As String
    Private totalcheques As Decimal
    Private codestado As Int64
    Private detCompra As DataTable
    Private detPaganza As DataTable
    Private detOrdenCompra As DataTable
    Private detGastoCompra As DataTable
    Private detPorcentajePrecio As DataTable
    Private totalcobrado As Decimal
    Private totalcobrado2 As String
    Private codapoyo As Int64
    Private Timbrado As String
    Private banBeneficiado As Boolean
    Private puerto As String
    Private clienteKey As String
    ''' <summary>
    ''' Public, so code holding a reference to the form can read or set these two strings directly;
    ''' both are Nothing until written.
    ''' </summary>
    Public puertoTicket As String
    Public FechaValidez As String
    Private _NroTimbrado As String
    Private timbradopc As String
    Private Desdevalidez As String

    ''' <summary>
    ''' Typed as IContainer and not instantiated here, so it stays Nothing until assigned.
    ''' </summary>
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
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' dgDetalle and DgCuotas are the two DataGrid controls declared WithEvents in this block.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents textfocus2 As System.Windows.Forms.TextBox
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both buttons are WithEvents, so their Click handlers can be attached through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A second TxtMoneda.TxtMoneda, declared WithEvents here, unlike the txtPrecio field above.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
End Class
End Namespace
