' Declares the state of a Windows Forms form in the Stock namespace: helper objects typed from
' several imported libraries, DataTables and DataSets for detail grids, SqlDataReader fields,
' numeric and string settings, and the form's controls. Every field is class-level, so its value
' persists across event handlers for the life of one form instance instead of resetting per call.
' Fields declared WithEvents let Handles clauses bind to their events. Option Explicit On makes
' the compiler reject any use of a variable that has no declaration.
Option Explicit On

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Funcion
Imports Funcion.Funcion
Imports TxtMoneda
Imports Funcion.BaseDeDatos
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports SentPresupuesto
Imports SentSaldoCliente
Imports SentAutorizacion
Imports SentCompras
Imports SentIva
Imports SentDescuentoClienteProducto
Imports BD
Imports SentVentasAut

Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form


#Region "Variables Globales"
    Private sentFuncion As Funcion.Funcion
    Private sentfuncion2 As Funcion.Cadenas
    ''' <summary>
    ''' Dim at class level gives Private access, the same as the Private fields next to it.
    ''' </summary>
    Dim sentVentas As SentVentas.Ventas
    Dim sentVentas2 As SentVentasAut.Form1
    Dim sentCompras As SentCompras.Compras
    Dim sentIva As SentIva.IVA
    ''' <summary>
    ''' A field with the same name as an imported namespace takes precedence in unqualified name
    ''' lookup inside this class, so reaching that namespace from here needs Global qualification.
    ''' </summary>
    Dim SentSaldoCliente As SentSaldoCliente.SaldoCliente
    Private sentautorizacion As SentAutorizacion.Autorizacion
    Dim sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

    ''' <summary>
    ''' One As clause covers every name in the list, so all three are String and start as Nothing.
    ''' </summary>
    Dim Timbrado, fechainciovalidez, serie As String
    ''' <summary>
    ''' Both are typed Object, so anything stored in them must be cast or late-bound before members
    ''' of its real type can be used.
    ''' </summary>
    Dim myDataSet, myDataSet2 As Object
    ''' <summary>
    ''' All six tables share the one As clause and stay Nothing until a DataTable is assigned.
    ''' </summary>
    Dim detVentas, detCobranza, detPrecio, detRemision, detallePedido, detPedidoNo As System.Data.DataTable 'detalle de tablas
    Dim CargarFormaPago As Integer

    Dim porcentaje_Iva As Decimal

    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Integer fields start at 0 until assigned.
    ''' </summary>
    Dim Linea, Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim CargarDatos As Boolean
    Dim dsRecorrer As System.Data.DataSet 'DataSet para recorrer la Fac. de Ventas
    Dim dsMoverVentas As System.Data.DataSet 'DataSet para Actualizar Stock
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed; without multiple active result
    ''' sets, no other command can run on that connection while this reader is open.
    ''' </summary>
    Dim dr As System.Data.SqlClient.SqlDataReader 'DataReader para grilla de compra
    ''' <summary>
    ''' The same single-reader rule applies here: closing one reader frees the connection for the
    ''' next command.
    ''' </summary>
    Dim dr2 As System.Data.SqlClient.SqlDataReader 'DataReader para verificar remice
    Dim dr3 As System.Data.SqlClient.SqlDataReader 'DataReader para verificar remice
    ''' <summary>
    ''' Assigning a new grid to a WithEvents field detaches the Handles procedures from the old
    ''' instance and attaches them to the new one.
    ''' </summary>
    Dim WithEvents myDataGrid As DataGrid
    Dim WithEvents mydatagrid2 As DataGrid
    ''' <summary>
    ''' Starts False on each new form instance.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean

    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim listaprecio As Long
    Dim ClienteExento As Integer
    Dim SaldoCtaCte As Decimal

    Dim NUMPRECIOLISTA As String

    Dim precioventalista As Decimal
    Dim precioventalistaActual As Decimal

    Dim VencimientoFactura As Integer

    Dim PorcientoDescuento As Decimal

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

    ''' <summary>
    ''' All three names are Integer under the single As clause.
    ''' </summary>
    Private NumeroAnterior, Estado, diasVencimiento As Integer
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal

    Private madre As String
    Private madretabla As String
    Dim detVentas2 As System.Data.DataTable 'variables temporales

    ''' <summary>
    ''' All four are Integer and start at 0 on each new form instance.
    ''' </summary>
    Dim ultimafila, m, con, ban As Integer
    Private txtPrecio As TxtMoneda.TxtMoneda
    Private tipoprecio As Integer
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
    Private estadotxt As TextBox 'variables temporales
    Dim nombrereport As String

    Dim cotizacionMP As Decimal
    Private activotxt As TextBox 'variables temporales
    Dim porcenComision As Decimal

    'Variables globales a usar sobre el detalle del IVA
    Dim TablaIva As System.Data.DataTable
    Dim dsIva2 As System.Data.DataSet
    'Variables globales a usar sobre el detalle de descuentos
    Dim TablaDescuento As System.Data.DataTable
    Dim dsDescuento As System.Data.DataSet
    'Fin de IVA
    Dim ultimaLinea As Integer 'variables temporales
    Dim ultimocosto As Decimal 'variables temporales
    Dim sino As String 'variables temporales
    Dim candisponible As Decimal 'variables temporales
    Dim costopro As Decimal 'variables temporales
    Dim costoacumulado As Decimal
    Dim costoahora As Decimal
    Dim costoproorigen As Decimal

    Dim comision As Decimal

    Dim cantidadLineas As Integer

    Dim promediocomision As Decimal

    Dim men As String

    Private codSucursalPertenece As Long
    Private numSucursalPertenece As String

    Dim totalcheques As Decimal

    Private codestado As Long

    Private AccesoVentas As AccesoVentas

    Private codventaBase As Long
    Private dif As Decimal
    Private total As Decimal

    Dim promo As Integer
    Private porcentajeDescuentopromo As String


    Dim _asd As String

    'Se agrego para la Mayorista
    Private dtDatos As DataTable

    ''' <summary>
    ''' The field has the same name as its namespace, so inside this class the bare name means this
    ''' field.
    ''' </summary>
    Private SentTransferencias As SentTransferencias.Transferencias
    Dim nrotran As String
    Dim obs As String
    Dim detTransferencias As System.Data.DataTable
    Dim ii As Integer
    Dim aux As Integer

    ''' <summary>
    ''' Being Integer, these hold whole numbers only; a Decimal converted into them is rounded to
    ''' the nearest integer with halves going to even, so 2.5 becomes 2 and 3.5 becomes 4, and an
    ''' amount above Integer.MaxValue raises OverflowException.
    ''' </summary>
    Dim costo As Integer
    Dim costopp As Integer
    Dim cont As Integer
    Dim importetran As Integer
    Dim CODTRANS As Integer
    ''' <summary>
    ''' Starts False on each new form instance.
    ''' </summary>
    Private todoentregado As Boolean

    Private codremision As Integer
    Private pendiente As Decimal

    Private clientecredito As Integer
    Private bloqueado As Integer


    Private contadortransferencia As Integer

    Dim codpresuX As Integer

    Private detalleCompra As System.Data.DataTable
    Private CodCompraCompany As Integer

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach this button, and WithEvents lets
    ''' Handles clauses bind to its events.
    ''' </summary>
    Friend WithEvents cmdenviarmail As System.Windows.Forms.Button
    Friend WithEvents LinkLblFacturaDE As System.Windows.Forms.LinkLabel
    Private TotalCompra As Decimal

#End Region

    ''' <summary>
    ''' Disposing this container disposes each component that was added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public access exposes this text box, and its events, to code outside the assembly as well.
    ''' </summary>
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents TextBox5 As System.Windows.Forms.TextBox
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
    Public WithEvents TextBox2 As System.Windows.Forms.TextBox
    Public WithEvents TextBox10 As System.Windows.Forms.TextBox
    Public WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Public, so callers outside this form can read or replace the detail grid; replacing it
    ''' rewires its Handles procedures to the new grid.
    ''' </summary>
    Public WithEvents dgDetalle As System.Windows.Forms.DataGrid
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
    ''' <summary>
    ''' Public like dgDetalle, so the installment grid is reachable from outside the form.
    ''' </summary>
    Public WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Public WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Public WithEvents, so outside code can reach this color picker and Handles clauses here
    ''' receive its events.
    ''' </summary>
    Public WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Public WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker

End Class
End Namespace
