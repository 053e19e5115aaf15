Namespace Stock
Partial Public Class Canjes
    Inherits System.Windows.Forms.Form

    Dim SentCanjes As New SentCanjes.Canjes
    Dim SentFuncion As New Funcion.Funcion
    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim sentDevolucion As New SentDevolucionCompra.DevolucionCompra
    Dim Color1 As String
    Dim Color2 As String
    Dim manejavenc As Long
    Dim Linea As Integer
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' CargarDatos starts True, so it holds True from the moment the form is built unless some
    ''' later code sets it False.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim detCanje As DataTable
    ''' <summary>
    ''' dtDatos and detOrdenCompra exist as soon as the form is built. dtCodigo, dtDescripcion,
    ''' detCanje and dtMoneda stay Nothing until assigned, so any use must follow their assignment.
    ''' </summary>
    Dim dtDatos As New DataTable
    Dim dtMoneda As DataTable
    Dim detOrdenCompra As New DataTable
    Dim Estado As Integer
    ''' <summary>
    ''' This price box is created in code rather than by the designer. Because it is not declared
    ''' WithEvents, its events cannot be handled with Handles clauses in this class.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim EstadoDetalle3 As Integer
    Dim Candecimales As Integer
    Dim decimales As Integer
    ''' <summary>
    ''' The flag is a String, so comparisons and assignments must use "0" and not the number 0.
    ''' </summary>
    Dim bandera As String = "0"
    Dim ESTADOCANJE As Integer
    Dim Linea_3 As Integer
    ''' <summary>
    ''' The Decimal totals and quantity start at zero. Accumulating into them without a reset
    ''' carries values over from earlier work on the same form.
    ''' </summary>
    Private _Cantidad As Decimal
    Dim totalSaldo As Decimal
    Dim totalSaldoFactura As Decimal
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        ' The base constructor call has to be the first statement of the constructor.
        MyBase.New()
        InitializeComponent()
        ' Every call from here on runs after InitializeComponent has created the designer
        ' controls. Moving one of them above it would leave the WithEvents fields Nothing while it
        ' runs.
        MakeTable()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. When called from a
        ' finalizer they may already have been collected.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is always disposed, whichever way this was called.
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents dgOrdenCompra As System.Windows.Forms.DataGrid
    Friend WithEvents cmdAceptarOrden As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents pbActualizarOrdenCompra As System.Windows.Forms.PictureBox
    Friend WithEvents pbEliminarOrdenCompra As System.Windows.Forms.PictureBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancelarOrden As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label29 As System.Windows.Forms.Label
#End Region


End Class
End Namespace
