' Holds the instance state of a Windows Forms form that is split across a partial class, so every
' other part of the class reads and writes these same fields. Fields with a New initializer, such
' as the helper objects, the DataTables and the TxtMoneda instances, are created when the form is
' constructed, right after the base Form constructor runs. The remaining fields start at their
' defaults: zero for numbers, False for flags and Nothing for strings, tables and readers. The
' Friend WithEvents control fields let methods elsewhere in the class bind their events with
' Handles clauses. The Imports of classes, rather than namespaces, expose those classes' shared
' members and nested types without qualification.
Imports System.Data.SqlClient
Imports WinPopup.WinPopup
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports SentDetallePc.DetPc
Imports SentVentasPunto.VentasPunto
Imports SentIva.Iva
Imports SentSaldoCliente.SaldoCliente
Imports SentAutorizacion.Autorizacion
Imports SentCierreCaja.CierreCaja
Imports SentInformes.Informes
Imports SentClientes.Clientes
Imports APIShopping.APIShopping

Imports BD.Datos
Imports SentAuditoria.Auditoria

Imports TxtMoneda.TxtMoneda

Namespace stock

    Partial Public Class VentasPuntoCopia
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Each helper here is a private instance owned by this form, so two open copies of the
        ''' form never share one object; the class Imports above also allow unqualified calls to
        ''' these classes' shared members.
        ''' </summary>
        Private sentFuncion As New Funcion.Funcion
        Private sentfuncion2 As New Funcion.Cadenas


        ''' <summary>
        ''' One instance of each imported Sent class is created per form; creating it at field level
        ''' means it already exists before any constructor or Load code in the class runs.
        ''' </summary>
        Private sentVentasPunto As New SentVentasPunto.VentasPunto
        Private sentIva As New SentIva.Iva
        Private SentSaldoCliente As New SentSaldoCliente.SaldoCliente
        Private sentautorizacion As New SentAutorizacion.Autorizacion
        Private sentdetpc As New SentDetallePc.DetPc
        Private SentCierreCaja As New SentCierreCaja.CierreCaja
        Private sentinformes As New SentInformes.Informes
        Private sentCliente As New SentClientes.Clientes
        Private sentAPIShopping As New APIShopping.APIShopping

        ''' <summary>
        ''' Created like the helpers above, so it exists from construction onward.
        ''' </summary>
        Private SentAuditoria As New SentAuditoria.Auditoria
        Private Libera As Long

        ''' <summary>
        ''' Typed As Object, so any value can be stored here; calling members on it needs a cast
        ''' under Option Strict On and is late-bound when Option Strict is Off.
        ''' </summary>
        Private myDataSet As Object
        Private myDataSet2 As Object

        ''' <summary>
        ''' Created empty with no columns. A DataSet refuses a second table with the same name, and
        ''' a table cannot join a second DataSet while it still belongs to one.
        ''' </summary>
        Private detVentasPunto As New DataTable("detVentasPunto")
        Private detCobranza As New DataTable("detCobranza")
        ''' <summary>
        ''' Unlike its neighbours, this table gets no name, so it cannot be looked up by a name of
        ''' its own inside a DataSet.
        ''' </summary>
        Private detPrecio As New DataTable
        Private detRemision As New DataTable("detRemision")

        Private campo_clave_tablas1 As String

        Private CargarFormaPago As Integer

        ''' <summary>
        ''' Decimal keeps percentage arithmetic exact in base ten, avoiding the binary rounding a
        ''' Double would bring into tax amounts.
        ''' </summary>
        Private porcentaje_Iva As Decimal

        Private Color1 As String
        Private Color2 As String
        ''' <summary>
        ''' One As clause covers both names, so Linea and Linea_2 are both Integer and start at
        ''' zero.
        ''' </summary>
        Private Linea, Linea_2 As Integer
        Private EstadoDetalle As Integer
        Private EstadoDetalle2 As Integer

        'Utilizados para Carga Inicial del Form
        Private CargarDatos As Boolean


        'esta dataset sera utilizado para recorrer los productos de la Remision para el detalle de Pago
        Private dsRecorrer As New DataSet
        ''' <summary>
        ''' Created empty at construction; any tables added to it stay attached to it for the life
        ''' of the form unless removed.
        ''' </summary>
        Private dsMoverVentasPunto As New DataSet
        ''' <summary>
        ''' Starts False. Because a DataTable can belong to only one DataSet, adding the same tables
        ''' a second time throws, so this flag must agree with whether the tables are already
        ''' attached.
        ''' </summary>
        Private TablesAlreadyAdded As Boolean

        'Utilizados para PopUp de Clientes
        Private dr As SqlDataReader
        ''' <summary>
        ''' Numeric customer fields like these read zero until something loads them, so a zero here
        ''' cannot be told apart from a loaded zero.
        ''' </summary>
        Private codmoneda As Long
        Private tipocliente As Long
        Private precioventalista As Decimal
        Private VencimientoFactura As Integer
        Private PorcientoDescuento As Decimal
        Private LimiteCredito As Decimal
        ''' <summary>
        ''' Decimal, like the credit limit above, so comparing a balance against the limit involves
        ''' no floating-point error.
        ''' </summary>
        Private totalsaldo As Decimal
        Private ControlLimite As Integer
        Private ModificaPrecio As Integer
        Private StockNegativo As Integer
        Private cuentacuota As Long

        'UTILIZADO PARA PUTNO VENTA
        Private fechaPV As String

        'utilizado para DESCIMALES
        Private decimales As Integer
        ''' <summary>
        ''' Digit counts handed to Decimal rounding must lie between 0 and 28, or the rounding call
        ''' throws.
        ''' </summary>
        Private canDecimales As Integer
        Private canDecimalesLimiteCredito As Integer

        ''' <summary>
        ''' Held as a String while NumeroAnterior is an Integer; converting a value that contains
        ''' non-digit characters to Integer throws.
        ''' </summary>
        Private numero As String
        Private NumeroAnterior As Integer
        Private Estado As Integer

        'utilizado para calculoLimite
        Private diasVencimiento As Integer
        ''' <summary>
        ''' Decimal rather than Integer, so fractional values survive arithmetic without truncation.
        ''' </summary>
        Private cantidadcuotas As Decimal
        Private frecuencia As Decimal

        'CARGUE MADRE
        Private madre As String
        Private madretabla As String
        'cargue madre

        Private detVentasPunto2 As New DataTable

        Private ultimafila As Integer
        Private m As Integer
        'utilizados para calculoLimite

        'la siguiente variable se usa en cmd siguiente y anterior
        Private con As Integer
        Private ban As Integer

        ''' <summary>
        ''' A currency control created in code and not declared WithEvents, so its events need
        ''' AddHandler, and it only appears on screen if it is added to a Controls collection.
        ''' </summary>
        Private txtPrecio As New TxtMoneda.TxtMoneda

        'UTILIZADO EN PRECIO
        Private tipoprecio As Integer

        'UTILIZADO PARA ULTIMA FECHA
        Private codcompro As Long
        ''' <summary>
        ''' The number is kept as text, so leading zeros and separators are preserved.
        ''' </summary>
        Private numcompro As String
        Private diasPendientes As Integer
        ''' <summary>
        ''' The date is kept as text and has to be parsed before any date comparison.
        ''' </summary>
        Private minimafecha As String


        'DESCUENTOS
        Private autorizavenci As Long
        Private autorizalimi As Long
        ''' <summary>
        ''' Decimal, so discounts applied to taxed and exempt amounts keep exact cents.
        ''' </summary>
        Private descuentogra As Decimal
        Private descuentoexe As Decimal
        Private porcen As Decimal

        'para auditoria
        Private UsuarioVenta As Long
        ''' <summary>
        ''' A TextBox created in code and never declared WithEvents; it is not visible until it is
        ''' placed in a container.
        ''' </summary>
        Private estadotxt As New TextBox


        Private nombrereport As String
        ''' <summary>
        ''' Decimal rate. Multiplying by it keeps full Decimal precision until a rounding step is
        ''' applied.
        ''' </summary>
        Private cotizacionMP As Decimal

        'UTILIZADO PARA FORMAS DE COBRO
        Private dtFormaCobro As DataTable
        ''' <summary>
        ''' These tables are only declared, so they are Nothing until assigned; touching Rows or
        ''' Columns before that throws NullReferenceException.
        ''' </summary>
        Private dtCheque As DataTable
        Private dtTarjeta As DataTable
        Private dtNotaCredito As DataTable

        ''' <summary>
        ''' Edit flags start False at construction.
        ''' </summary>
        Private modificarFormaCobro As Boolean
        Private modificarCheque As Boolean
        Private modificarTarjeta As Boolean
        Private modificarNotaCredito As Boolean

        Private aceptar As Boolean

        ''' <summary>
        ''' Long codes default to zero until a selection or record assigns them.
        ''' </summary>
        Private codCliente As Long
        Private codVenta As Long
        Private codForCobro As Long
        Private codBanco As Long
        Private codEstado As Long
        Private codTarjeta As Long

        ''' <summary>
        ''' Date and description fields are plain strings, so they carry no type checks; invalid
        ''' text only fails when it is parsed.
        ''' </summary>
        Private Fecha As String
        Private Moneda As String
        Private Cliente As String
        Private Venta As String
        Private FormaCobro As String
        Private Banco As String
        Private Cheque As String
        Private Librador As String
        Private TipoTarjeta As String
        Private Tarjeta As String
        Private NumComprobante As String
        Private NumNotaCredito As String

        Private cuotas As Integer

        ''' <summary>
        ''' Currency controls created in code and never added here to any container; reading their
        ''' values works whether or not they are shown.
        ''' </summary>
        Private cotizacion As New TxtMoneda.TxtMoneda
        Private cotizacion1 As New TxtMoneda.TxtMoneda
        Private cotizacion2 As New TxtMoneda.TxtMoneda
        Private importeFactura As New TxtMoneda.TxtMoneda
        Private importeFormaCobro As New TxtMoneda.TxtMoneda

        ''' <summary>
        ''' Decimal totals; a difference or change amount derived from them stays exact in base ten.
        ''' </summary>
        Private importeIngresado As Decimal
        Private importeTotal As Decimal
        Private diferencia As Decimal
        Private vuelto As Decimal
        Private importeAuxiliar As Decimal
        Private importeCobro As Decimal
        Private aux As Decimal

        ''' <summary>
        ''' Like the other digit counts, any value passed to Decimal rounding must stay within 0 to
        ''' 28.
        ''' </summary>
        Private canDecimalesRedondeo As Integer
        Private canDecimalesFormaCobro As Integer
        Private lineaCobro As Integer
        Private men As String
        Private opcion As Integer
        Private impresion As Integer

        Private puerto As String
        Private auxtipocomprobante As Long
        ''' <summary>
        ''' Declared without New, so it is Nothing until a table is assigned.
        ''' </summary>
        Private dtcodigo As DataTable

        ''' <summary>
        ''' Card instalment values mirror the Decimal and Integer types of the credit fields above.
        ''' </summary>
        Private cantidadcuotasTar As Decimal
        Private frecuenciaTar As Decimal
        Private diasVencimientoTar As Integer
        Private codclientetarjeta As Long
        Private vencimientotar As String

        Private PorVendedor As Decimal
        Private PorEncargado As Decimal
        Private NumeroCaja1 As Long
        Private EstadoAnulado As Long


        ''' <summary>
        ''' One As String clause covers all three names.
        ''' </summary>
        Private NroTimbrado, NrotimbradoViejoNtaCredito, NrotimbradoActualNtaCredito As String
        Private Timbrado As String


        Private fechainciovalidez As String

        Private serie As String

        ''' <summary>
        ''' Controls declared WithEvents, so a Handles clause elsewhere in the class is bound to
        ''' whichever instance the field currently holds, and assigning a new control moves the
        ''' handlers to it.
        ''' </summary>
        Friend WithEvents cmdImprimir As System.Windows.Forms.Button
        Friend WithEvents cmdImprimirTicketCambio As System.Windows.Forms.Button
        Friend WithEvents lblDatoComprobanteDE As System.Windows.Forms.LinkLabel
        Friend WithEvents Label63 As System.Windows.Forms.Label
        Friend WithEvents lblTipoTransaccion As Label
        Friend WithEvents cboTipoTransaccion As vbWindowsUI.FlatComboBox
        Friend WithEvents Label19 As System.Windows.Forms.Label
        Friend WithEvents btnReenviarWebService As System.Windows.Forms.Button
        Friend WithEvents cmdEnviarMail As System.Windows.Forms.Button

        ''' <summary>
        ''' Starts as Nothing; any code that disposes the components it holds must check for Nothing
        ''' first.
        ''' </summary>
        Private components As System.ComponentModel.IContainer
        Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
        ''' <summary>
        ''' Declared as a Label despite its name, so TextBox-only members such as ReadOnly or
        ''' SelectionStart are not available on it.
        ''' </summary>
        Friend WithEvents TextBox4 As System.Windows.Forms.Label
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
        Friend WithEvents Label6 As System.Windows.Forms.Label
        Friend WithEvents Label7 As System.Windows.Forms.Label
        Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
        Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
        Friend WithEvents Label14 As System.Windows.Forms.Label
        Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
        Friend WithEvents lblCliente As System.Windows.Forms.Label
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
        ''' A classic DataGrid, bound through DataSource or SetDataBinding rather than the
        ''' DataGridView API.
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
        Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
        Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
        Friend WithEvents Linea2 As System.Windows.Forms.Label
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
        ''' <summary>
        ''' An ordinary TextBox field; it is separate from the TabIndex property that every control
        ''' has.
        ''' </summary>
        Friend WithEvents tabIndex6 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
        Friend WithEvents Label59 As System.Windows.Forms.Label
        Friend WithEvents cmdSalirFormaCobro As System.Windows.Forms.Button
        Friend WithEvents Label38 As System.Windows.Forms.Label
        Friend WithEvents Label39 As System.Windows.Forms.Label
        Friend WithEvents Label40 As System.Windows.Forms.Label
        Friend WithEvents Label41 As System.Windows.Forms.Label
        Friend WithEvents Label60 As System.Windows.Forms.Label
        Friend WithEvents Label61 As System.Windows.Forms.Label
        Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
        Friend WithEvents Label62 As System.Windows.Forms.Label
        Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
        Friend WithEvents Panel4 As System.Windows.Forms.Panel
        Friend WithEvents cmdAceptar As System.Windows.Forms.Button
        Friend WithEvents cmdSalir As System.Windows.Forms.Button
        Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
        Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
        Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
        Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
        Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
        Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
        Friend WithEvents Label64 As System.Windows.Forms.Label
        Friend WithEvents Label65 As System.Windows.Forms.Label
        Friend WithEvents Label66 As System.Windows.Forms.Label
        ''' <summary>
        ''' Classic menu classes; each MenuItem raises Click, which WithEvents lets a Handles clause
        ''' catch.
        ''' </summary>
        Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
        Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
        Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
        ''' <summary>
        ''' Its Value is a Decimal that must stay between Minimum and Maximum; setting it outside
        ''' that range throws ArgumentOutOfRangeException.
        ''' </summary>
        Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
        Friend WithEvents Label67 As System.Windows.Forms.Label
        Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
        Friend WithEvents Label68 As System.Windows.Forms.Label
        Friend WithEvents Label69 As System.Windows.Forms.Label
        Friend WithEvents Label70 As System.Windows.Forms.Label

    End Class

End Namespace
