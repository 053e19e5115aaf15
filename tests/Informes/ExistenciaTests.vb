Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' SentInformes.Informes as Existencia de Productos Detallado Reconstruido calls it first: a deposit's
''' stock at the end of the cut-off day is its stock now less what moved after that day.
''' </summary>
<Collection("ExistenciaResumenRutas")>
Public Class ExistenciaTests

    Private ReadOnly informe As New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 26201) BEGIN " &
                "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL, CODSUCURSALPERTENECE, ESTADO2) VALUES (26201, 1, 261, 'DEPOSITO I26', 1, 1) " &
                "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (26201, 1, 'I26-2', 'PRODUCTO I26') " &
                "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (26201, 26201, 10) " &
                "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, NUMVENTA, FECHAVENTA) VALUES (26201, 1, 26201, 'I26-A', '2026-05-20') " &
                "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA) VALUES (26201, 1, 26201, 2) " &
                "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, NUMVENTA, FECHAVENTA) VALUES (26202, 1, 26201, 'I26-B', '2026-06-01') " &
                "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA) VALUES (26202, 1, 26201, 3) END", cnn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub ElStockAlCorteEsElDeHoyMenosLoQueSeMovioDespues()
        Dim filas = informe.infRangoExistenciaDetalladoReconstruido("", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "AND P.CODIGOBARRA = 'I26-2' ", "",
                                                                    0, 0, 0, 0, False, "31/05/2026", 0).Tables("Detalle").Rows
        Assert.Equal(1, filas.Count)
        Assert.Equal({"261", "DEPOSITO I26", "CASA CENTRAL"}, {CStr(filas(0)("Campo12")), CStr(filas(0)("Campo10")), CStr(filas(0)("Campo15"))})
        Assert.Equal(13D, CDec(filas(0)("Numero1")))
    End Sub

End Class
