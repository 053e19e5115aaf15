Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' The rules of the data parts that the screens of C are the first to call: the confirmation of a
''' transfer by the branch that receives it (Confirmación de Transferencias), the counter's customer
''' saved in the forms of ClienteMostrador2 and ClienteMostradorFE, and the monthly comparison kept by
''' branch and year (Comparativo Anual Mensual).
''' </summary>
<CollectionDefinition("DatosPantallasC")>
Public Class DatosPantallasCCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("DatosPantallasC")>
Public Class DatosPantallasCTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Function Valor(ByVal consulta As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(consulta, cnn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub LaSucursalDestinoConfirmaSusLineasYOtraNo()
        Valor("INSERT INTO TRANFERENCIA (CODTRANSFERENCIA, CODEMPRESA, CODSUCURSAL, SUCURSALDESTINO, NUMTRANSFERENCIA) VALUES (2001, 1, 1, 2, 'T2001') " &
              "INSERT INTO TRANSFERENCIASDETALLE (CODTRANSFERENCIA, CODPRODUCTO, CANTIDADTRANFERENCIA, LINEANUMERO) VALUES (2001, 9001, 5, 0), (2001, 9002, 1, 1)")
        Dim datos As New SentTransferencias.Transferencias
        Dim lineas As New DataTable
        lineas.Columns.Add("CodProducto", GetType(Long))
        lineas.Rows.Add(9001)
        Assert.Contains(2001L, datos.DsRecorrerCodigo_SucursalDestino(1, 2, 1).Rows.Cast(Of DataRow).Select(Function(f) CLng(f(0))))
        ' Another branch confirms nothing.
        Assert.Equal(0L, datos.Insertar_Confirmacion(2001, lineas, 3))
        Assert.Equal(2001L, datos.Insertar_Confirmacion(2001, lineas, 2))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = 2001 AND CODUSUARIOCHECK IS NOT NULL")))
        ' One line is still pending, so the transfer stays among the branch's pending ones until it is confirmed too.
        Assert.Contains(2001L, datos.DsRecorrerCodigo_SucursalDestino(1, 2, 1).Rows.Cast(Of DataRow).Select(Function(f) CLng(f(0))))
        lineas.Rows.Add(9002)
        datos.Insertar_Confirmacion(2001, lineas, 2)
        Assert.DoesNotContain(2001L, datos.DsRecorrerCodigo_SucursalDestino(1, 2, 1).Rows.Cast(Of DataRow).Select(Function(f) CLng(f(0))))
    End Sub

    <Fact>
    Public Sub ElClienteDeMostradorGuardaSuNacimientoYSeModifica()
        Using New Cultura("es-PY")
            Dim datos As New SentClientes.Clientes
            ' ClienteMostrador2's form: the birth date after the sale's condition.
            Dim codigo As Integer = datos.InsertarMostrador("M2001", "", "MOSTRADOR", 1, 1, "0", 0, 0, 0, 0, "2001", "2001-1", "CALLE", "021", "", "", "m@x.py", "", 0,
                                                            Today.ToShortDateString, 0, "", 0, "", "15/03/1990", 0, 0, 0, 0, 0)
            Assert.True(codigo > 0)
            Assert.Equal(New Date(1990, 3, 15), CDate(Valor("SELECT FECHANACIMIENTO FROM CLIENTES WHERE CODCLIENTE = " & codigo)))
            ' A company without a customer account (CONPARAMETRO.CUENTATEMPORAL3 NULL) passes it empty: saved with none.
            Assert.True(datos.InsertarMostrador("M2002", "", "MOSTRADOR", 1, 1, "", 0, 0, 0, 0, "2002", "2002-1", "CALLE", "021", "", "", "", "", 0,
                                                Today.ToShortDateString, 0, "", 0, "", "15/03/1990", 0, 0, 0, 0, 0) > 0)
            ' ClienteMostradorFE's form changes the data and keeps the number.
            Assert.True(datos.ModificarMostrador(codigo, "ANA", "MOSTRADOR", 1, 1, "0", 0, 0, 0, 0, "2001", "2001-1", "OTRA CALLE", "021", "", "", "m@x.py", "", "0",
                                                 Today.ToShortDateString, "", "0", "", 0, "", 0, 0, 0, 0, 0))
            Assert.Equal("OTRA CALLE|ANA|M2001", CStr(Valor("SELECT RTRIM(DIRECCION) + '|' + RTRIM(NOMBRE) + '|' + RTRIM(NUMCLIENTE) FROM CLIENTES WHERE CODCLIENTE = " & codigo)))
        End Using
    End Sub

    <Fact>
    Public Sub ElComparativoSeModificaPorSucursalYAnio()
        Dim datos As New SentComparativoVentas.ComparativoVentas
        Dim meses() As String = {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"}
        Assert.True(datos.insertarcomparativo("1", "2031", meses(0), meses(1), meses(2), meses(3), meses(4), meses(5), meses(6), meses(7), meses(8), meses(9), meses(10), meses(11), 1, 1))
        Assert.True(datos.ModificarComparativo("1", "2031", "100", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", 1, 1))
        Assert.Equal(100D, CDec(Valor("SELECT ENERO FROM COMPARATIVOANUAL WHERE SUCURSAL = '1' AND ANIO = 2031")))
        ' A year the branch has no row for is not changed, nor made.
        Assert.False(datos.ModificarComparativo("1", "2032", "100", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", 1, 1))
    End Sub

    <Fact>
    Public Sub ElReciboDeCajaAnuladoDevuelveSuCuotaYQuitaSuDeposito()
        Valor("INSERT INTO COBRANZAS (CODCOBRANZA, CODEMPRESA, CODFORCOBRO, CODMONEDA, IMPORTECOBRO, SALDOCOBRO, IMPORTERECIBO) VALUES (2101, 1, 7, 1, 500, 0, 500) " &
              "INSERT INTO FACTURACOBRAR (CODVENTA, CODNUMEROCUOTA, SALDOCUOTA) VALUES (2101, 1, 0) " &
              "INSERT INTO COBRANZADEPOSITO (CODCOBRANZA, CODFORCOBRO, NUMDEPOSITO, IMPORTE, CODCREDITO) VALUES (2101, 7, 'D-1', 500, 3)")
        Dim datos As New ZalroRex.Cobranzas
        ' Anular Cobros de Clientes reads the receipt's payment line with the deposit that paid it.
        Using linea = datos.Cobranzas_FormaCobro_Caja(2101, 1)
            Assert.True(linea.Read())
            Assert.Equal("D-1|3", CStr(linea("DEPOSITO")) & "|" & CLng(linea("CODCREDITO")))
        End Using
        Dim facturas As New DataTable
        For Each columna As String In {"CodVenta", "Cuota", "Importe", "CodPagare"}
            facturas.Columns.Add(columna)
        Next
        facturas.Rows.Add(2101, 1, 500, "0")
        Assert.True(datos.Anular_Caja(2101, facturas, 0, 0, 0, 1, 1, 1, "", "1", 0, "500", 1, "", Nothing))
        Assert.Equal(500D, CDec(Valor("SELECT SALDOCUOTA FROM FACTURACOBRAR WHERE CODVENTA = 2101")))
        Assert.Equal(0D, CDec(Valor("SELECT IMPORTECOBRO + IMPORTERECIBO FROM COBRANZAS WHERE CODCOBRANZA = 2101")))
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM COBRANZADEPOSITO WHERE CODCOBRANZA = 2101")))
    End Sub

    ''' <summary>
    ''' The purchase of the CompraCOPIA screens saved with a range of TPY cards and an equipment: its
    ''' units come into the branch's stock under the purchase, its line keeps its deposit and batch and
    ''' its quantity goes to that deposit, and the purchase deleted takes its units with it.
    ''' </summary>
    <Fact>
    Public Sub LaCompraConTarjetasGuardaSusUnidadesEnSuDeposito()
        Using New Cultura("es-PY")
            Valor("INSERT INTO PROVEEDOR (CODPROVEEDOR, NUMPROVEEDOR, APELLIDO, CODEMPRESA) VALUES (2201, 'P2201', 'PROV', 1) " &
                  "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODIVA, CODMONEDA) VALUES (2201, 1, 'TPY2201', 'TARJETA', 2201, 1) " &
                  "INSERT INTO IVA (CODIVA, CODEMPRESA, PORCENTAJEIVA, COHEFICIENTE) VALUES (2201, 1, 0, 1) " &
                  "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL, CODSUCURSALPERTENECE) VALUES (2202, 1, '2202', 'DEPOSITO', 1)")
            Dim lineas As New DataTable("detCompra")
            For Each columna As String In {"CodProducto", "Cantidad", "Costo", "CostoBruto", "PorIva", "UltimoCosto", "FactorPromedio", "CostoPPMaestro", "Costopp",
                                           "sugemayo", "sugedeta", "CodSucursal", "Lote", "vencimiento", "PorcenDes"}
                lineas.Columns.Add(columna)
            Next
            lineas.Rows.Add(2201, "3", "100", "100", "0", "100", "100", "100", "100", "0", "0", "2202", "L-1", "31/12/2030", "0")
            Dim tarjetas As New DataTable("Tarjeta")
            For Each columna As String In {"CodProducto", "NumTpy", "Cantidad", "DesdeCodigo", "HastaCodigo"}
                tarjetas.Columns.Add(columna)
            Next
            tarjetas.Rows.Add(2201, "0007", "3", "0007", "0009")
            Dim equipos As New DataTable("detEsn")
            equipos.Columns.Add("CodProducto") : equipos.Columns.Add("ESN")
            equipos.Rows.Add(2201, "ESN-2201")
            Dim vacia As Func(Of String, DataTable) = Function(nombre) New DataTable(nombre)
            Dim compras As New SentCompras.Compras
            Dim codigo As Long
            Sesion.Cerrar(Sub() codigo = compras.InsertarCopia(1, 1, 1, 1, 2201, 1, "001-001-2201", "0", Today.ToShortDateString, "1", "1", "300", "0", "0", "300", "0", "0", "1",
                                                       lineas, vacia("detPaganza"), "127.0.0.1", 0, 0, 0, vacia("OC"), vacia("GC"), vacia("PP"), 0, tarjetas, equipos,
                                                       vacia("SimCard"), vacia("FP"), vacia("TC"), vacia("dtDetalle"), vacia("NC"), vacia("CH"), vacia("RET"), "", "ADMIN",
                                                       "0", "0", "0", "", Today.ToShortDateString, 1, "127.0.0.1", "FC", "", "0", "1", "0", "0", "0", ""))
            Assert.True(codigo > 0, String.Join(vbLf, Sesion.Mensajes))
            Dim rango As DataRow = compras.CargarTarjetas(codigo).Rows(0)
            Assert.Equal({"0007", "0009", "3"}, {CStr(rango("DesdeCodigo")), CStr(rango("HastaCodigo")), CStr(rango("Cantidad"))})
            Assert.Equal("ESN-2201", CStr(compras.CargarDsn(codigo).Rows(0)("ESN")))
            Assert.Equal(3D, CDec(Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 2201 AND CODSUCURSAL = 2202")))
            Assert.Equal(0D, CDec(Valor("SELECT ISNULL(SUM(CANTIDAD), 0) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 2201 AND CODSUCURSAL = 1")))
            Using lector As SqlDataReader = compras.drDetalle(codigo)
                Assert.True(lector.Read())
                Assert.Equal({"2202", "L-1", "31/12/2030"}, {CStr(lector("NUMSUCURSAL")), CStr(lector("LOTE")), CStr(lector("FECHAVCTO"))})
            End Using
            Dim borrada As Boolean
            Sesion.Mensajes.Clear()
            Sesion.Cerrar(Sub() borrada = compras.Eliminar(codigo, lineas, 1, 1, 1, 1, 1, "300", "1", "1", Today.ToShortDateString, "001-001-2201", ""))
            Assert.True(borrada, String.Join(vbLf, Sesion.Mensajes))
            Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM TPYSTOCK WHERE CODCOMPRA = " & codigo)))
            Assert.Equal(0D, CDec(Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 2201 AND CODSUCURSAL = 2202")))
        End Using
    End Sub

    ''' <summary>
    ''' The credit note that an exchange of goods applies to its purchase (PagoAutomaticoProveedor, as
    ''' Canjes fills it): the payment takes the purchase's open instalment and leaves its balance less
    ''' the note's amount.
    ''' </summary>
    <Fact>
    Public Sub LaNotaDeCreditoDelCanjeSeAplicaALaCuotaDeSuCompra()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Valor("INSERT INTO COMPRAS (CODCOMPRA, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, CODMONEDA, NUMCOMPRA, FECHACOMPRA, COTIZACION1, COTIZACION2) " &
                  "VALUES (2301, 1, 1, 2301, 1, 1, 'C-2301', GETDATE(), 1, 1) " &
                  "INSERT INTO FACTURAPAGAR (CODCOMPRA, NUMEROCUOTA, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA) VALUES (2301, 1, 1, GETDATE(), 1000, 1000)")
            Using pago As New Stock.PagoAutomaticoProveedor
                pago.Nuevo()
                pago.TextBox2.Tag = 1 : pago.TextBox3.Tag = 2301 : pago.TextBox4.Tag = 250 : pago.TextBox5.Text = "NC-2301" : pago.TextBox6.Tag = 1
                pago.TxtMoneda25.TextoSQL(1D) : pago.TxtMoneda26.TextoSQL(1D) : pago.TxtMoneda1.TextoSQL(400D)
                pago.TextBox51.Tag = 7 : pago.TextBox51.Text = "NC" : pago.TextBox50.Tag = 1
                pago.TxtMoneda5.TextoSQL(1D) : pago.TxtMoneda6.TextoSQL(1D) : pago.TxtMoneda4.TextoSQL(400D)
                pago.TextBox12.Text = "1"
                pago.AceptaFP()
                pago.TextBox1.Tag = 2301
                pago.cargaFacturasAplicadas()
                Sesion.Mensajes.Clear()
                Sesion.Cerrar(Sub() pago.Grabar())
                Assert.True(Val(pago.TextBox1.Text) > 0, String.Join(vbLf, Sesion.Mensajes))
            End Using
            Assert.Equal(600D, CDec(Valor("SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = 2301 AND NUMEROCUOTA = 1")))
        End Using
    End Sub

End Class
