Imports EsquemasFacturacionElectronica
Imports Newtonsoft.Json

''' <summary>
''' What the sale, debit note, self-invoice and remission documents share, sent as DevolucionDE sends
''' a credit note: the document is built from the CABECERA and DETALLE rows of its view, sent as JSON
''' to the service path of the settings (one by one or in a batch) with the emitting establishment in
''' X-INSIFEN-EMISOR-ID, and the service's answer is written by ProcesarDE.
''' </summary>
Public MustInherit Class DocumentoDE
    Implements IDocumentoElectronico

    Protected fn As FnFE.FuncionFE = Configuracion.sentFuncion
    Protected fuenteDatos As FnFE.IDataSource = Configuracion.dSource
    Protected EmpCodigo As Int16
    Public Property ProcesarDE As ProcesarDE Implements IDocumentoElectronico.ProcesarDE
    Public TxtLog As LogFE = New LogFE()

    Public Event ProcesoConcluido() Implements IDocumentoElectronico.ProcesoConcluido

    Protected Sub New(ByVal _EmpCodigo As Int16)
        EmpCodigo = _EmpCodigo
        _ProcesarDE = New ProcesarDE(EmpCodigo, TxtLog)
        _ProcesarDE.Documento = Me
    End Sub

    ''' <summary>The document's tables (its DatosTabla).</summary>
    Protected MustOverride ReadOnly Property datosTabla As DatosTabla
    Protected MustOverride ReadOnly Property UrlSincrono As String
    Protected MustOverride ReadOnly Property UrlAsincrono As String
    ''' <summary>The document of this code in the envelope that the service takes, and its establishment.</summary>
    Protected MustOverride Function CargarDocumento(ByVal codigo As Long, ByRef establecimiento As Integer?) As Object
    Public MustOverride Property AccionCancelacion As Action(Of String) Implements IDocumentoElectronico.AccionCancelacion
    Public MustOverride Property EnvioCorreo As Action(Of String) Implements IDocumentoElectronico.EnvioCorreo

    Public Function getLog() As LogFE Implements IDocumentoElectronico.getLog
        Return TxtLog
    End Function

    Private Shared Function Json(ByVal documento As Object) As String
        Dim jsSettings As New JsonSerializerSettings()
        jsSettings.NullValueHandling = NullValueHandling.Ignore
        Return JsonConvert.SerializeObject(documento, Formatting.Indented, jsSettings)
    End Function

    ''' <summary>Sends the document of this code; True when the service took it.</summary>
    Public Async Function ProcesarDocumentoElectronicoSincrono(ByVal codigo As Long, ByVal EnviarMail As Boolean) As Task(Of Boolean) Implements IDocumentoElectronico.ProcesarDocumentoElectronicoSincrono
        Dim establecimiento As Integer?
        Dim documento = CargarDocumento(codigo, establecimiento)
        Dim headers As New List(Of Ws.Header)
        headers.Add(New Ws.Header("X-INSIFEN-EMISOR-ID", CStr(establecimiento.GetValueOrDefault).PadLeft(3, "0"c)))
        If EnviarMail Then AddHandler _ProcesarDE.DocumentoElectronicoAprobado, AddressOf DocumentoAprobado
        Dim resultado As Boolean
        Try
            resultado = Await _ProcesarDE.ProcesarSincrono(Json(documento), UrlSincrono, headers, datosTabla, codigo)
        Finally
            If EnviarMail Then RemoveHandler _ProcesarDE.DocumentoElectronicoAprobado, AddressOf DocumentoAprobado
        End Try
        RaiseEvent ProcesoConcluido()
        Return resultado
    End Function

    ''' <summary>Sends the documents whose codes the table holds (column campoCodigo) as one batch.</summary>
    Public Async Function ProcesarDocumentoElectronicoAsincrono(ByVal documentos As DataTable, ByVal Establecimiento As String, ByVal codComprobante As Integer, ByVal tipoEnvio As Ws.TipoProcesado, Optional ByVal EnviarMail As Boolean = False) As Task(Of Boolean) Implements IDocumentoElectronico.ProcesarDocumentoElectronicoAsincrono
        Dim lote As New List(Of Object)
        Try
            fuenteDatos.InsertTemp(documentos, datosTabla)
            For Each fila As DataRow In documentos.Rows
                lote.Add(CargarDocumento(CLng(fila(datosTabla.campoCodigo)), Nothing))
            Next
        Catch ex As Exception
            fuenteDatos.UpdateTemp(documentos, datosTabla)
            FnFE.MSSQL_DataSourceImp.MsgBoxAsync("Error al procesar el comprobante electrónico" & vbCrLf & ex.Message)
            RaiseEvent ProcesoConcluido()
            Return False
        End Try
        Dim headers As New List(Of Ws.Header)
        headers.Add(New Ws.Header("X-INSIFEN-EMISOR-ID", If(Establecimiento, "").PadLeft(3, "0"c)))
        If EnviarMail Then AddHandler _ProcesarDE.DocumentoElectronicoAprobado, AddressOf DocumentoAprobado
        Dim resultado As Integer
        Try
            resultado = Await _ProcesarDE.ProcesarAsincrono(Json(lote.ToArray), UrlAsincrono, headers, datosTabla, documentos, codComprobante, tipoEnvio)
        Finally
            If EnviarMail Then RemoveHandler _ProcesarDE.DocumentoElectronicoAprobado, AddressOf DocumentoAprobado
            fuenteDatos.UpdateTemp(documentos, datosTabla)
        End Try
        TxtLog.Register("--Proceso Terminado, comprobantes procesados =" & lote.Count, LogFE.LogType.NORMAL)
        RaiseEvent ProcesoConcluido()
        Return resultado <> 0
    End Function

    ''' <summary>
    ''' The batch sending of the screens that process a period's documents: forma is how it goes
    ''' (VentaDE.FormaDeEnvío, Normal is production). Printing after the send is the screens' own
    ''' (imprimir, impresora); the batch sends no mail.
    ''' </summary>
    Public Function ProcesarFacturaElectronicaAsincrono(ByVal documentos As DataTable, ByVal Establecimiento As String, ByVal codComprobante As Integer,
                                                        ByVal imprimir As Boolean, ByVal impresora As String, Optional ByVal forma As Integer = 0) As Task(Of Boolean)
        Return ProcesarDocumentoElectronicoAsincrono(documentos, Establecimiento, codComprobante, CType(forma, Ws.TipoProcesado))
    End Function

    ''' <summary>Mails the approved document on its own task, through the class's mail callback.</summary>
    Public Sub DocumentoAprobado(ByVal cdc As String) Implements IDocumentoElectronico.DocumentoAprobado
        Dim envio = EnvioCorreo
        If envio IsNot Nothing Then Task.Run(Sub() envio(cdc))
    End Sub

#Region "Bloques comunes"

    ''' <summary>The header blocks that every document has, from the CABECERA row.</summary>
    Protected Sub CargarCabecera(ByVal documento As Object, ByVal Cabecera As DataRow)
        Dim DatosTimbrado As New ComprobanteDE.DatosTimbrado()
        fn.putInfo(DatosTimbrado.establecimientoCodigo, Cabecera, "establecimientoCodigo")
        fn.putInfo(DatosTimbrado.fechaInicioTimbrado, Cabecera, "fechaInicioTimbrado")
        fn.putInfo(DatosTimbrado.numeroDocumento, Cabecera, "numeroDocumento")
        fn.putInfo(DatosTimbrado.numeroTimbrado, Cabecera, "numeroTimbrado")
        fn.putInfo(DatosTimbrado.puntoExpedicionCodigo, Cabecera, "puntoExpedicionCodigo")
        fn.putInfo(DatosTimbrado.numeroSerie, Cabecera, "numeroSerie")
        documento.datosTimbrado = DatosTimbrado

        Dim DatosComplemetariosGeneral As New ComprobanteDE.DatosComplemetariosGeneral()
        fn.putInfo(DatosComplemetariosGeneral.numeroOrdenCompra, Cabecera, "numeroOrdenCompra")
        If DatosComplemetariosGeneral.numeroOrdenCompra IsNot Nothing Then documento.datosComplemetariosGeneral = DatosComplemetariosGeneral

        Dim DatosMonedaFactura As New ComprobanteDE.DatosMonedaFactura()
        fn.putInfo(DatosMonedaFactura.condicionTipoCambio, Cabecera, "condicionTipoCambio")
        fn.putInfo(DatosMonedaFactura.monedaCodigo, Cabecera, "monedaCodigo")
        fn.putInfo(DatosMonedaFactura.tipoCambio, Cabecera, "tipoCambio")
        ' A remission note has no currency (its view gives none, nor does NotaRemision hold it).
        If Cabecera.Table.Columns.Contains("monedaCodigo") Then documento.datosMonedaFactura = DatosMonedaFactura

        Dim DatosReceptor As New ComprobanteDE.DatosReceptor()
        For Each campo As String In {"codCliente", "razonSocialReceptor", "nombreFantasiaReceptor", "direccionReceptor", "telefonoReceptor", "mailReceptor",
                                     "envioEmailDireccion", "paisReceptorCodigo", "rucReceptor", "numeroDocumentoReceptor", "tipoContribuyenteReceptorDesc"}
            Dim valor As String = Nothing
            fn.putInfo(valor, Cabecera, campo)
            If valor IsNot Nothing Then CallByName(DatosReceptor, campo, CallType.Set, valor)
        Next
        For Each campo As String In {"naturalezaReceptorCodigo", "tipoOperacionCodigo", "tipoContribuyenteReceptor", "tipoDocumentoReceptorCodigo",
                                     "codigoDepartamento", "codigoDistrito", "codigoCiudad", "numeroCasa"}
            Dim valor As Integer? = Nothing
            fn.putInfo(valor, Cabecera, campo)
            If valor IsNot Nothing Then CallByName(DatosReceptor, campo, CallType.Set, valor)
        Next
        documento.datosReceptor = DatosReceptor

        Dim DatosGeneralesOperacion As New ComprobanteDE.DatosGeneralesOperacion()
        fn.putInfo(DatosGeneralesOperacion.condicionAnticipoCodigo, Cabecera, "condicionAnticipoCodigo")
        fn.putInfo(DatosGeneralesOperacion.fechaHoraEmision, Cabecera, "fechaHoraEmision")
        fn.putInfo(DatosGeneralesOperacion.indicadorPresenciaCodigo, Cabecera, "indicadorPresenciaCodigo")
        fn.putInfo(DatosGeneralesOperacion.indicadorPresenciaDescripcion, Cabecera, "indicadorPresenciaDescripcion")
        fn.putInfo(DatosGeneralesOperacion.informacionExtraEmisor, Cabecera, "informacionExtraEmisor")
        fn.putInfo(DatosGeneralesOperacion.informacionExtraFisco, Cabecera, "informacionExtraFisco")
        fn.putInfo(DatosGeneralesOperacion.tipoImpuesto, Cabecera, "tipoImpuesto")
        fn.putInfo(DatosGeneralesOperacion.tipoTransaccionCodigo, Cabecera, "tipoTransaccionCodigo")
        fn.putInfo(DatosGeneralesOperacion.tipoTransaccionDescripcion, Cabecera, "tipoTransaccionDescripcion")
        documento.datosGeneralesOperacion = DatosGeneralesOperacion

        If Cabecera.Table.Columns.Contains("totalPagar") Then
            Dim CamposTotales As New ComprobanteDE.CamposTotales()
            For Each campo As String In {"baseGravada10", "baseGravada5", "campoRedondeo", "descuentoTotal", "liquidacionIva10", "liquidacionIva5",
                                         "liquidacionTotalIva", "montoAnticipo", "montoTotalGs", "porcentajeDescuentoTotal", "subtotalIva5", "subtotalIva10",
                                         "subtotalVentaExento", "subtotalVentaExoneradas", "totalAnticipoPorItem", "totalBaseGravada", "totalDescuentoGlobalxItem",
                                         "totalDescuentos", "totalPagar", "totalVentaSinDescuento", "comisionOperacion", "ivaComisionOperacion"}
                Dim valor As Decimal? = Nothing
                fn.putInfo(valor, Cabecera, campo)
                If valor IsNot Nothing Then CallByName(CamposTotales, campo, CallType.Set, valor)
            Next
            fn.putInfo(CamposTotales.totalAnticipoGlobalPorItem, Cabecera, "totalAnticipo")
            documento.camposTotales = CamposTotales
        End If
    End Sub

    ''' <summary>The lines of the document, one an item of the DETALLE rows.</summary>
    Protected Function CargarItems(ByVal Detalle As DataTable) As ComprobanteDE.ItemsOperacion
        Dim Items As New List(Of ComprobanteDE.Item)
        For Each fila As DataRow In Detalle.Rows
            Dim Item As New ComprobanteDE.Item()
            fn.putInfo(Item.cantidadItem, fila, "cantidadItem")
            fn.putInfo(Item.codigoInternoItem, fila, "codigoInternoItem")
            fn.putInfo(Item.descripcionItem, fila, "descripcionItem")
            fn.putInfo(Item.descuentoItem, fila, "descuentoItem")
            fn.putInfo(Item.informacionExtraItem, fila, "informacionExtraItem")
            fn.putInfo(Item.porcentajeDescuento, fila, "porcentajeDescuento")
            fn.putInfo(Item.precioUnitarioItem, fila, "precioUnitarioItem")
            fn.putInfo(Item.unidadMedida, fila, "unidadMedida")
            fn.putInfo(Item.valorTotalBrutoPorItem, fila, "valorTotalBrutoPorItem")
            fn.putInfo(Item.valorTotalVentaItem, fila, "valorTotalVentaItem")
            fn.putInfo(Item.valorTotalVentaItemGS, fila, "valorTotalVentaItemGS")
            Item.datosIva = New ComprobanteDE.DatosIva()
            fn.putInfo(Item.datosIva.afectacionIvaCodigo, fila, "afectacionIvaCodigo")
            fn.putInfo(Item.datosIva.baseGravadaIva, fila, "baseGravadaIva")
            fn.putInfo(Item.datosIva.liquidacionIva, fila, "liquidacionIva")
            fn.putInfo(Item.datosIva.proporcionIvaCodigo, fila, "proporcionIvaCodigo")
            fn.putInfo(Item.datosIva.baseExentaItem, fila, "baseExenta")
            fn.putInfo(Item.datosIva.tasaIvaCodigo, fila, "tasaIvaCodigo")
            Items.Add(Item)
        Next
        Dim itemsOperacion As New ComprobanteDE.ItemsOperacion()
        itemsOperacion.items = Items
        Return itemsOperacion
    End Function

    ''' <summary>The document that this one refers to: a printed one (ELECTRONICO = 0) or an electronic one by its cdc.</summary>
    Protected Function CargarAsociado(ByVal Cabecera As DataRow) As ComprobanteDE.DocumentosAsociados
        If Not Cabecera.Table.Columns.Contains("ELECTRONICO") OrElse IsDBNull(Cabecera("ELECTRONICO")) Then Return Nothing
        Dim DocAsociados As New ComprobanteDE.DocumentosAsociados
        If Cabecera("ELECTRONICO") = 0 Then
            Dim DocAsociado = New ComprobanteDE.Impreso
            fn.putInfo(DocAsociado.establecimientoCodigo, Cabecera, "establecimientoCodigoAsociado")
            fn.putInfo(DocAsociado.fechaEmision, Cabecera, "fechaEmision")
            fn.putInfo(DocAsociado.numeroDocumento, Cabecera, "numeroDocumentoAsociado")
            fn.putInfo(DocAsociado.puntoExpedicionCodigo, Cabecera, "puntoExpedicionCodigoAsociado")
            fn.putInfo(DocAsociado.timbradoDocumentoReferenciado, Cabecera, "timbradoDocumentoReferenciado")
            fn.putInfo(DocAsociado.tipoDocumentoAsociado, Cabecera, "tipoDocumentoAsociado")
            DocAsociados.impresos = New List(Of ComprobanteDE.Impreso) From {DocAsociado}
        Else
            Dim DocAsociado = New ComprobanteDE.Electronico
            fn.putInfo(DocAsociado.cdcDocumentoReferenciado, Cabecera, "cdcDocumentoReferenciado")
            DocAsociados.electronicos = New List(Of ComprobanteDE.Electronico) From {DocAsociado}
        End If
        Return DocAsociados
    End Function

#End Region

End Class
