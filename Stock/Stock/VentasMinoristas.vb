' Declares the fields behind the VentasMinoristas form in the Stock namespace: working DataTables,
' numeric and text state, and the controls it reaches through WithEvents variables. The class is
' Partial, so its other pieces merge with these declarations into one type at compile time. Option
' Strict Off permits late binding and implicit narrowing conversions throughout the file, while
' Option Explicit On still requires every variable to be declared. The Imports let members of
' Funcion.Funcion and the other namespaces be used without qualification.
Option Strict Off
Option Explicit On

Imports Funcion.Funcion
Imports LaMarvin.Windows.Forms.ColorPicker
Imports SentVentas
Imports Reportes


Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    Private foco As Boolean

    Private lbl_estado As String

    ''' <summary>
    ''' Holds a Task reference that is Nothing until one is assigned, so any code reading its status
    ''' or waiting on it must check for Nothing first.
    ''' </summary>
    Private enviarComprobante As Threading.Tasks.Task

    ''' <summary>
    ''' Public, so code outside the form can read or change it; like every numeric field here it
    ''' starts at 0.
    ''' </summary>
    Public reintentoEnvios As Integer

    Private estado As String
    ''' <summary>
    ''' Dim at class level gives Private access, the same as the Private fields above.
    ''' </summary>
    Dim rucrequest As Boolean
    Dim razonsocial, rucestado As String
    Dim ruc_valido As Boolean
    ''' <summary>
    ''' Kept as text: with Option Strict Off, using it as a number converts it implicitly and throws
    ''' InvalidCastException if the text is not numeric.
    ''' </summary>
    Private cant_impresion As String


    ''' <summary>
    ''' These DataTable fields all start as Nothing, so a table must be created or assigned before
    ''' its Rows or Columns are read, or a NullReferenceException follows.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim detPrecio As DataTable
    Dim detVentas As DataTable
    Dim detCobranza As DataTable
    Dim dtPresupuestoVenta As DataTable
    Dim dtEnvase As DataTable
    Dim dtTicket As DataTable
    Dim dt As DataTable
    Dim dtTDJRegalo As DataTable
    ''' <summary>
    ''' The single As clause types both names as String.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Decimal keeps base-10 values exact, so 0.1 + 0.2 gives exactly 0.3 here, which a Double
    ''' would not.
    ''' </summary>
    Dim LimiteCredito As Decimal
    Dim saldo As Decimal
    ''' <summary>
    ''' Public like reintentoEnvios, so other classes can set it directly.
    ''' </summary>
    Public diferencia As Decimal
    Dim ClienteExento As Integer
    Dim diasVencimiento As Integer
    Dim precioventalista As Decimal
    Dim CargarFormaPago As Integer
    Dim PrecioSinIva As Decimal
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' One As clause types all seven names as Integer, and each starts at 0.
    ''' </summary>
    Dim Linea, Linea_2, Linea_3, Linea_6, Linea_7, Linea_8, Linea_9 As Integer
    ''' <summary>
    ''' The same shared As clause makes all seven Integer, each starting at 0.
    ''' </summary>
    Dim EstadoDetalle, EstadoDetalle2, EstadoDetalle3, EstadoDetalle6, EstadoDetalle7, EstadoDetalle8, EstadoDetalle9 As Integer

    ''' <summary>
    ''' Long is 64-bit, so it holds values beyond Integer's range of about plus or minus 2.1
    ''' billion.
    ''' </summary>
    Dim codmoneda As Long

    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    Dim codClienteAso As String
    ''' <summary>
    ''' Public, so another form or class can read or set it.
    ''' </summary>
    Public RetornarPrioridad As Integer
    Dim productoDescuento As Boolean
    Dim canDecimales As Integer
    Dim codSucursalPertenece As Long
    Dim puerto As String
    Dim banlong12 As Integer
    ''' <summary>
    ''' WithEvents lets methods with a Handles clause receive this control's events; assigning a
    ''' different control to the field detaches those handlers from the old one and attaches them to
    ''' the new one.
    ''' </summary>
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents Label52 As Label
    Friend WithEvents CachedinfZona1 As CachedinfZona
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents Label53 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Private CIUsa_chk As Boolean
    Friend WithEvents Label55 As Label
    Friend WithEvents btn_ReenvioVenta As Button
    Friend WithEvents pnl_Reenvio As Panel
    Friend WithEvents txt_numventa1 As TextBox
    Friend WithEvents btn_reenviarset As Button
    Friend WithEvents Label56 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents btn_salir As Button

#Region " Código generado por el Diseñador de Windows Forms "

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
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
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' ColorPicker comes from the LaMarvin.Windows.Forms library imported at the top.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    ''' <summary>
    ''' Typed from the TxtMoneda namespace, so these fields expose that control's own members rather
    ''' than those of a plain TextBox.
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
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal kept between Minimum and Maximum, which default to 0 and
    ''' 100; setting Value outside that range throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
#End Region
End Class
End Namespace
