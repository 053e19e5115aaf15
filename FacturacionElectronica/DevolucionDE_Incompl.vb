''' <summary>
''' Turns stored product returns into credit-note objects and sends them to an electronic-invoicing
''' web service, either one note at a time or as a lot. cargarNotaCredito reads a DataSet with a
''' CABECERA and a DETALLE table and fills the header sections and the item list; the public entry
''' points then serialize the result to JSON, post it through the Ws instance and write the outcome
''' back through the SentDevolucion.Devolucion instance. The field codDevolucion is shared state:
''' cargarNotaCredito sets it, and the header's e-mail query and the single-note save both read it,
''' so a note must be loaded before it is processed. EmpCodigo has to be assigned before a public
''' entry point is called, because each of them copies it into the web service. In lot mode, results
''' arrive later through AguardarRespuestaLote, which polls the service by protocol number.
''' </summary>
Public Class DevolucionDE_Incompl
    Dim fn As New Funcion.Funcion
    Dim sentDevolucion As New SentDevolucion.Devolucion
    Dim WebService As New Ws
    ''' <summary>
    ''' Holds the return code of the most recently loaded note. When a lot is loaded it ends up
    ''' holding the code of the last row, so only single-note processing can rely on it matching the
    ''' note being sent.
    ''' </summary>
    Dim codDevolucion As Integer
    Public EmpCodigo As Short
    ''' <summary>
    ''' This is the pause before each poll of a lot's status. It goes through CInt before
    ''' Task.Delay, so it must fit in an Integer and must not be negative.
    ''' </summary>
    Public CantidadMilisegundosEntrePeticiones As Long = 1000
    ''' <summary>
    ''' This is the retry limit for lot polling. The loop test is "less than or equal", so the
    ''' default of 60 allows up to 61 queries; the value is narrowed to Integer when the loop reads
    ''' it.
    ''' </summary>
    Public CantidadReintentosParaAsincrono As Long = 60
    Private CodComprobante As Integer

    Public Sub New()
        ' At construction the public field still has its default of 0, because callers can only
        ' set it after New returns. That is why both public entry points copy EmpCodigo into the
        ' web service again before each use.
        WebService.EmpCodigo = EmpCodigo
    End Sub

    ''' <summary>
    ''' The code is stored in the shared field before any other work, because the client e-mail
    ''' query in the header step and the later save both read that field. Only the first CABECERA
    ''' row is used, so an empty header table throws here. DETALLE may have zero rows.
    ''' </summary>
    Private Function cargarNotaCredito(ByVal _codDevolucion As Long) As NotaCredito.NotaCredito
        Dim notaCredito As New NotaCredito.NotaCredito
        codDevolucion = _codDevolucion
        ' The DataSet must contain tables named exactly CABECERA and DETALLE; a missing table
        ' gives Nothing, and the next line fails on it.
        Dim dt As DataSet = sentDevolucion.DsDocumentoElectronicoDevolucion(_codDevolucion)
        CargarCabeceraNotaCredito(notaCredito, dt.Tables("CABECERA").Rows(0))
        CargarDetalleNotaCredito(notaCredito, dt.Tables("DETALLE"))
        Return notaCredito
    End Function
    Private Sub CargarCabeceraNotaCredito(ByRef NotaCredito As NotaCredito.NotaCredito, ByVal Cabecera As DataRow)
        ' Any error in the header shows a message and is raised again, so no note is returned.
        Try
            '1. DATOS TIMBRADO
            '1.1 TYPES
            Dim datosTimbrado As New NotaCredito.DatosTimbrado
            '1.2 SEARCH VALUES
            fn.putInfo(datosTimbrado.establecimientoCodigo, Cabecera, "establecimientoCodigo")
            fn.putInfo(datosTimbrado.fechaInicioTimbrado, Cabecera, "fechaInicioTimbrado")
            fn.putInfo(datosTimbrado.numeroDocumento, Cabecera, "numeroDocumento")
            fn.putInfo(datosTimbrado.numeroTimbrado, Cabecera, "numeroTimbrado")
            fn.putInfo(datosTimbrado.puntoExpedicionCodigo, Cabecera, "puntoExpedicionCodigo")
            fn.putInfo(datosTimbrado.numeroSerie, Cabecera, "numeroSerie")
            '1.3 ADD TO ROOT
            NotaCredito.datosTimbrado = datosTimbrado

            '2. DATOS MONEDA FACTURA
            '2.1 TYPES
            Dim datosMonedaFactura As New NotaCredito.DatosMonedaFactura
            '2.2 SEARCH VALUES
            fn.putInfo(datosMonedaFactura.condicionTipoCambio, Cabecera, "condicionTipoCambio")
            fn.putInfo(datosMonedaFactura.monedaCodigo, Cabecera, "monedaCodigo")
            fn.putInfo(datosMonedaFactura.tipoCambio, Cabecera, "tipoCambio")
            '2.3 ADD TO FACTURA
            NotaCredito.datosMonedaFactura = datosMonedaFactura

            '3. DATOS DEL RECEPTOR
            '3.1 TYPES
            Dim datosReceptor As New NotaCredito.DatosReceptor
            '3.2 SEARCH VALUES
            fn.putInfo(datosReceptor.codCliente, Cabecera, "codCliente")
            fn.putInfo(datosReceptor.razonSocialReceptor, Cabecera, "razonSocialReceptor")
            fn.putInfo(datosReceptor.telefonoReceptor, Cabecera, "telefonoReceptor")
            fn.putInfo(datosReceptor.tipoContribuyenteReceptorDesc, Cabecera, "tipoContribuyenteReceptorDesc")
            fn.putInfo(datosReceptor.mailReceptor, Cabecera, "mailReceptor")
            ' ISNULL makes a NULL CORREOCOPIA come back as an empty string, and the
            ' address-building step below depends on that to decide whether a comma is needed.
            Dim CorreoCopia As String = fn.executeScalar("SELECT ISNULL(CORREOCOPIA,'') FROM VENTASCONFIG")
            ' The query picks the first non-blank address, trimmed, in the order EMAIL, EMAIL2,
            ' EMAILSET, and returns '' when all three are blank. For example, a blank EMAIL and an
            ' EMAIL2 of " a@b " give "a@b". The client is found through the DEVOLUCION row whose
            ' code is the shared field, and that number is concatenated straight into the SQL
            ' text.
            Dim sentSQL2 As String = "SELECT																				
CASE 																				
	WHEN EMAIL IS NULL OR LTRIM(RTRIM(EMAIL)) = '' THEN								
		CASE 																		
			WHEN EMAIL2 IS NULL OR LTRIM(RTRIM(EMAIL2)) = '' THEN					
				CASE 																
					WHEN EMAILSET IS NULL OR LTRIM(RTRIM(EMAILSET)) = '' THEN		
						''															
					ELSE															
						LTRIM(RTRIM(EMAILSET))										
				END																	
			ELSE																	
				LTRIM(RTRIM(EMAIL2))												
		END																			
	ELSE																			
		LTRIM(RTRIM(EMAIL))															
END AS EMAIL																		
FROM CLIENTES																		
WHERE CODCLIENTE IN (																
	SELECT CODCLIENTE FROM DEVOLUCION WHERE CODDEVOLUCION = " & codDevolucion & "   
)"
            ' When no client row matches, the scalar can come back as Nothing, which the
            ' address-building line treats the same as a blank address.
            Dim EmailCliente As String = fn.executeScalar(sentSQL2)
            ' The copy address always comes first and the client address is appended after a
            ' comma when there is a copy address. Example: copy "c@x" and client " d@y " give "c@x,d@y". A client address that
            ' is Nothing or blank leaves only the copy address.
            datosReceptor.envioEmailDireccion = CorreoCopia & If(EmailCliente = Nothing, "", If(EmailCliente.Trim = "", "", If(CorreoCopia = "", "", ",") & EmailCliente.Trim))
            fn.putInfo(datosReceptor.naturalezaReceptorCodigo, Cabecera, "naturalezaReceptorCodigo")
            fn.putInfo(datosReceptor.nombreFantasiaReceptor, Cabecera, "nombreFantasiaReceptor")
            fn.putInfo(datosReceptor.numeroDocumentoReceptor, Cabecera, "numeroDocumentoReceptor")
            fn.putInfo(datosReceptor.paisReceptorCodigo, Cabecera, "paisReceptorCodigo")
            fn.putInfo(datosReceptor.rucReceptor, Cabecera, "rucReceptor")
            fn.putInfo(datosReceptor.tipoContribuyenteReceptor, Cabecera, "tipoContribuyenteReceptor")
            fn.putInfo(datosReceptor.tipoDocumentoReceptorCodigo, Cabecera, "tipoDocumentoReceptorCodigo")
            fn.putInfo(datosReceptor.tipoOperacionCodigo, Cabecera, "tipoOperacionCodigo")
            '3.3 ADD TO FACTURA
            NotaCredito.datosReceptor = datosReceptor

            '4. DATOS GENERALES DE LA OPERACION
            '4.1 TYPES
            Dim datosGeneralesOperacion As New NotaCredito.DatosGeneralesOperacion
            '4.2 SEARCH VALUES
            fn.putInfo(datosGeneralesOperacion.condicionAnticipoCodigo, Cabecera, "condicionAnticipoCodigo")
            fn.putInfo(datosGeneralesOperacion.fechaHoraEmision, Cabecera, "fechaHoraEmision")
            fn.putInfo(datosGeneralesOperacion.indicadorPresenciaCodigo, Cabecera, "indicadorPresenciaCodigo")
            fn.putInfo(datosGeneralesOperacion.indicadorPresenciaDescripcion, Cabecera, "indicadorPresenciaDescripcion")
            fn.putInfo(datosGeneralesOperacion.informacionExtraEmisor, Cabecera, "informacionExtraEmisor")
            fn.putInfo(datosGeneralesOperacion.informacionExtraFisco, Cabecera, "informacionExtraFisco")
            fn.putInfo(datosGeneralesOperacion.tipoImpuesto, Cabecera, "tipoImpuesto")
            fn.putInfo(datosGeneralesOperacion.tipoTransaccionCodigo, Cabecera, "tipoTransaccionCodigo")
            fn.putInfo(datosGeneralesOperacion.tipoTransaccionDescripcion, Cabecera, "tipoTransaccionDescripcion")
            fn.putInfo(datosGeneralesOperacion.fechaFuturaTransaladoMercaderia, Cabecera, "fechaFuturaTransaladoMercaderia")
            '4.3
            NotaCredito.datosGeneralesOperacion = datosGeneralesOperacion

            '5. DATOS DEL DOCUMENTO ELECTRONICO TOTALES
            '5.1 TYPES
            Dim camposTotales As New NotaCredito.CamposTotales
            '5.2 SEARCH VALUES
            fn.putInfo(camposTotales.baseGravada10, Cabecera, "baseGravada10")
            fn.putInfo(camposTotales.baseGravada5, Cabecera, "baseGravada5")
            fn.putInfo(camposTotales.campoRedondeo, Cabecera, "campoRedondeo")
            fn.putInfo(camposTotales.descuentoTotal, Cabecera, "descuentoTotal")
            fn.putInfo(camposTotales.liquidacionIva10, Cabecera, "liquidacionIva10")
            fn.putInfo(camposTotales.liquidacionIva5, Cabecera, "liquidacionIva5")
            fn.putInfo(camposTotales.liquidacionTotalIva, Cabecera, "liquidacionTotalIva")
            fn.putInfo(camposTotales.montoAnticipo, Cabecera, "montoAnticipo")
            fn.putInfo(camposTotales.montoTotalGs, Cabecera, "montoTotalGs")
            fn.putInfo(camposTotales.porcentajeDescuentoTotal, Cabecera, "porcentajeDescuentoTotal")
            fn.putInfo(camposTotales.subtotalIva5, Cabecera, "subtotalIva5")
            fn.putInfo(camposTotales.subtotalIva10, Cabecera, "subtotalIva10")
            fn.putInfo(camposTotales.subtotalVentaExento, Cabecera, "subtotalVentaExento")
            fn.putInfo(camposTotales.subtotalVentaExoneradas, Cabecera, "subtotalVentaExoneradas")
            fn.putInfo(camposTotales.totalAnticipoPorItem, Cabecera, "totalAnticipoPorItem")
            fn.putInfo(camposTotales.totalBaseGravada, Cabecera, "totalBaseGravada")
            fn.putInfo(camposTotales.totalDescuentoGlobalxItem, Cabecera, "totalDescuentoGlobalxItem")
            fn.putInfo(camposTotales.totalDescuentos, Cabecera, "totalDescuentos")
            fn.putInfo(camposTotales.totalPagar, Cabecera, "totalPagar")
            fn.putInfo(camposTotales.totalVentaSinDescuento, Cabecera, "totalVentaSinDescuento")
            fn.putInfo(camposTotales.comisionOperacion, Cabecera, "comisionOperacion")
            fn.putInfo(camposTotales.ivaComisionOperacion, Cabecera, "ivaComisionOperacion")
            ' The column name differs from the property name here: the column totalAnticipo fills
            ' totalAnticipoGlobalPorItem.
            fn.putInfo(camposTotales.totalAnticipoGlobalPorItem, Cabecera, "totalAnticipo")
            '5.3
            NotaCredito.camposTotales = camposTotales

            '6. RESPONSABLE DE GENERACION
            '6.1 TYPES
            Dim responsableGeneracionDE As New NotaCredito.ResponsableGeneracionDE
            '6.2 SEARCH VALUES
            responsableGeneracionDE.cargoResponsable = fn.GetRow(Cabecera, "cargoResponsable")
            fn.putInfo(responsableGeneracionDE.numeroDocumentoResponsable, Cabecera, "numeroDocumentoResponsable")
            fn.putInfo(responsableGeneracionDE.razonSocialResponsable, Cabecera, "razonSocialResponsable")
            fn.putInfo(responsableGeneracionDE.tipoDocumentoResponsableCodigo, Cabecera, "tipoDocumentoResponsableCodigo")
            fn.putInfo(responsableGeneracionDE.tipoDocumentoResponsableDescripcion, Cabecera, "tipoDocumentoResponsableDescripcion")
            '6.3
            NotaCredito.responsableGeneracionDE = responsableGeneracionDE

            '7. DATOS DE NOTA DE CREDITO
            Dim datosNotaCredito As New NotaCredito.DatosNotaCredito
            fn.putInfo(datosNotaCredito.codigoMotivoEmision, Cabecera, "codigoMotivoEmision")
            fn.putInfo(datosNotaCredito.codigoResponsableEmision, Cabecera, "codigoResponsableEmision")
            NotaCredito.datosNotaCredito = datosNotaCredito

            '8. DOCUMENTOS ASOCIADOS
            '8.1 TYPES
            Dim documentosAsociados As New NotaCredito.DocumentosAsociados
            '8.2 SEARCH VALUES
            If Cabecera("ELECTRONICO") = 0 Then
                documentosAsociados.impresos = New List(Of NotaCredito.Impreso)
                Dim impreso As New NotaCredito.Impreso
                fn.putInfo(impreso.establecimientoCodigo, Cabecera, "establecimientoCodigoAsociado")
                fn.putInfo(impreso.fechaEmision, Cabecera, "fechaEmision")
                fn.putInfo(impreso.numeroDocumento, Cabecera, "numeroDocumentoAsociado")
                fn.putInfo(impreso.puntoExpedicionCodigo, Cabecera, "puntoExpedicionCodigoAsociado")
                fn.putInfo(impreso.timbradoDocumentoReferenciado, Cabecera, "timbradoDocumentoReferenciado")
                fn.putInfo(impreso.tipoDocumentoAsociado, Cabecera, "tipoDocumentoAsociado")
                documentosAsociados.impresos.Add(impreso)
            Else
                documentosAsociados.electronicos = New List(Of NotaCredito.Electronico)
                Dim electronico As New NotaCredito.Electronico
                fn.putInfo(electronico.cdcDocumentoReferenciado, Cabecera, "cdcDocumentoReferenciado")
                documentosAsociados.electronicos.Add(electronico)
            End If
            '8.3 
            NotaCredito.documentosAsociados = documentosAsociados
        Catch ex As Exception
            ' The message box is shown before the rethrow, and the bare Throw keeps the original
            ' stack trace. Callers therefore get the exception after the user has already seen its
            ' text.
            MsgBox(ex.Message)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Builds one Item per DETALLE row, in row order. An empty table still yields an ItemsOperacion
    ''' with an empty list rather than Nothing.
    ''' </summary>
    Private Sub CargarDetalleNotaCredito(ByRef NotaCredito As NotaCredito.NotaCredito, ByVal Detalle As DataTable)
        '1. ITEMS OPERACION
        '1.1 TYPES
        Dim itemsOperacion As New NotaCredito.ItemsOperacion
        Dim listaItems As New List(Of NotaCredito.Item)
        For Each fila As DataRow In Detalle.Rows
            '1.2 SEARCH VALUES
            Dim item As New NotaCredito.Item
            fn.putInfo(item.cantidadItem, fila, "cantidadItem")
            fn.putInfo(item.codigoEspecificoDncp, fila, "codigoEspecificoDncp")
            fn.putInfo(item.codigoGeneralDncp, fila, "codigoGeneralDncp")
            fn.putInfo(item.codigoInternoItem, fila, "codigoInternoItem")
            fn.putInfo(item.descripcionItem, fila, "descripcionItem")
            fn.putInfo(item.descuentoItem, fila, "descuentoItem")
            fn.putInfo(item.informacionExtraItem, fila, "informacionExtraItem")
            fn.putInfo(item.ncmItem, fila, "ncmItem")
            fn.putInfo(item.partidaArancelariaItem, fila, "partidaArancelariaItem")
            fn.putInfo(item.porcentajeDescuento, fila, "porcentajeDescuento")
            fn.putInfo(item.precioUnitarioItem, fila, "precioUnitarioItem")
            fn.putInfo(item.tipoCambioItem, fila, "tipoCambioItem")
            fn.putInfo(item.unidadMedida, fila, "unidadMedida")
            fn.putInfo(item.valorTotalBrutoPorItem, fila, "valorTotalBrutoPorItem")
            fn.putInfo(item.valorTotalVentaItem, fila, "valorTotalVentaItem")
            fn.putInfo(item.valorTotalVentaItemGS, fila, "valorTotalVentaItemGS")
            ' DatosIva has to exist before the next lines write into its members; without it those
            ' calls would dereference Nothing.
            item.datosIva = New NotaCredito.DatosIva
            fn.putInfo(item.datosIva.afectacionIvaCodigo, fila, "afectacionIvaCodigo")
            fn.putInfo(item.datosIva.baseGravadaIva, fila, "baseGravadaIva")
            fn.putInfo(item.datosIva.liquidacionIva, fila, "liquidacionIva")
            fn.putInfo(item.datosIva.proporcionIvaCodigo, fila, "proporcionIvaCodigo")
            fn.putInfo(item.datosIva.tasaIvaCodigo, fila, "tasaIvaCodigo")
            listaItems.Add(item)
        Next
        '1.3 ADD CONTENT
        itemsOperacion.items = listaItems
        '1.4 ADD TO NOTA Credito
        NotaCredito.itemsOperacion = itemsOperacion
    End Sub

    'ProcesarFacturaElectronicaAsincrono
    Public Async Function ProcesarFacturaElectronicaAsincrono(ByVal dtFacturas As DataTable, Establecimiento As String, CodComprobante As Integer) As Task(Of Boolean)
        ' Stored on the instance; the parameter has the same name, so Me is what distinguishes the
        ' field.
        Me.CodComprobante = CodComprobante
        WebService.EmpCodigo = EmpCodigo
        '1. CARGAMOS UN LISTADO CON LOS DEL OBJETO ROOT
        Dim ListaNotaCredito As New List(Of NotaCredito.Root)
        For i As Integer = 0 To dtFacturas.Rows.Count - 1
            ' Each row must carry a CODDEVOLUCION column. Loading also overwrites the shared code
            ' field, which ends up holding the last row's code.
            Dim notaCredito As NotaCredito.NotaCredito = cargarNotaCredito(dtFacturas.Rows(i)("CODDEVOLUCION"))
            ListaNotaCredito.Add(New NotaCredito.Root(notaCredito))
        Next

        '2. CREAMOS UN NUEVO LOTE
        Dim resp As Integer = Await ProcesarAsincrono(ListaNotaCredito, Establecimiento)

        '3. SI SE PUDO INSERTAR, ACTUALIZAMOS LA BASE DE DATOS EN LA TABLA DEVOLUCION 
        If resp = 1 Then
            For Each filaFactura As DataRow In dtFacturas.Rows
                sentDevolucion.ActualizaEstadoSet(filaFactura("CODDEVOLUCION"), "GUARDADO")
            Next
        End If
        ' True when the lot was sent or stored without the SET; False when it was rejected or failed.
        Return resp >= 0
    End Function
    'ProcesarSincrono
    Private Async Function ProcesarSincrono(ByVal NotaCredito As NotaCredito.NotaCredito) As Task(Of Boolean)
        Dim jsonSerializer As Newtonsoft.Json.JsonSerializerSettings = New Newtonsoft.Json.JsonSerializerSettings()
        ' Ignoring nulls drops every unset property from the JSON, such as whichever
        ' associated-document list was not created.
        jsonSerializer.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore
        Dim json As String = Newtonsoft.Json.JsonConvert.SerializeObject(New NotaCredito.Root(NotaCredito), Newtonsoft.Json.Formatting.Indented, jsonSerializer)
        Dim URL As String = "/api/150/nota-credito"
        Dim headers As New List(Of Ws.Header)
        ' The emitter header is the note's establishment code, left-padded with zeros to three
        ' characters; for example 1 becomes "001". The code calls .Value, so an establishment code
        ' that was never filled throws here, outside the Try.
        headers.Add(New Ws.Header("X-INSIFEN-EMISOR-ID", NotaCredito.datosTimbrado.establecimientoCodigo.Value.ToString.PadLeft(3, "0")))
        ' The post happens before the Try block, so an exception raised by _post reaches the
        ' caller instead of the message handler.
        Dim response As RestSharp.RestResponse = Await WebService._post(URL, json, headers.ToArray)
        Dim resultado As Boolean = False
        Try
            If Not response Is Nothing Then
                'Acá obtenemos las respuestas más graves que pueden existir
                If response.StatusCode.GetHashCode >= 200 And response.StatusCode.GetHashCode < 400 Then 'SE CREO SATISFACTORIAMENTE EL DOCUMENTO
                    ' A success body without respuestaProcesamiento makes the inner Try fall
                    ' through, leaving estadoSet as the empty string.
                    Dim respuestaOk As EsquemasFacturacionElectronica.DocumentoElectronicoResponse.OK201 = Newtonsoft.Json.JsonConvert.DeserializeObject(Of EsquemasFacturacionElectronica.DocumentoElectronicoResponse.OK201)(response.Content)
                    Dim estadoSet As String = ""
                    Try
                        If respuestaOk.respuestaProcesamiento.estadoSet Is Nothing = False Then
                            estadoSet = respuestaOk.respuestaProcesamiento.estadoSet
                        End If
                    Catch ex As Exception
                        'No asignamos nada xq ya viene un valor vacio
                    End Try
                    ' Persists the CDC, operation id, generated document, SET state and service
                    ' state, plus the KUDE fetched by CDC. The row is keyed on the shared code
                    ' that cargarNotaCredito set.
                    sentDevolucion.guardarDatosFacElectronica(codDevolucion, respuestaOk.cdc, respuestaOk.operationId, respuestaOk.deGenerado, estadoSet, respuestaOk.estado, WebService._getKUDE(respuestaOk.cdc))
                    resultado = True
                ElseIf response.StatusCode.GetHashCode = 400 Then
                    'ESTO PUEDE EXISTIR CUANDO EL PROVEEDOR NO ESTA ACTIVO, EL TOKEN EN EL CONFIG ESTA VECTO, PUNTO DE EXPEDICION EL CONFIG ES INCORRECTO
                    '400 (Bad Request)
                    Dim respuestaError As EsquemasFacturacionElectronica.BadRequest400 = Newtonsoft.Json.JsonConvert.DeserializeObject(Of EsquemasFacturacionElectronica.BadRequest400)(response.Content)
                    MsgBox("Atencion(ProcesarSincrono):" + vbCrLf +
                                                           respuestaError.message,
                                                       MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                Else
                    ' Any other status, including 4xx codes other than 400 and 5xx codes, shows
                    ' RestSharp's ErrorMessage, which can be empty when the server answered with
                    ' an error status.
                    MsgBox("Atencion(ProcesarSincrono2):" + vbCrLf +
                                                           response.ErrorMessage,
                                                       MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                End If
            End If

        Catch ex As Exception
            ' Covers deserialization and save errors. resultado stays False, so a failure after a
            ' successful post still reports False.
            MsgBox("Atencion(ProcesarSincrono3):" + vbCrLf +
                    ex.Message,
                MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
        End Try

        ' True only when the document was created and saved.
        Return resultado
    End Function
    'ProcesarAsincrono
    Private Async Function ProcesarAsincrono(ByVal ListaNotaCredito As List(Of NotaCredito.Root), Establecimiento As String) As Task(Of Integer)
        '  0 : EL LOTE FUE ENVIADO
        '  1 : EL LOTE QUEDO GUARDADO SIN CONEXION CON LA SET
        ' -1 : EL LOTE NO SE PUDO ENVIAR
        Dim jsonSerializer As Newtonsoft.Json.JsonSerializerSettings = New Newtonsoft.Json.JsonSerializerSettings()
        jsonSerializer.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore
        ' The whole list is serialized as one JSON array of Root objects, and nulls are omitted
        ' the same way as in the single path.
        Dim json As String = Newtonsoft.Json.JsonConvert.SerializeObject(ListaNotaCredito.ToArray, Newtonsoft.Json.Formatting.Indented, jsonSerializer)
        Dim URL As String = "/api/150/nota-credito/lote"
        Dim headers As New List(Of Ws.Header)
        ' Pads the establishment text to three characters; "1" becomes "001", while text already
        ' three or more characters long is left unchanged.
        headers.Add(New Ws.Header("X-INSIFEN-EMISOR-ID", Establecimiento.PadLeft(3, "0")))
        Dim response As RestSharp.RestResponse = Await WebService._post(URL, json, headers.ToArray)
        Try
            If Not response Is Nothing Then
                'Acá obtenemos las respuestas más graves que pueden existir
                If response.StatusCode.GetHashCode >= 200 And response.StatusCode.GetHashCode < 400 Then 'SE CREO SATISFACTORIAMENTE EL DOCUMENTO
                    Dim respuestaOk As EsquemasFacturacionElectronica.DocmentoElectronicoAsincronoResponse.OK201 = Newtonsoft.Json.JsonConvert.DeserializeObject(Of EsquemasFacturacionElectronica.DocmentoElectronicoAsincronoResponse.OK201)(response.Content)
                    ' Documents listed in errores are reported one message at a time. They do not
                    ' change the return value, so a lot with some rejected documents can still
                    ' return 0 or 1.
                    If respuestaOk.errores Is Nothing = False Then
                        For Each respuesta As EsquemasFacturacionElectronica.DocmentoElectronicoAsincronoResponse.Errore In respuestaOk.errores
                            MsgBox("Documento Electronico incorrecto " + vbCrLf +
                               "Sucursal = " & respuesta.nroEstablecimiento & vbCrLf &
                               "Pto. Expedicion = " & respuesta.puntodeExpedicion & vbCrLf &
                               "Numero = " & respuesta.nroDocumento & vbCrLf &
                               "Serie = " & respuesta.numeroSerie & vbCrLf &
                               "No se pudo enviar debido al siguiente error:" & vbCrLf &
                               respuesta.descripcion,
                               MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                        Next
                    End If

                    'Chequeamos la Respuesta de la SET al enviar el lote xq hay posibilidades de que la SET no este operativo en el momento de enviar!
                    If respuestaOk.estado = "GUARDADO" Then
                        ' The state GUARDADO means the service kept the lot without reaching the
                        ' SET. The caller reacts to the resulting 1 by marking every return as
                        ' GUARDADO.
                        MsgBox("No se pudo conectar con la SET, por favor intentelo más tarde...", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                        Return 1
                    Else
                        ' AguardarRespuestaLote is an Async Sub called without Await. It runs
                        ' until its first Await and then this method returns 0 while polling
                        ' continues, and exceptions thrown inside it do not reach this method's
                        ' caller.
                        AguardarRespuestaLote(respuestaOk)
                        Return 0
                    End If
                ElseIf response.StatusCode.GetHashCode = 400 Then
                    'ESTO PUEDE EXISTIR CUANDO EL PROVEEDOR NO ESTA ACTIVO, EL TOKEN EN EL CONFIG ESTA VECTO, PUNTO DE EXPEDICION EL CONFIG ES INCORRECTO
                    '400 (Bad Request)
                    Dim respuestaError As EsquemasFacturacionElectronica.BadRequest400 = Newtonsoft.Json.JsonConvert.DeserializeObject(Of EsquemasFacturacionElectronica.BadRequest400)(response.Content)
                    MsgBox("Atencion(ProcesarAsincrono):" + vbCrLf +
                           respuestaError.message,
                           MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                Else

                    MsgBox("Atencion(ProcesarAsincrono2):" + vbCrLf +
                               response.ErrorMessage,
                           MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")

                End If
            End If
        Catch ex As Exception
            MsgBox("Atencion(ProcesarAsincrono3):" + vbCrLf +
                           ex.Message,
                           MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
        End Try
        ' -1 covers every path where the lot was rejected or could not be sent.
        Return -1
    End Function
    'AguardarRespuestaLote
    Private Async Sub AguardarRespuestaLote(ByVal resultados As EsquemasFacturacionElectronica.DocmentoElectronicoAsincronoResponse.OK201)
        Dim protocoloAutorizacion As String = ""
        Try
            ' If datosProcesamientoLote is missing, this line throws; the Catch then shows the
            ' failure message and leaves without polling.
            protocoloAutorizacion = resultados.datosProcesamientoLote.numeroProtocoloAutorizacion
        Catch ex As Exception
            MsgBox("Lote fallido, favor contacte al departamento de Administracion y/o Informática...", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
            'Si hubiere un error 
            Exit Sub
        End Try
        If resultados.resultados Is Nothing = False Then
            For Each resultado As EsquemasFacturacionElectronica.DocmentoElectronicoAsincronoResponse.Resultado In resultados.resultados
            Next
        End If

        '4.2.3 ESPERA DE RESPUESTA
        Dim maxNumCiclos As Integer = CantidadReintentosParaAsincrono
        Dim numCiclos As Integer = 0

        'EL PROCEDIMIENTO GET SE BUCLEA POR EL TIEMPO QUE SE LE INDIQUE EN CONFIG
        While numCiclos <= maxNumCiclos
            'El Task.Delay es para suspender el proceso por los milisegundos indicados en CantidadMilisegundosEntrePeticiones
            Await Task.Delay(CInt(CantidadMilisegundosEntrePeticiones))
            ' A Nothing answer ends polling at once, with no further retries.
            Dim respuestaConsulta As EsquemasFacturacionElectronica.ConsultaDocumentoElectronico.OK201 = Await WebService.ConsultaPorLote(protocoloAutorizacion)
            If respuestaConsulta Is Nothing Then
                MsgBox("No se pudo enviar la factura electrónica.",
                                           MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                Exit While
            End If
            Dim mensajeSet As String = ""
            Try
                ' If the lot is still being processed and respuestaProcesamiento or resultados is
                ' Nothing, the For Each throws and the empty Catch below retries on the next
                ' cycle. A document saved before the throw is saved again on that next cycle.
                For Each content As EsquemasFacturacionElectronica.ConsultaDocumentoElectronico.RespuestaProcesamiento In respuestaConsulta.respuestaProcesamiento
                    'EL SET ENTREGO UN RESULTADO DE LA FACTURA
                    'Por inconsistencias del Web Service, se tiene que hacer un recorrido obligado ya que el Estado puede llegar por dentro
                    mensajeSet = ""
                    For Each result As EsquemasFacturacionElectronica.ConsultaDocumentoElectronico.Resultado In content.resultados
                        mensajeSet = mensajeSet + result.mensajeSet + vbCrLf
                    Next
                    ' Each document's state and KUDE are saved by CDC rather than by return code,
                    ' because one lot covers several returns.
                    sentDevolucion.guardaEstadoSetPorCDC(content.cdc, content.estadoSet, mensajeSet, WebService._getKUDE(content.cdc))
                Next
                ' Reached only when every document was walked without an exception. Polling then
                ' ends whatever states the SET reported, including states that are not final.
                Exit While
            Catch ex As Exception
            End Try
            ' The counter grows only when a cycle throws, so the retry limit counts failed walks
            ' of the response.
            numCiclos += 1
        End While
    End Sub

    'ProcesarFacturaElectronicaSincrono
    Public Async Function ProcesarFacturaElectronicaSincrono(_codDevolucion As Int64) As Task(Of Boolean)
        WebService.EmpCodigo = EmpCodigo
        '1. BUSCAMOS LA FACTURA EN EL SISTEMA
        Dim NotaCredito As NotaCredito.NotaCredito = cargarNotaCredito(_codDevolucion)

        '3. PROCESAMOS LA FACTURA
        Dim estado As Boolean = Await ProcesarSincrono(NotaCredito)
        Return estado

    End Function
End Class
