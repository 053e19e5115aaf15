Imports funcion.BaseDatos
Imports System.Xml.XPath
Imports System.Xml.Serialization
Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each data-access object is created per form instance and lives as long as the form.
    ''' </summary>
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.IVA
    Dim SentCierreCaja As New SentCierreCaja.CierreCaja
    Dim dtDatos As New DataTable
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Public and empty until the caller assigns them; nothing in the constructor sets them.
    ''' </summary>
    Public Sucursal As String = ""
    Public Ip As String = ""
    ''' <summary>
    ''' These are created here rather than declared WithEvents, so no Handles clause can attach to
    ''' them.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Starts at zero for every new instance of the form.
    ''' </summary>
    Dim CodTicket As Integer = 0

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        ' The tables are built once per instance, after InitializeComponent, so the designer
        ' controls already exist.
        MakeTableFpago()
        MakeTablePresupuestoVenta()
        MakeTableEnvase()
        MakeTableTicket()

        limpiar()
        ' Panel1 to Panel4 are Nothing until InitializeComponent has run, so these calls must stay
        ' after it.
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(Me.Panel1)
        Principal.AsignarEventos(Me.Panel2)
        Principal.AsignarEventos(Me.Panel3)
        Principal.AsignarEventos(Me.Panel4)
        ' Runs last, after the tables, the reset and the event wiring are in place.
        Configuraciones()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False this runs from finalization, and managed components must not be
        ' touched.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs in both cases, whatever disposing is.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms

#End Region
End Class
End Namespace
