' Declares the retail sales form's state and builds it. Field initializers create the helper
' objects, service clients and data tables; the constructor then lays out the designer controls,
' runs the table-building routines and limpiar, passes the form and its four panels to
' Principal.AsignarEventos, calls Configuraciones and resets reintentoEnvios.
Imports System.Data
Imports System.Data.SqlClient
Imports AxResource
Imports System.Drawing.Drawing2D
Imports JalreNix
Imports System.Net.Mail
Imports System.Xml.Serialization
Imports InfWindow
Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    Dim validated_forzado As Boolean = False


    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.IVA
    Dim SentCierreCaja As New SentCierreCaja.CierreCaja
    Dim sentFuncion As New Funcion.Funcion
    Dim sentCliente As New SentClientes.Clientes
    Dim mensajeBw As String = ""
    ''' <summary>
    ''' Field initializers run before the constructor body, so these clients read Principal.FAC_URL
    ''' and Principal.URL when the form is created; later changes to those values do not reach an
    ''' existing form.
    ''' </summary>
    Dim FacturacionElectronicaServices As New Ws(Principal.FAC_URL)
    Dim RucConsulta As New RucConsulta(Principal.URL)
    Dim ConsultaFactura As New ReEnvio_ReConsulta(Principal.URL)
    Dim SentTransf As New SentTransferencias.Transferencias
    Private dtVentas As New DataTable
    Dim dtDatos As New DataTable
    Dim dtDatosCliente As New DataTable
    Dim vueltaregalo As Integer = 0
    Dim CargarDatos As Boolean = True
    Dim Sucursal As String = ""
    Dim Ip As String = ""
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda
    Dim CodTicket As Integer = 0
    Dim NoForzarBajaLineaParaPoderAplicarLosDescuentos As Boolean = False
    Dim banIgnorarFocusPorStock As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' These calls follow InitializeComponent, so the designer controls already exist when they
        ' run.
        MakeTable()
        MakeTableFpago()
        MakeTablePresupuestoVenta()
        MakeTableEnvase()
        MakeTableTicket()
        MakeTableTDJ()
        limpiar()
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(Me.Panel1)
        Principal.AsignarEventos(Me.Panel2)
        Principal.AsignarEventos(Me.Panel3)
        Principal.AsignarEventos(Panel4)
        Configuraciones()
        reintentoEnvios = 0

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True; the base Dispose runs in either
        ' case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
