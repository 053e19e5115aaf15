Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' SentVentas.Ventas.Promocion as the warehouse sales screen (VentasLX) first calls it, with no sale type:
''' the discount of the promotion in force today for the product's line, whether the promotion is for cash
''' or for credit sales, and "0" when none is.
''' </summary>
<Collection("VentasModificaPromocionTarjeta")>
Public Class VentasPromocionTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM PROMOCION WHERE CODPROMOCION = 2701) " &
                                "INSERT INTO PROMOCION (CODPROMOCION, CODFAMILIA, CODLINEA, CODRUBRO, PORCENDESC, DESDEFECHA, HASTAFECHA, LUN, MAR, MIE, JUE, VIE, SAB, DOM, TIPOVENTA) " &
                                "VALUES (2701, NULL, 2701, NULL, 15, DATEADD(DAY, -1, GETDATE()), DATEADD(DAY, 1, GETDATE()), 1, 1, 1, 1, 1, 1, 1, 1)", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub DaElDescuentoDeLaPromocionDeCreditoYCeroSinPromocion()
        Dim ventas As New SentVentas.Ventas
        Assert.Equal("15", CStr(Val(ventas.Promocion(-1, 2701, -1))))
        Assert.Equal("0", ventas.Promocion(-1, 2702, -1))
    End Sub

End Class
