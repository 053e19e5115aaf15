Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("ComprasRemisiones")>
Public Class ComprasRemisionesCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' What Remisiones Duplicadas and Reimpresión Masiva first call: the sales that more than one delivery note in force
''' delivers (a voided note does not count), and the change and collector that a ticket's reprint takes from the cash entry
''' that collected the sale (the sale's own collector and no change when none did).
''' </summary>
<Collection("ComprasRemisiones")>
Public Class RemisionesTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM VENTAS WHERE CODVENTA = 2661) BEGIN " &
                 "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL) VALUES (266, 1, '266', 'LOCAL 266') " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (2661, 1, '266001', 'CEMENTO') " &
                 "INSERT INTO COBRADOR (CODCOBRADOR, DESCOBRADOR) VALUES (2661, 'CAJERO') " &
                 "INSERT INTO COBRADOR (CODCOBRADOR, DESCOBRADOR) VALUES (2662, 'COBRADOR CALLE') " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, NUMVENTA, FECHAVENTA, CODCOBRADOR) VALUES (2661, 1, 266, '001-001-0002661', '10/01/2024', 2662) " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, NUMVENTA, FECHAVENTA, CODCOBRADOR) VALUES (2662, 1, 266, '001-001-0002662', '10/01/2024', 2662) " &
                 "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA) VALUES (2661, 1, 2661, 10) " &
                 "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA) VALUES (2662, 1, 2661, 4) " &
                 "INSERT INTO REMISION (CODREMISION, CODVENTA, CODEMPRESA, NUMREMISION, ESTADO) VALUES (2661, 2661, 1, '001-001-0000001', 0) " &
                 "INSERT INTO REMISION (CODREMISION, CODVENTA, CODEMPRESA, NUMREMISION, ESTADO) VALUES (2662, 2661, 1, '001-001-0000002', 0) " &
                 "INSERT INTO REMISION (CODREMISION, CODVENTA, CODEMPRESA, NUMREMISION, ESTADO) VALUES (2663, 2662, 1, '001-001-0000003', 0) " &
                 "INSERT INTO REMISION (CODREMISION, CODVENTA, CODEMPRESA, NUMREMISION, ESTADO) VALUES (2664, 2662, 1, '001-001-0000004', 1) " &
                 "INSERT INTO CAJAINGRESOS (CODINGRESO, VUELTO, CODCOBRADOR) VALUES (2661, 5000, 2661) " &
                 "INSERT INTO CAJAFACTURASCOBRADAS (CODINGRESO, CODVENTA) VALUES (2661, 2661) END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub SoloSeListanLasVentasConMasDeUnaRemisionVigente()
        Dim informe As New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
        Dim filas = informe.infEntregasDuplicadas("", "", "TODOS", "", " AND S.NUMSUCURSAL = '266'").Tables(0)
        Assert.Equal({"001-001-0002661 001-001-0000001", "001-001-0002661 001-001-0000002"},
                     filas.Rows.Cast(Of DataRow).Select(Function(f) f("NUMVENTA") & " " & f("NUMREMISION")).ToArray)
    End Sub

    <Fact>
    Public Sub LaReimpresionTomaElVueltoYElCobradorDeLaCajaOElDeLaVenta()
        Dim ventas As New SentVentas.Ventas
        Dim cobrada = ventas.DsRecorrerDescripcionParaReimpresion(2661).Rows(0)
        Assert.Equal(5000D, CDec(cobrada("VUELTO")))
        Assert.Equal("CAJERO", cobrada("DESCOBRADOR"))
        Dim sinCaja = ventas.DsRecorrerDescripcionParaReimpresion(2662).Rows(0)
        Assert.Equal(0D, CDec(sinCaja("VUELTO")))
        Assert.Equal("COBRADOR CALLE", sinCaja("DESCOBRADOR"))
    End Sub

End Class
