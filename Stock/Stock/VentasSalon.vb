' Declares the form-level state and control references of a Windows Forms sales form. The state
' includes DataTables for product lookup, prices, sale and collection lines, a budget and lent
' containers. It also holds customer credit values, per-line counters and status flags, and
' currency settings. The controls are the buttons, text boxes, currency boxes and color pickers of
' the form. Every field lives for the life of the form instance and is shared by all of its
' members, so a value set by one handler is what the next one reads.
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports Stock.Funcion_IVA
Imports Stock.Funciones
Imports System.Threading
Imports SentSalon
Imports SentTipoMesa
Imports System.Math
Imports Stock.clsClases
Imports ClsDataGridFormaPago
Imports Transferencia


Namespace Stock
Partial Public Class VentasSalon
    Inherits System.Windows.Forms.Form
#Region "Definiciones y Required "
    Dim dtCodigo As DataTable 'codigo de cada producto
    Dim dtDescripcion As DataTable 'descricion de cada producto
    Dim detPrecio As DataTable 'precio de cada producto compra
    Dim detVentas As DataTable  'Detalle Ventas
    Dim detCobranza As DataTable  'Detalle Cobranza
    Dim dtPresupuestoVenta As DataTable 'presupuesto
    Dim dtEnvase As DataTable  'Detalle que se va a utilizar para envases (prestamos)
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Credit limit and balance use Decimal so money sums keep exact cents instead of the binary
    ''' rounding a Double would give.
    ''' </summary>
    Dim LimiteCredito As Decimal
    Dim saldo As Decimal
    ''' <summary>
    ''' ClienteExento is an Integer, not a Boolean, so any test on it compares numbers rather than
    ''' True or False.
    ''' </summary>
    Dim ClienteExento As Integer
    Dim diasVencimiento As Integer
    Dim precioventalista As Decimal
    Dim CargarFormaPago As Integer
    Dim PrecioSinIva As Decimal
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' Each Linea field pairs with the EstadoDetalle field of the same suffix (none, 2, 3, 6, 7, 8,
    ''' 9); a new pair needs both fields added with the matching suffix.
    ''' </summary>
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim Linea_3 As Integer
    Dim Linea_6 As Integer
    Dim Linea_7 As Integer
    Dim Linea_8 As Integer
    Dim Linea_9 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim EstadoDetalle3 As Integer
    Dim EstadoDetalle6 As Integer
    Dim EstadoDetalle7 As Integer
    Dim EstadoDetalle8 As Integer
    Dim EstadoDetalle9 As Integer
    Dim codmoneda As Long
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    ''' <summary>
    ''' RetornarPrioridad is the only Public field in this block, so code outside the form can read
    ''' or set it.
    ''' </summary>
    Public RetornarPrioridad As Integer
    Dim productoDescuento As Boolean
    Dim canDecimales As Integer
    Dim codSucursalPertenece As Long

#End Region
#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TextBox4 is declared as a Label despite its name, so it shows text but takes no input.
    ''' </summary>
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label

    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    ''' <summary>
    ''' The TxtMoneda boxes are numbered 1 to 12 and then 15, with no 13 or 14 declared.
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
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These buttons are Friend, so other code in the same assembly can reach them.
    ''' </summary>
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdUltimo As Button

#End Region

End Class
End Namespace
