Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("VentasPorLocalPunto")>
Public Class VentasPorLocalPuntoCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' SentInformes.Informes.infVentasPorLocal and infVentasyDevoluciones as Ventas por Local (and its mother-code copy) and Ventas y Devoluciones first call them:
''' the sales of each branch by product, or by mother code (the barcode's first six characters), and the returns of the sales by brand.
''' </summary>
<Collection("VentasPorLocalPunto")>
Public Class VentasPorLocalTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM VENTAS WHERE CODVENTA = 28) BEGIN " &
                 "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL) VALUES (28, 1, '28', 'LOCAL 28') " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (2801, 1, '280001A', 'REMERA ROJA') " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (2802, 1, '280001B', 'REMERA AZUL') " &
                 "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE) VALUES (28, 1, 'C28', 'PAEZ', 'LUIS') " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, NUMVENTA, FECHAVENTA) VALUES (28, 1, 28, 28, '001-001-0000028', '10/01/2024') " &
                 "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO) VALUES (28, 1, 2801, 2, 1000) " &
                 "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO) VALUES (28, 2, 2802, 3, 1000) " &
                 "INSERT INTO MARCA (CODMARCA, CODEMPRESA, NUMMARCA, DESMARCA) VALUES (28, 1, '28', 'MARCA 28') " &
                 "UPDATE PRODUCTOS SET CODMARCA = 28 WHERE CODPRODUCTO IN (2801, 2802) " &
                 "INSERT INTO DEVOLUCION (CODDEVOLUCION, CODEMPRESA, CODVENTA) VALUES (28, 1, 28) " &
                 "INSERT INTO DEVOLUCIONDETALLE (CODDEVOLUCION, LINEANUMERO, CODPRODUCTO, CANTIDADDEVUELTA, PRECIOBRUTO) VALUES (28, 1, 2802, 1, 1000) END", cnn).ExecuteNonQuery()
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

    <Fact>
    Public Sub LasVentasYSusDevolucionesSeSumanPorMarca()
        Dim informe As New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
        Dim filas = informe.infVentasyDevoluciones(" (V.FECHAVENTA BETWEEN CAST('2024-01-01' AS DATETIME) AND CAST('2024-01-31' AS DATETIME)) AND M.NUMMARCA IN ('28')", False, "", "", "", "").Tables(0)
        Dim marca = Assert.Single(filas.Rows.Cast(Of DataRow))
        Assert.Equal(5D, CDec(marca("VENDIDO")))
        Assert.Equal(1D, CDec(marca("DEVUELTO")))
        Dim porProducto = informe.infVentasyDevoluciones(" (V.FECHAVENTA BETWEEN CAST('2024-01-01' AS DATETIME) AND CAST('2024-01-31' AS DATETIME)) AND M.NUMMARCA IN ('28')", True, "", "", "", "").Tables(0)
        Assert.Equal(2, porProducto.Rows.Count)
    End Sub

End Class
