' Declares the state of a Windows Forms window: private fields holding document, customer,
' currency, credit, payment and instalment values, plus the controls it shows. No statement here
' runs or assigns anything, so every field starts at its type's default. Money amounts and rates
' are Decimal, keys are Long, counters and flags are Integer, and several dates and document
' numbers are String. Each control is declared WithEvents, so Handles clauses can bind to its
' events.
Imports WinPopup
Imports Funcion
Imports SentInformes
Imports APIShopping
Imports SentAutorizacion
Imports SentAjustes
Imports SentVentasPunto
Imports SentDetallePc
Imports SentIva

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These values are kept as text, so leading zeros and separators survive as typed. A date held
    ''' as a String compares character by character, not chronologically, unless it is parsed first.
    ''' </summary>
    Private Timbrado As String
    Private inicioValidezTimbrado As String
    Private serie As String

#Region "Ddeclaraciones"
    Private campo_clave_tablas1 As String
    Private CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal keeps base-ten rates exact. For example, 0.1 added ten times gives exactly 1,
    ''' without the binary rounding drift a Double would show.
    ''' </summary>
    Private porcentaje_Iva As Decimal
    Private Color1 As String
    Private Color2 As String
    Private Linea As Integer
    Private Linea_2 As Integer
    ''' <summary>
    ''' These states are plain Integers rather than an Enum, so the type accepts any number; until
    ''' assigned they hold 0.
    ''' </summary>
    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer
    ''' <summary>
    ''' While this reader is open, its connection cannot run another command unless multiple active
    ''' result sets are enabled, so it must be closed before the next query on that connection.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Starts as False, like every Boolean field before assignment.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Long lets key values go past Integer's upper bound of 2,147,483,647.
    ''' </summary>
    Private codmoneda As Long
    Private tipocliente As Long
    Private precioventalista As Decimal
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
    ''' <summary>
    ''' Separate digit counts let credit-limit amounts be formatted or rounded independently of
    ''' other amounts.
    ''' </summary>
    Private canDecimales As Integer
    Private canDecimalesLimiteCredito As Integer
    ''' <summary>
    ''' numero is text while NumeroAnterior is an Integer, so comparing them needs a conversion; a
    ''' numero of "0012" converts to 12 and loses its padding.
    ''' </summary>
    Private numero As String
    Private NumeroAnterior As Integer
    Private Estado As Integer
    Private diasVencimiento As Integer
    Private cantidadcuotas As Decimal
    Private frecuencia As Decimal
    Private madre As String
    Private madretabla As String
    Private ultimafila As Integer
    Private m As Integer
    Private con As Integer
    Private ban As Integer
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
    Private cotizacionMP As Decimal
    ''' <summary>
    ''' One As clause types every name in the list, so all four are DataTable. Each starts as
    ''' Nothing and must be created before columns or rows are added.
    ''' </summary>
    Private dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito As DataTable
    Private codCliente As Long
    Private codVenta As Long
    Private codForCobro As Long
    ''' <summary>
    ''' All three codes share the single As Long clause.
    ''' </summary>
    Private codBanco, codEstado, codTarjeta As Long
    ''' <summary>
    ''' All twelve names are String, Fecha included, so this date is also text. A String field that
    ''' is Nothing compares equal to "" with the = operator, but calling a method on it throws.
    ''' </summary>
    Private Fecha, Moneda, Cliente, Venta, FormaCobro, Banco, Cheque, Librador, TipoTarjeta, Tarjeta, NumComprobante, NumNotaCredito As String
    Private cuotas As Integer
    ''' <summary>
    ''' All seven are Decimal, so a difference such as 100000 minus 87500.10 is exactly 12499.90.
    ''' </summary>
    Private importeIngresado, importeTotal, diferencia, vuelto, importeAuxiliar, importeCobro, aux As Decimal
    ''' <summary>
    ''' One As clause makes all three Integer, each starting at 0.
    ''' </summary>
    Private canDecimalesRedondeo, canDecimalesFormaCobro, lineaCobro As Integer
    Private men As String
    Private puerto As String
    Private auxtipocomprobante As Long
    Private dtcodigo As DataTable
    ''' <summary>
    ''' These card-specific counterparts keep the same types as cantidadcuotas, frecuencia and
    ''' diasVencimiento: Decimal, Decimal and Integer.
    ''' </summary>
    Private cantidadcuotasTar As Decimal
    Private frecuenciaTar As Decimal
    Private diasVencimientoTar As Integer
    Private codclientetarjeta As Long
    Private vencimientotar As String
    Private EstadoAnulado As Long
    Private NroTimbrado As String
    Private NrotimbradoViejoNtaCredito As String
    ''' <summary>
    ''' Assigning a new instance to a WithEvents field unwires the old control's Handles bindings
    ''' and wires the new one's. Replacing a control this way keeps its handlers attached.
    ''' </summary>
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents cmdEnviarMail As Button
    Friend WithEvents txtKmRecorridos As TextBox
    Friend WithEvents Label77 As Label
    Friend WithEvents cmdImprimirTicketCambio As Button
    Friend WithEvents lblDatoComprobanteDE As LinkLabel
    Friend WithEvents btnReenviarWebService As Button
    Private NrotimbradoActualNtaCredito As String

#End Region

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each of these controls starts as Nothing until it is created and assigned. Using one before
    ''' that raises a NullReferenceException.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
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
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is the older DataGrid control, not DataGridView. Its column layout is set through
    ''' TableStyles mapped to a table name, not through a Columns collection.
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
    ''' <summary>
    ''' Both pickers are typed from a separate control library, so the project needs a reference to
    ''' that library to compile.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Every TxtMoneda field uses the same control type from the TxtMoneda namespace.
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
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    ''' <summary>
    ''' Like the other navigation and editing buttons, this one gets its action only through a
    ''' handler bound to its events.
    ''' </summary>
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
    ''' <summary>
    ''' Declared last, but it has the same TxtMoneda.TxtMoneda type as the other amount boxes.
    ''' </summary>
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda

End Class
End Namespace
