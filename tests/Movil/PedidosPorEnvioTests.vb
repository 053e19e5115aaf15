Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>Informes > Norvodor Movil > Pedidos por Envío: Mostrar counts again what Limpiar left blank.</summary>
<CollectionDefinition("PedidosPorEnvio")>
Public Class PedidosPorEnvioCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("PedidosPorEnvio")>
Public Class PedidosPorEnvioTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    <Fact>
    Public Sub Mostrar_CuentaDeNuevoLosPedidosEnviadosHoy()
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand("INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (9401, 1, '9401', 'MOVIL'); " &
                "INSERT INTO PRESUPUESTOVENTAS (CODPRESUPUESTO, CODEMPRESA, CODCLIENTE, CODVENDEDOR, FECHAPRESUPUESTO, FECHAENVIO, FECGRA, GPS_LATITUD, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO) " &
                "VALUES (9401, 1, 1, 9401, @hoy, @hoy, @hoy, '-25.28', 0, 1000, 100, 0)", cnn)
            cmd.Parameters.AddWithValue("@hoy", Date.Today)
            cmd.ExecuteNonQuery()
        End Using
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("PedidosPorEnvíoToolStripMenuItem"), frmPedidosPorEnvio)
            f.btnLimpiar.PerformClick()
            Assert.Equal("", f.lblCantidad.Text)
            f.btnMostrar.PerformClick()
            Assert.Equal("1", f.lblCantidad.Text)
            Assert.Equal("1.100", f.lblTotal.Text)
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' The count and total add up the orders of every order date, not those of the first. The orders
    ''' are taken out again, so that the other test counts its own.
    ''' </summary>
    <Fact>
    Public Sub Mostrar_SumaLosPedidosDeCadaFecha()
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand("INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (9402, 1, '9402', 'RUTA'); " &
                "INSERT INTO PRESUPUESTOVENTAS (CODPRESUPUESTO, CODEMPRESA, CODCLIENTE, CODVENDEDOR, FECHAPRESUPUESTO, FECHAENVIO, FECGRA, GPS_LATITUD, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO) " &
                "VALUES (9402, 1, 1, 9402, @ayer, @hoy, @hoy, '-25.28', 0, 1000, 100, 0), (9403, 1, 1, 9402, @hoy, @hoy, @hoy, '-25.28', 0, 2000, 200, 0)", cnn)
            cmd.Parameters.AddWithValue("@hoy", Date.Today)
            cmd.Parameters.AddWithValue("@ayer", Date.Today.AddDays(-1))
            cmd.ExecuteNonQuery()
        End Using
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = CType(Sesion.Pulsar("PedidosPorEnvíoToolStripMenuItem"), frmPedidosPorEnvio)
            f.txtVendedor.Focus()
            f.txtVendedor.Text = "9402"
            f.txtCliente.Focus()
            Application.DoEvents()
            Assert.Equal("2", f.lblCantidad.Text)
            Assert.Equal("3.300", f.lblTotal.Text)
            Principal.MDI.Dispose()
        End Using
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand("DELETE FROM PRESUPUESTOVENTAS WHERE CODVENDEDOR = 9402", cnn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
