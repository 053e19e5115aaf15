Imports EsquemasFacturacionElectronica

''' <summary>
''' A purchase as a self-invoice (kind 4): built from VISTA_CABECERA_AUTOFACTURA_DE and
''' VISTA_DETALLE_AUTOFACTURA_DE, with the seller's data, sent as {"autofactura": ...}; the answers
''' go to COMPRASDE.
''' </summary>
Public Class AutoFacturaDE
    Inherits DocumentoDE

    Public Shared _AccionCancelacion As Action(Of String) = Nothing
    Public Shared _EnvioCorreo As Action(Of String) = Nothing

    Public Sub New(ByVal _EmpCodigo As Int16)
        MyBase.New(_EmpCodigo)
    End Sub

    Public Shared Function getDatosTabla() As DatosTabla
        Return Configuracion.DataSource.AutoFactura
    End Function

    Private pendientes As DataTable
    Private establecimientoPendiente As String

    ''' <summary>Takes the purchases of the table (CODCOMPRA) to be sent under the establishment by EnviarDEFirmado.</summary>
    Public Sub generarDocXML(ByVal documentos As DataTable, ByVal establecimiento As String)
        pendientes = documentos
        establecimientoPendiente = establecimiento
    End Sub

    ''' <summary>
    ''' Sends the purchases that generarDocXML took. With archivos each goes on its own and its answer
    ''' keeps the signed XML and the printable copy (KuDE) the service returns; without, they go as one
    ''' batch. EnviarMail mails each approved one. True when the service took them.
    ''' </summary>
    Public Async Function EnviarDEFirmado(ByVal EnviarMail As Boolean, ByVal archivos As Boolean) As Task(Of Boolean)
        If pendientes Is Nothing OrElse pendientes.Rows.Count = 0 Then Return False
        If Not archivos Then Return Await ProcesarDocumentoElectronicoAsincrono(pendientes, establecimientoPendiente, 0, Ws.TipoProcesado.Normal, EnviarMail)
        Dim enviados As Boolean = True
        For Each fila As DataRow In pendientes.Rows
            enviados = Await ProcesarDocumentoElectronicoSincrono(CLng(fila(datosTabla.campoCodigo)), EnviarMail) AndAlso enviados
        Next
        Return enviados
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

    Protected Overrides Function CargarDocumento(ByVal codigo As Long, ByRef establecimiento As Integer?) As Object
        Dim dsDoc = fuenteDatos.DsDocumentoElectronicoAutoFactura(codigo)
        Dim Cabecera As DataRow = dsDoc.Tables("CABECERA").Rows(0)
        Dim autofactura As New Autofactura
        CargarCabecera(autofactura, Cabecera)
        Dim vendedor As New Autofactura.Datosvendedor
        fn.putInfo(vendedor.nombreCompletoVendedor, Cabecera, "nombreCompletoVendedor")
        fn.putInfo(vendedor.numeroDocumentoVendedor, Cabecera, "numeroDocumentoVendedor")
        fn.putInfo(vendedor.tipoDocumentoVendedorCodigo, Cabecera, "tipoDocumentoVendedorCodigo")
        fn.putInfo(vendedor.naturalezaVendedorCodigo, Cabecera, "naturalezaVendedorCodigo")
        fn.putInfo(vendedor.direccionVendedor, Cabecera, "direccionVendedor")
        fn.putInfo(vendedor.numeroDeCasaVendedor, Cabecera, "numeroDeCasaVendedor")
        fn.putInfo(vendedor.departamentoVendedorCodigo, Cabecera, "departamentoVendedorCodigo")
        fn.putInfo(vendedor.distritoVendedorCodigo, Cabecera, "distritoVendedorCodigo")
        fn.putInfo(vendedor.ciudadVendedorCodigo, Cabecera, "ciudadVendedorCodigo")
        autofactura._datosVendedor = vendedor
        autofactura.itemsOperacion = CargarItems(dsDoc.Tables("DETALLE"))
        establecimiento = autofactura.datosTimbrado.establecimientoCodigo
        Return New AutoFacturaElectronica(autofactura)
    End Function

End Class
