Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Visual Basic runs the field initializers, such as sentVentas and dtDatos, right after
    ''' MyBase.New, so they already exist when the rest of this constructor runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        ' dgDetalle, DgCuotas and dgPresupuestoVenta are only created inside InitializeComponent,
        ' so any table builder that binds to them must stay below that call.
        MakeTable()
        MakeTableFpago()
        MakeTablePresupuestoVenta()
        MakeTablePresupuestoVentaCopia()
        limpiar()
        ' The form and the two panels are passed one at a time. Panel1 and Panel2 are Nothing
        ' until InitializeComponent has assigned them, so these calls cannot move above it.
        Call Principal.AsignarEventos(Me)
        Call Principal.AsignarEventos(Me.Panel1)
        Call Principal.AsignarEventos(Me.Panel2)
        Call Configuraciones()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the call comes from the finalizer, and managed components must
        ' not be touched then; they are released only on an explicit Dispose.
        If disposing Then
            ' components stays Nothing when the designer added no non-visual components, so it is
            ' checked before Dispose is called on it.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs for both values of disposing, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

#Region "Variables"
    ''' <summary>
    ''' These three helpers are created once per form instance, before InitializeComponent runs, and
    ''' live as long as the form.
    ''' </summary>
    Dim sentVentas As New SenVentasOrdenes.VentasOrdenes
    Dim sentIva As New SentIva.IVA
    Dim SentCierreCaja As New SentCierreCaja.CierreCaja
    ''' <summary>
    ''' Unlike dtDatos, these tables start as Nothing, so nothing may read them before they are
    ''' assigned.
    ''' </summary>
    Dim dtCodigo As DataTable 'Tabla para el codigo del producto
    Dim dtDescripcion As DataTable 'Tabla para la descripcion del producto
    Dim dtDatos As New System.Data.DataTable 'Tabla para el resto de datoss del producto
    Dim detPrecio As DataTable 'Tabla para los precios del producto
    Dim detVentas As DataTable
    Dim detCobranza As DataTable
    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    Dim dtFormaCobro As DataTable
    Dim dtPresupuestoVenta As DataTable
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' This starts as True, so the first configuration load is allowed without any other step
    ''' setting it.
    ''' </summary>
    Private CargarDatos As Boolean = True 'variable para cargar datos al coger la pk de la tabla configuraciones
    Private LimiteCredito As Decimal
    Private ClienteExento As Integer 'Variable que indica si el cliente esta exento al cargarlo en el formulario
    Private diasVencimiento As Integer
    Private descuentoCliente As Decimal
    Private precioventalista As Decimal
    Private CargarFormaPago As Integer
    Private PrecioSinIva As Decimal 'coloca el precio del detalle sin el porcentaje de iva
    Private actualizaDetalle As Boolean
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim Linea_3 As Integer
    Dim Linea_6 As Integer
    Dim Linea_7 As Integer
    Dim Linea_8 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim EstadoDetalle3 As Integer
    Dim EstadoDetalle6 As Integer
    Dim EstadoDetalle7 As Integer
    Dim EstadoDetalle8 As Integer
    Dim codmoneda As Long 'almacena la moneda seleccionada
    Private cantidadcuotas As Decimal
    Private frecuencia As Decimal
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    Private modificarFormaCobro As Boolean = False 'Modifica los importes de la forma de cobro si esta variable es True
    Private modificarCheque As Boolean = False 'Modifica los importes de la forma de cobro si esta variable es True
    Private modificarTarjeta As Boolean = False 'Modifica los importes de la forma de cobro si esta variable es True
    Private modificarNotaCredito As Boolean = False 'Modifica los importes de la forma de cobro si esta variable es True
    Private aceptar As Boolean = True 'Reconoce el boton que fue presionado, ya que es el mismo evento para un boton
    Private codForCobro As Long
    Private codBanco As Long
    Private codEstado As Long
    Private codTarjeta As Long
    Private Fecha As String
    Private Moneda As String
    Private FormaCobro As String
    Private Banco As String
    Private Cheque As String
    Private Librador As String
    Private TipoTarjeta As String
    Private Tarjeta As String
    Private NumNotaCredito As String
    Private cotizacion As New TxtMoneda.TxtMoneda
    Private importeFactura As New TxtMoneda.TxtMoneda
    Private importeFormaCobro As New TxtMoneda.TxtMoneda
    Private importeIngresado As Decimal ' Almacena el importe ingresado
    Private importeTotal As Decimal 'Almacena el importe total ingresado sumando los anteriores
    Private diferencia As Decimal 'Almacen la diferencia entre el importe total luego de cada ingreso
    Private vuelto As Decimal 'Almacena el vuelto si existiera
    Private importeAuxiliar As Decimal 'Inporte auxiliar a tener en cuenta para los calculos
    Private importeCobro As Decimal 'Almacen importe a cobrar si fuera el caso que se este pagando mas de un documento
    Private aux As Decimal 'Almacena temporalmente decimales
    Private canDecimales As Integer 'Para almacenar a cantidad de decimales
    Private canDecimalesRedondeo As Integer
    Private canDecimalesFormaCobro As Integer
    Private lineaCobro As Integer  'Almacena la linea en la cual se carga los datos de la forma de cobro
    Private canDecimalesCant As Integer
    Public RetornarPrioridad As Integer
    'Variables para auditoria
    Private Sucursal As String = ""
    Private Ip As String = ""
    Private txtPrecio As New TxtMoneda.TxtMoneda
    Private cotizacion1 As New TxtMoneda.TxtMoneda
    Private cotizacion2 As New TxtMoneda.TxtMoneda
    Private productoDescuento As Boolean 'almacena true si el producto tiene descuento 
    Dim puerto As String
    Private sumapreciolista As Decimal
    Private sumapreciobruto As Decimal
    Dim i As Integer
    Private codexp As Long
    Private condicionfecha As String
    Dim sentcadena As New Funcion.Cadenas
#End Region

    ''' <summary>
    ''' Assigning a new control to any of these WithEvents fields detaches the Handles-clause
    ''' handlers from the old control and attaches them to the new one. Replacing a control at run
    ''' time therefore moves its handlers with it.
    ''' </summary>
    Friend WithEvents cmdCancelarPresupuesto As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox3 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents dgPresupuestoVenta As System.Windows.Forms.DataGrid
    Friend WithEvents cmdAceptarPresupuesto As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents pbActualizarPresupuestoVenta As System.Windows.Forms.PictureBox
    Friend WithEvents pbEliminarPresupuestoVenta As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents FlatCheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Private tabla_presuventas As DataTable

End Class
End Namespace
