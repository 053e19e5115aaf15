' Declares the per-instance state of a Windows Forms window: service objects from imported
' libraries, data tables and data sets, a SQL data reader, many numeric, text and flag fields, and
' the controls it shows, among them grids, text boxes, radio buttons, buttons and picture boxes.
' Each field lives as long as the form instance, so a value set by one event handler stays visible
' to later handlers until it is reassigned. Controls declared WithEvents can receive handlers
' through Handles clauses, while the few controls held in plain fields cannot. The imports bring
' SQL Server client types, Crystal Reports engine types and members of several imported types into
' scope without qualification.
Imports SentVentas.Ventas
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports CrystalDecisions.CrystalReports.Engine
Imports SentAutorizacion.Autorizacion
Imports System.Data.SqlClient
Imports FacturacionElectronica.FacturacionElectronicaParaguay
Namespace Stock
Partial Public Class VentasCuotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These service fields are declared without New, so each stays Nothing until it is assigned,
    ''' and any member call made before then raises NullReferenceException.
    ''' </summary>
    Private sentFuncion As Funcion.Funcion
    Private sentfuncion2 As Funcion.Cadenas
    Private sentVentas As SentVentas.Ventas
    Private sentIva As SentIva.IVA
    Private SentSaldoCliente As SentSaldoCliente.SaldoCliente
    Private sentautorizacion As SentAutorizacion.Autorizacion
    Private sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

    ''' <summary>
    ''' Both names share the As Object clause, so both are typed Object; member calls through them
    ''' are resolved at run time, which the compiler accepts only with Option Strict Off.
    ''' </summary>
    Dim myDataSet, myDataSet2 As Object

    ''' <summary>
    ''' Each DataTable field starts as Nothing; a table must be created or assigned before its rows
    ''' or columns are touched.
    ''' </summary>
    Dim detVentas As DataTable
    Dim detCobranza As DataTable
    Dim detPrecio As DataTable
    Dim detRemision As DataTable
    ''' <summary>
    ''' Numeric fields start at 0 and Boolean fields at False when the form is created, so any code
    ''' that reads them before assigning them sees those defaults.
    ''' </summary>
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim CargarDatos As Boolean
    ''' <summary>
    ''' Both dsRecorrer and dsMoverVentas get the DataSet type from the single As clause.
    ''' </summary>
    Dim dsRecorrer, dsMoverVentas As DataSet
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until it is closed, so a reader held in a
    ''' field must be closed before that connection runs another command, unless multiple active
    ''' result sets are enabled.
    ''' </summary>
    Dim dr As SqlDataReader

    ''' <summary>
    ''' WithEvents lets methods bind to this grid's events through Handles clauses; assigning a
    ''' different grid to the field moves those bindings to the new instance and detaches them from
    ''' the old one.
    ''' </summary>
    Friend WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Dim TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' All three names take the Long type from the shared As clause.
    ''' </summary>
    Dim codmoneda, tipocliente, listaprecio As Long
    Dim ClienteExento As Integer
    Dim NUMPRECIOLISTA As String
    ''' <summary>
    ''' Both are Decimal, which stores exact base-10 values, so money amounts avoid binary
    ''' floating-point rounding.
    ''' </summary>
    Dim precioventalista, precioventalistaActual As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer ' Esta variable condiciona la modificación de precios
    Dim StockNegativo As Integer
    Dim cuentacuota As Long
    ''' <summary>
    ''' String fields start as Nothing, so instance methods such as Trim or Substring called on them
    ''' before assignment raise NullReferenceException.
    ''' </summary>
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero As String
    Dim NumeroAnterior As Integer
    Dim Estado As Integer
    Dim diasVencimiento As Integer
    ''' <summary>
    ''' Both names take Decimal from the shared As clause, so either can hold a fractional value.
    ''' </summary>
    Dim cantidadcuotas, frecuencia As Decimal
    Dim madre, madretabla As String

    Dim detVentas2 As DataTable
    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    ''' <summary>
    ''' Declared with Dim rather than WithEvents, so Handles clauses cannot bind to its events; any
    ''' handler must be attached with AddHandler and detached with RemoveHandler.
    ''' </summary>
    Dim txtPrecio As TxtMoneda.TxtMoneda
    Dim tipoprecio As Integer

    Dim codcompro As Long
    Dim numcompro As String

    Dim diasPendientes As Integer
    Dim minimafecha As String
    Dim autorizavenci, autorizalimi As Long
    ''' <summary>
    ''' All three are Decimal through the shared As clause and start at 0.
    ''' </summary>
    Dim descuentogra, descuentoexe, porcen As Decimal
    Dim UsuarioVenta As Long
    ''' <summary>
    ''' Like txtPrecio, a plain field without WithEvents, so its events can only be wired with
    ''' AddHandler.
    ''' </summary>
    Dim estadotxt As TextBox
    Dim nombrereport As String

    Dim cotizacionMP As Decimal
    Dim activotxt As TextBox
    Dim porcenComision As Decimal
    Dim TablaIva As DataTable
    Dim dsIva2 As DataSet

    'COMISIONES
    Dim TablaDescuento As DataTable
    Dim dsDescuento As DataSet

    Dim ultimaLinea As Integer
    Dim ultimocosto As Decimal

    'PROMEDIO
    Dim sino As String
    ''' <summary>
    ''' Both are Decimal and start at 0, so a Decimal division by either before it is assigned
    ''' throws DivideByZeroException.
    ''' </summary>
    Dim candisponible, costopro As Decimal
    ''' <summary>
    ''' Three Decimal fields declared through one As clause.
    ''' </summary>
    Dim costoacumulado, costoahora, costoproorigen As Decimal
    Dim comision As Decimal
    Dim cantidadLineas As Integer
    'PROMEDIO
    Dim promediocomision As Decimal
    Dim men As String

    Dim codSucursalPertenece As Long
    Dim numSucursalPertenece As String
    Dim totalcheques As Decimal
    Dim codestado As Long
    ''' <summary>
    ''' Declared Private explicitly, while the other fields use Dim; a class-level Dim is also
    ''' Private, so access is the same.
    ''' </summary>
    Private PorcInteresCred As Decimal

    ''' <summary>
    ''' As an IContainer, it disposes every component added to it when it is disposed itself.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents controls can be reached from any code in the same assembly and can receive
    ''' events through Handles clauses.
    ''' </summary>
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
    ''' A third DataGrid, distinct from myDataGrid and mydatagrid2; VB names ignore letter case, so
    ''' a new member must differ from these by more than case.
    ''' </summary>
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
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
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' NumericUpDown exposes Value as Decimal and keeps it between Minimum and Maximum; assigning a
    ''' value outside that range from code throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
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
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' With AutoCheck on, RadioButtons that share a parent container uncheck each other
    ''' automatically, while those in different containers do not, so which buttons act as one group
    ''' depends on where each is placed.
    ''' </summary>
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
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents lblPedido As System.Windows.Forms.Label
    Friend WithEvents lblDescripSuc As System.Windows.Forms.Label
    Friend WithEvents txtNumSucursal As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdAnular As System.Windows.Forms.Button
    ''' <summary>
    ''' PictureBox controls also raise Click, so because these fields are WithEvents, they can serve
    ''' as clickable images with handlers bound through Handles.
    ''' </summary>
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents ConsultaCli As System.Windows.Forms.Button
    Friend WithEvents ConsultaPro As System.Windows.Forms.Button
    Friend WithEvents cmdPedido As System.Windows.Forms.Button
    ''' <summary>
    ''' A control declared here appears only after it is created, configured and added to a
    ''' container's Controls collection; the field alone does not show it.
    ''' </summary>
    Friend WithEvents cmdImpBorrador As System.Windows.Forms.Button

End Class
End Namespace
