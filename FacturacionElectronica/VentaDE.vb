Imports EsquemasFacturacionElectronica

''' <summary>
''' The sale as an electronic invoice: built from VISTA_CABECERA_VENTA_DE and VISTA_DETALLE_VENTA_DE
''' and sent in the envelope {"factura": ...}; the answers go to VENTASDE.
''' </summary>
Public Class VentaDE
    Inherits DocumentoDE

    ''' <summary>How a batch of invoices is sent; Normal (0) is production.</summary>
    Public Enum FormaDeEnvío
        Normal = 0
        Test = 1
    End Enum

    ''' <summary>Shared: one cancellation and one mail callback for every VentaDE; Principal sets the mail one at the start.</summary>
    Public Shared _AccionCancelacion As Action(Of String) = Nothing
    Public Shared _EnvioCorreo As Action(Of String) = Nothing

    Public Sub New(ByVal _EmpCodigo As Int16)
        MyBase.New(_EmpCodigo)
    End Sub

    Public Shared Function getDatosTabla() As DatosTabla
        Return Configuracion.DataSource.Venta
    End Function

    Protected Overrides ReadOnly Property datosTabla As DatosTabla
        Get
            Return getDatosTabla()
        End Get
    End Property

    Protected Overrides ReadOnly Property UrlSincrono As String
        Get
            Return Configuracion.config.PeticionSincVenta
        End Get
    End Property

    Protected Overrides ReadOnly Property UrlAsincrono As String
        Get
            Return Configuracion.config.PeticionAsincVenta
        End Get
    End Property

    Public Overrides Property AccionCancelacion As Action(Of String)
        Get
            Return _AccionCancelacion
        End Get
        Set(ByVal value As Action(Of String))
            _AccionCancelacion = value
        End Set
    End Property

    Public Overrides Property EnvioCorreo As Action(Of String)
        Get
            Return _EnvioCorreo
        End Get
        Set(ByVal value As Action(Of String))
            _EnvioCorreo = value
        End Set
    End Property

    ''' <summary>The invoice of the sale: the common blocks, its condition (cash or credit, with its instalments) and its lines.</summary>
    Public Function cargarFactura(ByVal codVenta As Long) As EsquemasFacturacionElectronica.Factura
        Dim dsDoc = fuenteDatos.DsDocumentoElectronicoVenta(codVenta)
        Dim Cabecera As DataRow = dsDoc.Tables("CABECERA").Rows(0)
        Dim factura As New EsquemasFacturacionElectronica.Factura
        CargarCabecera(factura, Cabecera)
        Dim DatosFactura As New EsquemasFacturacionElectronica.Factura.DatosFactura
        fn.putInfo(DatosFactura.condicionVenta, Cabecera, "condicionVenta")
        fn.putInfo(DatosFactura.monto, Cabecera, "totalPagar")
        factura._datosFactura = DatosFactura
        factura.documentosAsociados = CargarAsociado(Cabecera)
        factura.itemsOperacion = CargarItems(dsDoc.Tables("DETALLE"))
        Return factura
    End Function

    Protected Overrides Function CargarDocumento(ByVal codigo As Long, ByRef establecimiento As Integer?) As Object
        Dim factura = cargarFactura(codigo)
        establecimiento = factura.datosTimbrado.establecimientoCodigo
        Return New EsquemasFacturacionElectronica.Factura.FacturaElectronica(factura)
    End Function

End Class
