Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("VentasModificaPrecio")>
Public Class VentasModificaPrecioCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The price that the sale-change screen (Ventas_modifica) suggests for a product: the price of the sale's
''' branch and the priority asked comes first, read from the product's price rows with their branch.
''' </summary>
<Collection("VentasModificaPrecio")>
Public Class VentasModificaPrecioTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM PRECIO WHERE CODPRODUCTO = 3101) " &
                 "INSERT INTO PRECIO (CODPRODUCTO, CODEMPRESA, CODSUCURSAL, CODLISTA, CODMONEDA, CODPRIORIDAD, CODTIPOCLIENTE, PRECIOVENTA) " &
                 "VALUES (3101, 1, 2, 1, 1, 1, 1, 9000), (3101, 1, 1, 1, 1, 1, 1, 15000)", cnn).ExecuteNonQuery()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM TPYSTOCK WHERE CODTPY = 3102) BEGIN " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, NUMVENTA) VALUES (3102, 1, '001-001-0003102') " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (3102, 1, '3102', 'TARJETA') " &
                 "INSERT INTO TPYSTOCK (CODTPY, NUMPTY, CODPRODUCTO, CODVENTA) VALUES (3102, '5000', 3102, 3102) END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub SugiereElPrecioDeLaSucursalDeLaVenta()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Using pantalla As New Stock.Ventas_modifica
                pantalla.TextBox35.Tag = 1
                Assert.Equal(15000D, pantalla.SugerirPrecio(3101, 1, 1))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub UnaVentaSinRangosNoMuestraLosDeLaAnterior()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Using pantalla As New Stock.Ventas_modifica
                Dim cargar = GetType(Stock.Ventas_modifica).GetMethod("CargarRangoGenerados", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                pantalla.TextBox1.Text = "3102"
                cargar.Invoke(pantalla, Nothing)
                Assert.Equal(1, CType(pantalla.dgRangosGenerados.DataSource, DataTable).Rows.Count)
                pantalla.TextBox1.Text = "3103"
                cargar.Invoke(pantalla, Nothing)
                Assert.Null(pantalla.dgRangosGenerados.DataSource)
            End Using
        End Using
    End Sub

End Class
