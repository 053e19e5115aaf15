Imports System.Data.SqlClient
Imports System.IO
Imports Stock
Imports Xunit

''' <summary>
''' Stock > Empresa and Configuración, and the reports of the same handler file (MDIStock2.MenuEnviosYSistema): each
''' menu item opens its screen from the main window, and the screen writes or lists its rows on the
''' SQL Server stand-in.
''' </summary>
<CollectionDefinition("Configuracion")>
Public Class ConfiguracionCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("Configuracion")>
Public Class ConfiguracionTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub Empresa_GrabaUnaEmpresaNueva()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("EmpresaToolStripMenuItem"), Empresa)
            f.cmdNuevo.PerformClick()
            f.TextBox1.Text = "55"
            f.TextBox2.Text = "SEGUNDA EMPRESA"
            f.TextBox3.Text = "80000001-9"
            f.cmdGrabar.PerformClick()
            Assert.Equal("80000001-9", Valor("SELECT RTRIM(RUCCONTRIBUYENTE) FROM EMPRESA WHERE NUMEMPRESA = 55 AND DESEMPRESA = 'SEGUNDA EMPRESA'"))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>The stamp number changed in the grid is written to ElriVo.xml and read into the session.</summary>
    <Fact>
    Public Sub Sistema_GrabaLaConfiguracionDeLaPc()
        Dim archivo = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ElriVo.xml")
        Dim original = File.ReadAllText(archivo)
        Try
            Using New Cultura("es-PY")
                Sesion.Abrir()
                Sesion.Pulsar("SistemaToolStripMenuItem",
                              Sub(d)
                                  Dim c = CType(d, ConfiguracionSistema)
                                  Dim fila = c.dgConfiguracion.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("Clave").Value) = "NroTimbrado")
                                  fila.Cells("Valor").Value = "12345678"
                                  c.cmdGrabar.PerformClick()
                              End Sub)
                Assert.Equal("12345678", Principal.NroTimbrado)
                Assert.Contains("key=""NroTimbrado"" value=""12345678""", File.ReadAllText(archivo))
                Principal.MDI.Dispose()
            End Using
        Finally
            File.WriteAllText(archivo, original)
        End Try
    End Sub

    ''' <summary>
    ''' The company's settings changed and saved, the stored price modifier kept as shown; the seed's are
    ''' put back for the other tests.
    ''' </summary>
    <Fact>
    Public Sub ConfiguracionDeStock_ModificaElVencimiento()
        Try
            Using New Cultura("es-PY")
                Sesion.Abrir()
                Dim f = CType(Sesion.Pulsar("StockToolStripMenuItem"), VentasConfig)
                f.cmdModificar.PerformClick()
                f.TextBox2.Text = "45"
                f.cmdGrabar.PerformClick()
                Assert.Equal(45L, CLng(Valor("SELECT VENCIMIENTOFACTURA FROM VENTASCONFIG WHERE CODEMPRESA = 1")))
                Assert.Equal(1L, CLng(Valor("SELECT MODIFICAPRECIO FROM VENTASCONFIG WHERE CODEMPRESA = 1")))
                Principal.MDI.Dispose()
            End Using
        Finally
            Valor("UPDATE VENTASCONFIG SET VENCIMIENTOFACTURA = 30, MODIFICAPRECIO = 1, INICIOOFERTA = NULL, FINOFERTA = NULL, MIGRARCRM = NULL, " &
                  "CODINDICADORPRESENCIA = NULL, CODTIPOTRANSACCION = NULL WHERE CODEMPRESA = 1")
        End Try
    End Sub

    ''' <summary>Script.sql beside the program runs whole, or not at all when a batch fails.</summary>
    <Fact>
    Public Sub EjecutarScript_CorreElScriptEnteroONada()
        Dim archivo = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Script.sql")
        Try
            Using New Cultura("es-PY")
                Sesion.Abrir()
                File.WriteAllText(archivo, "INSERT INTO INDICADORPRESENCIA (CODINDICADORPRESENCIA, NUMINDICADORPRESENCIA, DESINDICADORPRESENCIA) VALUES (91, '91', 'SCRIPT')" & vbCrLf & "GO" & vbCrLf &
                                           "INSERT INTO TABLA_QUE_NO_EXISTE (X) VALUES (1)" & vbCrLf)
                Sesion.Pulsar("EjecutarScriptToolStripMenuItem")
                Assert.Equal({"Proceso no puede continuar"}, Sesion.Mensajes)
                Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM INDICADORPRESENCIA WHERE CODINDICADORPRESENCIA = 91")))
                File.WriteAllText(archivo, "INSERT INTO INDICADORPRESENCIA (CODINDICADORPRESENCIA, NUMINDICADORPRESENCIA, DESINDICADORPRESENCIA) VALUES (91, '91', 'SCRIPT')" & vbCrLf)
                Sesion.Pulsar("EjecutarScriptToolStripMenuItem")
                Assert.Equal({"Proceso terminado"}, Sesion.Mensajes)
                Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM INDICADORPRESENCIA WHERE CODINDICADORPRESENCIA = 91")))
                Principal.MDI.Dispose()
            End Using
        Finally
            File.Delete(archivo)
        End Try
    End Sub

    ''' <summary>Libro de Ventas lists the sales of the range, not the cancelled ones.</summary>
    <Fact>
    Public Sub LibroDeVentas_ListaLasVentasNoAnuladas()
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, RUC) VALUES (9101, 1, '9101', 'PEREZ', 'ANA', '1234567-8')")
        Valor("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODCLIENTE, NUMVENTA, FECHAVENTA, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO) VALUES (9101, 1, 9101, 9101, '2001-03-10', 0, 1000, 100, 0, 0)")
        Valor("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODCLIENTE, NUMVENTA, FECHAVENTA, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO) VALUES (9102, 1, 9101, 9102, '2001-03-10', 0, 500, 50, 0, 1)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("ResumenPorFechaToolStripMenuItem1"), LibroVentaR90Form)
            f.Fecha1.Value = New Date(2001, 3, 10)
            f.Fecha2.Value = New Date(2001, 3, 10)
            f.cmdMostrar.PerformClick()
            Dim filas = CType(f.dgDatos.DataSource, DataTable).Rows
            Assert.Equal(1, filas.Count)
            Assert.Equal(1100D, CDec(filas(0)("Total")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>The seller's round over the sales counts today's sales sent from the mobile.</summary>
    <Fact>
    Public Sub VentasPorRecorrido_CuentaLasVentasEnviadasDeHoy()
        Valor("INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (9201, 1, 9201, 'MOVIL')")
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO) VALUES (9201, 1, '9201', 'RECORRIDO')")
        Valor("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODCLIENTE, CODVENDEDOR, NUMVENTA, FECHAVENTA, FECGRA, FECHAENVIO, GPS_LATITUD, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO) " &
              "VALUES (9201, 1, 9201, 9201, 9201, CAST(GETDATE() AS DATE), DATEADD(MINUTE, -2, GETDATE()), GETDATE(), '-25.3', 0, 1000, 100, 0)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("RecorridoDelVendedorToolStripMenuItem2"), frmVentasPorRecorrido)
            f.txtVendedor.Text = "9201"
            f.txtCliente.Focus()
            Application.DoEvents()
            Assert.Equal("1", f.lblCantidad.Text)
            Assert.Equal("1.100", f.lblTotal.Text)
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>The other items of the handler file open their screens; the listings run their query.</summary>
    <Theory>
    <InlineData("PorCantidadToolStripMenuItem4", "RankingTransferenciaCantidad")>
    <InlineData("AProveedorToolStripMenuItem", "RangoResumenCompraProvLab")>
    <InlineData("PorClienteToolStripMenuItem", "RangoResumenVentaCliente")>
    <InlineData("RecorridoDelVendedorToolStripMenuItem2", "frmVentasPorRecorrido")>
    <InlineData("NotificaciónToolStripMenuItem", "Notificaciones")>
    <InlineData("CensoToolStripMenuItem", "RangoCenso")>
    <InlineData("CargarMódulosToolStripMenuItem", "ModuloSistema")>
    <InlineData("CargaToolStripMenuItem3", "RangoControlCargaOrdenesCompra")>
    <InlineData("ToolStripMenuItem12", "AcercaDe")>
    <InlineData("PorcentajeDeInterésToolStripMenuItem", "PorcInteresCuota")>
    <InlineData("PedidosPorEnvíoToolStripMenuItem", "frmPedidosPorEnvio")>
    <InlineData("RecorridoDelVendedorToolStripMenuItem", "frmPedidosPorRecorrido")>
    <InlineData("VentasPorEnvíoToolStripMenuItem", "frmVentasPorEnvio")>
    Public Sub ElMenu_AbreLaPantalla(ByVal item As String, ByVal pantalla As String)
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = Sesion.Pulsar(item)
            Assert.Equal(pantalla, f.GetType().Name)
            Dim listado = TryCast(f, RangoGrilla)
            If listado IsNot Nothing Then
                listado.cmdMostrar.PerformClick()
                Assert.IsType(Of DataTable)(listado.dgDatos.DataSource)
            End If
            Principal.MDI.Dispose()
        End Using
    End Sub
End Class
