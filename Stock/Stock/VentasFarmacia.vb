' Declares the state of a Windows Forms form whose class is split across partial parts, importing
' the SQL Server client types. The fields are grouped as follows: three and then five DataTables,
' two SqlDataReaders, numeric and text values, and the controls the form shows. No methods appear
' here, so nothing is assigned yet. Every field keeps its type default (Nothing, 0 or False) until
' other members of the class set it. The Dim and Private fields are reachable only from members of
' this class, including its other partial parts.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form


    'Declarando variables para el comboBox de las Cotizaciones
    ''' <summary>
    ''' A String field starts as Nothing, not as an empty string. The VB = operator treats the two
    ''' as equal, but calling Length or Trim on Nothing throws.
    ''' </summary>
    Dim vuelto As String
    'Declarando el Grid para las Ventas
    ''' <summary>
    ''' All eight are DataTable and start as Nothing. Reading Rows or Columns on one before it is
    ''' assigned throws NullReferenceException.
    ''' </summary>
    Dim detallePedido As DataTable
    Dim detallePresupuesto As DataTable
    Dim detPedidoNo As DataTable

    Dim CargarFormaPago As Integer

    ''' <summary>
    ''' Decimal keeps base-10 fractions exact, so a rate such as 0.1 picks up no binary rounding. It
    ''' starts at 0D, and dividing a Decimal by it before assignment throws DivideByZeroException,
    ''' as in 100D / 0D.
    ''' </summary>
    Dim porcentaje_Iva As Decimal

    'Enero 06
    Private Color1 As String
    Private Color2 As String
    'fin enero 06
    Dim Linea, Linea_2 As Integer
    ''' <summary>
    ''' One As clause types every name in the list, so both of these are Integer and start at 0; the
    ''' same holds for the other paired declarations here.
    ''' </summary>
    Dim EstadoDetalle, EstadoDetalle2 As Integer

    ''' <summary>
    ''' Both start as Nothing. An open reader keeps its connection busy, so it must be closed before
    ''' another command runs on that connection unless multiple active result sets are enabled.
    ''' </summary>
    Dim dr, dr1 As SqlDataReader

    Private TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Long is 64-bit, so these hold values above Integer.MaxValue (2,147,483,647). Assigning one
    ''' to an Integer field throws OverflowException when it exceeds that range.
    ''' </summary>
    Private codmoneda As Long
    Private tipocliente As Long
    Private listaprecio As Long
    Private ClienteExento As Integer 'pra saber si el cliente es exento o no 27/09/2006
    Private ESTAODCLIENTE As Integer 'pra saber si el estado del cliente 02/10/2006
    Private NUMPRECIOLISTA As String
    Private precioventalista As Decimal
    Dim precioventalistaActual As Decimal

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
    Dim canDecimales As Integer
    Dim numero As String
    Private NumeroAnterior As Integer
    Private Estado As Integer
    Dim diasVencimiento As Integer
    ''' <summary>
    ''' Decimal keeps fractional values such as 2.5. Converting to Integer with CInt uses banker's
    ''' rounding, turning 2.5 into 2 and 3.5 into 4.
    ''' </summary>
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim madre, madretabla As String


    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    Private tipoprecio As Integer
    Private codcompro As Long
    Private numcompro As String
    Private diasPendientes As Integer
    Private minimafecha As String
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    Private porcen As Decimal
    Private UsuarioVenta As Long
    Private nombrereport As String
    Dim cotizacionMP As Decimal
    Private porcenComision As Decimal
    Private ultimaLinea As Integer
    Private ultimocosto As Decimal
    Private sino As String
    Private candisponible As Decimal
    Private costopro As Decimal
    Private costoacumulado As Decimal
    Private costoahora As Decimal
    Private costoproorigen As Decimal
    Private comision As Decimal
    Private cantidadLineas As Integer
    Private promediocomision As Decimal
    Private men As String
    Private codSucursalPertenece As Long
    Private numSucursalPertenece As String
    Private totalcheques As Decimal
    Private codestado As Long
    ''' <summary>
    ''' Each of these five DataTables starts as Nothing on its own and needs its own New or
    ''' assignment before use.
    ''' </summary>
    Private detCompra, detPaganza, detOrdenCompra, detGastoCompra, detPorcentajePrecio As DataTable
    Private totalcobrado As Decimal
    Private totalcobrado2 As String
    Private codapoyo As Long
    Dim Timbrado As String

    Dim puerto As String
    ''' <summary>
    ''' Public, unlike the fields around them, so any code holding this form can read or overwrite
    ''' them directly with no accessor in between.
    ''' </summary>
    Public puertoTicket As String
    Public FechaValidez As String
    Dim _NroTimbrado As String
    Dim timbradopc As String
    Dim Desdevalidez As String
    Dim clienteKey As String

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods with a Handles clause on these fields receive the controls' events,
    ''' and assigning a new control to a field moves those handlers to it. Friend makes them
    ''' reachable anywhere in the assembly.
    ''' </summary>
    Friend WithEvents TextBox1 As Windows.Forms.TextBox
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents TextBox3 As Windows.Forms.TextBox
    Friend WithEvents TextBox4 As Windows.Forms.TextBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents TextBox5 As Windows.Forms.TextBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents Label14 As Windows.Forms.Label
    Friend WithEvents GroupBox3 As Windows.Forms.GroupBox
    Friend WithEvents Label19 As Windows.Forms.Label
    Friend WithEvents Label20 As Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As Windows.Forms.ToolTip
    Friend WithEvents TextBox2 As Windows.Forms.TextBox
    Friend WithEvents TextBox10 As Windows.Forms.TextBox
    Friend WithEvents TextBox9 As Windows.Forms.TextBox
    ''' <summary>
    ''' The older Windows Forms DataGrid shows whatever its DataSource is bound to, such as a
    ''' DataTable.
    ''' </summary>
    Friend WithEvents dgDetalle As Windows.Forms.DataGrid
    Friend WithEvents Linea5 As Windows.Forms.Label
    Friend WithEvents Linea3 As Windows.Forms.Label
    Friend WithEvents Linea4 As Windows.Forms.Label
    Friend WithEvents Linea6 As Windows.Forms.Label
    Friend WithEvents Linea1 As Windows.Forms.Label
    Friend WithEvents Label13 As Windows.Forms.Label
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents Label11 As Windows.Forms.Label
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents Label9 As Windows.Forms.Label
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents Label22 As Windows.Forms.Label
    Friend WithEvents Label23 As Windows.Forms.Label
    Friend WithEvents TextBox22 As Windows.Forms.TextBox
    Friend WithEvents Label24 As Windows.Forms.Label
    Friend WithEvents TextBox25 As Windows.Forms.TextBox
    Friend WithEvents Label25 As Windows.Forms.Label
    Friend WithEvents Label26 As Windows.Forms.Label
    Friend WithEvents Label27 As Windows.Forms.Label
    Friend WithEvents textfocus2 As Windows.Forms.TextBox
    ''' <summary>
    ''' A second DataGrid, separate from dgDetalle, so each can be bound to its own source.
    ''' </summary>
    Friend WithEvents DgCuotas As Windows.Forms.DataGrid
    Friend WithEvents Linea2 As Windows.Forms.Label
    Friend WithEvents btCancelar As Windows.Forms.Button
    Friend WithEvents btAceptar As Windows.Forms.Button
    Friend WithEvents GroupBox4 As Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As Windows.Forms.GroupBox
End Class
End Namespace
