Imports System.Data.SqlClient
Imports FacturacionElectronica
Imports Xunit

<CollectionDefinition("ServicioFacturacion")>
Public Class ServicioFacturacionCollection
    Implements ICollectionFixture(Of SqlServerFixture), ICollectionFixture(Of ServicioFacturacionFixture)
End Class

''' <summary>
''' The electronic documents of the sales on the SQL Server stand-in, sent to the electronic-document
''' service stand-in (stubs/ServicioFacturacion) that the settings point at (CONFIGURACIONDE.URL for
''' 080's documents, the address the screens hand in for 089's clients), through the classes that the
''' sales screens call: the sale's invoice (VentaDE), its cancellation (Cancelacion), the voiding of a
''' rejected number (InutilizacionRangoComprobanteDE) and the RUC lookups (Ws, JalreNix.RucConsulta).
''' </summary>
<Collection("ServicioFacturacion")>
Public Class ServicioFacturacionTests

    Private ReadOnly servidor As SqlServerFixture
    Private ReadOnly servicio As ServicioFacturacionFixture

    Public Sub New(ByVal servidor As SqlServerFixture, ByVal servicio As ServicioFacturacionFixture)
        Me.servidor = servidor
        Me.servicio = servicio
        Ejecutar("UPDATE CONFIGURACIONDE SET URL = @URL WHERE CODEMPRESA = 1", New SqlParameter("@URL", servicio.Url))
        Configuracion.config = Nothing
    End Sub

    Private Function Ejecutar(ByVal sql As String, ByVal ParamArray parametros() As SqlParameter) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand(sql, cnn)
            cmd.Parameters.AddRange(parametros)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A cash sale of the timbrado 12345678 to a customer of that RUC: 2 YERBA at 55.000 (10%) and 1 SAL at 5.000 (exempt).</summary>
    Private Sub Venta(ByVal codVenta As Integer, ByVal numero As String, ByVal ruc As String)
        Ejecutar($"INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, RUC, DIRECCION, TELEFONO, EMAIL) " &
                 $"VALUES ({codVenta}, 1, '{codVenta}', 'GOMEZ', 'ANA', '{ruc}', 'MCAL. LOPEZ 100', '021555', 'ana@correo.example')")
        Ejecutar("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, NUMVENTA, NROTIMBRADO, FECHAVENTA, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO) " &
                 $"VALUES ({codVenta}, 1, 1, {codVenta}, '{numero}', '12345678', '2024-03-15', 0, 5000, 100000, 10000, 0)")
        Ejecutar($"INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, DESCRIPCIONPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO, IVA) VALUES ({codVenta}, 1, 31, 'YERBA', 2, 55000, 10)")
        Ejecutar($"INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, DESCRIPCIONPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO, IVA) VALUES ({codVenta}, 2, 32, 'SAL', 1, 5000, 0)")
    End Sub

    ''' <summary>The sale sent as the sales screens send it, one by one; True when the service took it.</summary>
    Private Shared Function Enviar(ByVal codVenta As Integer) As Task(Of Boolean)
        Return New VentaDE(1).ProcesarDocumentoElectronicoSincrono(codVenta, False)
    End Function

    <Fact>
    Public Async Function LaVentaEnviada_QuedaAprobadaConSuCdcYSuXmlFirmado() As Task
        Venta(700, "0010020000123", "80000519-8")
        Assert.True(Await Enviar(700))

        Dim cdc = CStr(Ejecutar("SELECT CDC FROM VENTASDE WHERE CODVENTA = 700"))
        Assert.Equal(44, cdc.Length)
        Assert.Equal("01", cdc.Substring(0, 2))
        Assert.Equal("0010020000123", cdc.Substring(11, 13))
        Assert.Equal(FnFE.FuncionFE.getDV(cdc.Substring(0, 43)), cdc.Substring(43))
        Assert.Equal("Aprobado", Configuracion.dSource.GetEstadoComprobante(700, VentaDE.getDatosTabla()))
        Dim xml As New Xml.XmlDocument
        xml.LoadXml(CStr(Ejecutar("SELECT XML_FIRMADO FROM VENTASDE WHERE CODVENTA = 700")))
        Assert.Equal(cdc, xml.SelectSingleNode("/rDE/DE/@Id").Value)
        Assert.NotNull(xml.SelectSingleNode("/rDE/*[local-name()='Signature']/*[local-name()='SignatureValue']"))
        Dim factura = xml.SelectSingleNode("/rDE/DE/documento/factura")
        Assert.Equal("12345678", factura.SelectSingleNode("datosTimbrado/numeroTimbrado").InnerText)
        Assert.Equal("80000519-8", factura.SelectSingleNode("datosReceptor/rucReceptor").InnerText)
        Assert.Equal("GOMEZ ANA", factura.SelectSingleNode("datosReceptor/razonSocialReceptor").InnerText)
        Assert.Equal("1", factura.SelectSingleNode("datosFactura/condicionVenta").InnerText)
        Assert.Equal(115000D, CDec(factura.SelectSingleNode("camposTotales/totalPagar").InnerText))
        Dim items = factura.SelectNodes("itemsOperacion/items")
        Assert.Equal(2, items.Count)
        Assert.Equal(110000D, CDec(items(0).SelectSingleNode("valorTotalVentaItem").InnerText))
        Assert.Equal(10000D, CDec(items(0).SelectSingleNode("datosIva/liquidacionIva").InnerText))
        Assert.Equal("3", items(1).SelectSingleNode("datosIva/afectacionIvaCodigo").InnerText)
        Dim kude = Convert.FromBase64String(CStr(Ejecutar("SELECT KUDE FROM VENTASDE WHERE CODVENTA = 700")))
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(kude, 0, 4))
    End Function

    <Fact>
    Public Async Function UnaVentaConElDigitoVerificadorErrado_QuedaRechazadaConElMotivo_YSuNumeroSeInutiliza() As Task
        Venta(701, "0010020000124", "80000519-7")
        Assert.True(Await Enviar(701))
        Assert.Equal("Rechazado", Ejecutar("SELECT ESTADOSET FROM VENTASDE WHERE CODVENTA = 701"))
        Assert.Contains("dígito verificador del RUC del receptor 80000519-7", CStr(Ejecutar("SELECT MENSAJESET FROM VENTASDE WHERE CODVENTA = 701")))

        ' AnularVenta voids the number of a rejected invoice; the number can't be used again.
        Assert.True(Await New InutilizacionRangoComprobanteDE().InutilizarRangoComprobante("001", "1", 12345678, "002", "0000124", "0000124", "", "Comprobante rechazado",
                                                                                          VentaDE.getDatosTabla.codComprobanteSet, 1, 1, 1))
        Assert.Equal("Aprobado", Ejecutar("SELECT ESTADOSET FROM INUTILIZACIONCOMPROBANTE WHERE INICIORANGO = '0000124'"))
        Ejecutar("UPDATE CLIENTES SET RUC = '80000519-8' WHERE CODCLIENTE = 701")
        Assert.True(Await Enviar(701))
        Assert.Equal("Rechazado", Ejecutar("SELECT ESTADOSET FROM VENTASDE WHERE CODVENTA = 701"))
        Assert.Contains("001-002-0000124 está inutilizado", CStr(Ejecutar("SELECT MENSAJESET FROM VENTASDE WHERE CODVENTA = 701")))
    End Function

    <Fact>
    Public Async Function LaCancelacionDeUnaVentaAprobada_QuedaAprobadaEnSuTabla() As Task
        Venta(702, "0010020000125", "80000519-8")
        Assert.True(Await Enviar(702))
        Dim cdc = CStr(Ejecutar("SELECT CDC FROM VENTASDE WHERE CODVENTA = 702"))

        Assert.True(Await Cancelacion.AnularComprobante(cdc, "Error en la venta", 1, "001", VentaDE.getDatosTabla))
        Assert.Equal("Aprobado", Ejecutar("SELECT ESTADOSET_ANULADO FROM VENTASDE WHERE CODVENTA = 702"))
    End Function

    <Fact>
    Public Async Function LaVentaEnviadaAlServicioSoap_GuardaSuCdcYSeAnula() As Task
        ' As the retail and wholesale sales send it when VENTASCONFIG holds the service's address, and as a cancellation anuls it.
        Venta(703, "0010020000126", "80000519-8")
        Ejecutar("UPDATE VENTASCONFIG SET FAC_URL = @URL WHERE CODEMPRESA = 1", New SqlParameter("@URL", servicio.Url & "ws"))
        Dim ws As New JalreNix.Ws(servicio.Url & "ws")
        Assert.True(Await ws.ProcesarLotePorFactura(703, "", 1, 2))
        Dim cdc = CStr(Ejecutar("SELECT CDC FROM VENTAS WHERE CODVENTA = 703"))
        Assert.Equal("0010020000126", cdc.Substring(11, 13))
        Assert.Equal("Aprobado", Ejecutar("SELECT ESTADOSET FROM VENTAS WHERE CODVENTA = 703"))
        Dim xml As New Xml.XmlDocument
        xml.LoadXml(Text.Encoding.UTF8.GetString(Convert.FromBase64String(CStr(Ejecutar("SELECT XML_FIRMADO FROM VENTAS WHERE CODVENTA = 703")))))
        Assert.Equal(cdc, xml.SelectSingleNode("/rDE/DE/@Id").Value)

        Assert.True(ws.Anular(703, cdc, "Error en la venta", 1, 2))
    End Function

    <Fact>
    Public Sub ElRucDeUnClienteNuevo_SeConsultaEnElServicio()
        ' As ClienteMostrador asks with the identity number typed: the name and the RUC with its check digit come back.
        Dim ruc As New TextBox, ci As New TextBox With {.Text = "80000519"}, apellido As New TextBox
        Using aviso As New WinPopup.WinPopup
            Call New Ws().consultarucnuevo(ruc, ci, apellido, aviso, 0)
        End Using
        Assert.Equal("GOMEZ ANA", apellido.Text)
        Assert.Equal("80000519-8", ruc.Text)

        ' As the retail sale asks the SOAP service (VENTASCONFIG's address): the taxpayer's state, or that it does not exist.
        Dim datos = New JalreNix.RucConsulta(servicio.Url & "ws").RetornoClienteDatos("80012345", 1)
        Assert.Equal("EXISTE", datos.Conexion)
        Assert.Equal("COMERCIAL NORTE S.R.L.", datos.RazonSocial)
        Assert.Equal("SUS", datos.EstadoRuc)
        Assert.Equal("NO_EXISTE", New JalreNix.RucConsulta(servicio.Url & "ws").RetornoClienteDatos("99999999", 1).Conexion)
    End Sub

End Class
