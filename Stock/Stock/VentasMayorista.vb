' Declares the state of a Windows Forms form: helper objects typed from the imported Funcion and
' Sent namespaces, ADO.NET tables, datasets and a reader, numeric and text settings, and the
' WithEvents controls placed on the form. Being Partial, the class may be split across several
' declarations, and all of them share these same instance fields. No field has an initializer, so
' each one starts as Nothing, zero or False until code assigns it.
Imports Funcion.Funcion
Imports Funcion.Cadenas
imports SentVentas
imports SentPresupuestoVenta
Imports SentIva
imports SentSaldoCliente
imports SentAutorizacion
imports SentDetallePc
imports System.Drawing.Imaging
Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Visual Basic identifiers ignore case, so the field names sentFuncion and sentfuncion2 differ
    ''' only by the trailing 2, and a second field spelled sentFuncion in any casing would be a
    ''' duplicate declaration.
    ''' </summary>
    Private sentFuncion As Funcion.Funcion
    Private sentfuncion2 As Funcion.Cadenas
    Private sentVentas As SentVentas.Ventas
    Private sentPresupuesto As SentPresupuestoVenta.PresupuestoVenta
    Private sentIva As SentIva.Iva
    Private SentSaldoCliente As SaldoCliente
    Private sentautorizacion As Autorizacion
    dim sentdetpc as DetPc
    ''' <summary>
    ''' One Dim line declares four DataTable references, and all of them start as Nothing. Each must
    ''' be given a new DataTable, or one taken from a DataSet, before its Rows or Columns are
    ''' touched, or a NullReferenceException follows.
    ''' </summary>
    Dim detVentas, detCobranza, detPrecio, detRemision As DataTable
    dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal stores base-10 values exactly, so a rate such as 10 or 0.1 keeps its value through
    ''' arithmetic. With Double, 0.1 + 0.2 would not equal exactly 0.3.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim CargarDatos As Boolean
    Dim dsRecorrer As DataSet
    dim dsMoverVentas as DataSet
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until it is closed. Unless multiple active
    ''' result sets are enabled, a second command on that connection fails while this reader is
    ''' open.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' WithEvents lets methods with a Handles myDataGrid clause attach automatically. Assigning
    ''' another grid to the field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' This Boolean starts as False.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' These codes are Long (64-bit), so a value above Integer's limit of 2,147,483,647 still fits
    ''' without overflow.
    ''' </summary>
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim listaprecio As Long
    dim listaprecioDetalle as long
    Dim NUMPRECIOLISTA As String
    Dim precioventalista As Decimal
    Dim VencimientoFactura As Integer
    ''' <summary>
    ''' Discount, credit limit and balance are Decimal, so comparing a total such as 1500.10 against
    ''' a limit is done without binary rounding.
    ''' </summary>
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    dim StockNegativo as integer
    dim cuentacuota as long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    dim numero as string
    dim rango2 as string
    dim NumeroAnterior as integer
    dim Estado as integer
    dim diasVencimiento as integer
    ''' <summary>
    ''' Although these hold counts, they are declared Decimal, so a fractional value such as 2.5 is
    ''' stored as given rather than rounded.
    ''' </summary>
    dim cantidadcuotas as Decimal
    dim frecuencia as Decimal
    dim madre as string
    dim madretabla as string
    Dim detVentas2 As DataTable
    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    ''' <summary>
    ''' txtPrecio is a plain Dim without WithEvents, so no Handles clause can target it. Any event
    ''' handlers for it need AddHandler, and while it is Nothing it refers to no control.
    ''' </summary>
    Dim txtPrecio As TxtMoneda.TxtMoneda
    dim tipoprecio as integer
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
    ''' estadotxt and activotxt (declared below) are bare TextBox references without WithEvents.
    ''' They start as Nothing and receive no Handles-based events.
    ''' </summary>
    Dim estadotxt As TextBox
    Dim nombrereport As String
    Dim cotizacionMP As Decimal
    Dim activotxt As TextBox
    Dim porcenComision As Decimal
    ''' <summary>
    ''' Both DataTable and DataSet references are kept here for the rate and discount data. Whether
    ''' a table belongs to its dataset depends on how the two are assigned, since the declarations
    ''' alone link nothing.
    ''' </summary>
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
    dim costoahora as Decimal
    dim costoproorigen as Decimal
    dim codventaBase as Long
    Dim porcenPrecio As Decimal
    Dim precio As Decimal
    Dim dtcodigo As DataTable

    ''' <summary>
    ''' codventa and codigoventa are the only Public fields, so any code holding a reference to this
    ''' form can read or set them, for example before showing it.
    ''' </summary>
    Public codventa As Long
    Public codigoventa As Long
    ''' <summary>
    ''' components is the container the Windows Forms designer uses for non-visual components.
    ''' Disposing it disposes everything that was added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' From here on, controls are declared Friend WithEvents. They are visible throughout the
    ''' assembly, and handlers bind to them through Handles clauses.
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
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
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
    ''' DgCuotas is a second DataGrid alongside dgDetalle. Handlers written for one grid do not fire
    ''' for the other unless both are listed in the Handles clause.
    ''' </summary>
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' TxtMoneda1 through TxtMoneda16 share the TxtMoneda.TxtMoneda type also used by the txtPrecio
    ''' field. A handler can list several of them in a single Handles clause.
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
    ''' A NumericUpDown holds its Value as a Decimal kept between Minimum and Maximum, which default
    ''' to 0 and 100. Setting a value outside that range throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These command buttons are WithEvents, so each Click handler attaches to its button by name
    ''' through Handles. Renaming a field also requires updating every Handles clause that names it.
    ''' </summary>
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
End Class
End Namespace
