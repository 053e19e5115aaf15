' Declares the state of a Windows Forms form in the Stock namespace: helper objects from sibling
' libraries, in-memory DataTables and DataSets, ADO.NET readers, numeric and string working
' values, and the designer-managed controls. No methods appear in this part of the partial class,
' so any member the class defines elsewhere shares these fields. Fields with initializers are
' created when the form is constructed. All others start at their type default until something
' assigns them: Nothing for references and strings, zero for numbers and False for Boolean.
Imports funcion.Cadenas
Imports Funcion.Funcion
Imports System.Drawing.Printing
Imports WinPopup.WinPopup
Imports clases.SaldoCliente
Imports SentVentas.Ventas
Imports System.Data.OleDb
Imports sentIva.IVA
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports SentAutorizacion.Autorizacion
Imports System.Deployment.Application
Imports SentRangoComprobanteDetalle
Imports System.Math
Imports Reportes.SentFunciones

Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each helper object is created once per form instance by its field initializer, so every
    ''' method of the form reuses the same instance rather than building its own.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.IVA
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim sentautorizacion As New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
#Region "Variables Locales"

    ''' <summary>
    ''' A single Dim with As applies the type to every name in the list, so all five are DataTable
    ''' references, and with no New they stay Nothing until assigned.
    ''' </summary>
    Private dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, dtDeposito As System.Data.DataTable
    Dim vuelto As String
    Dim banimpreso As Integer
    ''' <summary>
    ''' Declared without As, so its type is Object, and any member access on it is late bound and
    ''' resolved at run time.
    ''' </summary>
    Dim myDataSet2
    ''' <summary>
    ''' These three tables exist from construction with the given table names but have no columns
    ''' until code adds them. The name is the key a DataSet uses to look a table up once it is
    ''' added.
    ''' </summary>
    Dim detVentas As New System.Data.DataTable("detVentas")
    Dim detCobranza As New System.Data.DataTable("detCobranza")
    Dim detAjustes As New System.Data.DataTable("detAjustes")
    ''' <summary>
    ''' Unlike the tables above, these are only references and must be assigned before use.
    ''' </summary>
    Dim detPrecio As System.Data.DataTable
    Dim detRemision As DataTable
    Dim detallePedido As System.Data.DataTable
    Dim detallePresupuesto As System.Data.DataTable
    Dim detPedidoNo As DataTable
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim CargarDatos As Boolean
    Dim dsRecorrer As System.Data.DataSet
    Dim dsMoverVentas As DataSet
    ''' <summary>
    ''' Reader fields start as Nothing. A SqlDataReader keeps its connection busy while open, so a
    ''' reader stored here must be closed before that connection runs another command.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim dr1 As SqlDataReader
#End Region
    ''' <summary>
    ''' WithEvents lets methods attach to these grids' events through Handles clauses.
    ''' </summary>
    Friend WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Starts False when the form is created.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim listaprecio As Long
    Dim ClienteExento As Integer
    Dim ESTAODCLIENTE As Integer
    Dim NUMPRECIOLISTA As String
    Dim precioventalista As Decimal
    Dim precioventalistaActual As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero As String

    Dim NumeroAnterior As Integer

    'VARIABLES NEW
    Dim Estado As Integer
    Dim diasVencimiento As Integer
    Dim cantidadcuotas As Decimal

    Dim frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim detVentas2 As DataTable
    Dim ultimafila As Integer
    ''' <summary>
    ''' All three names are Integer, because the As clause covers the whole list.
    ''' </summary>
    Dim m, con, ban As Integer
    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can bind to this control's events;
    ''' handlers would have to be attached with AddHandler.
    ''' </summary>
    Dim txtPrecio As TxtMoneda.TxtMoneda
    Dim tipoprecio As Integer
    Dim codcompro As Long
    Dim numcompro As String
    Dim diasPendientes As Integer
    Dim minimafecha As String
    Dim autorizavenci As Long
    Dim autorizalimi As Long
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    Dim porcen As Decimal
    Dim UsuarioVenta As Long
    Dim estadotxt As TextBox
    Dim nombrereport As String
    Dim cotizacionMP As Decimal
    Dim activotxt As TextBox
    Dim porcenComision As Decimal
    Dim TablaIva As DataTable
    Dim dsIva2 As DataSet
    Dim TablaDescuento As DataTable
    Dim dsDescuento As DataSet
    Dim ultimaLinea As Integer
    Dim ultimocosto As Decimal

    'VARIABLES PARA COSTOS
    Dim sino As String
    ''' <summary>
    ''' The line continuation keeps this a single declaration, so comision is also Decimal, like the
    ''' five names before it.
    ''' </summary>
    Dim candisponible, costopro, costoacumulado, costoahora, costoproorigen,
        comision As Decimal
    Dim cantidadLineas As Integer
    Dim promediocomision As Decimal
    Dim men As String
    Dim codSucursalPertenece As Long
    Dim numSucursalPertenece As String
    Dim totalcheques As Decimal
#Region "Propiedades"
#End Region
#Region "Variables Globales"
    Dim codestado As Long
#End Region
#Region "Eventos"
#Region "Metodos Privados"
    Dim detCompra As System.Data.DataTable
    Dim detPaganza As System.Data.DataTable
    Dim detOrdenCompra As DataTable
    Dim detGastoCompra As DataTable
    Dim detPorcentajePrecio As DataTable
    Dim totalcobrado As Decimal
    Dim totalcobrado2 As String

    Dim codapoyo As Long

#End Region
#End Region
#Region "Validadciones"
    Dim Timbrado As String
    Dim puerto As String
    ''' <summary>
    ''' These two strings are Public, unlike the surrounding fields, so code outside the form can
    ''' read or set them directly.
    ''' </summary>
    Public puertoTicket As String
    Public FechaValidez As String

    Dim _NroTimbrado As String

    Dim timbradopc As String
    Dim Desdevalidez As String
    Dim clienteKey As String
#End Region

    ''' <summary>
    ''' Field for non-visual components in the usual Windows Forms designer layout; it is Nothing
    ''' until assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field from here on is WithEvents, so its events can be handled with Handles
    ''' clauses, and each is Nothing until the form's initialization code creates it.
    ''' </summary>
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    ''' <summary>
    ''' Typed by the imported WinPopup library.
    ''' </summary>
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents dgDetalle As DataGrid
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
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents TextBox22 As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents TextBox25 As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents textfocus2 As TextBox
    Friend WithEvents DgCuotas As DataGrid
    Friend WithEvents Linea2 As Label
    Friend WithEvents btCancelar As Button
    Friend WithEvents btAceptar As Button
    Friend WithEvents GroupBox4 As GroupBox
    ''' <summary>
    ''' Currency text box type from the TxtMoneda library, declared WithEvents, unlike the txtPrecio
    ''' field above.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As GroupBox

End Class
End Namespace
