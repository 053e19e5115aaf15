' Holds the fields, designer controls, construction and disposal of a Windows Forms window. The
' constructor builds the designer controls first. It then runs the product and raw-material table
' routines and Limpiar, hands the form to Principal.AsignarEventos, and finally runs
' Configuraciones and Principal.ConfiguracionProduccion. The DataTables and Decimal fields are
' instance state, so values left by one method are still there when the next method runs.
Namespace Stock

Partial Public Class OrdenProduccionDerivado
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' These initializers run once per form instance, after MyBase.New and before
    ''' InitializeComponent in the constructor body.
    ''' </summary>
    Private sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private sentOrdenProduccion As New SentOrdenProduccionDerivado.OrdenProduccionDerivado


    Private Color1 As String
    Private Color2 As String
    Private linea As Integer
    ''' <summary>
    ''' Starts as True on every new instance. The other fields start at their defaults, which are
    ''' Nothing for the tables and 0 for the numbers.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private estadoDetalle As Integer
    ''' <summary>
    ''' The tables stay Nothing until some method assigns them, so any code that reads them earlier
    ''' must allow for Nothing.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private dtProductos As DataTable
    Private dtMateriaPrima As DataTable
    Private dtMoneda As DataTable
    Private dtFormulaK As DataTable
    Private canDecimalesRedondeo As Integer
    Private decimales As Integer
    ''' <summary>
    ''' This counter is a field rather than a local, so its value persists between calls and is
    ''' shared by every method that uses it.
    ''' </summary>
    Private i As Integer
    Private aux As Decimal
    Private cantidad As Decimal
    Private rendimiento As Decimal
    Private stock As Decimal
    Private diferencia As Decimal
    Private cotizacionProducto As Decimal
    Private cotizacionMoneda As Decimal
    Private costo As Decimal

    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label

    ''' <summary>
    ''' Long field that starts at 0 until a method sets it.
    ''' </summary>
    Private codSucursalPertenece As Long

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' These calls come after InitializeComponent because the designer controls must exist
        ' before any code touches them.
        MakeTableProductos()
        MakeTableMateriaPrima()
        Limpiar()
        ' The form is passed on only after the tables are built and Limpiar has run, so
        ' AsignarEventos sees the form in that prepared state.
        Principal.AsignarEventos(Me)
        Configuraciones()
        ' This call comes last in the constructor, after the form's own Configuraciones.
        Principal.ConfiguracionProduccion()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, managed objects may already be finalized, so the container is
        ' released only on an explicit Dispose.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs in both cases so the form's own handles are released.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' This field is Nothing when the designer created no components that need a container, which
    ''' is why Dispose checks it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Although named like a text box, this control is typed as a Label, so only Label members are
    ''' available on it.
    ''' </summary>
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Both grids are the older System.Windows.Forms.DataGrid rather than DataGridView.
    ''' </summary>
    Friend WithEvents dgProductos As System.Windows.Forms.DataGrid
    Friend WithEvents dgMateriaPrima As System.Windows.Forms.DataGrid
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

    Friend WithEvents Label15 As System.Windows.Forms.Label

    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Command buttons declared WithEvents so Handles clauses can bind their Click events.
    ''' </summary>
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
End Class

End Namespace
