Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("VentasFarmacia")>
Public Class VentasFarmaciaCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' SentVentas.Ventas as the pharmacy sale screens (VentasFarmacia, VentasFarmaciaManuales) first call it:
''' the social support that a customer has for a product on the sale's date is offered until a sale
''' takes it up (APOYOSOCIAL.CODVENTA), with its suppliers' amounts as the discount line's price.
''' </summary>
<Collection("VentasFarmacia")>
Public Class VentasFarmaciaTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Valor("IF NOT EXISTS (SELECT 1 FROM APOYOSOCIAL WHERE CODAPOYO = 2727) BEGIN " &
              "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, ACTUALIZARSTOCK) VALUES (2727, 1, 'F2727', 'JARABE', 1, 1) " &
              "INSERT INTO APOYOSOCIAL (CODAPOYO, CODCLIENTE, CODPRODUCTO, CODSUCURSAL, CODEMPRESA, FECHA) VALUES (2727, 1, 2727, 1, 1, '2024-01-10') " &
              "INSERT INTO APOYOSOCIALDETALLE (CODAPOYO, CODPROVEEDOR, MONTO, LINEANUMERO) VALUES (2727, 1, 5000, 1) END")
    End Sub

    Private Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub ElApoyoSocialSeOfreceEnSuFechaHastaQueUnaVentaLoToma()
        Using New Cultura("es-PY")
            Dim ventas As New SentVentas.Ventas
            Assert.Equal(0L, ventas.RecuperaApoyoSocial(2727, "11/01/2024", 1, 1))
            Assert.Equal(2727L, ventas.RecuperaApoyoSocial(2727, "10/01/2024", 1, 1))
            Using detalle = ventas.ApoyoSocialDetalle(2727)
                Assert.True(detalle.Read())
                Assert.Equal("F2727|5000", detalle("CODIGOBARRAAPOYO") & "|" & CInt(detalle("PRECIOVENTA")))
            End Using
            Valor("UPDATE APOYOSOCIAL SET CODVENTA = 1 WHERE CODAPOYO = 2727")
            Assert.Equal(0L, ventas.RecuperaApoyoSocial(2727, "10/01/2024", 1, 1))
        End Using
    End Sub

End Class
