' Declares the class-level state of a Windows Forms form: ADO.NET DataTables and DataSets, a
' SqlDataReader, Decimal amounts, Integer and Long flags and counters, strings, and the controls
' it exposes with WithEvents. No methods appear here. Every field is shared by all methods of the
' class that read or write it, so a value set by one event handler stays visible to the next until
' it is overwritten. Fields declared with Dim at class level are Private.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Drawing.Printing

Namespace stock
Partial Public Class PresupuestoVentaTigre
    Inherits Form
    Dim sentfuncion2 As Funcion.Cadenas
    ''' <summary>
    ''' Declared without an As clause, so it is typed Object and any member used on it is resolved
    ''' at run time rather than checked when compiling.
    ''' </summary>
    Dim myDataSet2
    Dim detPresupuestoVentas As DataTable
    Dim detCobranza As DataTable
    Dim detPrecio As DataTable
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal keeps percentage and money arithmetic exact in base ten, so values such as 0.1 do
    ''' not pick up the rounding drift that Double would add.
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
    Dim dsMoverPresupuestoVentas As DataSet
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed, so a reader stored in this
    ''' shared field must be closed before the same connection runs another command.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Like every Boolean field, it starts as False until something sets it.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim tipoPrecio As Integer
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
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero As String
    Dim NumeroAnterior As Integer
    Dim diasVencimiento As Integer
    Dim Estado As Integer
    Dim existePXsucursal As Boolean
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim detPresupuestoVentas2 As DataTable
    Dim ultimafila As Integer
    Dim ivaprueba As Decimal
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    ''' <summary>
    ''' ReadOnly with no initializer, so it can only be assigned inside a constructor; otherwise it
    ''' stays Nothing and any member access on it throws NullReferenceException.
    ''' </summary>
    ReadOnly estadotxt As TextBox
    Dim porcen As Decimal
    Dim cotizacionMP As Decimal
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
    Dim iniciopromo As String
    Dim finpromo As String
    Dim codtipocliente As Long
    ''' <summary>
    ''' ReadOnly with no initializer, so it keeps the default 0 unless a constructor assigns it.
    ''' </summary>
    ReadOnly tipoventaneta As Integer
    ''' <summary>
    ''' Container into which designer-created components are added, so that they are disposed
    ''' together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and
    ''' assigning a new instance to the field moves those handlers to the new control.
    ''' </summary>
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
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdUltimo As Button
    Friend WithEvents cmdSiguiente As Button
    Friend WithEvents cmdAnterior As Button
    Friend WithEvents Label28 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents rbCotizacion1Compra As RadioButton
    Friend WithEvents rbCotizacion2Compra As RadioButton
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox17 As TextBox
End Class
End Namespace
