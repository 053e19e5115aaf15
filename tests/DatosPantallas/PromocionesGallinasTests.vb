Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' The data parts that the screens P and T are the first to call: a product's or subcategory's
''' promotion (Promociones) and the hens' production that the Gallina screens keep as the chickens'
''' one is kept (ProduccionPollo on PRODUCCIONGALLINA).
''' </summary>
<CollectionDefinition("PromocionesGallinas")>
Public Class PromocionesGallinasCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("PromocionesGallinas")>
Public Class PromocionesGallinasTests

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
    Public Sub Promociones_SeGuardanCambianYSeEliminan()
        Using New Cultura("es-PY")
            Dim promociones As New SentPromociones.Promociones
            ' A product's promotion: from 2 units on, 1 bonus unit, for branch 1 and price list 1.
            Assert.True(promociones.Insertar(1, 25001, 1, "1000", 1, "01/01/2026", "31/12/2026", 0, "2", "1", "0", 1, "10", 0, 0, 1))
            Dim codigo As Long = CLng(Ejecutar("SELECT MAX(CODPROMOCION) FROM PROMOCIONES WHERE CODPRODUCTO = 25001"))
            Assert.Equal("2.00000|1.00000|1", CStr(Ejecutar("SELECT CAST(CANTIDADPRO AS VARCHAR(20)) + '|' + CAST(CANTIDADBON AS VARCHAR(20)) + '|' + CAST(CODLISTA AS VARCHAR(9)) " &
                                                            "FROM PROMOCIONES WHERE CODPROMOCION = " & codigo)))
            ' Changed: the bonus becomes a 5 % discount; the promotion keeps its code.
            Assert.True(promociones.Modificar(codigo, 1, 25001, 1, "1000", 1, "01/01/2026", "31/12/2026", 0, "2", "0", "5", 1, "10", 0, 0, 1))
            Assert.Equal("0.00000|5.00000", CStr(Ejecutar("SELECT CAST(CANTIDADBON AS VARCHAR(20)) + '|' + CAST(PORCENTAJEDESCUENTO AS VARCHAR(20)) FROM PROMOCIONES WHERE CODPROMOCION = " & codigo)))
            ' A subcategory's promotion names the subcategory, not a product, under the next code.
            Assert.True(promociones.Insertar_subCat(1, 25, 1, "500", 1, "01/01/2026", "31/12/2026", 0, "3", "1", "0", 1, "0", 0, 0, 1))
            Assert.Equal(1, CInt(Ejecutar("SELECT COUNT(*) FROM PROMOCIONES WHERE CODSUBCATEGORIA = 25 AND CODPRODUCTO IS NULL AND CODPROMOCION = " & codigo + 1)))
            Assert.True(promociones.EliminarPROMOCIONES(codigo, 25001, "01/01/2026", "31/12/2026", 1, 1, 0))
            Assert.Equal(0, CInt(Ejecutar("SELECT COUNT(*) FROM PROMOCIONES WHERE CODPROMOCION = " & codigo)))
            Assert.Equal(1, CInt(Ejecutar("SELECT COUNT(*) FROM PROMOCIONES WHERE CODSUBCATEGORIA = 25")))
        End Using
    End Sub

    <Fact>
    Public Sub Gallinas_SeLeenYSeCierranEnSuTabla()
        Ejecutar("INSERT INTO PRODUCCIONPOLLO (CODPRODUCCION, CODEMPRESA, CODSUCURSAL, CANTIDADCOMPRADA, CANTIDADDEVUELTA, CANTIDADTRANSFERIDA, CANTIDADMUERTA, COSTOINICIAL) " &
                 "VALUES (25, 1, 1, 100, 0, 0, 0, 10) " &
                 "INSERT INTO PRODUCCIONGALLINA (CODPRODUCCION, CODEMPRESA, CODSUCURSAL, CANTIDADCOMPRADA, CANTIDADDEVUELTA, CANTIDADTRANSFERIDA, CANTIDADMUERTA, COSTOINICIAL) " &
                 "VALUES (25, 1, 1, 40, 0, 0, 0, 20)")
        Using New Cultura("es-PY")
            Dim produccion As New SentProduccionPollo.ProduccionPollo
            Assert.Equal(40D, CDec(produccion.DsProduccionActualGallina(25).Rows(0)("CANTIDADCOMPRADA")))
            ' After a hens' member the chickens' members read their own table again.
            Assert.Equal(100D, CDec(produccion.DsProduccionActual(25).Rows(0)("CANTIDADCOMPRADA")))
            Assert.True(produccion.ProcesarGallinas(25, "25", "15/12/2026", "CASA CENTRAL", 1, 1))
        End Using
        Assert.Equal(1, CInt(Ejecutar("SELECT COUNT(*) FROM PRODUCCIONGALLINA WHERE CODPRODUCCION = 25 AND FECHAFIN = '20261215'")))
        Assert.Equal(1, CInt(Ejecutar("SELECT COUNT(*) FROM PRODUCCIONPOLLO WHERE CODPRODUCCION = 25 AND FECHAFIN IS NULL")))
    End Sub

    <Fact>
    Public Sub TarjetasDeUnaTransferencia_SeCuentanLasQueSiguenEnStock()
        Ejecutar("INSERT INTO TRANFERENCIA (CODTRANSFERENCIA, CODEMPRESA, NUMTRANSFERENCIA) VALUES (25, 1, 'T25') " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (25002, 1, '25002', 'TARJETA I25') " &
                 "INSERT INTO TPYSTOCK (CODTPY, NUMPTY, CODPRODUCTO, CODSUCURSAL, ESTADO, CODTRANSFERENCIA) VALUES (2501, '0001', 25002, 2, 0, 25), (2502, '0002', 25002, 2, 1, 25), (2503, '0003', 25002, 2, 0, 25)")
        Dim transferencias As New SentTransferencias.Transferencias
        ' Three cards went, one of them sold since: the line may not go (the screen compares the two rows).
        Dim disponibles = transferencias.VerificarDisponibilidadParaEliminar(25002, 25, 0)
        Assert.Equal({3D, 2D}, disponibles.Rows.Cast(Of DataRow).Select(Function(f) CDec(f("CANTIDAD"))).ToArray)
        Assert.Equal(2D, transferencias.CargarSubdetalleOtro(25, 0))
        Dim rango As DataRow = transferencias.CargarRangosGenerados(25, 0).Rows(0)
        Assert.Equal("T25|0001|0003|2|3", String.Join("|", rango("NUMTRANSFERENCIA"), rango("Rango1"), rango("Rango2"), rango("Cantidad"), rango("CantidadTotal")))
    End Sub

    <Fact>
    Public Sub ChequesYDocumentoDelCliente_QueLosPresupuestosVerifican()
        Ejecutar("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, RUC, NUMCEDULA) VALUES (2501, 1, 'C2501', '', '') " &
                 "INSERT INTO ESTADOCHEQUE (CODESTADO, CODEMPRESA, NUMESTADO, DESESTADO) VALUES (2501, 1, '0', 'EN CARTERA'), (2502, 1, '3', 'RECHAZADO') " &
                 "INSERT INTO COBRANZAS (CODCOBRANZA, CODEMPRESA, CODCLIENTE) VALUES (2501, 1, 2501) " &
                 "INSERT INTO CHEQUERECIBIDO (CODCOBRANZA, CODEMPRESA, CODESTADO, NUMCHEQUE, FECHAVCTO) VALUES " &
                 "(2501, 1, 2502, 'R1', '20260101'), (2501, 1, 2501, 'V1', '20260101'), (2501, 1, 2501, 'F1', DATEADD(DAY, 30, GETDATE()))")
        Dim funciones As New Funcion.Funcion
        ' One bounced cheque; of the two in the portfolio only the one already due counts as not deposited.
        Assert.Equal("1", funciones.ChequeRechazado("C2501", 1))
        Assert.Equal("1", funciones.ChequeNodepositado("C2501", 1))
        Assert.Equal("0", funciones.ChequeRechazado("C9999", 1))
        ' Type 0 sets the RUC, type 1 the identity number; an unknown customer is not updated.
        Dim ventas As New SentVentas.Ventas
        Assert.True(ventas.ActualizaRucCI(2501, "80012345-6", "", 0, 1))
        Assert.True(ventas.ActualizaRucCI(2501, "", "1234567", 1, 1))
        Assert.False(ventas.ActualizaRucCI(9999, "1-1", "", 0, 1))
        Assert.Equal("80012345-6|1234567", CStr(Ejecutar("SELECT RTRIM(RUC) + '|' + RTRIM(NUMCEDULA) FROM CLIENTES WHERE CODCLIENTE = 2501")))
    End Sub
End Class
