' Holds the form-level state of a Windows Forms window that inherits Form. It declares helper
' objects typed from data-access classes, DataTables, DataSets and SqlDataReaders, and many
' Decimal and Integer working values. It also declares the Friend WithEvents controls. Because
' these are fields rather than locals, all members of the class read and write the same values,
' and a value set by one handler stays in place until something reassigns it. The imports bring in
' SqlClient for the readers and the Crystal Reports engine namespaces.
Imports MetroFramework
Imports Funcion.Funcion
Imports Access = BD.Acceso
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource


Namespace Stock
Partial Public Class Tintometriconofake
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The field has the same name as the namespace that qualifies its type, so inside the class
    ''' the bare name SentTintometrico refers to this field.
    ''' </summary>
    Private SentTintometrico As SentTintometrico.SentTintometrico
    Private sentVentas As SentVentas.Ventas
    Private SentSaldoCliente As SentSaldoCliente.SaldoCliente
    ''' <summary>
    ''' Object fields such as these DataTables start as Nothing, so any member access on them before
    ''' assignment throws NullReferenceException.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Until it is assigned, this Boolean is False.
    ''' </summary>
    Private CargarDatos As Boolean
    Private direccionTemporal As String
    Private sentFuncion As Funcion.Funcion
    Private detVentas As DataTable
    Private detPrecio As DataTable
    Private EstadoDetalle As Integer
    Private Linea As Integer 'Para saber en que linea estoy parado en el grid
    Private ultimaLinea As Integer
    Private detallePedido As DataTable
    Private sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' With SqlClient, an open reader occupies its connection until it is closed, so keeping
    ''' readers in fields means they stay open until some code closes them.
    ''' </summary>
    Private dr As SqlDataReader
    Private dr2 As SqlDataReader
    Private codcompro As Long
    Private numero As String
    Private numcompro As String
    Private dsRecorrer As DataSet
    Private dsMoverVentas As DataSet
    Private dt As DataTable
    ''' <summary>
    ''' Money-like values here are Decimal, which stores base-ten amounts such as 0.1 exactly
    ''' instead of approximating them in binary floating point.
    ''' </summary>
    Private comision As Decimal
    Private listaprecio As Decimal
    Private Timbrado As String
    Private fechainciovalidez As String
    Private serie As String
    Private puerto As String
    ''' <summary>
    ''' Until it is assigned, this field holds 0, as every Integer field does.
    ''' </summary>
    Private c As Integer
    Private Color1 As String
    Private Color2 As String
    Private codSucursalPertenece As Long 'codigo sucursal a la cual pertenece
    Private numSucursalPertenece As String ' numero sucursal a la cual pertenece
    Private txtnumsucursal As String 'numero de sucursal que se envia al reporte'
    Private validez As String
    Private base As Integer
    Private marca As Integer
    Private medida As Integer
    ''' <summary>
    ''' These TextBox references are declared without WithEvents, so no Handles clause can bind to
    ''' their events. Only AddHandler could attach code to them.
    ''' </summary>
    Private estadotxt As TextBox
    Private activotxt As TextBox
    Private txtprecio As TextBox
    Private nombrereport As String
    Private canDecimales As Integer
    Private cantidadLineas As Integer
    Private tipocliente As Long 'para saber si el cliente que selecciono es empleado para aplicarle un descuento, o mayorista, o minorista
    Private ClienteExento As Integer
    Private SaldoCtaCte As Decimal
    Private NUMPRECIOLISTA As String
    Private precioventalista As Decimal
    Private precioventalistaActual As Decimal
    Private VencimientoFactura As Integer
    Private PorcientoDescuento As Decimal
    Private LimiteCredito As Decimal
    Private totalsaldo As Decimal
    Private ControlLimite As Integer
    Private ModificaPrecio As Integer
    Private StockNegativo As Integer
    Private Estado As Integer
    Private diasVencimiento As Integer
    Private minimafecha As String
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    Private dsIva2 As DataSet
    Private TablaIva As DataTable
    ''' <summary>
    ''' The Exenta, Gravada and Iva groups are separate Decimal fields that each start at 0. A
    ''' running sum kept in them carries over between calls unless something resets it to 0.
    ''' </summary>
    Private Exenta As Decimal
    Private exentamasdesc As Decimal
    Private impExenta As Decimal
    Private Gravada As Decimal
    Private impGravada As Decimal
    Private gravadamasdesc As Decimal
    Private Iva As Decimal
    Private suma As Decimal
    Private coefi As Decimal
    Private impgra As Decimal
    Private porcentaje As Decimal
    Private importe As Decimal
    Private porivaproducto As Decimal
    Private coheivaproducto As Decimal
    Private ivamostrar As Decimal
    Private Descuento As Decimal
    Private sumacantidad As Decimal
    Private codventatinto As Integer
    Private total As Decimal
    Private detCobranza As DataTable
    ''' <summary>
    ''' EstadoDetalle2 and Linea_2 are separate from EstadoDetalle and Linea, so the two sets of
    ''' values never overwrite each other.
    ''' </summary>
    Private EstadoDetalle2 As Integer
    Private Linea_2 As Integer
    Private frecuencia As Decimal
    Private cantidadcuotas As Decimal
    Private cuentacuota As Long
    Private fechaPV As String
    Private CargarFormaPago As Integer
    Private dif As Decimal
    Private codmoneda As Long
    Private totalcheques As Decimal
    ''' <summary>
    ''' As with SentTintometrico, the field name matches its type name. Inside the class, the bare
    ''' name resolves to the field.
    ''' </summary>
    Private AccesoVentas As AccesoVentas
    Private clientecredito As Integer
    ''' <summary>
    ''' WithEvents lets handler methods attach to this button's events through Handles clauses.
    ''' Friend exposes the button to the whole assembly but not outside it.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Private bloqueado As Integer
    Private codIdentidicador As Integer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Private Ruc As String

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdReporte As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' The two colour pickers are WithEvents, so their events can also be handled through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents rbBase1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBase7 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The three medida radio buttons and the seven base radio buttons are declared separately.
    ''' Only their containers, which are not set here, decide which of them are mutually exclusive
    ''' when checked.
    ''' </summary>
    Friend WithEvents rbMedida13 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMedida14 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMedida15 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The text boxes are numbered inconsistently (TextBox100, TextBox101, TextBox103). Code must
    ''' use these exact names, because the names do not follow declaration order.
    ''' </summary>
    Friend WithEvents TextBox100 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox101 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox103 As System.Windows.Forms.TextBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
End Class

End Namespace
