Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("VentasModificaPromocionTarjeta")>
Public Class VentasModificaPromocionTarjetaCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' SentInformes.Informes.infVentaTarjetaCredito as Ventas con Tarjetas de Crédito first calls it: the
''' card coupons with which the sales were collected, each in the report's currency.
''' </summary>
<Collection("VentasModificaPromocionTarjeta")>
Public Class VentasTarjetaTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM VENTAS WHERE CODVENTA = 27) BEGIN " &
                 "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE) VALUES (27, 1, 'C27', 'GOMEZ', 'ANA') " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, NUMVENTA, FECHAVENTA) VALUES (27, 1, 1, 27, '001-001-0000027', '10/01/2024') " &
                 "INSERT INTO CAJAINGRESOS (CODINGRESO) VALUES (27) " &
                 "INSERT INTO CAJAFACTURASCOBRADAS (CODINGRESO, CODVENTA) VALUES (27, 27) " &
                 "INSERT INTO TIPOTARJETA (CODTARJETA, CODEMPRESA, NUMTIPOTARJE, DESTARJETA) VALUES (27, 1, '27', 'VISA') " &
                 "INSERT INTO CAJATARJETAS (CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, CODMONEDA, COTIZACION1) VALUES (1, 27, 27, '4111', 70000, 1, 1) END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub ElCuponSaleEnLaMonedaDelInforme()
        Using New Cultura("es-PY")
            Dim informe As New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
            Dim filas = informe.infVentaTarjetaCredito("001", "001", "01/01/2024", "31/01/2024", 2, "DOLAR", "7000", 2, "", "", "",
                                                       "AND CL.NUMCLIENTE = 'C27' ", 1).Tables(0)
            Dim cupon = Assert.Single(filas.Rows.Cast(Of DataRow))
            Assert.Equal("VISA", cupon("TARJETA"))
            Assert.Equal(10D, CDec(cupon("IMPORTE")))
        End Using
    End Sub

End Class
