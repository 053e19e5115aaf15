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

End Class
