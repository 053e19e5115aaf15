' Declares the fields of a partial Windows Forms class, with no logic of its own. The fields fall
' into data-access helpers, DataTables and SqlDataReaders, pricing and cost figures kept as
' Decimal, and designer controls declared WithEvents so their events can be bound with Handles
' clauses. Every field is private or Friend, so any code that reads or sets this state lives
' inside the class or its assembly.
Imports System.Data.SqlClient
Imports BD.Retorna
Imports System.Data
Imports BD.DB
Imports Funcion.Funcion
Imports Funcion.FuncionSeguridad.Seguridad

Namespace Stock
Partial Public Class Pedidos : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The type comes from the imported namespaces and is stored per form instance, so each open
    ''' form has its own helper.
    ''' </summary>
    Private sentPedidos As SentPedidos.Pedidos
    Private sentpromociones As SentPromociones.Promociones
    Private dtDetalle As DataTable
    ''' <summary>
    ''' In a VB declaration like this, every name before As gets that type, so all four fields are
    ''' DataTable and start as Nothing until assigned.
    ''' </summary>
    Private detPrecio, dtCodigo, dtDescripcion, dtIva As DataTable
    ''' <summary>
    ''' All three are SqlDataReader. A reader keeps its connection busy until it is closed, so a
    ''' reader held in a field must be closed before the same connection runs another command.
    ''' </summary>
    Private dr, dr2, dr_main As SqlDataReader
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Integer fields start at 0, so code that tests this value sees 0 until something assigns it.
    ''' </summary>
    Private EstadoDetalle As Integer
    Private modsubcat As Integer

    'en esta variable guardo si se cargo o no el formulario para particionar algunas cosas en el cambio de
    'valor del combo
    Private CargarDatos As Boolean
    'busco el codigo de la moneda y lo guardo para usarlo en el resto de la clase
    Private codmoneda As Long
    'guardo el valor de la cotizacion del dolar en esta variable
    Private precioventalista As Decimal
    'la cantidad de decimales de la pantalla: compra o venta
    Private decimales As Integer
    'cantidad maxima de decimales
    Private canDecimales As Integer
    'El textbox de precio
    Private txtPrecio As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Starts at 0 like the other numeric fields below.
    ''' </summary>
    Private tipoprecio As Integer
    ''' <summary>
    ''' These Decimal fields start at 0D. Decimal is used so money and percentage sums avoid binary
    ''' floating-point rounding. For example, 0.1D + 0.2D is exactly 0.3D.
    ''' </summary>
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    Private porcen As Decimal
    Private porcenComision As Decimal
    Private TablaDescuento As DataTable
    ''' <summary>
    ''' Declared as Decimal even though it holds a code, so any comparison with it uses Decimal
    ''' equality.
    ''' </summary>
    Private cod_tipo_cliente As Decimal
    Private ultimocosto As Decimal
    Private costopro As Decimal
    Private costoacumulado As Decimal
    Private costoahora As Decimal
    Private costoproorigen As Decimal
    Private comision As Decimal
    ''' <summary>
    ''' Integer, so it cannot hold more than Integer.MaxValue lines.
    ''' </summary>
    Private cantidadLineas As Integer

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents means event handlers declared with Handles on these controls are attached to
    ''' whatever object the field holds. Assigning a new control to the field moves those handlers
    ''' to the new control.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This uses the older DataGrid control rather than DataGridView, so its binding and styling
    ''' follow the DataGrid API.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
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
    ''' These buttons raise Click through WithEvents like the other controls.
    ''' </summary>
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    'variables para el uso nuevo de promocion herramientas/maquinas

    Private ClienteExento As Integer
    Private modalidad As Integer
    Private Linea As Integer
    ''' <summary>
    ''' Long, matching the width of codmoneda, so product codes larger than the Integer range fit.
    ''' </summary>
    Private codproductopromocion As Long

End Class

End Namespace
