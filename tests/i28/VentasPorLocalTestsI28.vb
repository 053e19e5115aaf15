Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("i28")>
Public Class I28Collection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' SentInformes.Informes.infVentasPorLocal as Ventas por Local and its mother-code copy first call it:
''' the sales of each branch by product, or by mother code (the barcode's first six characters).
''' </summary>
<Collection("i28")>
Public Class VentasPorLocalTestsI28

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM VENTAS WHERE CODVENTA = 28) BEGIN " &
                 "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL) VALUES (28, 1, '28', 'LOCAL 28') " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (2801, 1, '280001A', 'REMERA ROJA') " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (2802, 1, '280001B', 'REMERA AZUL') " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, NUMVENTA, FECHAVENTA) VALUES (28, 1, 28, '001-001-0000028', '10/01/2024') " &
                 "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO) VALUES (28, 1, 2801, 2, 1000) " &
                 "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO) VALUES (28, 2, 2802, 3, 1000) END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub LasVentasSeSumanPorProductoOPorCodigoMadre()
        Dim informe As New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
        Dim porProducto = informe.infVentasPorLocal("AND S.NUMSUCURSAL = '28' ", False, "", "", "", "", "", "").Tables(0)
        Assert.Equal({"280001A 2", "280001B 3"}, porProducto.Rows.Cast(Of DataRow).Select(Function(f) f("CODIGOBARRA") & " " & CInt(f("CANTIDAD"))).ToArray)
        Dim porMadre = informe.infVentasPorLocal("AND S.NUMSUCURSAL = '28' ", True, "", "", "", "", "", "").Tables(0)
        Dim madre = Assert.Single(porMadre.Rows.Cast(Of DataRow))
        Assert.Equal("280001", madre("CODIGOBARRA"))
        Assert.Equal(5000D, CDec(madre("IMPORTE")))
    End Sub

End Class
