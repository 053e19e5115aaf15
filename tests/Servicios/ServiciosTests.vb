Imports System.Data.SqlClient
Imports System.IO
Imports Newtonsoft.Json.Linq
Imports Stock
Imports Xunit

<CollectionDefinition("Servicios")>
Public Class ServiciosCollection
    Implements ICollectionFixture(Of SqlServerFixture), ICollectionFixture(Of ServiciosFixture)
End Class

''' <summary>
''' The program's calls to its outside services, each through the program's own class as the program calls
''' it, against the services' stand-in (stubs/Servicios) and the SQL Server stand-in: what the service keeps
''' of each call is looked up in the stand-in's folders.
''' </summary>
<Collection("Servicios")>
Public Class ServiciosTests

    Private ReadOnly servidor As SqlServerFixture
    Private ReadOnly servicios As ServiciosFixture

    Public Sub New(ByVal servidor As SqlServerFixture, ByVal servicios As ServiciosFixture)
        Me.servidor = servidor
        Me.servicios = servicios
    End Sub

    Private Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    Private Function Guardado(ByVal ParamArray partes As String()) As JObject
        Return JObject.Parse(File.ReadAllText(Path.Combine({servicios.Carpeta}.Concat(partes).ToArray())))
    End Function

    ''' <summary>
    ''' Stock > Configuracion de Correo saves the mail server; the start loads it, and a mail sent with it
    ''' lands whole in the mail server's folder.
    ''' </summary>
    <Fact>
    Public Sub ConfiguracionDeCorreo_ElCorreoEnviadoLlegaAlServidorConfigurado()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f As New frmConfiguracionEmail ' as the menu's handler opens it (MDIStock2.MenuRemisionYPendientes)
            Principal.MDI.AbreForm(f)
            f.txtHost.Text = "localhost"
            f.txtPuerto.Text = CStr(servicios.PuertoCorreo)
            Sesion.Cerrar(Sub() f.btnGrabar.PerformClick())
            GetType(Principal).GetMethod("CargarConfiguracionFacturacionElectronica", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing)
            Dim configuracion = FacturacionElectronica.Configuracion.ConfiguracionCorreo
            Dim correo As New Emailer.Correo With {.Destinatario = "ana@correo.example", .Asunto = "Factura 001-001-0000123",
                .Body = "<p>Su factura</p>", .CC = {configuracion.CC}, .BCC = {configuracion.BCC}}
            Dim resultado = ""
            correo.Enviar(configuracion, resultado)
            Assert.Equal("Correo Enviado a ana@correo.example", resultado)
            Dim mensaje = File.ReadAllText(Directory.GetFiles(Path.Combine(servicios.Carpeta, "correo")).Single())
            Assert.Contains("From: stock@localhost", mensaje)
            Assert.Contains("To: ana@correo.example", mensaje)
            Assert.Contains("Subject: Factura 001-001-0000123", mensaje)
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>A document's page stored in DataScan is found again by its id, with its size.</summary>
    <Fact>
    Public Sub DataScan_ElDocumentoGuardadoSeEncuentra()
        Dim servicio As New DataScanWebReference.DataScanWebService With {.Url = servicios.Direccion & "DataScanWebService/ServiceEJB"}
        Dim token = servicio.autenticar(New DataScanWebReference.autenticar With {.credenciales = New DataScanWebReference.credenciales With {.user = "stock", .password = "stock"}, .aplicacion = "Stock"}).return
        Dim pdf = Text.Encoding.ASCII.GetBytes("%PDF-1.4 factura 0000123")
        Assert.True(servicio.insertarPdf(New DataScanWebReference.insertarPdf With {.token = token, .idDocumento = "FACTURA-001-001-0000123", .pdfContent = pdf, .pagina = 1}).return)
        Dim hallados = servicio.buscar(New DataScanWebReference.buscar With {.token = token, .texto = "0000123", .cantidad = 10}).return
        Assert.Equal(1L, hallados.totalDeItems)
        Assert.Equal("FACTURA-001-001-0000123", hallados.items.Single().idDocumento)
        Assert.Equal(CLng(pdf.Length), hallados.items.Single().tamanoArchivo)
    End Sub

    ''' <summary>Program.Iniciar posts the customer to Visualiza, logs the call and marks the customer with the service's id.</summary>
    <Fact>
    Public Sub Visualiza_ElClientePublicadoQuedaMarcado()
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, RUC) VALUES (9301, 1, '9301', 'GOMEZ', 'LUIS', '4567890-1')")
        Call New VisualizaServicesCMD.Program().Iniciar(9301UL, servicios.Direccion & "visualiza/conex1", 1, "CLIENTE")
        Assert.Equal("LUIS", CStr(Guardado("visualiza", "conex1", "9301.json")("nombre")))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM ONDAVISUALIZALOG WHERE CODCLIENTE = 9301 AND TIPOFORMULARIO = 'CLIENTE'")))
        Assert.Equal("9301", CStr(Valor("SELECT NUMFICHA_VISTA FROM CLIENTES WHERE CODCLIENTE = 9301 AND VISUALIZA = 1")))
    End Sub

    ''' <summary>
    ''' A card transaction is approved, its reversal undoes it, and a second reversal of it is refused: the
    ''' client throws with the service's reason.
    ''' </summary>
    <Fact>
    Public Async Function TerminalDeTarjetas_LaReversionDeshaceLaTransaccion() As Task
        Dim cliente As New SentEnviarTrasaccion.DinelcoCajaPosClient(servicios.Direccion)
        Dim venta = Await cliente.CrearTransaccionAsync(New SentEnviarTrasaccion.CreateTransactionRequest With {
            .commerceCode = "100", .localCode = "1", .terminalId = "T1", .amount = 150000D, .currency = "PYG", .installments = 1,
            .externalSystemReference = "V-123", .issuerName = "VISA", .operationType = "PURCHASE"})
        Assert.Equal("APPROVED", venta.status)
        Dim reversion As New SentEnviarTrasaccion.ReverseTransactionRequest With {
            .commerceCode = "100", .localCode = "1", .terminalId = "T1", .externalSystemReference = "V-123-R", .origExternalSystemReference = "V-123"}
        Assert.Equal(150000D, (Await cliente.ReversarTransaccionAsync(reversion)).amount)
        Dim consulta = Await cliente.ConsultarTransaccionAsync(New SentEnviarTrasaccion.BasicTransactionRequest With {
            .commerceCode = "100", .localCode = "1", .terminalId = "T1", .externalSystemReference = "V-123"})
        Assert.Equal("REVERSED", consulta.status)
        reversion.externalSystemReference = "V-123-R2"
        Dim rechazo = Await Assert.ThrowsAsync(Of Exception)(Function() cliente.ReversarTransaccionAsync(reversion))
        Assert.Contains("Conflict", rechazo.Message)
    End Function

    ''' <summary>An invoice sent to the shop, with its CDC, and then its cancellation.</summary>
    <Fact>
    Public Async Function Tienda_LaFacturaYSuAnulacionLleganALaTienda() As Task
        Valor("INSERT INTO VENTASDE (CODVENTA, CDC) VALUES (9401, '01800005198001001000012322024031510000000019')")
        APIShopping.APIShopping.baseUrl = servicios.Direccion & "shopping"
        Dim tienda As New APIShopping.APIShopping
        Assert.True(Await tienda.EnviarAPIShopping("9401", "FACT"))
        Assert.Equal("01800005198001001000012322024031510000000019", CStr(Guardado("tienda", "FACT-9401.json")("cdc")))
        Assert.True(Await tienda.EnviarAPIShopping("9401", "AFACT"))
        Assert.Equal("ANULADO", CStr(Guardado("tienda", "FACT-9401.json")("estado")))
    End Function

    ''' <summary>The point-of-sale screen's resend button sends the shown invoice, approved, to the shop.</summary>
    <Fact>
    Public Sub Tienda_ElPuntoDeVentaReenviaLaFacturaAprobada()
        Valor("INSERT INTO VENTASDE (CODVENTA, CDC, ESTADOSET) VALUES (9402, '01800005198001001000012422024031510000000016', 'Aprobado')")
        APIShopping.APIShopping.baseUrl = servicios.Direccion & "shopping"
        Dim archivo = Path.Combine(servicios.Carpeta, "tienda", "FACT-9402.json")
        Using f As New VentasPunto
            f.TextBox1.Text = "9402"
            GetType(VentasPunto).GetMethod("btnReenviarWebService_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.btnReenviarWebService, EventArgs.Empty})
            Dim hasta = Date.Now.AddSeconds(10)
            Do Until File.Exists(archivo) OrElse Date.Now > hasta
                Application.DoEvents() : Threading.Thread.Sleep(100)
            Loop
        End Using
        Assert.Equal("01800005198001001000012422024031510000000016", CStr(Guardado("tienda", "FACT-9402.json")("cdc")))
    End Sub

    ''' <summary>
    ''' A top-up goes through the database's MINICARGA to the service at ElriVo.xml's Minicarga address, which
    ''' records it; the caller gets its number.
    ''' </summary>
    <Fact>
    Public Sub Recarga_QuedaRegistradaEnElServicio()
        Dim archivo = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ElriVo.xml")
        Dim original = File.ReadAllText(archivo)
        Try
            File.WriteAllText(archivo, original.Replace("http://localhost:8080/", servicios.Direccion))
            Dim numero = New sentVentasDistribuidora.VentasDistribuidora().WS_paminicarga("0981123456", 25000D, "distribuidor", "clave")
            Dim recarga = Guardado("recargas", numero & ".json")
            Assert.Equal("0981123456", CStr(recarga("msisdn")))
            Assert.Equal(25000D, CDec(recarga("amount")))
        Finally
            File.WriteAllText(archivo, original)
        End Try
    End Sub

End Class
