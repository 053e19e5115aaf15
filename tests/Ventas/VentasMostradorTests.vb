Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("VentasMostrador")>
Public Class VentasMostradorCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The counter sale's rules in SentVentas.Ventas that VentasMinoristas, VentasMinoristasCaja and VentasMayoristas
''' are the first to call: a line's stock check, and SEDECO's rounding of a total that the cash falls short of.
''' </summary>
<Collection("VentasMostrador")>
Public Class VentasMostradorTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 2891) BEGIN " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CONTROLASTOCK) VALUES (2891, 1, '2891', 'ARROZ', 1) " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CONTROLASTOCK) VALUES (2892, 1, '2892', 'SERVICIO', 0) " &
                 "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (2891, 1, 5) END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Lineas(ByVal ParamArray filas As String()()) As DataTable
        Dim detalle As New DataTable("detVentas")
        For Each columna In {"Lin", "CodProducto", "Cantidad", "Precioventaneto", "Exenta", "Gravada", "Iva", "SEDECO"}
            detalle.Columns.Add(columna, GetType(String))
        Next
        For Each fila In filas
            detalle.Rows.Add(fila)
        Next
        Return detalle
    End Function

    <Fact>
    Public Sub ElStockDeUnaLineaDescuentaLasOtrasLineasDelProducto()
        Dim ventas As New SentVentas.Ventas
        Dim detalle = Lineas({"1", "2891", "2", "1000", "0", "2000", "182", "0"}, {"2", "2892", "1", "500", "500", "0", "0", "0"}, {"3", "2891", "1", "1000", "0", "1000", "91", "0"})
        Using New Cultura("es-PY")
            Assert.Equal(3D, ventas.calcularCantLinea(detalle, 0, 0, 2891))
            Assert.Equal(2D, ventas.calcularCantLinea(detalle, 2, 3, 2891)) ' the line being changed is left out
            Assert.True(ventas.condicionControlStock(2891, 1, 1, "VentasMinoristas"))
            Assert.False(ventas.condicionControlStock(2892, 1, 1, "VentasMinoristas"))
            Assert.Equal(2D, ventas.verificarExistencia(2891, 1, "1", 3D, 0, 1, "VentasMinoristas"))
            Assert.Equal(-1D, ventas.verificarExistencia(2891, 1, "1", 6D, 0, 1, "VentasMinoristas"))
            Assert.Equal(0D, ventas.verificarExistencia(2891, 2, "1", 0D, 0, 1, "VentasMinoristas")) ' no stock in that branch
            Assert.True(ventas.verificarExistencia(2891, 2, "1", 0D, 1, 1, "VentasMinoristas") > 1000D) ' negative stock allowed
        End Using
    End Sub

    <Fact>
    Public Sub ElRedondeoSedecoDescuentaLoQueFaltaYSeRevierte()
        Dim ventas As New SentVentas.Ventas
        Using New Cultura("es-PY")
            Dim detalle = Lineas({"1", "2892", "1", "500", "500", "0", "0", "0"}, {"2", "2891", "2", "5015", "0", "10030", "912", "0"})
            Assert.Null(ventas.AgregarDescuentoSedeco(10600D, detalle, "VentasMinoristas", 1)) ' the cash covers the total
            Assert.Null(ventas.AgregarDescuentoSedeco(10400D, detalle, "VentasMinoristas", 1)) ' short by more than the smallest coin
            Dim fila = ventas.AgregarDescuentoSedeco(10500D, detalle, "VentasMinoristas", 1)
            Assert.Equal(1, CInt(fila))
            Assert.Equal(-30D, CDec(detalle.Rows(1)("SEDECO")))
            Assert.Equal(10000D, CDec(detalle.Rows(1)("Gravada")))
            Assert.Equal(5000D, CDec(detalle.Rows(1)("Precioventaneto")))
            Assert.Equal(909D, Math.Round(CDec(detalle.Rows(1)("Iva")))) ' the VAT in proportion
            ventas.revertirDescuentoSedeco(fila, 0, detalle, "VentasMinoristas", 1)
            Assert.Equal({"0", "10030", "912"}, {CDec(detalle.Rows(1)("SEDECO")).ToString, CDec(detalle.Rows(1)("Gravada")).ToString, CDec(detalle.Rows(1)("Iva")).ToString})
        End Using
    End Sub

End Class
