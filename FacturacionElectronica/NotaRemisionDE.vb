Imports EsquemasFacturacionElectronica

''' <summary>
''' A remission note (kind 7), with an invoice (by its delivery, VISTA_..._NOTAREMISION_DE) or without
''' one (VISTA_..._NOTAREMISION_SINFAC_DE, by CODREMISION), sent as {"notaRemision": ...}.
''' </summary>
Public Class NotaRemisionDE
    Inherits DocumentoDE

    Public Shared _AccionCancelacion As Action(Of String) = Nothing
    Public Shared _EnvioCorreo As Action(Of String) = Nothing
    Private ReadOnly conFactura As Boolean

    Public Sub New(ByVal _EmpCodigo As Int16, Optional ByVal conFactura As Boolean = False)
        MyBase.New(_EmpCodigo)
        Me.conFactura = conFactura
    End Sub

    Public Shared Function getDatosTabla(Optional ByVal conFactura As Boolean = False) As DatosTabla
        Return Configuracion.DataSource.NotaRemision(conFactura)
    End Function

    Protected Overrides ReadOnly Property datosTabla As DatosTabla
        Get
            Return getDatosTabla(conFactura)
        End Get
    End Property

    Protected Overrides ReadOnly Property UrlSincrono As String
        Get
            Return Configuracion.config.PeticionSincRemision
        End Get
    End Property

    Protected Overrides ReadOnly Property UrlAsincrono As String
        Get
            Return Configuracion.config.PeticionAsincRemision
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
        Dim dsDoc = fuenteDatos.DsDocumentoElectronicoNotaRemision(codigo, conFactura)
        Dim Cabecera As DataRow = dsDoc.Tables("CABECERA").Rows(0)
        Dim nota As New NotaRemision
        CargarCabecera(nota, Cabecera)
        Dim datos As New NotaRemision.DatosNotaRemision
        fn.putInfo(datos.motivoEmisionCodigo, Cabecera, "motivoEmisionCodigo")
        fn.putInfo(datos.motivoEmisionDesc, Cabecera, "motivoEmisionDesc")
        fn.putInfo(datos.responsableEmisionCodigo, Cabecera, "responsableEmisionCodigo")
        fn.putInfo(datos.kmsEstimadosRecorrido, Cabecera, "kmsEstimadosRecorrido")
        nota._datosNotaRemision = datos
        nota.documentosAsociados = CargarAsociado(Cabecera)
        nota.itemsOperacion = CargarItems(dsDoc.Tables("DETALLE"))
        establecimiento = nota.datosTimbrado.establecimientoCodigo
        Return New NotaRemisionElectronica(nota)
    End Function

    ''' <summary>The remission notes of the table's codes (CODREMISION or CODENTREGA) as one batch, as the batch screen sends them.</summary>
    Public Function ProcesarNotaRemisionElectronicaAsincrono(ByVal documentos As DataTable, ByVal Establecimiento As String, ByVal codComprobante As Integer,
                                                             ByVal conFacturaLote As Boolean, ByVal EnviarMail As Boolean, ByVal impresora As String) As Task(Of Boolean)
        Dim documento As New NotaRemisionDE(EmpCodigo, conFacturaLote)
        Return documento.ProcesarDocumentoElectronicoAsincrono(documentos, Establecimiento, codComprobante, Ws.TipoProcesado.REMISION, EnviarMail)
    End Function

End Class
