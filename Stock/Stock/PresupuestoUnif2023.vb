' Declares the state of a Windows Forms form: read-only references to data-access and helper
' objects, DataTables and DataSets for detail, collection and price rows, and decimal values for
' prices, discounts, tax and credit. It also declares the WithEvents controls the form displays.
' Every field is shared by all methods of the class, so a value one handler stores is what later
' steps read. Reference fields start as Nothing until some method assigns them. Numeric and
' Boolean fields start at zero or False.
Imports System.Data.SqlClient
Imports Funcion.Cadenas
Imports System.Net.Mail
Imports FnFE.FnFEGlobales
Imports FnFE
Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ReadOnly fields can only be assigned in their declaration or in a constructor, so each of
    ''' these keeps a single instance for the form's lifetime.
    ''' </summary>
    Private ReadOnly sentFuncion As Funcion.Funcion
    ''' <summary>
    ''' Unlike the neighbouring helper references, this one is not ReadOnly, so any method of the
    ''' class may replace it.
    ''' </summary>
    Dim sentfuncion2 As Funcion.Cadenas
    Private ReadOnly sentPresupuestoVenta As Global.SentPresupuestoVenta.PresupuestoVenta
    Private ReadOnly sentIva As Global.SentIva.Iva
    Private ReadOnly SentSaldoCliente As Global.SentSaldoCliente.SaldoCliente
    Private ReadOnly sentdetpc As Global.SentDetallePc.DetPc
    Private ReadOnly SentVentas As Global.SentVentas.Ventas
    ''' <summary>
    ''' The As clause covers both names, so both are Object. Member calls on them are resolved by
    ''' late binding at run time, which needs Option Strict Off and fails only when executed.
    ''' </summary>
    Dim myDataSet, myDataSet2 As Object
    ''' <summary>
    ''' Class-level Dim fields are Private to the form. These tables stay Nothing until a method
    ''' creates or fills them, so code that may run first has to check for Nothing.
    ''' </summary>
    Dim detPresupuestoVentas As DataTable
    Dim detCobranza As DataTable
    Dim detPrecio As DataTable
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    ''' <summary>
    ''' Both names are String because the trailing As clause applies to the whole list.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Both are Integer for the same reason and start at 0.
    ''' </summary>
    Dim Linea, Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' Starts as False until a method sets it.
    ''' </summary>
    Dim CargarDatos As Boolean
    Dim dsRecorrer As DataSet
    Dim dsMoverPresupuestoVentas As DataSet
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed, unless multiple active result
    ''' sets are enabled. Because this reader lives at form level and outlives the method that opens
    ''' it, it must be closed before the same connection runs another command.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this grid's events. Assigning a new grid detaches
    ''' those handlers from the old one and attaches them to the new one.
    ''' </summary>
    Friend WithEvents myDataGrid As DataGrid
    Friend WithEvents mydatagrid2 As DataGrid
    ''' <summary>
    ''' Starts as False, so the first check in a form's life sees the tables as not yet added.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long     'Para saber la moneda del producto que se factura
    Dim tipocliente As Long
    Dim tipoPrecio As Integer   'Para saber si el tipo de precio de venta es con IVA(1) o sin IVA(2)
    ''' <summary>
    ''' Price and cost values use Decimal, which keeps exact base-ten amounts instead of the binary
    ''' rounding a Double would introduce.
    ''' </summary>
    Dim precioventalista As Decimal
    Dim ultimocostociva As Decimal
    Dim preciofinal As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    ''' <summary>
    ''' Long gives a 64-bit range for this value, unlike the Integer fields around it.
    ''' </summary>
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero As String
    Dim NumeroAnterior As Integer
    Dim diasVencimiento As Integer
    Dim Estado As Integer
    Dim existePXsucursal As Boolean
    ''' <summary>
    ''' Declared as Decimal rather than Integer, so fractional values are accepted.
    ''' </summary>
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim detPresupuestoVentas2 As DataTable
    Dim ultimafila As Integer
    Dim ivaprueba As Decimal
    ''' <summary>
    ''' All three are Integer because the single As clause covers the list.
    ''' </summary>
    Dim m, con, ban As Integer
    ''' <summary>
    ''' Being ReadOnly and not WithEvents, this control cannot have Handles-clause handlers. Its
    ''' events can only be wired with AddHandler.
    ''' </summary>
    Private ReadOnly txtPrecio As TxtMoneda.TxtMoneda
    Private ReadOnly estadotxt As TextBox
    Dim porcen As Decimal
    Dim cotizacionMP As Decimal
    ''' <summary>
    ''' Each DataTable here pairs with a DataSet field declared beside it. Both start as Nothing.
    ''' </summary>
    Dim TablaIva As DataTable
    Dim dsIva2 As DataSet
    Dim TablaDescuento As DataTable
    Dim dsDescuento As DataSet
    Dim sino As String
    Dim ultimocosto As Decimal
    Dim sinodesc As String
    Dim ruc As String
    Dim cedula As String
    Dim direccion1 As String
    Dim chequerechazado As String
    Dim chequenodepositado As String
    ''' <summary>
    ''' Both are Decimal because the As clause covers the list.
    ''' </summary>
    Dim precioventabruto1, precioventaneto1 As Decimal
    Dim implx As String
    Dim desct As Decimal
    Dim preciobrutociva As Decimal
    Dim precionetociva As Decimal
    Dim preciobrutosiva As Decimal
    Dim precionetosiva As Decimal
    ''' <summary>
    ''' Declared WithEvents among the state fields, so Handles-clause handlers bind to whichever
    ''' CheckBox instance is assigned here.
    ''' </summary>
    Friend WithEvents cb_remision As CheckBox
    ''' <summary>
    ''' Public fields can be written by any caller. As Byte they hold only 0 to 255, and assigning
    ''' an out-of-range value raises an OverflowException under VB's default overflow checking.
    ''' </summary>
    Public Tipoventaneta As Byte
    Public MonedaPredeterminada As Byte

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field below is WithEvents. Replacing an instance moves its Handles-clause
    ''' handlers to the new control, so swapping one rewires its events.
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
    ''' <summary>
    ''' A WithEvents DataGrid. A detail table such as detPresupuestoVentas is shown in it only after
    ''' a method binds that table to it.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The TxtMoneda fields are instances of an external control type. They get event binding from
    ''' WithEvents just like the standard TextBoxes.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons placed in the same GroupBox are mutually exclusive, so checking one clears the
    ''' others in that group.
    ''' </summary>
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
    ''' <summary>
    ''' Declared last like any other WithEvents TxtMoneda field. It starts as Nothing until it is
    ''' assigned.
    ''' </summary>
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda

End Class
End Namespace
