Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("VentasManuales")>
Public Class VentasManualesCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' SentVentas.Ventas.InsertarNuevoManual as the manual sale screen (VentasManuales) first calls it: the
''' sale saved through the full insertar keeps the number written on the invoice, and the work order, the
''' ACR transfer and the TPY cards of its range become this sale's.
''' </summary>
<Collection("VentasManuales")>
Public Class VentasManualesTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        ' The machine's point of issue, by which the full insertar numbers the sale before the written number replaces it.
        Ejecutar("IF NOT EXISTS (SELECT 1 FROM TPYSTOCK WHERE CODPRODUCTO = 1801) " &
                 "INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, ULTIMO) VALUES ('127.0.0.18', 1, 1, 1, 0) " &
                 "INSERT INTO TPYSTOCK (CODTPY, CODPRODUCTO, NUMPTY) VALUES (18011, 1801, '00000000101') INSERT INTO TPYSTOCK (CODTPY, CODPRODUCTO, NUMPTY) VALUES (18012, 1801, '00000000102') " &
                 "INSERT INTO TPYSTOCK (CODTPY, CODPRODUCTO, NUMPTY) VALUES (18013, 1801, '00000000103')")
    End Sub

    <Fact>
    Public Sub GuardaElNumeroEscritoLaOrdenLaTransferenciaYLasTarjetas()
        Dim lineas As New DataTable
        For Each columna In {"Lin", "CodProducto", "CodigoBarra", "Descripcion", "CodMonedaProducto", "Cantidad", "Precioventabruto", "Precioventaneto", "Precioventalista",
                             "Costopromedio", "UltimoCosto", "PorIva", "PorDesc", "Porcencomi", "Descuento", "Exenta", "Gravada", "Iva"}
            lineas.Columns.Add(columna)
        Next
        lineas.Rows.Add("1", "1801", "TPY1801", "TARJETA", "1", "2", "5.000", "5.000", "5.000", "0", "0", "0", "0", "0", "0", "10.000", "0", "0")
        Dim rangos As New DataTable
        For Each columna In {"CodProducto", "DesdeCodigo", "HastaCodigo"}
            rangos.Columns.Add(columna)
        Next
        rangos.Rows.Add("1801", "00000000101", "00000000102")
        Dim vacia = Function() New DataTable
        Dim codigo As Long
        Using New Cultura("es-PY")
            codigo = New SentVentas.Ventas().InsertarNuevoManual(1, 1, 1, 1, "001", "", 1, 1, "001-002-0000777", "001-002-0000777", #1/15/2024#, "1", "1", "10.000", "0",
                                                                 "0", "0", "0", 1, 0, "1", lineas, vacia(), "0", "", "127.0.0.18", 1, "0", vacia(), vacia(), vacia(), vacia(),
                                                                 rangos, vacia(), vacia(), vacia(), 18, 0, 0, "10.000", 180, "", 1, 0, 0, 0, 0, "12345678")
        End Using
        Assert.True(codigo > 0)
        Assert.Equal("001-002-0000777|001-002-0000777|12345678", Leer("SELECT RTRIM(NUMVENTA) + '|' + RTRIM(NUMVENTATIMBRADO) + '|' + RTRIM(NROTIMBRADO) FROM VENTAS WHERE CODVENTA = " & codigo))
        Assert.Equal("18|180", Leer("SELECT CAST(CAST(O.CODOT AS INT) AS VARCHAR(10)) + '|' + CAST(CAST(A.CODTRANSFERENCIA AS INT) AS VARCHAR(10)) FROM VENTASOT O, VENTASASR A " &
                                    "WHERE O.CODVENTA = " & codigo & " AND A.CODVENTA = " & codigo))
        ' The third card is outside the range and stays unsold.
        Assert.Equal("2", Leer("SELECT CAST(COUNT(*) AS VARCHAR(10)) FROM TPYSTOCK WHERE CODVENTA = " & codigo))
    End Sub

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
