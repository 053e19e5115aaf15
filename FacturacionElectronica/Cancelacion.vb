Imports EsquemasFacturacionElectronica
Imports Newtonsoft.Json

''' <summary>
''' The issuer's events on an approved document, sent to the service as JSON with the emitting
''' establishment in X-INSIFEN-EMISOR-ID: its cancellation (event 1), whose answer is written to the
''' document's answer table (ESTADOSET_ANULADO), and the nomination of its receiver. With the
''' service down the event fails and the message says why.
''' </summary>
Partial Public Class Cancelacion

    Public Const EventoCancelacion As Integer = 1
    Public Const EventoInutilizacion As Integer = 2

    ''' <summary>
    ''' Asks the authority to cancel the document with this CDC for the reason given (its code goes
    ''' to the log "Cancelacion"); True when the authority approved it.
    ''' </summary>
    Public Shared Async Function AnularComprobante(ByVal cdc As String, ByVal motivo As String, ByVal codMotivo As Integer, ByVal establecimiento As String,
                                                   ByVal datosTabla As DatosTabla) As Task(Of Boolean)
        Call New LogFE("Cancelacion").Register("--Cancelación del comprobante " & cdc & ", motivo " & codMotivo & ": " & motivo)
        Dim solicitud As New EsquemasVarios.EventosEmisor.CancelacionRequest With {
            .cancelacionDataList = New List(Of EsquemasVarios.EventosEmisor.CancelacionDataList) From {
                New EsquemasVarios.EventosEmisor.CancelacionDataList With {.cdc = cdc, .idEvento = EventoCancelacion, .motivo = motivo}}}
        Dim respuesta = Await EnviarEvento(Ws.RutaCancelacion, solicitud, establecimiento, "AnularComprobante")
        Dim resultado = Cancelacion.PrimerResultado(respuesta)
        If resultado Is Nothing Then Return False
        Configuracion.dSource.GuardarAnulacionPorCDC(datosTabla, cdc, resultado.estado, resultado.mensaje)
        If ProcesarDE.Aprobado(resultado.estado) Then Return True
        FnFE.MSSQL_DataSourceImp.MsgBoxAsync("La SET no aprobó la cancelación del comprobante " & cdc & vbCrLf & resultado.mensaje)
        Return False
    End Function

    ''' <summary>
    ''' Names the receiver of the approved sale: the receiver's data of the sale's invoice (its
    ''' CABECERA) with its CDC and the reason; True when the authority approved it.
    ''' </summary>
    Public Shared Async Function NominacionFE(ByVal codVenta As Long, ByVal motivo As String, ByVal establecimiento As String) As Task(Of Boolean)
        Dim cabecera As DataTable = Configuracion.dSource.DsDocumentoElectronicoVenta(codVenta).Tables("CABECERA")
        Dim comprobante As DataRow = Configuracion.dSource.GetDatosComprobante(codVenta, VentaDE.getDatosTabla())
        If cabecera.Rows.Count = 0 OrElse comprobante Is Nothing Then Return False
        Dim nominacion As New EsquemasVarios.Nominaciones With {.motivo = motivo}
        FnFE.FuncionFE.putInfo(nominacion.cdc, comprobante, "CDC")
        FnFE.FuncionFE.putInfo(nominacion.codigoCliente, cabecera.Rows(0), "codCliente")
        For Each campo As String In {"paisReceptorCodigo", "rucReceptor", "numeroDocumentoReceptor", "razonSocialReceptor", "nombreFantasiaReceptor",
                                     "direccionReceptor", "telefonoReceptor", "mailReceptor"}
            Dim valor As String = Nothing
            FnFE.FuncionFE.putInfo(valor, cabecera.Rows(0), campo)
            If valor IsNot Nothing Then CallByName(nominacion, campo, CallType.Set, valor)
        Next
        For Each campo As String In {"naturalezaReceptorCodigo", "tipoOperacionCodigo", "tipoContribuyenteReceptor", "tipoDocumentoReceptorCodigo",
                                     "numeroCasa", "codigoDepartamento", "codigoDistrito", "codigoCiudad"}
            Dim valor As Integer? = Nothing
            FnFE.FuncionFE.putInfo(valor, cabecera.Rows(0), campo)
            If valor IsNot Nothing Then CallByName(nominacion, campo, CallType.Set, valor)
        Next
        Dim respuesta = Await EnviarEvento(Ws.RutaNominacion, nominacion, establecimiento, "NominacionFE")
        Dim resultado = Cancelacion.PrimerResultado(respuesta)
        If resultado Is Nothing Then Return False
        Dim aprobada As Boolean = ProcesarDE.Aprobado(resultado.estado)
        FnFE.MSSQL_DataSourceImp.MsgBoxAsync(If(aprobada, "La SET aprobó la nominación del comprobante ", "La SET no aprobó la nominación del comprobante ") &
                                             nominacion.cdc & vbCrLf & resultado.mensaje)
        Return aprobada
    End Function

    ''' <summary>The answer to the first event of the request, or Nothing when none came.</summary>
    Friend Shared Function PrimerResultado(ByVal respuesta As EsquemasVarios.EventosEmisor.Response) As EsquemasVarios.EventosEmisor.ResultadoProcesamiento
        If respuesta?.respuestaProcesamientoEvento?.resultadoProcesamiento Is Nothing Then Return Nothing
        Return respuesta.respuestaProcesamientoEvento.resultadoProcesamiento.FirstOrDefault
    End Function

    ''' <summary>Posts the event to its path; the service's answer, or Nothing when it is down or refused the event (the message says why).</summary>
    Friend Shared Async Function EnviarEvento(ByVal ruta As String, ByVal evento As Object, ByVal establecimiento As String, ByVal operacion As String) As Task(Of EsquemasVarios.EventosEmisor.Response)
        Dim ajustes As New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore}
        Dim cabeceras = {New Ws.Header("X-INSIFEN-EMISOR-ID", If(establecimiento, "").Trim.PadLeft(3, "0"c))}
        Dim response = Await New Ws()._post(ruta, JsonConvert.SerializeObject(evento, ajustes), cabeceras)
        If Not New ProcesarDE(Configuracion.EmpCodigo, Nothing).Respondio(response, operacion) Then Return Nothing
        Return JsonConvert.DeserializeObject(Of EsquemasVarios.EventosEmisor.Response)(response.Content)
    End Function

End Class
