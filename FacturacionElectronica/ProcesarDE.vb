Imports EsquemasFacturacionElectronica
Imports Newtonsoft.Json

''' <summary>
''' Sends a document's JSON to the web service and writes the answer to the document's answer
''' table: the CDC, the XML that the service generated and signed (XML_FIRMADO), the authority's
''' state and the KuDE. DocumentoElectronicoRecibido is raised for each document the service took,
''' DocumentoElectronicoAprobado for each one the authority approved.
''' </summary>
Public Class ProcesarDE

    Public Event DocumentoElectronicoRecibido(ByVal cdc As String)
    Public Event DocumentoElectronicoAprobado(ByVal cdc As String)

    Public Property Txtlog As LogFE
    ''' <summary>The document this sender belongs to, for ProcesoDE; DocumentoDE and DevolucionDE set it.</summary>
    Friend Property Documento As IDocumentoElectronico
    Private ReadOnly EmpCodigo As Short
    Private ReadOnly aviso As NotifyIcon
    Private ReadOnly WebService As New Ws
    Private ReadOnly fuenteDatos As FnFE.IDataSource = Configuracion.dSource

    ''' <summary>Messages go to the log and to aviso when one is given, else to a message box.</summary>
    Public Sub New(ByVal EmpCodigo As Short, ByVal Txtlog As LogFE, Optional ByVal aviso As NotifyIcon = Nothing)
        Me.EmpCodigo = EmpCodigo
        Me.Txtlog = If(Txtlog, New LogFE())
        Me.aviso = aviso
        WebService.EmpCodigo = EmpCodigo
    End Sub

    Private Sub Mensaje(ByVal texto As String)
        Txtlog.Register(texto, LogFE.LogType.Informativo)
        If aviso IsNot Nothing Then
            aviso.ShowBalloonTip(5000, "Facturación Electrónica", texto, ToolTipIcon.Info)
        Else
            FnFE.MSSQL_DataSourceImp.MsgBoxAsync(texto)
        End If
    End Sub

    Friend Shared Function Aprobado(ByVal estadoSet As String) As Boolean
        Return If(estadoSet, "").Trim.StartsWith("Aprobado", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>False when the service is down or refuses the request; the message says why.</summary>
    Friend Function Respondio(ByVal response As RestSharp.IRestResponse, ByVal operacion As String) As Boolean
        Dim estado As Integer = CInt(response.StatusCode)
        If estado >= 200 AndAlso estado < 300 Then Return True
        If estado = 400 Then
            Dim respuestaError = JsonConvert.DeserializeObject(Of BadRequest400)(response.Content)
            Mensaje("Atención (" & operacion & "):" & vbCrLf & respuestaError?.message)
        ElseIf estado = 0 Then
            Mensaje("No se pudo conectar con el servicio de facturación electrónica (" & operacion & "):" & vbCrLf & response.ErrorMessage)
        Else
            Mensaje("Atención (" & operacion & "): el servicio respondió " & estado & vbCrLf & response.Content)
        End If
        Return False
    End Function

    Private Async Function Kude(ByVal cdc As String) As Task(Of String)
        Try
            Return Await WebService._getKUDE(cdc)
        Catch ex As Exception
            Txtlog.Register("--No se obtuvo el KuDE de " & cdc & ": " & ex.Message, LogFE.LogType.TRACE)
            Return ""
        End Try
    End Function

    ''' <summary>Sends one document; True when the service took it and its answer was written.</summary>
    Public Async Function ProcesarSincrono(ByVal json As String, ByVal url As String, ByVal headers As List(Of Ws.Header), ByVal datosTabla As DatosTabla, ByVal codigo As Long) As Task(Of Boolean)
        Txtlog.Register("--Enviando el comprobante " & datosTabla.nombreTabla & " " & codigo, LogFE.LogType.NORMAL)
        Dim response = Await WebService._post(url, json, headers.ToArray)
        If Not Respondio(response, "ProcesarSincrono") Then Return False
        Dim ok = JsonConvert.DeserializeObject(Of DocumentoElectronicoResponse.OK201)(response.Content)
        Dim estadoSet As String = If(ok.respuestaProcesamiento?.estadoSet, ok.estado)
        fuenteDatos.GuardarRespuesta(datosTabla, codigo, ok.cdc, ok.operationId, ok.deGenerado, estadoSet, ok.respuestaProcesamiento?.mensajeSet, Await Kude(ok.cdc))
        Txtlog.Register("--Comprobante recibido, cdc " & ok.cdc & " estado " & estadoSet, LogFE.LogType.NORMAL)
        RaiseEvent DocumentoElectronicoRecibido(ok.cdc)
        If Aprobado(estadoSet) Then RaiseEvent DocumentoElectronicoAprobado(ok.cdc)
        Return True
    End Function

    Private Shared Function RutaRespuesta(ByVal datosTabla As DatosTabla) As String
        Select Case datosTabla.codComprobanteSet
            Case 5 : Return Configuracion.config.RespuestaAsincNotaCredito
            Case 6 : Return Configuracion.config.RespuestaAsincNotaDebito
            Case 7 : Return Configuracion.config.RespuestaAsincRemision
            Case Else : Return Configuracion.config.RespuestaAsincVenta
        End Select
    End Function

    ''' <summary>
    ''' Sends a batch, the documents in the order of the table's rows. 1 when the service took it
    ''' (each document's CDC and XML are written, then the authority's answer is asked for by the
    ''' batch's protocol), 0 when it could not be sent.
    ''' </summary>
    Public Async Function ProcesarAsincrono(ByVal json As String, ByVal url As String, ByVal headers As List(Of Ws.Header), ByVal datosTabla As DatosTabla,
                                           ByVal documentos As DataTable, ByVal codComprobante As Integer, ByVal tipoEnvio As Ws.TipoProcesado) As Task(Of Integer)
        Txtlog.Register("--Enviando el lote de " & documentos.Rows.Count & " comprobantes (" & tipoEnvio.ToString & ")", LogFE.LogType.NORMAL)
        Dim response = Await WebService._post(url, json, headers.ToArray)
        If Not Respondio(response, "ProcesarAsincrono") Then Return 0
        Dim ok = JsonConvert.DeserializeObject(Of DocmentoElectronicoAsincronoResponse.OK201)(response.Content)
        For Each e In If(ok.errores, New List(Of DocmentoElectronicoAsincronoResponse.Errore))
            Mensaje("Documento Electronico incorrecto " & e.nroEstablecimiento & "-" & e.puntodeExpedicion & "-" & e.nroDocumento & vbCrLf & e.descripcion)
        Next
        Dim resultados = If(ok.resultados, New List(Of DocmentoElectronicoAsincronoResponse.Resultado))
        For i As Integer = 0 To Math.Min(resultados.Count, documentos.Rows.Count) - 1
            fuenteDatos.GuardarRespuesta(datosTabla, CLng(documentos.Rows(i)(datosTabla.campoCodigo)), resultados(i).cdc, 0, resultados(i).deGenerado, ok.estado, "", "")
            RaiseEvent DocumentoElectronicoRecibido(resultados(i).cdc)
        Next
        Dim protocolo As String = ok.datosProcesamientoLote?.numeroProtocoloAutorizacion
        If ok.estado = "GUARDADO" OrElse String.IsNullOrEmpty(protocolo) Then
            Txtlog.Register("--El lote quedó guardado sin respuesta de la SET", LogFE.LogType.NORMAL)
            Return 1
        End If
        For intento As Long = 0 To Configuracion.config.CantidadReintentos
            Await Task.Delay(CInt(Configuracion.config.CantidadPeticiones))
            If Await ConsultarLote(datosTabla, protocolo) Then Exit For
        Next
        Return 1
    End Function

    ''' <summary>Asks once for the batch's answer and writes each document's state; False while none came.</summary>
    Private Async Function ConsultarLote(ByVal datosTabla As DatosTabla, ByVal protocolo As String) As Task(Of Boolean)
        Dim consulta = Await WebService.ConsultaPorLote(RutaRespuesta(datosTabla), protocolo)
        If consulta?.respuestaProcesamiento Is Nothing Then Return False
        For Each r In consulta.respuestaProcesamiento
            Dim mensajeSet As String = String.Join(vbCrLf, If(r.resultados, New List(Of ConsultaDocumentoElectronico.Resultado)).Select(Function(x) x.mensajeSet))
            fuenteDatos.GuardarEstadoPorCDC(datosTabla, r.cdc, r.estadoSet, mensajeSet)
            If Aprobado(r.estadoSet) Then RaiseEvent DocumentoElectronicoAprobado(r.cdc)
        Next
        Return True
    End Function

    ''' <summary>
    ''' The answer of the batch with this protocol number (NROLOTE) for the documents of the table
    ''' named (VENTAS with the authority's code 1 is the sales' invoices): each document's state is
    ''' written; False when the service gave none.
    ''' </summary>
    Public Async Function ActualizarPorLotes(ByVal nroLote As String, ByVal datos As Funcion.DatosTabla) As Task(Of Boolean)
        Dim tablas As TablasDE = Configuracion.DataSource
        For Each datosTabla In {tablas.Venta, tablas.Devolucion, tablas.NotaDebito, tablas.AutoFactura, tablas.NotaRemision(True), tablas.NotaRemision(False)}
            If String.Equals(datosTabla.nombreTabla, datos.nombreTabla, StringComparison.OrdinalIgnoreCase) AndAlso datosTabla.codComprobanteSet = datos.codComprobanteSet Then
                Txtlog.Register("--Consultando el lote " & nroLote, LogFE.LogType.NORMAL)
                Return Await ConsultarLote(datosTabla, nroLote)
            End If
        Next
        Return False
    End Function

    ''' <summary>Sends the documents of the table (their codes) as one batch of this sender's document, under the establishment given.</summary>
    Public Function ProcesoDE(ByVal documentos As DataTable, ByVal establecimiento As String) As Task(Of Boolean)
        Return Documento.ProcesarDocumentoElectronicoAsincrono(documentos, establecimiento, 0, Ws.TipoProcesado.Normal)
    End Function

End Class
