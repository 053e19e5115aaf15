Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' The purchase as Ingreso de Producto Terminado is the first screen to save it
''' (SentCompra.Compra.insertar): the goods come into the branch's stock and a credit leaves its
''' instalments to pay; its lines are read back as the screen loads them.
''' </summary>
<Collection("Inventario")>
Public Class IngresoProductoTerminadoTests
    Private ReadOnly db As SqlServerFixture

    Public Sub New(ByVal db As SqlServerFixture)
        Me.db = db
    End Sub

    Private Function Sql(ByVal texto As String) As Object
        Using cnn As New SqlConnection(db.ConnectionString)
            cnn.Open()
            Return New SqlCommand(texto, cnn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub UnaCompraACreditoSumaAlStockDeLaSucursalYDejaSusCuotas()
        ' The branch already holds 3 of the first product, none of the second.
        Sql("INSERT INTO IVA (CODIVA, COHEFICIENTE) VALUES (22101, 11) " &
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODIVA) VALUES (22101, 'PT1', 'TERMINADO 1', 22101), (22102, 'PT2', 'TERMINADO 2', 22101) " &
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (22101, 1, 3)")
        Dim lineas As New DataTable
        For Each columna As String In {"CodProducto", "cantidad", "costo", "costobruto", "UltimoCosto", "poriva", "costopromedio", "costoppmaestro", "sugemayo", "sugedeta"}
            lineas.Columns.Add(columna)
        Next
        lineas.Rows.Add("22101", "2,5", "1.000", "1.000", "1.000", "10", "900", "900", "0", "0")
        lineas.Rows.Add("22102", "4", "500", "500", "500", "10", "500", "500", "0", "0")
        Dim cuotas As New DataTable
        For Each columna As String In {"cuota", "importe", "vencimiento"}
            cuotas.Columns.Add(columna)
        Next
        cuotas.Rows.Add("1", "2.250", "02/04/2024")
        cuotas.Rows.Add("2", "2.250", "02/05/2024")
        Dim codigo As Long
        Using New Cultura("es-PY")
            codigo = New SentCompra.Compra().insertar(1, 1, 1, 1, 1, 1, "001-001-0022101", "02/03/2024", "02/03/2024", "1", "1", "0", "4500", "409.09", "4500", "4500", "0", "",
                                                      lineas, cuotas, "127.0.0.1", 0, 0, 1, New DataTable, False, "", "", New DataTable, 0, "0")
        End Using
        Assert.NotEqual(0L, codigo)
        Assert.Equal(5.5D, CDec(Sql("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 22101 AND CODSUCURSAL = 1")))
        Assert.Equal(4D, CDec(Sql("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 22102 AND CODSUCURSAL = 1")))
        Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM COMPRASDETALLE WHERE CODCOMPRA = " & codigo)))
        Assert.Equal(4500D, CDec(Sql("SELECT SUM(SALDOCUOTA) FROM FACTURAPAGAR WHERE CODCOMPRA = " & codigo)))
        ' Read back as its screen loads it (a failing query shows its message box, closed here): both lines.
        Dim leidas As Integer
        Sesion.Cerrar(Sub()
                          Using lector = New SentCompra.Compra().drDetalle(codigo)
                              While lector IsNot Nothing AndAlso lector.Read()
                                  leidas += 1
                              End While
                          End Using
                      End Sub)
        Assert.Equal(2, leidas)
    End Sub

End Class
