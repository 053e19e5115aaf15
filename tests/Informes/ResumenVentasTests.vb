Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' SentInformes.Informes as Resumen de Ventas General calls it first: a product's units and amount
''' of a month are its sales less its returns of that month.
''' </summary>
<Collection("ExistenciaResumenRutas")>
Public Class ResumenVentasTests

    Private ReadOnly informe As New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 26001) BEGIN " &
                "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (26001, 1, 'I26-1', 'PRODUCTO I26') " &
                "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODMONEDA, NUMVENTA, FECHAVENTA, COTIZACION1) VALUES (26001, 1, 1, 1, 'I26', '2026-03-10', 1) " &
                "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTANETO) VALUES (26001, 1, 26001, 5, 100) " &
                "INSERT INTO DEVOLUCION (CODDEVOLUCION, CODEMPRESA, CODSUCURSAL, NUMDEVOLUCION, FECHADEVOLUCION) VALUES (26001, 1, 1, 'I26', '2026-03-20') " &
                "INSERT INTO DEVOLUCIONDETALLE (CODDEVOLUCION, LINEANUMERO, CODPRODUCTO, CANTIDADDEVUELTA, PRECIONETO) VALUES (26001, 1, 26001, 2, 100) END", cnn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub LasVentasDelMesSeResumenMenosLasDevoluciones()
        Dim filas = informe.infRangoResumenVentasGeneral(0, "", "", "", "", "", "", "", "", "", "", "", "", "01/03/2026", "31/03/2026", "", "", "", "", "", "", "", "",
                                                         "AND P.CODIGOBARRA = 'I26-1' ", "AND P.CODIGOBARRA = 'I26-1' ", 0, 0, 0).Tables("Detalle").Rows
        Assert.Equal(1, filas.Count)
        Assert.Equal(New Decimal() {3, 3, 300}, {CDec(filas(0)("Campo7")), CDec(filas(0)("Campo8")), CDec(filas(0)("Campo9"))})
    End Sub

    ''' <summary>Resumen de Ventas por Proveedor/Laboratorio: the voucher types run from the Desde box (TextBox11) to the Hasta box (TextBox10).</summary>
    <Fact>
    Public Sub ElRangoDeComprobantesVaDelDesdeAlHasta()
        Using pantalla As New Stock.RangoResumenVentaProvLab
            pantalla.TextBox11.Text = "FC1"
            pantalla.TextBox10.Text = "FC9"
            pantalla.ArmarCondicion()
            Dim condiciones = CStr(GetType(Stock.RangoResumenVentaProvLab).GetField("condiciones", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pantalla))
            Assert.Contains("TC.NUMTIPOCOMPRO >= 'FC1' AND TC.NUMTIPOCOMPRO <= 'FC9'", condiciones)
        End Using
    End Sub

End Class
