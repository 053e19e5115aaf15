Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.Shared
Imports Xunit

''' <summary>
''' The sales ranking of ReportesGraficos: Graficos fills the DsInforme data set (101's
''' DsInforme.xsd) from the sales on the SQL Server stand-in, and its report class exports the rows.
''' </summary>
<Collection("SqlServer")>
Public Class GraficosTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Sub Ejecutar(ByVal sql As String)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand(sql, cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub ElRankingDeVendedores_LlegaDelDataSetAlInformeExportado()
        Ejecutar("INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (901, 1, '901', 'BETO'), (902, 1, '902', 'ANA')")
        Ejecutar("INSERT INTO VENTAS (CODVENTA, CODVENDEDOR, CODSUCURSAL, TOTALGRAVADA, TOTALEXENTA, TOTALIVA, TOTALDESCUENTO, COTIZACION1) VALUES (9001, 901, 1, 500, 0, 50, 0, 1), (9002, 902, 1, 900, 200, 90, 100, 1)")
        Ejecutar("INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, COSTOULTIMO) VALUES (9001, 1, 1, 1, 400), (9002, 1, 1, 2, 300)")

        Dim graficos As New ReportesGraficos.Graficos
        graficos.empCodigo = 1
        graficos.empDescripcion = "EMPRESA"
        Dim ds = graficos.infRankingVendedoresUtilidad("1", "1", "", "", "", "", "", "", "", "", "", "", "", "01/01/2024", "31/12/2024", "901", "902",
                                                       0, " AND VE.CODVENDEDOR BETWEEN 901 AND 902 ", 1, 10, 0, 0)
        Dim reporte As New ReportesGraficos.infVendedorUtilidad
        reporte.SetDataSource(ds)

        Dim lineas As String()
        Using lector As New StreamReader(reporte.ExportToStream(ExportFormatType.CharacterSeparatedValues))
            lineas = lector.ReadToEnd().Split({Environment.NewLine}, StringSplitOptions.None)
        End Using
        ' Detalle: seller, place, gross, net, cost, rank, profit and profit on sales, best first.
        Dim detalle = Array.IndexOf(lineas, "Campo1,Campo2,Campo3,Campo4,Campo5,Campo6,Campo7,Campo8,Campo9,Campo10,Campo11,Numero2,Numero3,Numero4,Numero5,Numero6,Numero7")
        Assert.True(detalle >= 0, String.Join(Environment.NewLine, lineas))
        Assert.Equal(",,,,,,,,902,ANA,0,1090,1000,600,1,400,40", lineas(detalle + 1))
        Assert.Equal(",,,,,,,,901,BETO,1,550,500,400,2,100,20", lineas(detalle + 2))
        Assert.Contains("Los 10 Vendedores con más Utilidad", lineas(1))
    End Sub

End Class
