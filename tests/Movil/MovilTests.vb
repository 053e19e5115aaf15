Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' The rest of MDIStock2.MenuEnviosYSistema's items: Informes > Norvodor Movil's counts of the orders and sales sent
''' from the mobile today, Configuración > Porcentaje de Interés and Ayuda > Contenido, each from the
''' main window's menu on the SQL Server stand-in.
''' </summary>
<CollectionDefinition("Movil")>
Public Class MovilCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("Movil")>
Public Class MovilTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@hoy", Date.Today)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>An order sent today from the mobile (with its position), and one without it.</summary>
    Private Sub PedidosDeHoy()
        If CInt(Valor("SELECT COUNT(*) FROM VENDEDOR WHERE CODVENDEDOR = 9201")) > 0 Then Return
        Valor("INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (9201, 1, '9201', 'MOVIL')")
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE) VALUES (9201, 1, '9201', 'GOMEZ', 'LUIS')")
        Valor("INSERT INTO PRESUPUESTOVENTAS (CODPRESUPUESTO, CODEMPRESA, CODCLIENTE, CODVENDEDOR, FECHAPRESUPUESTO, FECHAENVIO, FECGRA, GPS_LATITUD, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO) " &
              "VALUES (9201, 1, 9201, 9201, @hoy, @hoy, @hoy, '-25.28', 0, 1000, 100, 0)")
        Valor("INSERT INTO PRESUPUESTOVENTAS (CODPRESUPUESTO, CODEMPRESA, CODCLIENTE, CODVENDEDOR, FECHAPRESUPUESTO, FECHAENVIO, FECGRA, GPS_LATITUD, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO) " &
              "VALUES (9202, 1, 9201, 9201, @hoy, NULL, @hoy, NULL, 0, 500, 50, 0)")
    End Sub

    <Fact>
    Public Sub PedidosPorEnvio_CuentaLosPedidosEnviadosHoy()
        PedidosDeHoy()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("PedidosPorEnvíoToolStripMenuItem"), frmPedidosPorEnvio)
            Assert.Equal("1", f.lblCantidad.Text)
            Assert.Equal("1.100", f.lblTotal.Text)
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub RecorridoDelVendedor_CuentaPedidosYNotificaciones()
        PedidosDeHoy()
        Valor("INSERT INTO NOTIFICACIONPRESUPUESTOVENTA (CODVENDEDOR, CODCLIENTE, CODTIPONOTIFICACION, FECGRA) VALUES (9201, 9201, 1, @hoy)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("RecorridoDelVendedorToolStripMenuItem"), frmPedidosPorRecorrido)
            Assert.Equal("1", f.lblCantidad.Text)
            Assert.Equal("1", f.lblCantidadNotificaciones.Text)
            Assert.Equal("1.100", f.lblTotal.Text)
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>A day of one digit, as the pickers give it: 5/3/2026 goes to the server as 05/03/2026.</summary>
    <Fact>
    Public Sub RecorridoDelVendedor_CuentaLosPedidosDeUnDiaDeUnDigito()
        PedidosDeHoy()
        Valor("IF NOT EXISTS (SELECT 1 FROM PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = 9204) " &
              "INSERT INTO PRESUPUESTOVENTAS (CODPRESUPUESTO, CODEMPRESA, CODCLIENTE, CODVENDEDOR, FECHAPRESUPUESTO, FECHAENVIO, FECGRA, GPS_LATITUD, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO) " &
              "VALUES (9204, 1, 9201, 9201, '20260305', '20260305', '20260305', '-25.28', 0, 3000, 300, 0)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("RecorridoDelVendedorToolStripMenuItem"), frmPedidosPorRecorrido)
            Sesion.Cerrar(Sub()
                              f.dtpDesdeFecha.Value = New Date(2026, 3, 5)
                              f.dtpHastaFecha.Value = New Date(2026, 3, 5)
                          End Sub)
            Assert.Equal("1", f.lblCantidad.Text)
            Assert.Equal("3.300", f.lblTotal.Text)
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub VentasPorEnvio_SumaLasVentasEnviadasHoy()
        Valor("INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (9203, 1, '9203', 'MOVIL VENTAS')")
        Valor("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODVENDEDOR, FECHAVENTA, FECHAENVIO, GPS_LATITUD, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO) " &
              "VALUES (9203, 1, 9203, @hoy, @hoy, '-25.28', 200, 2000, 200, 400, 0)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("VentasPorEnvíoToolStripMenuItem"), frmVentasPorEnvio)
            Assert.Equal("1", f.lblCantidad.Text)
            Assert.Equal("2.000", f.lblTotal.Text)
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub PorcentajeDeInteres_GrabaElPorcentaje()
        Dim antes = Valor("SELECT PORCINTERESCRED FROM VENTASCONFIG WHERE CODEMPRESA = 1")
        Try
            Using New Cultura("es-PY")
                Sesion.Abrir()
                Sesion.Pulsar("PorcentajeDeInterésToolStripMenuItem",
                              Sub(d)
                                  Dim c = CType(d, PorcInteresCuota)
                                  c.txtPorcInteres.Text = "3,5"
                                  c.cmdAceptar.PerformClick()
                              End Sub)
                Assert.Equal(3.5D, CDec(Valor("SELECT PORCINTERESCRED FROM VENTASCONFIG WHERE CODEMPRESA = 1")))
                Principal.MDI.Dispose()
            End Using
        Finally
            Using cnn As New SqlConnection(servidor.ConnectionString)
                cnn.Open()
                Dim cmd As New SqlCommand("UPDATE VENTASCONFIG SET PORCINTERESCRED = @p WHERE CODEMPRESA = 1", cnn)
                cmd.Parameters.AddWithValue("@p", antes)
                cmd.ExecuteNonQuery()
            End Using
        End Try
    End Sub

    ''' <summary>Stock > Módulos > Cargar Módulos: a new module is saved with its system and medium.</summary>
    <Fact>
    Public Sub CargarModulos_GrabaUnModuloNuevo()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("CargarMódulosToolStripMenuItem"), ModuloSistema)
            f.cmdNuevo.PerformClick()
            f.TextBox2.Text = "Modulo de Prueba C10"
            f.ComboBox1.SelectedItem = "CAJA"
            f.RadioButton2.Checked = True
            f.cmdGrabar.PerformClick()
            Assert.Equal("CAJA", Valor("SELECT RTRIM(SISTEMA) FROM MODULOSISTEMAS WHERE DESCRIPCION = 'Modulo de Prueba C10'"))
            Assert.Equal(2, CInt(Valor("SELECT MEDIO FROM MODULOSISTEMAS WHERE DESCRIPCION = 'Modulo de Prueba C10'")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub Contenido_AbreLaPantallaMadre()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Assert.IsType(Of Madre)(Sesion.Pulsar("ContenidoToolStripMenuItem"))
            Principal.MDI.Dispose()
        End Using
    End Sub
End Class
