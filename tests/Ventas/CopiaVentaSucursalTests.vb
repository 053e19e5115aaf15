Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' The rule of the data part that the sale to another branch (VentasSucursal) is the first to call:
''' the sale copied as the purchase of the receiving company (Compras.InsertarCopiaVenta).
''' </summary>
<CollectionDefinition("CopiaVentaSucursal")>
Public Class CopiaVentaSucursalCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("CopiaVentaSucursal")>
Public Class CopiaVentaSucursalTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Shared Function Valor(ByVal conexion As String, ByVal consulta As String) As Object
        Using cnn As New SqlConnection(conexion)
            cnn.Open()
            Return New SqlCommand(consulta, cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' A sale of 3 units at 1.100 with VAT (1.000 net) copied into the other company's database: there
    ''' the purchase holds the line at the net price, its quantity comes into the branch's stock and
    ''' its instalment is to pay; the sale's own database gets no purchase.
    ''' </summary>
    <Fact>
    Public Sub LaVentaQuedaComoCompraDeLaSucursalQueLaRecibe()
        Using New Cultura("es-PY")
            Dim company As String = servidor.ConnectionString.Replace("Initial Catalog=Net", "Initial Catalog=Company")
            Dim lineas As New DataTable("detVentas")
            For Each columna As String In {"CodProducto", "Cantidad", "precioventabruto", "precioventaneto", "PorIva"}
                lineas.Columns.Add(columna)
            Next
            lineas.Rows.Add(3301, "3", "1.100", "1000", "10")
            Dim cuotas As New DataTable("detCobranza")
            For Each columna As String In {"Cuota", "Importe", "Vencimiento"}
                cuotas.Columns.Add(columna)
            Next
            cuotas.Rows.Add("1", "3.300", Today.AddDays(30).ToShortDateString)
            Dim codigo As Long
            Sesion.Cerrar(Sub() codigo = New SentCompras.Compras().InsertarCopiaVenta(1, 1, 1, 1, 33, 1, "001-001-0003301", Today.ToShortDateString, "1", "1", "0", "3000",
                                                                                       "300", "3300", "0", 0, "004", lineas, cuotas, "127.0.0.1", 3, 1, 2, Nothing, Nothing,
                                                                                       Nothing, Nothing, Nothing, Nothing, Nothing, 0, "12345678", Nothing, "", "", "", 0, 0, 1, "",
                                                                                       company))
            Assert.True(codigo > 0, String.Join(vbLf, Sesion.Mensajes))
            Assert.Equal("001-001-0003301|3300|33", CStr(Valor(company, "SELECT RTRIM(NUMCOMPRA) + '|' + CAST(CAST(TOTALCOMPRA AS INT) AS VARCHAR) + '|' + " &
                                                                       "CAST(CAST(CODPROVEEDOR AS INT) AS VARCHAR) FROM COMPRAS WHERE CODCOMPRA = " & codigo)))
            Assert.Equal("3|1000|1100", CStr(Valor(company, "SELECT CAST(CAST(CANTIDADCOMPRA AS INT) AS VARCHAR) + '|' + CAST(CAST(COSTOUNITARIO AS INT) AS VARCHAR) + '|' + " &
                                                            "CAST(CAST(COSTOBRUTO AS INT) AS VARCHAR) FROM COMPRASDETALLE WHERE CODPRODUCTO = 3301 AND CODCOMPRA = " & codigo)))
            Assert.Equal(3D, CDec(Valor(company, "SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 3301 AND CODSUCURSAL = 1")))
            Assert.Equal(3300D, CDec(Valor(company, "SELECT SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = " & codigo)))
            Assert.Equal(0, CInt(Valor(servidor.ConnectionString, "SELECT COUNT(*) FROM COMPRAS WHERE NUMCOMPRA = '001-001-0003301'")))
        End Using
    End Sub

End Class
