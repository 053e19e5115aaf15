' Builds electronic credit notes for returns from data-source rows, turns them into JSON and sends
' them through the ProcesarDE object this instance creates in its constructor. cargarNotaCredito
' fills one NotaCredito, header first and then detail lines. The synchronous path sends one
' document as a single Root, and the asynchronous path sends a batch as a JSON array. Both paths
' can subscribe DocumentoAprobado to ProcesarDE's approval event so that a shared mail action runs
' with the approved document's cdc. ProcesoConcluido is raised before each return of either send
' method, whether it succeeds or fails.
Imports EsquemasFacturacionElectronica

Public Class DevolucionDE
    Implements IDocumentoElectronico
    ''' <summary>
    ''' Field initializers read fn and fuenteDatos from Configuracion once, when each instance is
    ''' created and before the constructor body runs.
    ''' </summary>
    Dim fn As FnFE.FuncionFE = Configuracion.sentFuncion
    Dim fuenteDatos As FnFE.IDataSource = Configuracion.dSource
    ''' <summary>
    ''' Company code given to the ProcesarDE built in the constructor; NuevaInstancia reuses it.
    ''' </summary>
    Dim EmpCodigo As Int16
    Dim codDevolucion As Integer
    Public CantidadMilisegundosEntrePeticiones As Long = 1000
    Public CantidadReintentosParaAsincrono As Long = 60
    ''' <summary>
    ''' Holds the batch table during an asynchronous send and is cleared by the synchronous path.
    ''' </summary>
    Dim dtcodDevolucion As DataTable
    ''' <summary>
    ''' Auto-property whose backing field _procesarDE is assigned in the constructor and used
    ''' directly by the send methods.
    ''' </summary>
    Public Property ProcesarDE As ProcesarDE Implements IDocumentoElectronico.ProcesarDE
    Dim imprimir As Boolean
    Dim impresora As String
    Dim AppPath As String
    ''' <summary>
    ''' Describes the return table to InsertTemp, UpdateTemp and ProcesarDE; its campoCodigo names
    ''' the code column that the batch log reads.
    ''' </summary>
    Private ReadOnly datosTabla As EsquemasFacturacionElectronica.DatosTabla = Configuracion.DataSource.Devolucion
    Dim codComprobante As Integer
    ''' <summary>
    ''' The same LogFE object is returned by getLog and, in the asynchronous path, is also handed to
    ''' ProcesarDE, so both write to one log.
    ''' </summary>
    Public TxtLog As LogFE = New LogFE()

    Public Event ProcesoConcluido() Implements IDocumentoElectronico.ProcesoConcluido

    ''' <summary>
    ''' Shared, so setting AccionCancelacion or EnvioCorreo on one instance changes it for every
    ''' DevolucionDE instance, including ones made by NuevaInstancia.
    ''' </summary>
    Public Shared _AccionCancelacion As Action(Of String) = Nothing
    Public Shared _EnvioCorreo As Action(Of String) = Nothing

    ''' <summary>
    ''' DefaultValue is only metadata for designers and serializers; the Nothing value actually
    ''' comes from the shared field's initializer.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Action(Of String)), Nothing)>
    Public Property AccionCancelacion As Action(Of String) Implements IDocumentoElectronico.AccionCancelacion
        Get
            Return _AccionCancelacion
        End Get
        Set(ByVal value As Action(Of String))
            _AccionCancelacion = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Action(Of String)), Nothing)>
    Public Property EnvioCorreo As Action(Of String) Implements IDocumentoElectronico.EnvioCorreo
        Get
            Return _EnvioCorreo
        End Get
        Set(ByVal value As Action(Of String))
            _EnvioCorreo = value
        End Set
    End Property

    Public Function getLog() As LogFE Implements IDocumentoElectronico.getLog
        Return TxtLog
    End Function
    Public Function NuevaInstancia() As IDocumentoElectronico

        ' Returns a fresh instance with its own ProcesarDE and log for the same company; the
        ' shared actions carry over because they are Shared.
        Return New DevolucionDE(EmpCodigo)
    End Function

    ''' <summary>
    ''' Gives callers the same table description as the instance field datosTabla without having to
    ''' create an instance.
    ''' </summary>
    Public Shared Function getDatosTabla() As EsquemasFacturacionElectronica.DatosTabla
        Return Configuracion.DataSource.Devolucion
    End Function

    ''' <summary>
    ''' Errors are thrown again for the caller to show, so the caller never gets a partly filled
    ''' NotaCredito back.
    ''' </summary>
    Private Function cargarNotaCredito(_codDevolucion As Long) As EsquemasFacturacionElectronica.NotaCredito
        Dim NotaCredito As EsquemasFacturacionElectronica.NotaCredito

        NotaCredito = New EsquemasFacturacionElectronica.NotaCredito
        Try
            ' Stored in the Integer field that the synchronous path later sends to
            ' ProcesarSincrono. A code above Int32.MaxValue throws OverflowException here, which
            ' the caller reports.
            codDevolucion = _codDevolucion
            ' The dataset must contain CABECERA and DETALLE tables; only the first CABECERA row is
            ' used, and an empty CABECERA makes Rows(0) throw, which the catch below passes on.
            Dim dsDoc = fuenteDatos.DsDocumentoElectronicoDevolucion(_codDevolucion)

            CargarCabeceraNotaCredito(NotaCredito, dsDoc.Tables("CABECERA").Rows(0))
            ' The detail must load after the header because it reads
            ' datosReceptor.tipoOperacionCodigo.
            CargarDetalleNotaCredito(NotaCredito, dsDoc.Tables("DETALLE"))
        Catch ex As Exception
            Throw
        End Try
        Return NotaCredito
    End Function

    Public Sub actualizarLog(data As String, type As LogFE.LogType)
        ' Public entry point for other code to add a message to this instance's log.
        TxtLog.Register(data, type)
    End Sub

    ''' <summary>
    ''' Has its own catch, which throws the error again, so a failure partway stops the load
    ''' before the detail.
    ''' </summary>
    Private Sub CargarCabeceraNotaCredito(ByRef NotaCredito As EsquemasFacturacionElectronica.NotaCredito, Cabecera As DataRow)
        Try
            'ComprobanteDE.DatosTimbrado
            Dim DatosTimbrado As ComprobanteDE.DatosTimbrado = New ComprobanteDE.DatosTimbrado()
            ' Each putInfo call is given the target field, the source row and the column name; the
            ' IsNot Nothing tests further down rely on fields that received no value still being
            ' Nothing afterwards.
            fn.putInfo(DatosTimbrado.establecimientoCodigo, Cabecera, "establecimientoCodigo")
            fn.putInfo(DatosTimbrado.fechaInicioTimbrado, Cabecera, "fechaInicioTimbrado")
            fn.putInfo(DatosTimbrado.numeroDocumento, Cabecera, "numeroDocumento")
            fn.putInfo(DatosTimbrado.numeroTimbrado, Cabecera, "numeroTimbrado")
            fn.putInfo(DatosTimbrado.puntoExpedicionCodigo, Cabecera, "puntoExpedicionCodigo")
            fn.putInfo(DatosTimbrado.numeroSerie, Cabecera, "numeroSerie")
            ' Timbrado, currency, receptor, general-operation and totals blocks are attached
            ' unconditionally, unlike the two optional blocks below.
            NotaCredito.datosTimbrado = DatosTimbrado


            ''ComprobanteDE.DatosComplemetariosGeneral
            Dim DatosComplemetariosGeneral = New ComprobanteDE.DatosComplemetariosGeneral()
            fn.putInfo(DatosComplemetariosGeneral.numeroOrdenCompra, Cabecera, "numeroOrdenCompra")
            ' The block is attached only when numeroOrdenCompra was filled; otherwise the property
            ' stays Nothing, and NullValueHandling.Ignore leaves it out of the JSON.
            If DatosComplemetariosGeneral.numeroOrdenCompra IsNot Nothing Then
                NotaCredito.datosComplemetariosGeneral = DatosComplemetariosGeneral
            End If


            ''ComprobanteDE.DatosMonedaFactura
            Dim DatosMonedaFactura As ComprobanteDE.DatosMonedaFactura = New ComprobanteDE.DatosMonedaFactura()
            fn.putInfo(DatosMonedaFactura.condicionTipoCambio, Cabecera, "condicionTipoCambio")
            fn.putInfo(DatosMonedaFactura.monedaCodigo, Cabecera, "monedaCodigo")
            fn.putInfo(DatosMonedaFactura.tipoCambio, Cabecera, "tipoCambio")
            NotaCredito.datosMonedaFactura = DatosMonedaFactura

            ''ComprobanteDE.DatosReceptor
            Dim DatosReceptor As ComprobanteDE.DatosReceptor = New ComprobanteDE.DatosReceptor
            fn.putInfo(DatosReceptor.codCliente, Cabecera, "codCliente")
            fn.putInfo(DatosReceptor.razonSocialReceptor, Cabecera, "razonSocialReceptor")
            fn.putInfo(DatosReceptor.telefonoReceptor, Cabecera, "telefonoReceptor")
            fn.putInfo(DatosReceptor.tipoContribuyenteReceptorDesc, Cabecera, "tipoContribuyenteReceptorDesc")
            fn.putInfo(DatosReceptor.mailReceptor, Cabecera, "mailReceptor")
            fn.putInfo(DatosReceptor.envioEmailDireccion, Cabecera, "envioEmailDireccion")
            fn.putInfo(DatosReceptor.naturalezaReceptorCodigo, Cabecera, "naturalezaReceptorCodigo")
            fn.putInfo(DatosReceptor.nombreFantasiaReceptor, Cabecera, "nombreFantasiaReceptor")
            fn.putInfo(DatosReceptor.numeroDocumentoReceptor, Cabecera, "numeroDocumentoReceptor")
            fn.putInfo(DatosReceptor.paisReceptorCodigo, Cabecera, "paisReceptorCodigo")
            fn.putInfo(DatosReceptor.rucReceptor, Cabecera, "rucReceptor")
            fn.putInfo(DatosReceptor.tipoContribuyenteReceptor, Cabecera, "tipoContribuyenteReceptor")
            fn.putInfo(DatosReceptor.tipoDocumentoReceptorCodigo, Cabecera, "tipoDocumentoReceptorCodigo")
            ' The detail loader later tests this value, so it must be set before
            ' CargarDetalleNotaCredito runs.
            fn.putInfo(DatosReceptor.tipoOperacionCodigo, Cabecera, "tipoOperacionCodigo")
            NotaCredito.datosReceptor = DatosReceptor

            'ComprobanteDE.DatosGeneralesOperacion
            Dim DatosGeneralesOperacion As ComprobanteDE.DatosGeneralesOperacion = New ComprobanteDE.DatosGeneralesOperacion()
            fn.putInfo(DatosGeneralesOperacion.condicionAnticipoCodigo, Cabecera, "condicionAnticipoCodigo")
            fn.putInfo(DatosGeneralesOperacion.fechaHoraEmision, Cabecera, "fechaHoraEmision")
            fn.putInfo(DatosGeneralesOperacion.indicadorPresenciaCodigo, Cabecera, "indicadorPresenciaCodigo")
            fn.putInfo(DatosGeneralesOperacion.indicadorPresenciaDescripcion, Cabecera, "indicadorPresenciaDescripcion")
            fn.putInfo(DatosGeneralesOperacion.informacionExtraEmisor, Cabecera, "informacionExtraEmisor")
            fn.putInfo(DatosGeneralesOperacion.informacionExtraFisco, Cabecera, "informacionExtraFisco")
            fn.putInfo(DatosGeneralesOperacion.tipoImpuesto, Cabecera, "tipoImpuesto")
            fn.putInfo(DatosGeneralesOperacion.tipoTransaccionCodigo, Cabecera, "tipoTransaccionCodigo")
            fn.putInfo(DatosGeneralesOperacion.tipoTransaccionDescripcion, Cabecera, "tipoTransaccionDescripcion")
            fn.putInfo(DatosGeneralesOperacion.fechaFuturaTransaladoMercaderia, Cabecera, "fechaFuturaTransaladoMercaderia")
            NotaCredito.datosGeneralesOperacion = DatosGeneralesOperacion

            'ComprobanteDE.CamposTotales
            Dim CamposTotales As ComprobanteDE.CamposTotales = New ComprobanteDE.CamposTotales()
            fn.putInfo(CamposTotales.baseGravada10, Cabecera, "baseGravada10")
            fn.putInfo(CamposTotales.baseGravada5, Cabecera, "baseGravada5")
            fn.putInfo(CamposTotales.campoRedondeo, Cabecera, "campoRedondeo")
            fn.putInfo(CamposTotales.descuentoTotal, Cabecera, "descuentoTotal")
            fn.putInfo(CamposTotales.liquidacionIva10, Cabecera, "liquidacionIva10")
            fn.putInfo(CamposTotales.liquidacionIva5, Cabecera, "liquidacionIva5")
            fn.putInfo(CamposTotales.liquidacionTotalIva, Cabecera, "liquidacionTotalIva")
            fn.putInfo(CamposTotales.montoAnticipo, Cabecera, "montoAnticipo")
            fn.putInfo(CamposTotales.montoTotalGs, Cabecera, "montoTotalGs")
            fn.putInfo(CamposTotales.porcentajeDescuentoTotal, Cabecera, "porcentajeDescuentoTotal")
            fn.putInfo(CamposTotales.subtotalIva5, Cabecera, "subtotalIva5")
            fn.putInfo(CamposTotales.subtotalIva10, Cabecera, "subtotalIva10")
            fn.putInfo(CamposTotales.subtotalVentaExento, Cabecera, "subtotalVentaExento")
            fn.putInfo(CamposTotales.subtotalVentaExoneradas, Cabecera, "subtotalVentaExoneradas")
            fn.putInfo(CamposTotales.totalAnticipoPorItem, Cabecera, "totalAnticipoPorItem")
            fn.putInfo(CamposTotales.totalBaseGravada, Cabecera, "totalBaseGravada")
            fn.putInfo(CamposTotales.totalDescuentoGlobalxItem, Cabecera, "totalDescuentoGlobalxItem")
            fn.putInfo(CamposTotales.totalDescuentos, Cabecera, "totalDescuentos")
            fn.putInfo(CamposTotales.totalPagar, Cabecera, "totalPagar")
            fn.putInfo(CamposTotales.totalVentaSinDescuento, Cabecera, "totalVentaSinDescuento")
            fn.putInfo(CamposTotales.comisionOperacion, Cabecera, "comisionOperacion")
            fn.putInfo(CamposTotales.ivaComisionOperacion, Cabecera, "ivaComisionOperacion")
            ' The field name and the column name differ here: totalAnticipoGlobalPorItem is read
            ' from the column totalAnticipo.
            fn.putInfo(CamposTotales.totalAnticipoGlobalPorItem, Cabecera, "totalAnticipo")
            NotaCredito.camposTotales = CamposTotales

            'ComprobanteDE.ResponsableGeneracionDE
            Dim ResponsableGeneracionDE As ComprobanteDE.ResponsableGeneracionDE = New ComprobanteDE.ResponsableGeneracionDE()
            fn.putInfo(ResponsableGeneracionDE.cargoResponsable, Cabecera, "cargoResponsable")
            fn.putInfo(ResponsableGeneracionDE.numeroDocumentoResponsable, Cabecera, "numeroDocumentoResponsable")
            fn.putInfo(ResponsableGeneracionDE.razonSocialResponsable, Cabecera, "razonSocialResponsable")
            fn.putInfo(ResponsableGeneracionDE.tipoDocumentoResponsableCodigo, Cabecera, "tipoDocumentoResponsableCodigo")
            fn.putInfo(ResponsableGeneracionDE.tipoDocumentoResponsableDescripcion, Cabecera, "tipoDocumentoResponsableDescripcion")
            ' cargarResponsable is the only field tested, so a row with a document number but no
            ' cargoResponsable sends no responsible block at all.
            If ResponsableGeneracionDE.cargoResponsable IsNot Nothing Then
                NotaCredito.responsableGeneracionDE = ResponsableGeneracionDE
            End If


            ' Motive and responsible codes for the credit note itself, kept in the nested
            ' DatosNotaCredito type.
            Dim _DatosNotaCredito As NotaCredito.DatosNotaCredito = New NotaCredito.DatosNotaCredito()
            fn.putInfo(_DatosNotaCredito.codigoMotivoEmision, Cabecera, "codigoMotivoEmision")
            fn.putInfo(_DatosNotaCredito.codigoResponsableEmision, Cabecera, "codigoResponsableEmision")
            NotaCredito._datosNotaCredito = _DatosNotaCredito

            Dim DocAsociados As New ComprobanteDE.DocumentosAsociados
            ' A value of 0 in ELECTRONICO describes the referenced document as a printed one, with
            ' its establecimiento, punto, número and timbrado. Any other value describes it as
            ' electronic and sends only its CDC. Exactly one of the two lists is created, and it
            ' holds a single entry.
            If Cabecera("ELECTRONICO") = 0 Then
                DocAsociados.impresos = New List(Of ComprobanteDE.Impreso)
                Dim DocAsociado = New ComprobanteDE.Impreso

                fn.putInfo(DocAsociado.establecimientoCodigo, Cabecera, "establecimientoCodigoAsociado")
                fn.putInfo(DocAsociado.fechaEmision, Cabecera, "fechaEmision")
                fn.putInfo(DocAsociado.numeroDocumento, Cabecera, "numeroDocumentoAsociado")
                fn.putInfo(DocAsociado.puntoExpedicionCodigo, Cabecera, "puntoExpedicionCodigoAsociado")
                fn.putInfo(DocAsociado.timbradoDocumentoReferenciado, Cabecera, "timbradoDocumentoReferenciado")
                fn.putInfo(DocAsociado.tipoDocumentoAsociado, Cabecera, "tipoDocumentoAsociado")
                DocAsociados.impresos.Add(DocAsociado)
            Else
                DocAsociados.electronicos = New List(Of ComprobanteDE.Electronico)
                Dim DocAsociado = New ComprobanteDE.Electronico
                fn.putInfo(DocAsociado.cdcDocumentoReferenciado, Cabecera, "cdcDocumentoReferenciado")
                DocAsociados.electronicos.Add(DocAsociado)
            End If
            NotaCredito.documentosAsociados = DocAsociados
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds one Item for each DETALLE row, in row order; an empty table still attaches an
    ''' ItemsOperacion with an empty items list.
    ''' </summary>
    Private Sub CargarDetalleNotaCredito(ByRef NotaCredito As EsquemasFacturacionElectronica.NotaCredito, Detalle As DataTable)
        Dim itemsOperacion = New ComprobanteDE.ItemsOperacion()
        Dim Items = New List(Of ComprobanteDE.Item)
        For Each NotaCreditoDetalle As DataRow In Detalle.Rows
            Dim Item = New ComprobanteDE.Item()

            fn.putInfo(Item.cantidadItem, NotaCreditoDetalle, "cantidadItem")
            fn.putInfo(Item.codigoInternoItem, NotaCreditoDetalle, "codigoInternoItem")
            ' The two Dncp columns are read only when the header's tipoOperacionCodigo is 3; for
            ' other values those fields keep whatever New Item gave them.
            If NotaCredito.datosReceptor.tipoOperacionCodigo = 3 Then
                fn.putInfo(Item.codigoEspecificoDncp, NotaCreditoDetalle, "codigoEspecificoDncp")
                fn.putInfo(Item.codigoGeneralDncp, NotaCreditoDetalle, "codigoGeneralDncp")
            End If
            fn.putInfo(Item.descripcionItem, NotaCreditoDetalle, "descripcionItem")
            fn.putInfo(Item.descuentoItem, NotaCreditoDetalle, "descuentoItem")
            fn.putInfo(Item.informacionExtraItem, NotaCreditoDetalle, "informacionExtraItem")
            fn.putInfo(Item.ncmItem, NotaCreditoDetalle, "ncmItem")
            fn.putInfo(Item.partidaArancelariaItem, NotaCreditoDetalle, "partidaArancelariaItem")
            fn.putInfo(Item.porcentajeDescuento, NotaCreditoDetalle, "porcentajeDescuento")
            fn.putInfo(Item.precioUnitarioItem, NotaCreditoDetalle, "precioUnitarioItem")
            fn.putInfo(Item.tipoCambioItem, NotaCreditoDetalle, "tipoCambioItem")
            fn.putInfo(Item.unidadMedida, NotaCreditoDetalle, "unidadMedida")
            fn.putInfo(Item.valorTotalBrutoPorItem, NotaCreditoDetalle, "valorTotalBrutoPorItem")
            fn.putInfo(Item.valorTotalVentaItem, NotaCreditoDetalle, "valorTotalVentaItem")
            fn.putInfo(Item.valorTotalVentaItemGS, NotaCreditoDetalle, "valorTotalVentaItemGS")
            fn.putInfo(Item.descuentoGlobalSobrePrecioItem, NotaCreditoDetalle, "descuentoGlobalSobrePrecioItem")
            fn.putInfo(Item.anticipoParticularSobrePrecioItem, NotaCreditoDetalle, "anticipoParticularSobrePrecioItem")
            fn.putInfo(Item.anticipoGlobalSobrePrecioItem, NotaCreditoDetalle, "anticipoGlobalSobrePrecioItem")

            ' datosIva has to exist before the putInfo calls below write into its fields.
            Item.datosIva = New ComprobanteDE.DatosIva()
            fn.putInfo(Item.datosIva.afectacionIvaCodigo, NotaCreditoDetalle, "afectacionIvaCodigo")
            fn.putInfo(Item.datosIva.baseGravadaIva, NotaCreditoDetalle, "baseGravadaIva")
            fn.putInfo(Item.datosIva.liquidacionIva, NotaCreditoDetalle, "liquidacionIva")
            fn.putInfo(Item.datosIva.proporcionIvaCodigo, NotaCreditoDetalle, "proporcionIvaCodigo")
            ' baseExentaItem is read from the column baseExenta, whose name differs from the
            ' field.
            fn.putInfo(Item.datosIva.baseExentaItem, NotaCreditoDetalle, "baseExenta")
            fn.putInfo(Item.datosIva.tasaIvaCodigo, NotaCreditoDetalle, "tasaIvaCodigo")

            Items.Add(Item)
        Next
        itemsOperacion.items = Items
        NotaCredito.itemsOperacion = itemsOperacion
    End Sub
    Sub New(_EmpCodigo As Int16)
        EmpCodigo = _EmpCodigo
        ' Passes the company code and gives ProcesarDE a reference back to this instance through
        ' Documento.
        _procesarDE = New ProcesarDE(EmpCodigo, Nothing, Nothing)
        _procesarDE.Documento = Me
        ' Directory of the running application.
        AppPath = My.Application.Info.DirectoryPath
    End Sub
    Public Async Function ProcesarDocumentoElectronicoSincrono(_codDevolucion As Long, EnviarMail As Boolean) As Task(Of Boolean) Implements IDocumentoElectronico.ProcesarDocumentoElectronicoSincrono
        Me.impresora = impresora
        ' Clears any batch table left over from an earlier asynchronous run on this instance.
        dtcodDevolucion = Nothing

        Dim NotaCredito As EsquemasFacturacionElectronica.NotaCredito
        Try
            NotaCredito = cargarNotaCredito(_codDevolucion)
        Catch ex As Exception
            ' A load failure is reported and ends the call with False before anything is
            ' serialized or sent.
            FnFE.MSSQL_DataSourceImp.MsgBoxAsync(ex.Message)
            RaiseEvent ProcesoConcluido()
            Return False
        End Try


        Dim jsSettings As New Newtonsoft.Json.JsonSerializerSettings()
        ' Null properties are omitted, so optional blocks left as Nothing do not appear in the
        ' request body.
        jsSettings.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore
        ' A single document is wrapped in one Root object rather than an array.
        Dim json__1 As String = Newtonsoft.Json.JsonConvert.SerializeObject(New NotaCredito.Root(NotaCredito), Newtonsoft.Json.Formatting.Indented, jsSettings)

        Dim url As String = Configuracion.config.PeticionSincNotaCredito
        Dim headers = New List(Of Ws.Header)
        ' The emitter header is the establecimiento code padded with leading zeros to three
        ' characters, so 1 becomes 001; longer values are sent unchanged.
        headers.Add(New Ws.Header("X-INSIFEN-EMISOR-ID", CStr(NotaCredito.datosTimbrado.establecimientoCodigo.Value).PadLeft(3, "0")))

        If EnviarMail Then
            ' Any earlier subscription on the same _procesarDE is removed first, so repeated
            ' calls on one instance run DocumentoAprobado only once.
            RemoveHandler _procesarDE.DocumentoElectronicoAprobado, AddressOf DocumentoAprobado
            AddHandler _procesarDE.DocumentoElectronicoAprobado, AddressOf DocumentoAprobado
        End If

        ' codDevolucion is the field that cargarNotaCredito set for this document.
        Dim Resultado = Await _procesarDE.ProcesarSincrono(json__1, url, headers, Me.datosTabla, codDevolucion)

        RaiseEvent ProcesoConcluido()
        Return Resultado
    End Function

    Public Async Function ProcesarDocumentoElectronicoAsincrono(dtNotaCreditos As DataTable, Establecimiento As String, codComprobante As Integer, tipoEnvio As Ws.TipoProcesado, Optional EnviarMail As Boolean = False) As Task(Of Boolean) Implements IDocumentoElectronico.ProcesarDocumentoElectronicoAsincrono
        Try
            ' Rows are registered with InsertTemp before anything else; from here on, each failure
            ' return and the normal end calls UpdateTemp with the same table.
            fuenteDatos.InsertTemp(dtNotaCreditos, Me.datosTabla)
            ' The first code logged is read from the last row and the second from the first row,
            ' so a table ordered 120 down to 100 logs Desde 100 Hasta 120. An empty table makes
            ' Rows(-1) throw, which lands in this catch and returns False.
            TxtLog.Register("--Empezando el envío de lote de Nota de Crédito, Desde Codigo:" & dtNotaCreditos.Rows(dtNotaCreditos.Rows.Count - 1)(Me.datosTabla.campoCodigo) & vbCrLf & " Hasta Codigo:" & dtNotaCreditos.Rows(0)(Me.datosTabla.campoCodigo), LogFE.LogType.NORMAL)
        Catch ex As Exception
            fuenteDatos.UpdateTemp(dtNotaCreditos, Me.datosTabla)
            FnFE.MSSQL_DataSourceImp.MsgBoxAsync(ex.ToString)
            RaiseEvent ProcesoConcluido()
            Return False
        End Try

        Me.codComprobante = codComprobante
        ' The codComprobante field and dtcodDevolucion record the batch on the instance;
        ' ProcesarAsincrono also receives codComprobante directly.
        dtcodDevolucion = dtNotaCreditos
        Me.imprimir = imprimir
        Me.impresora = impresora


        Dim NotasCreditos = New List(Of NotaCredito.Root)
        Dim NotaCredito As EsquemasFacturacionElectronica.NotaCredito
        Try

            ' cargarNotaCredito throws its errors, so a row that fails to load stops the batch and
            ' is reported here once. This catch also sees failures of the row lookup itself, such
            ' as a missing codDevolucion column.
            For I = 0 To dtNotaCreditos.Rows.Count - 1
                ' Each call overwrites the codDevolucion field, so after the loop it holds the
                ' last row's code.
                NotaCredito = cargarNotaCredito(dtNotaCreditos.Rows(I)("codDevolucion"))
                NotasCreditos.Add(New NotaCredito.Root(NotaCredito))
            Next
        Catch ex As Exception
            fuenteDatos.UpdateTemp(dtNotaCreditos, Me.datosTabla)
            FnFE.MSSQL_DataSourceImp.MsgBoxAsync("Error al procesar el comprobante electrónico" + vbCrLf + "Detalles:" + vbCrLf + ex.Message + vbCrLf + ex.TargetSite.ToString, MsgBoxStyle.Information, "Facturación Electronica")
            RaiseEvent ProcesoConcluido()
            Return False
        End Try

        Dim jsSettings As New Newtonsoft.Json.JsonSerializerSettings()
        jsSettings.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore
        ' Serializing the array gives a top-level JSON array with one Root per row, in table
        ' order.
        Dim json__1 As String = Newtonsoft.Json.JsonConvert.SerializeObject(NotasCreditos.ToArray(), Newtonsoft.Json.Formatting.Indented, jsSettings)

        Dim url As String = Configuracion.config.PeticionAsincNotaCredito
        Dim headers = New List(Of Ws.Header)
        ' The emitter header comes from the Establecimiento argument, padded to three characters
        ' as in the synchronous path.
        headers.Add(New Ws.Header("X-INSIFEN-EMISOR-ID", Establecimiento.PadLeft(3, "0")))

        If EnviarMail Then
            RemoveHandler _procesarDE.DocumentoElectronicoAprobado, AddressOf DocumentoAprobado
            AddHandler _procesarDE.DocumentoElectronicoAprobado, AddressOf DocumentoAprobado
        End If

        ' Routes ProcesarDE's batch messages into this instance's log.
        _procesarDE.Txtlog = TxtLog

        Dim resultado = Await _procesarDE.ProcesarAsincrono(json__1, url, headers, Me.datosTabla, dtNotaCreditos, codComprobante, tipoEnvio)
        ' UpdateTemp runs after the send whatever its result, closing the InsertTemp made at the
        ' start.
        fuenteDatos.UpdateTemp(dtNotaCreditos, Me.datosTabla)
        ' Because any row that fails to load returns early, this count equals the number of rows
        ' in the batch.
        TxtLog.Register("--Proceso Terminado, NotaCreditos procesadas =" & NotasCreditos.Count, LogFE.LogType.NORMAL)

        RaiseEvent ProcesoConcluido()
        ' A zero result from ProcesarAsincrono becomes False and any other value becomes True, so
        ' 0 gives False and 5 gives True.
        Return resultado <> 0
    End Function

    ''' <summary>The batch of the credit-note screen: whether and where it prints are kept with the batch; it goes as production.</summary>
    Public Function ProcesarNotaCreditoElectronicaAsincrono(dtNotaCreditos As DataTable, Establecimiento As String, codComprobante As Integer, imprimir As Boolean, impresora As String) As Task(Of Boolean)
        ' The print settings are stored on the instance before delegating; EnviarMail keeps its
        ' default of False, so this entry point never subscribes the mail handler.
        Me.imprimir = imprimir
        Me.impresora = impresora
        Return ProcesarDocumentoElectronicoAsincrono(dtNotaCreditos, Establecimiento, codComprobante, Ws.TipoProcesado.Normal)
    End Function

    Sub DocumentoAprobado(cdc As String) Implements IDocumentoElectronico.DocumentoAprobado
        ' The check reads the shared action through the property, so an action set on any instance
        ' applies here.
        If EnvioCorreo IsNot Nothing Then
            ' The mail action runs on a new started task that is not awaited, so approval handling
            ' does not wait for the mail, and an exception inside it does not reach this method.
            Dim t As New Task(Sub()
                                  _EnvioCorreo(cdc)
                              End Sub)
            t.Start()
        End If
    End Sub

End Class
