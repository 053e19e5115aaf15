' Holds the field declarations of the Stock.CompraImportacion form, a Partial class that inherits
' the Windows Forms Form; the compiler merges it with every other Partial CompraImportacion in
' namespace Stock. The fields fall into regions: DataTables and Integer counters for the detail
' grids, payment-form state (currency, bank, cheque, card, credit note and amounts), two Long
' debit codes, and the designer control references. Only the three private TxtMoneda fields have
' initializers. Every DataTable and String therefore starts as Nothing, every number at zero and
' every Boolean at False until other members assign them. Importing System.Math lets Round, Abs
' and the other Math members be called unqualified anywhere in the class.
Imports Funcion.Funciones
Imports BD.Datos
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports MetroFramework.Forms
Imports SentCompraImportacion
Imports System.Math



Namespace Stock
Partial Public Class CompraImportacion
    Inherits System.Windows.Forms.Form

#Region "Declaraciones Privadas"
#Region "Funciones"

    ''' <summary>
    ''' No instance is created here, so this field stays Nothing until something assigns it, and any
    ''' call through it before then throws NullReferenceException.
    ''' </summary>
    Private SentRangoComprobanteDetalle As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' The type must be written with its namespace. Inside Stock.CompraImportacion, a bare
    ''' CompraImportacion resolves to this form's own class before any type brought in by Imports.
    ''' </summary>
    Private sentComprasImportacion As SentCompraImportacion.CompraImportacion

    ''' <summary>
    ''' These are kept as String rather than System.Drawing.Color, so any use as a color needs a
    ''' conversion first; both start as Nothing.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' Like every DataTable field in this region, this one is declared without New and stays
    ''' Nothing until assigned, so touching Rows or Columns before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private detCompra As DataTable
    Private detPaganza As DataTable

    ' dt de la Orden de Compras
    Private detOrdenCompra As DataTable
    Private detGastoCompra As DataTable
    Private detGastoProductos As DataTable
    Private detProductos As DataTable
    Private detPorcentajePrecio As DataTable
    Private detprecio As DataTable
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private dtDatos As DataTable
    ''' <summary>
    ''' Decimal stores base-ten fractions such as 0.1 or 10.5 exactly, which Double cannot; the
    ''' field starts at zero.
    ''' </summary>
    Private porcentaje_Iva As Decimal
    ''' <summary>
    ''' There are seven Integer counters, one without a suffix and six suffixed 2 to 7, matching the
    ''' suffixes of the EstadoDetalle fields below; all start at zero when the form is constructed.
    ''' </summary>
    Private Linea As Integer
    Private Linea_2 As Integer
    Private Linea_3 As Integer
    Private Linea_4 As Integer
    Private Linea_5 As Integer
    Private Linea_6 As Integer
    Private Linea_7 As Integer

    ''' <summary>
    ''' These are Integer rather than Boolean, so each can hold more than two values; all seven
    ''' start at zero.
    ''' </summary>
    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer
    Private EstadoDetalle3 As Integer
    Private EstadoDetalle4 As Integer
    Private EstadoDetalle5 As Integer
    Private EstadoDetalle6 As Integer
    Private EstadoDetalle7 As Integer
    ''' <summary>
    ''' All three start at zero, so a call such as Round(x, candecimales) made before they are set
    ''' rounds to whole numbers. Decimal Round rounds half to even by default, so Round(12.5D, 0)
    ''' gives 12 and Round(13.5D, 0) gives 14. It also accepts only 0 to 28 digits and throws
    ''' ArgumentOutOfRangeException outside that range.
    ''' </summary>
    Private decimales As Integer
    Private candecimales As Integer
    Private candecimalesGasto As Integer
    ''' <summary>
    ''' It starts at zero, so reading it before assignment yields 0 rather than an error.
    ''' </summary>
    Private ultimoC As Decimal
    ''' <summary>
    ''' This starts False when the form is constructed.
    ''' </summary>
    Private CargarDatos As Boolean
    Private costoppUltimo As Decimal


#End Region

#Region "Declaraciones Privadas FormaPago"

    Private detFormaPago As DataTable 'Datatable Temporal
    ''' <summary>
    ''' These three are distinct DataTables from detFormaPago and start as Nothing, so each must be
    ''' assigned on its own.
    ''' </summary>
    Private dtCheque As DataTable
    Private dtTarjeta As DataTable
    Private dtNotaCredito As DataTable

    ''' <summary>
    ''' Long is 64-bit, wider than Integer; the code starts at zero and Moneda starts as Nothing.
    ''' </summary>
    Private codmoneda As Long
    Private Moneda As String
    ''' <summary>
    ''' Both are Decimal and start at zero.
    ''' </summary>
    Private aux As Decimal
    Private importeAuxiliar As Decimal

    ''' <summary>
    ''' This is kept separate from candecimales and candecimalesGasto, so each precision value must
    ''' be set on its own; a zero here means no fractional digits if it is passed to Round.
    ''' </summary>
    Private canDecimalesFormaPago As Integer
    ''' <summary>
    ''' This starts False.
    ''' </summary>
    Private aceptar As Boolean

    ''' <summary>
    ''' codBanco starts at zero, while Banco, Cheque and the other String fields that follow start
    ''' as Nothing.
    ''' </summary>
    Private codBanco As Long
    Private Banco As String
    Private Cheque As String
    Private Cuenta As String  'es el codBanco-NumeroCheque
    Private CodTipoDebito As String
    Private NumTipoDebito As String
    Private CodTipoCheque As String
    Private NumTipoCheque As String
    Private Beneficiario As String
    Private Fecha As String
    Private NumNotaCredito As String
    ''' <summary>
    ''' CodTarjeta and CodTipoPago are Long and start at zero; the matching descriptive fields are
    ''' Strings that start as Nothing.
    ''' </summary>
    Private CodTarjeta As Long
    Private TipoTarjeta As String
    Private Tarjeta As String
    Private CodTipoPago As Long
    Private TipoPago As String
    ''' <summary>
    ''' These are declared without WithEvents, so no Handles clause can attach to them. Their events
    ''' can only be wired with AddHandler; they are created here, as the copy Compras creates its own.
    ''' </summary>
    Private cotizacion1 As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Like cotizacion1, these instances come from field initializers, which run when the form is
    ''' constructed, before the constructor body. They are therefore never Nothing, unlike the
    ''' DataTables and Strings in this region.
    ''' </summary>
    Private cotizacion2 As New TxtMoneda.TxtMoneda
    Private importeFormaPago As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' The amount fields here are Decimal, so sums and differences of money values keep exact
    ''' base-ten digits; all start at zero.
    ''' </summary>
    Private importeIngresado As Decimal

    Private importePago As Decimal
    Private importeTotal As Decimal
    Private canDecimalesRedondeo As Integer
    Private canDecimalesRedondeoFormaPago As Integer
    Private lineaPago As Integer
    ''' <summary>
    ''' Both start at zero.
    ''' </summary>
    Private diferencia As Decimal
    Private vuelto As Decimal
    ''' <summary>
    ''' These four are independent Booleans, all False at construction, so any combination of them
    ''' can be True at once.
    ''' </summary>
    Private modificarFormaPago As Boolean
    Private modificarCheque As Boolean
    Private modificarTarjeta As Boolean
    Private modificarNotaCredito As Boolean
    ''' <summary>
    ''' This is an Integer, not a Boolean, so it can carry more than two states; it starts at zero.
    ''' </summary>
    Private actualizarStock As Integer
    Private costoImportacion As Decimal

#End Region

#Region "Declaraciones Privadas GrillaCredito"
    ''' <summary>
    ''' CodDebito and CodigoDebito are two separate Long fields, not aliases of one value; both
    ''' start at zero.
    ''' </summary>
    Private CodDebito As Long
    Private CodigoDebito As Long
#End Region

#End Region

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The WithEvents fields in this block are Friend, so other code in the same assembly can reach
    ''' them. Assigning a new control to one of them detaches every Handles-bound handler from the
    ''' old instance and attaches it to the new one automatically.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is the older System.Windows.Forms.DataGrid, not DataGridView. It is bound through
    ''' DataSource or SetDataBinding and styled through TableStyles, so DataGridView members do not
    ''' apply.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' The two ColorPicker controls come from the LaMarvin library, not from Windows Forms.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents textfocus2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is another DataGrid of the older kind, with the same binding and styling rules as
    ''' dgDetalle.
    ''' </summary>
    Friend WithEvents DgCuotas As System.Windows.Forms.DataGrid
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These TxtMoneda controls are declared WithEvents, so Handles clauses can bind their events,
    ''' unlike the three private TxtMoneda fields above.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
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
    ''' NumericUpDown.Value is a Decimal kept between Minimum and Maximum; setting it outside that
    ''' range throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' dgOrdenCompra, dgGastoCompra and dgPorcentajePrecio are also older DataGrid controls and
    ''' follow the same binding rules as dgDetalle.
    ''' </summary>
    Friend WithEvents dgOrdenCompra As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelarOrden As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarOrden As System.Windows.Forms.Button
    Friend WithEvents cmdCancelarGasto As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarGasto As System.Windows.Forms.Button
    Friend WithEvents pbActualizarOrdenCompra As System.Windows.Forms.PictureBox
    Friend WithEvents pbEliminarOrdenCompra As System.Windows.Forms.PictureBox
    Friend WithEvents pbEliminarGasto As System.Windows.Forms.PictureBox
    Friend WithEvents pbActualizarGasto As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents dgGastoCompra As System.Windows.Forms.DataGrid
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents dgPorcentajePrecio As System.Windows.Forms.DataGrid
    Friend WithEvents pbEliminarPorcentaje As System.Windows.Forms.PictureBox
    Friend WithEvents pbActualizarPorcentaje As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancelarPorcentaje As System.Windows.Forms.Button
    Friend WithEvents cmdAceptarPorcentaje As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cmdConsulta As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' These two use the Fecha.Fecha control type, which is separate from the private String field
    ''' named Fecha declared above.
    ''' </summary>
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the only WinPopup control on the form.
    ''' </summary>
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents btAceptarFp As System.Windows.Forms.Button
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents btCancelarFp As System.Windows.Forms.Button
    ''' <summary>
    ''' The pages of this TabControl are declared individually below, as TabPage2 to TabPage5, each
    ''' with its own grid.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox24 As TextBox
    Friend WithEvents Label59 As Label
    Friend WithEvents Label60 As Label
    Friend WithEvents tabIndex3 As TextBox
    Friend WithEvents TabPage3 As TabPage
    ''' <summary>
    ''' dgCheque, dgTarjeta and dgNotaCredito are separate DataGrids, one per tab page, matching the
    ''' separate dtCheque, dtTarjeta and dtNotaCredito tables.
    ''' </summary>
    Friend WithEvents dgCheque As DataGrid
    Friend WithEvents TextBox26 As TextBox
    Friend WithEvents TextBox27 As TextBox
    Friend WithEvents TextBox28 As TextBox
    Friend WithEvents Label61 As Label
    Friend WithEvents Label62 As Label
    Friend WithEvents Label65 As Label
    Friend WithEvents TextBox30 As TextBox
    Friend WithEvents Label66 As Label
    Friend WithEvents Label67 As Label
    Friend WithEvents tabIndex4 As TextBox
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents dgTarjeta As DataGrid
    Friend WithEvents Label68 As Label
    Friend WithEvents TextBox31 As TextBox
    Friend WithEvents Label69 As Label
    Friend WithEvents TextBox32 As TextBox
    Friend WithEvents Label70 As Label
    Friend WithEvents tabIndex5 As TextBox
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents dgNotaCredito As DataGrid
    Friend WithEvents tabIndex6 As TextBox
    Friend WithEvents TextBox33 As TextBox
    Friend WithEvents Label71 As Label
    ''' <summary>
    ''' This grid is also an older DataGrid, and it sits outside the tab pages.
    ''' </summary>
    Friend WithEvents dgFormaPago As DataGrid
    Friend WithEvents cmdAceptaFormaPago As Button
    Friend WithEvents Panel6 As Panel
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents Label43 As Label
    Friend WithEvents TextBox29 As TextBox
    Friend WithEvents Label50 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents Label63 As Label
    Friend WithEvents Label64 As Label
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents Label72 As Label
    Friend WithEvents cmdEliminaFormaPago As Button
    Friend WithEvents Label73 As Label
    Friend WithEvents Label74 As Label
    Friend WithEvents Label75 As Label
    Friend WithEvents Label76 As Label
    Friend WithEvents Label77 As Label
    Friend WithEvents Label78 As Label
    Friend WithEvents TxtMoneda37 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' This check box comes from vbWindowsUI, not Windows Forms, so its members may differ from
    ''' CheckBox.
    ''' </summary>
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label54 As Label
    Friend WithEvents TxtMoneda38 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda39 As TxtMoneda.TxtMoneda
    Friend WithEvents Label79 As Label
    Friend WithEvents Label80 As Label
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents Label81 As Label
    Friend WithEvents pbActualizarProducto As PictureBox
    Friend WithEvents pbEliminarProducto As PictureBox
    ''' <summary>
    ''' This is the last DataGrid declared on the form; its refresh and delete icons are the two
    ''' PictureBoxes declared just above it.
    ''' </summary>
    Friend WithEvents dgProductos As DataGrid
    Friend WithEvents Label82 As Label
    Friend WithEvents cmdCargarProductos As Button
    Friend WithEvents TxtMoneda40 As TxtMoneda.TxtMoneda

End Class
End Namespace
