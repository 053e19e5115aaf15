' Declares the state of a partial Windows Forms class, with no methods, that all its other parts
' share. The state includes data-access helper objects, DataTables for lookup results and for
' detail, payment and ticket rows, retry counters, flags, and controls declared WithEvents. No
' field has an initializer, so reference fields start as Nothing, numeric fields as zero and
' Boolean fields as False until some code assigns them.
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Math
Imports System.Net.Sockets
Imports System.Threading
Imports Funcion
Imports SentClientes
Imports SentCierreCaja
Imports SentFeriados
Imports JalreNix
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form
    Private sentVentas As SentVentas.Ventas
    Private sentIva As SentIva.IVA
    Private SentCierreCaja As SentCierreCaja.CierreCaja

	''' <summary>
	''' A class-level Dim is Private, so this field and the other Dim fields below can be reached
	''' only from within this class. The Task stays Nothing until assigned, so any code that waits
	''' on it or checks it must handle Nothing.
	''' </summary>
	Dim enviarComprobante As Task

	Dim FacturacionElectronicaServices As Ws
	Dim ConsultaFactura As ReEnvio_ReConsulta
	Dim validated_forzado As Boolean
	''' <summary>
	''' A single trailing As applies to every name in the list, so both variables are String; the
	''' same rule types the other multi-name Dim lines in this class.
	''' </summary>
	Dim estado, mensajeBw As String
	Dim foco As Boolean
	Dim lbl_estado As String
	Dim ruc_valido As Boolean

	Dim cant_impresion As String
	Dim vueltalista As Boolean
	Dim RucConsulta As RucConsulta
	Dim rucrequest As Boolean
	''' <summary>
	''' Both names are String and start as Nothing, so concatenating them is fine, but calling a
	''' member on them before assignment raises NullReferenceException.
	''' </summary>
	Dim razonsocial, rucestado As String
	Dim eliminardetallesgrilla As Integer
	Dim Descuentoconsedido As Boolean
'	variable que incrementa para los reintentos de envio de facturas electronicas
	Public reintentoEnvios As Integer
	''' <summary>
	''' The Decimal starts at 0D and is Private, so only this class can change what it accumulates.
	''' </summary>
	Private cantidadAcumulada As Decimal
	Private SentTransf As SentTransferencias.Transferencias
	Private sentFuncion As Funcion.Funcion
	Private precioglobal As Decimal
	Private sentCliente As Clientes
	Private dtCodigo As DataTable
	Private dtDescripcion As DataTable
	Private dtDatos As DataTable
	Private detPrecio As DataTable
	Private detVentas As DataTable
	Private detCobranza As DataTable
	Private dtPresupuestoVenta As DataTable
	Private dtEnvase As DataTable
	Private dtTicket As DataTable

    'nueva tabla de NotaCreditoCliente temporal
    Private dt As DataTable

    Private dtDatosCliente As DataTable

    'nueva tabla de tarjetaRegalo
    Private dtTDJRegalo As DataTable

    Dim vueltaregalo As Integer
    ''' <summary>
    ''' The counter starts at zero with each new form instance, because the field is not Shared.
    ''' </summary>
    Private sentFormaPago As SentCobroFacturas.CobroFacturas

	'Formas de Pago
	Private dtCheque, dtTarjeta, dtNotaCredito, dtFormaPago, dtRetencion, dtPOS As DataTable

	Private modificaPagos As Integer

	Dim Color1 As String
	Dim Color2 As String
	Private CargarDatos As Boolean
	''' <summary>
	''' Public, like the other Public fields here, so code outside this class can read and overwrite
	''' it; its value is not controlled only by this class.
	''' </summary>
	Public diferencia As Decimal
	''' <summary>
	''' Both limit and balance are Decimal, so comparing them avoids the rounding drift that Double
	''' would introduce.
	''' </summary>
	Dim LimiteCredito, saldo As Decimal

	Dim ClienteExento As Integer
	Dim diasVencimiento As Integer
	Dim precioventalista As Decimal
	Dim CargarFormaPago As Integer
	Dim PrecioSinIva As Decimal
	Dim actualizaDetalle As Boolean

	Private codClienteAso As String

	''' <summary>
	''' All seven names are Integer, and so are the seven on the next line, so they pair up by
	''' suffix.
	''' </summary>
	Dim Linea, Linea_2, Linea_3, Linea_6, Linea_7, Linea_8, Linea_9 As Integer
	Dim EstadoDetalle, EstadoDetalle2, EstadoDetalle3, EstadoDetalle6, EstadoDetalle7, EstadoDetalle8, EstadoDetalle9 As Integer
	Dim codmoneda As Long
	''' <summary>
	''' All four names are Decimal, including the count-like ones, so whole numbers kept here
	''' compare exactly.
	''' </summary>
	Dim cantidadcuotas, frecuencia, descuentogra, descuentoexe As Decimal
	Public RetornarPrioridad As Integer
	Dim Sucursal As String
	Dim Ip As String

	''' <summary>
	''' These TxtMoneda fields lack WithEvents, so their events can't be bound with Handles clauses;
	''' handlers must be attached with AddHandler.
	''' </summary>
	Dim txtPrecio, cotizacion1 As TxtMoneda.TxtMoneda
	Dim cotizacion2 As TxtMoneda.TxtMoneda
	Private productoDescuento As Boolean
	Dim canDecimales As Integer
	Dim banlong12, autorizado As Integer

	Private codSucursalPertenece As Long
	Private puerto As String
    ''' <summary>
    ''' Each declarator carries its own As, giving one Integer and one Boolean in a single
    ''' statement.
    ''' </summary>
    Dim CodTicket As Integer, CIUsa_chk As Boolean

    Private cantidadVueltas As Integer

    Public codPOS As Integer
    Private NoForzarBajaLineaParaPoderAplicarLosDescuentos As Boolean
    Private banIgnorarFocusPorStock As Boolean

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind these controls' events with Handles; assigning a new instance
    ''' to a field moves those handlers from the old object to the new one.
    ''' </summary>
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
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' The NumericUpDown exposes its Value as Decimal, which matches the Decimal amounts kept in
    ''' the fields above.
    ''' </summary>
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

End Class
End Namespace
