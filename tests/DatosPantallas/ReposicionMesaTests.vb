Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' The data parts that the screens M and O are the first to call: the automatic transfers of a
''' replenishment (Orden de Compra por Reposición), a restaurant table's account (the Mesa screens) and
''' a product's stock in all the company's branches (the preparation orders), the motel's sale
''' after a stay (FrmVentaPostEstadia, FrmFacturacionHabitacion) a room's overnight hours (MovimientoHabitacion2)
''' and the rooms' sales posted to the motel's webhook (FrmHabitaciones).
''' </summary>
<CollectionDefinition("ReposicionMesa")>
Public Class ReposicionMesaCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("ReposicionMesa")>
Public Class ReposicionMesaTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Ejecutar("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 23001) BEGIN " &
                 "INSERT INTO IVA (CODIVA, CODEMPRESA, PORCENTAJEIVA, COHEFICIENTE) VALUES (23, 1, 10, 1.1) " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODIVA, CODMONEDA, ULTIMOCOSTO, COSTOPP) VALUES (23001, 1, '23001', 'PRODUCTO I23', 23, 1, 10, 9) " &
                 "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL) VALUES (231, 1, '231', 'I23 A'), (232, 1, '232', 'I23 B') " &
                 "INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, ULTIMO) VALUES ('I23', 1, 1, 245, 0) " &
                 "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO) VALUES (23001, 1, 'M23', 'MESA 23') " &
                 "INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (23, 1, '23', 'MOZO I23') END")
    End Sub

    Private Function Ejecutar(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub Reposicion_CadaSucursalRecibeLoQueLeFaltaUnaVez()
        Ejecutar("INSERT INTO ORDENREPOSICIONDETSUCURSAL (CODREPOSICION, CODSUCURSAL, CODPRODUCTO, CANTPEDIDO, SALDO) VALUES (23, 231, 23001, 5, 3.5), (23, 232, 23001, 4, 0)")
        Dim transferencias As New SentTransferencias.Transferencias
        Dim codigo As Long
        Sesion.Cerrar(Sub() codigo = transferencias.InsertarTransferenciaAutRep(1, 23, 245, Today.ToString("dd/MM/yyyy"), 1, "1", "1", 1, 1, transferencias.DsReposicionSucursales(23),
                                                                                 "I23", "0", "REPOSICION", 0, 0))
        Assert.Empty(Sesion.Mensajes)
        Assert.Equal("231|3.50000|23", CStr(Ejecutar("SELECT CAST(T.SUCURSALDESTINO AS VARCHAR(9)) + '|' + CAST(D.CANTIDADTRANFERENCIA AS VARCHAR(20)) + '|' + CAST(T.CODREPOSICION AS VARCHAR(9)) " &
                                                      "FROM TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = T.CODTRANSFERENCIA WHERE T.CODTRANSFERENCIA = " & codigo)))
        Assert.Equal(1, CInt(Ejecutar("SELECT COUNT(*) FROM TRANFERENCIA WHERE CODREPOSICION = 23")))
        ' What was sent leaves the balance: the next pass finds nothing to send.
        Assert.Equal(0, transferencias.DsReposicionSucursales(23).Rows.Count)
    End Sub

    <Fact>
    Public Sub Mesa_SeAbreGuardaSuPedidoYQuedaLibre()
        Dim presupuesto As New SentPresupuesto.Presupuesto
        Dim codigo As Long = presupuesto.GenerarPresupuestoParaMesa(1, 1, 1, 23001, 23)
        Assert.Contains(New Funcion.Funcion().mesasAbiertas(1).Tables(0).Rows.Cast(Of DataRow), Function(f) CLng(f("CODIGO")) = 23001)
        Dim lineas As New DataTable
        For Each columna As String In {"CodProducto", "CodMoneda", "Cantidad", "Precioventabruto", "Precioventaneto", "Precioventalista", "CostoUltimo", "PorIva", "PorDesc", "Porcencomi", "ComandaNumero"}
            lineas.Columns.Add(columna)
        Next
        lineas.Columns.Add("CodVenta", GetType(Long))
        lineas.Columns.Add("LineaNumeroVenta", GetType(Long))
        lineas.Rows.Add("23001", "1", "2,5", "1.100", "1.000", "1.000", "10", "10", "0", "0", "7", 0, 0)
        ' Saved twice, as the screen saves on each close: the lines stand once, as typed (es-PY).
        Assert.True(presupuesto.ActualizarPresupuestoGeneradoParaMesa(codigo, 1, 1, "0", "2500", "250", "0", 0, lineas, 0))
        Assert.True(presupuesto.ActualizarPresupuestoGeneradoParaMesa(codigo, 1, 1, "0", "2500", "250", "0", 0, lineas, 0))
        Dim detalle As DataRow = presupuesto.DsRecorrerDetalle(codigo).Rows.Cast(Of DataRow).Single()
        Assert.Equal("2.5|1100|7", $"{CDec(detalle("CANTIDAD")):0.##}|{CDec(detalle("PRECIOVENTABRUTO")):0.##}|{detalle("COMANDANUMERO")}")
        Assert.True(presupuesto.EliminarPresupuestoGeneradoParaMesa(codigo))
        Assert.DoesNotContain(New Funcion.Funcion().mesasAbiertas(1).Tables(0).Rows.Cast(Of DataRow), Function(f) CLng(f("CODIGO")) = 23001)
    End Sub

    <Fact>
    Public Sub Existencia_SumaLasSucursalesDeLaEmpresaSola()
        Ejecutar("IF NOT EXISTS (SELECT 1 FROM SUCURSAL WHERE CODSUCURSAL = 233) INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL) VALUES (233, 2, '233', 'OTRA EMPRESA') " &
                 "DELETE FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 23001 " &
                 "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (23001, 231, 4.5), (23001, 232, -1), (23001, 233, 100)")
        Assert.Equal(3.5D, New SentVentas.Ventas().ExistenciaTotalProducto(23001, 1))
    End Sub

    <Fact>
    Public Sub VentaMotel_NumeraDescuentaStockDeSuSucursalYCobra()
        Ejecutar("DELETE FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 23001 DELETE FROM DETPC WHERE IP = 'I23' AND CODCOMPROBANTE = 246 " &
                 "UPDATE PRODUCTOS SET ACTUALIZARSTOCK = 1 WHERE CODPRODUCTO = 23001 " &
                 "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (23001, 232, 10) " &
                 "INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, ULTIMO) VALUES ('I23', 1, 1, 246, 41)")
        Dim lineas As New DataTable
        For Each columna As String In {"CodProducto", "CodMoneda", "Cantidad", "PrecioVentaBruto", "PrecioVentaNeto", "PrecioVentaLista", "CostoPromedio", "UltimoCosto", "PorIva",
                                       "PorDesc", "PorcenComi", "CodSucursalStock"}
            lineas.Columns.Add(columna, GetType(Decimal))
        Next
        lineas.Columns.Add("Descripcion")
        lineas.Rows.Add(23001, 1, 2, 55, 50, 55, 9, 10, 10, 0, 0, 232, "PRODUCTO I23")
        Dim cobros As New DataTable
        For Each columna As String In {"Linea", "CodFormaCobro", "Importe", "CodMoneda", "Cotizacion1", "Cotizacion2"}
            cobros.Columns.Add(columna, GetType(Decimal))
        Next
        cobros.Rows.Add(1, 1, 110, 1, 1, 1)
        Dim codigo As Long = New SentVentas.Ventas().InsertarVentaPostEstadia(1, 1, 1, 1, 23001, 246, Today, 1, 1, 23, "I23", 1, 1, 1, "001", "002", "12345", 1, 5, lineas, cobros,
                                                                               False, 0, "", 7)
        Assert.True(codigo > 0)
        Assert.Equal("0010020000042|110.00|10.00|7|42", CStr(Ejecutar("SELECT RTRIM(V.NUMVENTA) + '|' + CAST(V.TOTALVENTA AS VARCHAR(20)) + '|' + CAST(V.TOTALIVA AS VARCHAR(20)) + '|' + " &
                                                                     "CAST(V.CODHABITACION AS VARCHAR(9)) + '|' + CAST(D.ULTIMO AS VARCHAR(9)) FROM VENTAS V, DETPC D " &
                                                                     "WHERE V.CODVENTA = " & codigo & " AND D.IP = 'I23' AND D.CODCOMPROBANTE = 246")))
        Assert.Equal(8D, CDec(Ejecutar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 23001 AND CODSUCURSAL = 232")))
        Assert.Equal(110D, CDec(Ejecutar("SELECT F.IMPORTE FROM CAJAFORMACOBRO F INNER JOIN CAJAFACTURASCOBRADAS C ON C.CODINGRESO = F.CODINGRESO WHERE C.CODVENTA = " & codigo)))
    End Sub

    <Fact>
    Public Sub Dormida_SuHorarioPasaLaMedianoche()
        Dim hoy As Date = Today
        Ejecutar("DELETE FROM DORMIDAHORARIO WHERE CODSUCURSAL = 231 DELETE FROM DIAS WHERE CODDIA = 231 " &
                 "INSERT INTO DIAS (CODDIA, NUMDIA, DESDIA, CODEMPRESA) VALUES (231, '" & Weekday(hoy, FirstDayOfWeek.Sunday) & "', 'HOY', 1) " &
                 "INSERT INTO DORMIDAHORARIO (CODDORMIDAHORARIO, CODDIA, HORAINICIO, HORAFIN, ACTIVO, CODSUCURSAL, CODEMPRESA) VALUES (231, 231, '22:00', '06:00', 1, 231, 1)")
        Dim habitacion As New SentHabitacion.Habitacion
        Assert.Equal(hoy.AddDays(1).AddHours(6), habitacion.FinHorarioDormida(1, 231, hoy.AddHours(23.5)).Value)
        Assert.Equal(hoy.AddHours(6), habitacion.FinHorarioDormida(1, 231, hoy.AddHours(1)).Value)
        Assert.False(habitacion.FinHorarioDormida(1, 231, hoy.AddHours(12)).HasValue)
    End Sub

    <Fact>
    Public Sub Webhook_PublicaCadaVentaDeHabitacionUnaVez()
        Ejecutar("UPDATE VENTAS SET WEBHOOKESTADO = 1 WHERE CODHABITACION IS NOT NULL " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, NUMVENTA, FECHAVENTA, CODHABITACION) VALUES (23901, 1, '23901', GETDATE(), 7)")
        Dim puerto As Integer = New Random().Next(30000, 40000)
        Dim recibidos As New List(Of String)
        Using servidor As New Net.HttpListener
            servidor.Prefixes.Add("http://localhost:" & puerto & "/")
            servidor.Start()
            Dim escucha = Threading.Tasks.Task.Run(Sub()
                                                      Dim contexto = servidor.GetContext()
                                                      recibidos.Add(contexto.Request.Headers("Authorization") & " " & New IO.StreamReader(contexto.Request.InputStream).ReadToEnd())
                                                      contexto.Response.Close()
                                                  End Sub)
            Dim ventas As New SentVentas.Ventas
            ventas.ProcesarWebhooksPendientes("http://localhost:" & puerto & "/", "T23", 3)
            escucha.Wait(5000)
            ventas.ProcesarWebhooksPendientes("http://localhost:" & puerto & "/", "T23", 3)
        End Using
        Assert.Single(recibidos)
        Assert.StartsWith("Bearer T23 {""codVenta"":23901,""numVenta"":""23901""", recibidos(0))
        ' Sent once: the second pass finds it sent and posts nothing (a post would have failed and counted a retry).
        Assert.Equal("1|0", CStr(Ejecutar("SELECT CAST(WEBHOOKESTADO AS VARCHAR(9)) + '|' + CAST(ISNULL(WEBHOOKREINTENTOS, 0) AS VARCHAR(9)) FROM VENTAS WHERE CODVENTA = 23901")))
    End Sub

End Class
