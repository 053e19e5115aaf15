Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' What Compras por Cuenta y Centro de Costo first calls: the purchases of a cost centre summed up by account and month,
''' another currency's at the purchase's rate over the rate chosen; the import variant keeps the import purchases only.
''' </summary>
<Collection("ComprasRemisiones")>
Public Class ComprasCuentaCostoTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM CENTROCOSTO WHERE CODCENTRO = 2692) BEGIN " &
                 "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, NOMBRE) VALUES (2692, 1, '2692', 'PROVEEDOR 269') " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (2692, 1, '269002', 'TORNILLO') " &
                 "INSERT INTO PLANCUENTAS (CODPLANCUENTA, CODEMPRESA, NUMPLANCUENTA, DESPLANCUENTA, ASENTABLE) VALUES (2692, 1, '5.1.2', 'MERCADERIAS', 1) " &
                 "INSERT INTO CENTROCOSTO (CODCENTRO, CODEMPRESA, NUMCENTRO, DESCENTRO) VALUES (2692, 1, 'C269', 'DEPOSITO 269') " &
                 "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE) VALUES (2692, 1, 'C1', 'COMPRA 1'), (2693, 1, 'C2', 'COMPRA 2') " &
                 "INSERT INTO COMPRAS (CODCOMPRA, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, NUMCOMPRA, FECHACOMPRA, COTIZACION1, CUENTADEBE, CODCENTRO, IMPORTACION, CODCOMPROBANTE) " &
                 "VALUES (2692, 1, 1, 2692, 1, '2692', '2024-03-05', 1, 2692, 2692, 0, 2692) " &
                 "INSERT INTO COMPRAS (CODCOMPRA, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, NUMCOMPRA, FECHACOMPRA, COTIZACION1, CUENTADEBE, CODCENTRO, IMPORTACION, CODCOMPROBANTE) " &
                 "VALUES (2693, 1, 1, 2692, 2, '2693', '2024-03-20', 7000, 2692, 2692, 1, 2693) " &
                 "INSERT INTO COMPRASDETALLE (CODCOMPRA, CODPRODUCTO, CANTIDADCOMPRA, COSTOUNITARIO) VALUES (2692, 2692, 4, 2500) " &
                 "INSERT INTO COMPRASDETALLE (CODCOMPRA, CODPRODUCTO, CANTIDADCOMPRA, COSTOUNITARIO) VALUES (2693, 2692, 1, 2) END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub LasComprasDelCentroSeSumanPorCuentaYMesEnLaMonedaElegida()
        Using New Cultura("es-PY")
            Dim informe As New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
            Dim centro = " AND CC.NUMCENTRO = 'C269' "
            Dim guaranies = informe.infResumenComprasMensualCosto("", "", "", "", "", "", "", "", "", "", 1, "1", "GUARANI", "1", 0, centro, "", "", 0, 1,
                                                                   "", "", "", "", "", "").Tables(0)
            Assert.Equal(1, guaranies.Rows.Count)
            Assert.Equal("5.1.2|03/2024|5|24000", Fila(guaranies.Rows(0)))

            Dim dolares = informe.infResumenComprasMensualCosto("", "", "", "", "", "", "", "", "", "", 2, "2", "DOLAR", "7.000", 2, centro, "", "", 0, 1,
                                                                "", "", "", "", "", "").Tables(0)
            Assert.Equal("5.1.2|03/2024|5|3,43", Fila(dolares.Rows(0)))

            Dim importadas = informe.infResumenComprasMensualImportCosto("", "", "", "", "", "", "", "", "", "", 1, "1", "GUARANI", "1", 0, centro, "", "", 0, 1,
                                                                         "", "", "", "", "", "").Tables(0)
            Assert.Equal("5.1.2|03/2024|1|14000", Fila(importadas.Rows(0)))
        End Using
    End Sub

    <Fact>
    Public Sub ConSoloElHastaComprobanteSeListanLasComprasHastaEse()
        Dim pantalla As New Stock.RangoCompraCuentaCosto
        pantalla.TextBox10.Text = "C1"
        pantalla.ArmarCondicion()
        Dim condiciones = CStr(GetType(Stock.RangoCompraCuentaCosto).GetField("condiciones", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pantalla))
        Using New Cultura("es-PY")
            Dim informe As New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
            Dim filas = informe.infResumenComprasMensualCosto("", "", "", "", "", "", "", "", "", "", 1, "1", "GUARANI", "1", 0, " AND CC.NUMCENTRO = 'C269' " & condiciones, "", "", 0, 1,
                                                              "", "", "", "", "", "").Tables(0)
            Assert.Equal("5.1.2|03/2024|4|10000", Fila(filas.Rows(0)))
        End Using
        pantalla.Dispose()
    End Sub

    <Fact>
    Public Sub UnaCompraSinModalidadDePagoNoSaleEntreLasDeCredito()
        Dim pantalla As New Stock.RangoCompraCuentaCosto
        pantalla.FlatRadioButton3.Checked = True
        pantalla.ArmarCondicion()
        Dim condiciones = CStr(GetType(Stock.RangoCompraCuentaCosto).GetField("condiciones", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pantalla))
        Dim informe As New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
        Dim filas = informe.infResumenComprasMensualCosto("", "", "", "", "", "", "", "", "", "", 1, "1", "GUARANI", "1", 0, " AND CC.NUMCENTRO = 'C269' " & condiciones, "", "", 0, 1,
                                                          "", "", "", "", "", "").Tables(0)
        Assert.Equal(0, filas.Rows.Count)
        pantalla.Dispose()
    End Sub

    Private Shared Function Fila(ByVal resultado As DataRow) As String
        Return resultado("NUMCUENTA").ToString & "|" & resultado("PERIODO").ToString & "|" & CDec(resultado("CANTIDAD")).ToString("0") & "|" & CDec(resultado("IMPORTE")).ToString("0.##")
    End Function

End Class
