Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("ExistenciaResumenRutas")>
Public Class ExistenciaResumenRutasCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' SentClientes.Clientes as Rutas de Vendedores calls it first: the customers of a seller's day are
''' saved with their routes all together, or none of them.
''' </summary>
<Collection("ExistenciaResumenRutas")>
Public Class RutasTests

    Private ReadOnly servidor As SqlServerFixture
    Private ReadOnly clientes As New SentClientes.Clientes

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Function Lineas(ByVal ParamArray filas()() As Object) As DataTable
        Dim detalle As New DataTable
        detalle.Columns.Add("CodCliente", GetType(Long))
        detalle.Columns.Add("CodRuta", GetType(Long))
        For Each fila As Object() In filas
            detalle.Rows.Add(fila)
        Next
        Return detalle
    End Function

    Private Function Guardados(ByVal vendedor As Long) As String
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim lector = New SqlCommand("SELECT CODCLIENTE, CODDIA, CODRUTA FROM CLIENTEVENDEDOR WHERE CODVENDEDOR = " & vendedor & " ORDER BY CODCLIENTE", cnn).ExecuteReader()
            Dim filas As New List(Of String)
            While lector.Read()
                filas.Add(lector(0) & "/" & lector(1) & "/" & lector(2))
            End While
            Return String.Join(" ", filas)
        End Using
    End Function

    <Fact>
    Public Sub LosClientesDelDiaSeGuardanConSuRutaOTodosOFallaSinGuardarNinguno()
        Assert.True(clientes.InsertarClienteVendedor(2601, 3, 1, 1, Lineas(New Object() {11, 5}, New Object() {12, DBNull.Value})))
        Assert.Equal("11/3/5 12/3/0", Guardados(2601))

        Assert.False(clientes.InsertarClienteVendedor(2602, 4, 1, 1, Lineas(New Object() {13, 6}, New Object() {DBNull.Value, 6})))
        Assert.Equal("", Guardados(2602))
    End Sub

End Class
