' Declares the class-level state of a Windows Forms form: DataTable fields, decimal and integer
' working values, seven matched pairs of integer counters and state codes, and the controls it
' shows. These are all instance fields, so any method of the class can set them in one event
' handler and read them in a later one. Dim at class level means Private, so RetornarPrioridad is
' the only field visible outside the class. The controls are Friend, so they can be reached from
' anywhere in the assembly.
Imports VB = Microsoft.VisualBasic
Imports SentVentas.Ventas
Imports SentIva.IVA
Imports SentCierreCaja
Imports System.Data.SqlClient
Imports System.IO.Ports

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each DataTable field starts as Nothing, so code must assign a table before it reads rows or
    ''' columns from it.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim detPrecio As DataTable
    Dim detVentas As DataTable
    Dim detCobranza As DataTable
    Dim dtPresupuestoVenta As DataTable
    Dim dtEnvase As DataTable
    'Variable para imprimir el ticket
    Dim dtTicket As DataTable

    ''' <summary>
    ''' Private and Dim behave the same here, and both keep the field inside the class.
    ''' </summary>
    Private CargarFormaPago As Integer
    Private dt As DataTable
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Decimal fields start at zero, so these limits and balances read as 0 until something assigns
    ''' them.
    ''' </summary>
    Dim LimiteCredito As Decimal
    Dim saldo As Decimal
    Dim ClienteExento As Integer
    Dim diasVencimiento As Integer

    Dim precioventalista As Decimal
    Dim PrecioSinIva As Decimal

    ''' <summary>
    ''' Starts as False until code sets it.
    ''' </summary>
    Dim actualizaDetalle As Boolean

    ''' <summary>
    ''' Each counter here has a state field below with the same suffix (none, 2, 3, 6, 7, 8, 9),
    ''' which gives seven matched pairs. Keep both lists in step when adding or removing one.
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
    ''' This is the only Public field, so any code holding a reference to the form can read or set
    ''' it.
    ''' </summary>
    Public RetornarPrioridad As Integer

    Dim productoDescuento As Boolean

    Dim canDecimales As Integer

    Dim codSucursalPertenece As Long

    Dim puerto As String

#Region " Windows Form Designer generated code "

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events with Handles clauses. Assigning a
    ''' new control to a field moves its handlers to that control.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declared as a Label despite its name, so it displays text but takes no typed input.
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
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    ''' <summary>
    ''' Thirteen currency-entry controls, numbered 1 to 12 and 15.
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
    ''' Seven command buttons shown on the form.
    ''' </summary>
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
#End Region

End Class
End Namespace
