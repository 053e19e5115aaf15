Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Newtonsoft.Json.Linq
Imports Xunit

''' <summary>
''' A sale sent as an electronic invoice, on the SQL Server stand-in: VentaDE builds the invoice from
''' the sale's rows, sends it to the service address of CONFIGURACIONDE, and writes the service's
''' answer (its CDC and the XML it generated and signed) to VENTASDE. The service is a listener of
''' this test on this machine that answers as the real one does.
''' </summary>
<Collection("SqlServer")>
Public Class FacturacionElectronicaTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Function Ejecutar(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub ElDigitoVerificador_DeRucYCdcConocidos()
        Assert.Equal("1", FnFE.FuncionFE.getDV("80069563"))
        Assert.Equal("8", FnFE.FuncionFE.getDV("80000519"))
        Assert.Equal("4", FnFE.FuncionFE.getDV("0180069563100100100000061202111291759571469"))
    End Sub

    <Fact>
    Public Async Function LaVenta_SeEnviaComoFacturaYGuardaElXmlFirmado() As Task
        Dim libre As New TcpListener(IPAddress.Loopback, 0)
        libre.Start()
        Dim puerto = CType(libre.LocalEndpoint, IPEndPoint).Port
        libre.Stop()
        Ejecutar("DELETE FROM CONFIGURACIONDE")
        Ejecutar($"INSERT INTO CONFIGURACIONDE (CODIGO, CODEMPRESA, CANTIDADPETICIONES, CANTIDADREINTENTOS, TIPOENVIO, URL, SINCPETICIONVENTA, DIRECCIONKUDE) " &
                 $"VALUES (1, 1, 10, 1, 0, 'http://127.0.0.1:{puerto}/', 'api/factura', 'api/kude/')")
        Ejecutar("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, RUC, DIRECCION, TELEFONO, EMAIL) " &
                 "VALUES (50, 1, '50', 'GOMEZ', 'ANA', '80000519-8', 'MCAL. LOPEZ 100', '021555', 'ana@correo.example')")
        Ejecutar("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, NUMVENTA, NROTIMBRADO, FECHAVENTA, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALVENTA) " &
                 "VALUES (700, 1, 1, 50, '0010020000123', '12345678', '2024-03-15', 0, 5000, 100000, 10000, 115000)")
        Ejecutar("INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, DESCRIPCION, CANTIDADVENTA, PRECIOVENTABRUTO, IVA) VALUES (700, 1, 31, 'YERBA', 2, 55000, 10)")
        Ejecutar("INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, DESCRIPCION, CANTIDADVENTA, PRECIOVENTABRUTO, IVA) VALUES (700, 2, 32, 'SAL', 1, 5000, 0)")
        FacturacionElectronica.Configuracion.config = Nothing

        Dim cdc As String = "01800005198001002000012322024031510000000010"
        Dim xmlFirmado As String = "<rDE><DE Id=""" & cdc & """/><Signature>firma</Signature></rDE>"
        Dim enviado As String = Nothing, emisor As String = Nothing
        Using servicio As New HttpListener
            servicio.Prefixes.Add($"http://127.0.0.1:{puerto}/")
            servicio.Start()
            Dim atender = Task.Run(Sub()
                                       For i As Integer = 1 To 2
                                           Dim c = servicio.GetContext()
                                           Dim respuesta As String
                                           If c.Request.HttpMethod = "POST" Then
                                               enviado = New StreamReader(c.Request.InputStream).ReadToEnd()
                                               emisor = c.Request.Headers("X-INSIFEN-EMISOR-ID")
                                               respuesta = New JObject(New JProperty("cdc", cdc), New JProperty("operationId", 7), New JProperty("deGenerado", xmlFirmado),
                                                                       New JProperty("estado", "PROCESADO"),
                                                                       New JProperty("respuestaProcesamiento", New JObject(New JProperty("estadoSet", "Aprobado"), New JProperty("mensajeSet", "Aprobado")))).ToString
                                               c.Response.StatusCode = 201
                                           Else
                                               respuesta = "{""kudeBase64"":""JVBERi0xLjQ=""}"
                                           End If
                                           Dim bytes = Text.Encoding.UTF8.GetBytes(respuesta)
                                           c.Response.ContentType = "application/json"
                                           c.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                           c.Response.Close()
                                       Next
                                   End Sub)
            Dim venta As New FacturacionElectronica.VentaDE(1)
            Dim recibido As String = Nothing, aprobado As String = Nothing
            AddHandler venta.ProcesarDE.DocumentoElectronicoRecibido, Sub(c) recibido = c
            AddHandler venta.ProcesarDE.DocumentoElectronicoAprobado, Sub(c) aprobado = c
            Assert.True(Await venta.ProcesarDocumentoElectronicoSincrono(700, False))
            Assert.True(atender.Wait(10000))
            Assert.Equal(cdc, recibido)
            Assert.Equal(cdc, aprobado)
        End Using

        Dim factura = JObject.Parse(enviado)("factura")
        Assert.Equal("001", emisor)
        Assert.Equal(1, CInt(factura("datosTimbrado")("establecimientoCodigo")))
        Assert.Equal(2, CInt(factura("datosTimbrado")("puntoExpedicionCodigo")))
        Assert.Equal(123, CInt(factura("datosTimbrado")("numeroDocumento")))
        Assert.Equal("80000519", CStr(factura("datosReceptor")("rucReceptor")))
        Assert.Equal("GOMEZ ANA", CStr(factura("datosReceptor")("razonSocialReceptor")))
        Assert.Equal(1, CInt(factura("datosFactura")("condicionVenta")))
        Assert.Equal(115000D, CDec(factura("camposTotales")("totalPagar")))
        Dim items = CType(factura("itemsOperacion")("items"), JArray)
        Assert.Equal(2, items.Count)
        Assert.Equal(110000D, CDec(items(0)("valorTotalVentaItem")))
        Assert.Equal(10000D, CDec(items(0)("datosIva")("liquidacionIva")))
        Assert.Equal(3, CInt(items(1)("datosIva")("afectacionIvaCodigo")))
        Assert.Null(factura("documentosAsociados"))

        Assert.Equal(cdc, Ejecutar("SELECT CDC FROM VENTASDE WHERE CODVENTA = 700"))
        Assert.Equal(xmlFirmado, Ejecutar("SELECT XML_FIRMADO FROM VENTASDE WHERE CODVENTA = 700"))
        Assert.Equal("Aprobado", FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(700, FacturacionElectronica.VentaDE.getDatosTabla()))
        Assert.Equal("JVBERi0xLjQ=", Ejecutar("SELECT KUDE FROM VENTASDE WHERE CODVENTA = 700"))
    End Function

End Class
