' Declares the private working state and the event-bound controls of a Windows Forms form in the
' Stock namespace. Service objects from the imported libraries, DataTables and DataSets, counters,
' Decimal amounts and string settings sit at class level, so every procedure of the partial class
' shares them. They keep their values between event handlers for the whole life of the form
' instance. The controls below them are declared WithEvents, so handlers written with a Handles
' clause attach to whatever instance each field holds.
Imports System.Data.SqlClient
Imports Reportes
Imports Funcion
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports System.math
Imports SentVentas
Imports SentIva
Imports SentSaldoCliente
Imports SentAutorizacion

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These service fields start as Nothing, so each one must be assigned before any member is
    ''' called on it, or a NullReferenceException results.
    ''' </summary>
    Dim sentFuncion As Funcion.Funcion
    Dim sentfuncion2 As Funcion.Cadenas
    Dim sentVentas As SentVentas.Ventas
    Dim sentIva As SentIva.Iva
    Dim SentSaldoCliente As SaldoCliente
    Dim sentautorizacion As Autorizacion
    Dim sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' DataTable fields start as Nothing, not as empty tables, so code that reads Rows must first
    ''' create or load them.
    ''' </summary>
    Dim dtFormaCobro As DataTable
    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    Dim vuelto As String
    Dim dtMaquina As DataTable
    Dim dtMaq As DataTable
    Dim SentMaquinaDetalle As SentMaquinas.MaquinaCliente
    ''' <summary>
    ''' Because these are typed As Object, any member access through them is late bound and resolved
    ''' at run time, so a misspelt member fails only when that line executes.
    ''' </summary>
    Dim myDataSet As Object
    Dim myDataSet2 As Object

    ''' <summary>
    ''' Class-level tables persist across handlers, so rows added in one event remain until
    ''' something clears or replaces the table.
    ''' </summary>
    Dim detVentas As DataTable
    Dim detCobranza As DataTable
    Dim detPrecio As DataTable
    Dim detRemision As DataTable

    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal keeps base-10 fractions exact; for example 0.1 + 0.2 equals exactly 0.3, which a
    ''' Double would not give.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' A Boolean field starts as False until first assigned.
    ''' </summary>
    Dim CargarDatos As Boolean
    Dim dsRecorrer As DataSet
    Dim dsMoverVentas As DataSet
    ''' <summary>
    ''' A SqlDataReader kept in a field holds its connection busy until it is closed, and without
    ''' multiple active result sets that connection cannot run another command meanwhile.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' With WithEvents, assigning a new grid to this field moves every Handles-bound handler from
    ''' the old instance to the new one.
    ''' </summary>
    Friend WithEvents myDataGrid As DataGrid
    Friend WithEvents mydatagrid2 As DataGrid

    Dim TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Long is 64-bit, so these fields hold values beyond the 32-bit Integer range.
    ''' </summary>
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim listaprecio As Long
    Dim ClienteExento As Integer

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
    ''' <summary>
    ''' Integer fields start at 0, so a zero here can mean either an assigned zero or never
    ''' assigned.
    ''' </summary>
    Dim Estado As Integer

    Dim diasVencimiento As Integer
    ''' <summary>
    ''' Declared Decimal rather than Integer, so fractional values survive any arithmetic done with
    ''' them.
    ''' </summary>
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim detVentas2 As DataTable
    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    ''' <summary>
    ''' Plain Dim without WithEvents means events of this control cannot be bound with Handles;
    ''' AddHandler would be needed.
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
    ''' <summary>
    ''' Same as above: these TextBox fields get no Handles binding and start as Nothing.
    ''' </summary>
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
    Dim sino As String
    Dim candisponible As Decimal
    Dim costopro As Decimal
    Dim costoacumulado As Decimal
    Dim costoahora As Decimal
    Dim costoproorigen As Decimal
    Dim comision As Decimal
    Dim cantidadLineas As Integer
    Dim promediocomision As Decimal
    Dim men As String
    Dim codSucursalPertenece As Long
    Dim numSucursalPertenece As String
    Dim totalcheques As Decimal
    Dim codestado As Long
    Dim totalcobrado As Decimal
    Dim totalcobrado2 As String
    Dim puerto As String

    'Parametros sobre cafeteras
    Dim etiquetaPesable As String
    ''' <summary>
    ''' These parameters are held as String, so numeric use needs an explicit conversion, which
    ''' throws if the text is not a number.
    ''' </summary>
    Dim CNescafe As String
    Dim CBelen As String
    Dim CGrano As String
    Dim tipoCafe As String
    Dim grCafe As String
    Dim _ban As String
    Dim cCorto As String
    Dim cLargo As String
    Dim cCortado As String
    Dim cCL As String
    Dim cCapu As String
    Dim cLeche As String
    Dim cChoco As String
    Dim cCocido As String
    Dim grNescafe As String
    Dim grBelen As String
    Dim grGrano As String
    Dim _iva As String

    ''' <summary>
    ''' Another shared table, also Nothing until created.
    ''' </summary>
    Dim dtConta As DataTable
    ''' <summary>
    ''' This is a DataGridView, while dgDetalle and DgCuotas are the older DataGrid; the two expose
    ''' rows and cells through different APIs, so code cannot be moved between them unchanged.
    ''' </summary>
    Friend WithEvents dgMaquina As System.Windows.Forms.DataGridView
    Friend WithEvents DsBalance As DsBalance
    ''' <summary>
    ''' A BindingSource keeps a current position over its data source, so controls bound to it move
    ''' together when that position changes.
    ''' </summary>
    Friend WithEvents CabeceraBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons that share a parent container are exclusive automatically: checking one
    ''' unchecks the others in that container.
    ''' </summary>
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents Label114 As System.Windows.Forms.Label

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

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
    ''' <summary>
    ''' Declared WithEvents like the other controls, so its events can be handled through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DataGrid binds to a DataTable or DataSet through DataSource and DataMember, and its cells
    ''' are read by row and column index.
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
    ''' <summary>
    ''' Also a legacy DataGrid, handled with the same cell-indexing rules as dgDetalle.
    ''' </summary>
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Fields of the TxtMoneda control type, each bound to its own handlers through WithEvents.
    ''' </summary>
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
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' NumericUpDown exposes its Value as Decimal and clamps it between Minimum and Maximum, so
    ''' assigning a value outside that range throws.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
End Namespace
