Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("VentasPDV")>
Public Class VentasPDVCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' sentTipoListaPrecio.TipoListaPrecio.ListaDisponiblePorCobrador as the point-of-sale screen (VentasPDVnuevo)
''' first calls it when a price list is chosen: only the lists given to the collector pass.
''' </summary>
<Collection("VentasPDV")>
Public Class VentasPDVTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("DELETE FROM COBRADORTIPOLISTA WHERE CODCOBRADOR IN (2801, 2802); " &
                                "INSERT INTO COBRADORTIPOLISTA (CODCOBRADOR, CODLISTA) VALUES (2801, 1); INSERT INTO COBRADORTIPOLISTA (CODCOBRADOR, CODLISTA) VALUES (2802, 2)", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub SoloLasListasDelCobradorEstanDisponibles()
        Dim listas As New sentTipoListaPrecio.TipoListaPrecio
        Assert.True(listas.ListaDisponiblePorCobrador(2801, 1))
        Assert.False(listas.ListaDisponiblePorCobrador(2801, 2))
        Assert.False(listas.ListaDisponiblePorCobrador(2803, 1))
    End Sub

End Class
