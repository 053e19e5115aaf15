' A Windows Forms partial class whose constructor builds the form's tables, clears it, passes the
' form and Panel3 to Principal.AsignarEventos, and applies configuration, in that order. Its
' fields hold data-access objects, web-service clients and state flags for the rest of the class.
Imports JalreNix
Imports Funcion

Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    Dim SentTransferencias As New SentTransferencias.TransferenciasBalanceado

    Dim SentTransferencias2 As New SentTransferencias.Transferencias

    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

    Dim facAUI As Integer = 0

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        MakeTable()
        MakeTableEnvase()
        Limpiar()
        Principal.AsignarEventos(Me)
        ' Panel3 is registered separately from the form itself.
        Principal.AsignarEventos(Panel3)
        Configuraciones()

        Principal.ConfiguracionProduccion()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on explicit disposal; the base Dispose runs in
        ' both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms

#End Region

    ''' <summary>
    ''' VB runs these initializers right after MyBase.New, so the Principal URLs are read before
    ''' InitializeComponent.
    ''' </summary>
    Friend WithEvents FacturacionElectronicaServices As New Ws(Principal.FAC_URL)
    Friend WithEvents ConsultaFactura As New ReEnvio_ReConsulta(Principal.URL)
    Dim sentFuncion As New Funcion.Funcion

    Dim WithEvents sentVentas As New SentVentas.Ventas
    Dim dtDatosProveedorVehiculo As New System.Data.DataTable
    Friend WithEvents RucConsulta As New RucConsulta(Principal.URL)

    Dim mensajeBw As String = ""
    Dim mensajeset As String = ""
    Dim validated_forzado As Boolean = False
    Dim CargarDatos As Boolean = True
    Private dtDatos As New System.Data.DataTable
    Private txtPrecio As New TxtMoneda.TxtMoneda

    ''' <summary>
    ''' The integer literal converts implicitly, so this starts as the text "0", not empty.
    ''' </summary>
    Dim codigobarraingresado As String = 0
    Dim CodTicketBal As Integer = 0

End Class
End Namespace
