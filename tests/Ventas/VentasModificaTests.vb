Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' SentVentas.Ventas.MODIFICAR_CABECERA as the sale-change screen (Ventas_modifica) first calls it: the
''' header changed, the payment lines of the sale's income replaced, and its instalments written again only
''' while none of them is collected.
''' </summary>
<Collection("VentasModificaPromocionTarjeta")>
Public Class VentasModificaTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Ejecutar("IF NOT EXISTS (SELECT 1 FROM VENTAS WHERE CODVENTA = 2701) BEGIN " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, NUMVENTA, FECHAVENTA) VALUES (2701, 1, 1, 1, '001-001-0002701', '10/01/2024') " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, NUMVENTA, FECHAVENTA) VALUES (2702, 1, 1, 1, '001-001-0002702', '10/01/2024') " &
                 "INSERT INTO FACTURACOBRAR (CODVENTA, CODNUMEROCUOTA, IMPORTECUOTA, SALDOCUOTA) VALUES (2701, 1, 100000, 100000) " &
                 "INSERT INTO FACTURACOBRAR (CODVENTA, CODNUMEROCUOTA, IMPORTECUOTA, SALDOCUOTA) VALUES (2702, 1, 100000, 40000) " &
                 "INSERT INTO FACTURAAFECTADA (CODVENTA, CODCOBRANZA, IMPORTE) VALUES (2702, 1, 60000) " &
                 "INSERT INTO CAJAINGRESOS (CODINGRESO, NUMCAJA) VALUES (2701, 1) " &
                 "INSERT INTO CAJAFACTURASCOBRADAS (CODINGRESO, CODVENTA) VALUES (2701, 2701) " &
                 "INSERT INTO CAJAFORMACOBRO (CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, IMPORTE) VALUES (1, 2701, 1, 1, 100000) END")
    End Sub

    <Fact>
    Public Sub CambiaLaCabeceraElCobroYLasCuotasNoCobradas()
        Using New Cultura("es-PY")
            Dim ventas As New SentVentas.Ventas
            Assert.True(Modificar(ventas, 2701, "001-001-0009999"))
            Assert.True(Modificar(ventas, 2702, "001-001-0002702"))
        End Using
        Assert.Equal("001-001-0009999", Leer("SELECT RTRIM(NUMVENTA) FROM VENTAS WHERE CODVENTA = 2701"))
        Assert.Equal("2|120000", Leer("SELECT CAST(COUNT(*) AS VARCHAR(10)) + '|' + CAST(CAST(SUM(IMPORTE) AS INT) AS VARCHAR(20)) FROM CAJAFORMACOBRO WHERE CODINGRESO = 2701"))
        Assert.Equal("2", Leer("SELECT COUNT(*) FROM FACTURACOBRAR WHERE CODVENTA = 2701"))
        ' The collected sale keeps its instalment and what is left of it.
        Assert.Equal("40000", Leer("SELECT CAST(CAST(SUM(SALDOCUOTA) AS INT) AS VARCHAR(20)) FROM FACTURACOBRAR WHERE CODVENTA = 2702"))
    End Sub

    ''' <summary>The sale changed as the screen hands it: two instalments and two payment lines (cash 100.000, card 20.000).</summary>
    Private Shared Function Modificar(ByVal ventas As SentVentas.Ventas, ByVal codigo As Long, ByVal numero As String) As Boolean
        Dim cuotas As New DataTable
        For Each columna In {"Cuota", "Importe", "Vencimiento"}
            cuotas.Columns.Add(columna)
        Next
        cuotas.Rows.Add("1", "60.000", "10/02/2024")
        cuotas.Rows.Add("2", "60.000", "10/03/2024")
        Dim formas As New DataTable
        For Each columna In {"Linea", "CodForCobro", "CodMoneda", "Cotizacion1", "Cotizacion2", "ImporteFormaCobro"}
            formas.Columns.Add(columna)
        Next
        formas.Rows.Add("1", "1", "1", "1", "1", "100.000")
        formas.Rows.Add("2", "3", "1", "1", "1", "20.000")
        Dim lineas = Function()
                         Dim t As New DataTable
                         t.Columns.Add("Linea", GetType(Long))
                         Return t
                     End Function
        Return ventas.MODIFICAR_CABECERA(codigo, 1, 1, 1, cuotas, formas, lineas(), lineas(), lineas(), "", 1, numero, "15/01/2024", "1", "1", 1, "0", 1, 1)
    End Function

    Private Sub Ejecutar(ByVal consulta As String)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand(consulta, cnn).ExecuteNonQuery()
        End Using
    End Sub

    Private Function Leer(ByVal consulta As String) As String
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return CStr(New SqlCommand(consulta, cnn).ExecuteScalar())
        End Using
    End Function

End Class
