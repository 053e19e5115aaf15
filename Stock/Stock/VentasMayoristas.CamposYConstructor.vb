' Holds the form's shared state and builds it. Service clients, data helpers, tables and currency
' text boxes are created as field initializers each time the form is constructed. The constructor
' then runs the designer setup, builds the grid tables, clears the fields, wires events on the
' form and four panels, applies configuration and zeroes the retry counter.
#Region " Importaciones "

Imports JalreNix

#End Region

Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

#Region " Declaraciones "

    Dim facAUI As Integer = 0

    ''' <summary>
    ''' These three clients take their addresses from Principal once, when this form instance is
    ''' created.
    ''' </summary>
    Dim FacturacionElectronicaServices As New JalreNix.Ws(Principal.FAC_URL)
    Dim ConsultaFactura As New JalreNix.ReEnvio_ReConsulta(Principal.URL)
    Dim RucConsulta As New JalreNix.RucConsulta(Principal.URL)

    Dim mensajeBw As String = ""
    Dim foco As Boolean = False
    Dim validated_forzado As Boolean = False

    Private sentFuncion As New Funcion.Funcion
    Private sentCliente As New SentClientes.Clientes
    Private sentVentas As New SentVentas.Ventas
    Private sentIva As New SentIva.IVA
    Private SentCierreCaja As New SentCierreCaja.CierreCaja
    Private SentTranf As New SentTransferencias.Transferencias
    Private dtDatos As New DataTable
    Private myDataSet As New DataSet("myDataSet")
    Private dtDatosCliente As New DataTable
    Dim vueltaregalo As Integer = 0
    Dim CargarDatos As Boolean = True
    Dim cod_barra As String
    Property Sucursal As String = ""
    Property Ip As String = ""
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda
    Dim EstadoLimite As Integer = 0

#End Region

#Region " Inicialización "

    ''' <summary>
    ''' InitializeComponent must run first, because the later steps use the designer's controls and
    ''' panels.
    ''' </summary>
    Public Sub New()


        'exclusivo para diseñador
        '--------------------------------------------------
        InitializeComponent()
        '--------------------------------------------------

        'tabla para la grilla
        MakeTable()
        MakeTableFpago()
        MakeTablePresupuestoVenta()
        MakeTableEnvase()
        MakeTableTDJ()


        'limpiar campos
        limpiar()

        'carga de eventos
        Principal.AsignarEventos(Me)

        Principal.AsignarEventos(Me.Panel1)
        Principal.AsignarEventos(Me.Panel2)
        Principal.AsignarEventos(Me.Panel3)
        Principal.AsignarEventos(Me.Panel4)
        'Configuraciones
        Configuraciones()

        reintentoEnvios = 0

    End Sub

#End Region

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit dispose, not during
        ' finalization; the base form is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms

End Class
End Namespace
