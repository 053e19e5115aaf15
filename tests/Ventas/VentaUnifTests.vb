Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' What the unified sales screens (VentaUnif2022, VentaUnif_Anticipo_2023_para_probar) are the first to call:
''' the sales walked around the one shown, and what an estimate still holds of a product for its advance sales.
''' </summary>
<Collection("VentasBalanzaUnif")>
Public Class VentaUnifTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM VENTAS WHERE CODVENTA = 28801) BEGIN " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, ESTADO) SELECT 28800 + N, 28, CASE WHEN N = 4 THEN 5 ELSE 0 END FROM " &
                 "(SELECT 1 AS N UNION ALL SELECT 2 UNION ALL SELECT 3 UNION ALL SELECT 4 UNION ALL SELECT 5 UNION ALL SELECT 6 UNION ALL SELECT 7) S " &
                 "INSERT INTO PRESUPUESTOVENTASDETALLE (CODPRESUPUESTO, CODPRODUCTO, LINEANUMERO, CANTIDAD) VALUES (2881, 2890, 1, 6), (2881, 2890, 2, 4), (2881, 2891, 3, 5) " &
                 "INSERT INTO VENTASPRESUPUESTO (CODVENTA, CODPRESUPUESTO) VALUES (28801, 2881), (28804, 2881) " &
                 "INSERT INTO VENTASDETALLE (CODVENTA, CODPRODUCTO, LINEANUMERO, CANTIDADVENTA) VALUES (28801, 2890, 1, 3), (28801, 2891, 2, 1), (28804, 2890, 1, 2), (28802, 2890, 1, 9) END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub LasVentasSeRecorrenAlrededorDeLaMostradaSinLasAnuladas()
        Dim ventana = New SentVentas.Ventas().DTRecorrerCodigoOptimizado(28, 1, 2, 28805, 0, "S", 0)
        Assert.Equal({28802L, 28803L, 28805L, 28806L, 28807L}, ventana.Rows.Cast(Of DataRow).Select(Function(f) CLng(f(0))).ToArray)
    End Sub

    <Fact>
    Public Sub ElPresupuestoGuardaLoQueSusVentasNoAnuladasNoTomaron()
        Using New Cultura("es-PY")
            Assert.Equal(7D, New Funcion.Funcion().ExistenPendientesPorProducto(2881, 2890))
        End Using
    End Sub

End Class
