Imports EsquemasFacturacionElectronica

''' <summary>
''' A debit note (a sale with the authority's kind 6): built from VISTA_CABECERA_NOTADEBITO_DE and
''' VISTA_DETALLE_NOTADEBITO_DE, sent as {"notaDebito": ...}; the answers go to VENTASDE.
''' </summary>
Public Class NotaDebitoDE
    Inherits DocumentoDE

    Public Shared _AccionCancelacion As Action(Of String) = Nothing
    Public Shared _EnvioCorreo As Action(Of String) = Nothing

    Public Sub New(ByVal _EmpCodigo As Int16)
        MyBase.New(_EmpCodigo)
    End Sub

    Public Shared Function getDatosTabla() As DatosTabla
        Return Configuracion.DataSource.NotaDebito
    End Function

    Protected Overrides ReadOnly Property datosTabla As DatosTabla
        Get
            Return getDatosTabla()
        End Get
    End Property

    Protected Overrides ReadOnly Property UrlSincrono As String
        Get
            Return Configuracion.config.PeticionSincNotaDebito
        End Get
    End Property

    Protected Overrides ReadOnly Property UrlAsincrono As String
        Get
            Return Configuracion.config.PeticionAsincNotaDebito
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

    Protected Overrides Function CargarDocumento(ByVal codigo As Long, ByRef establecimiento As Integer?) As Object
        Dim dsDoc = fuenteDatos.DsDocumentoElectronicoNotaDebito(codigo)
        Dim Cabecera As DataRow = dsDoc.Tables("CABECERA").Rows(0)
        Dim nota As New NotaDebito
        CargarCabecera(nota, Cabecera)
        Dim datos As New NotaDebito.DatosNotaDebito
        fn.putInfo(datos.codigoMotivoEmision, Cabecera, "codigoMotivoEmision")
        fn.putInfo(datos.codigoResponsableEmision, Cabecera, "codigoResponsableEmision")
        nota._datosNotaDebito = datos
        nota.documentosAsociados = CargarAsociado(Cabecera)
        nota.itemsOperacion = CargarItems(dsDoc.Tables("DETALLE"))
        establecimiento = nota.datosTimbrado.establecimientoCodigo
        Return New NotaDebito.NotaDebitoElectronica(nota)
    End Function

End Class
