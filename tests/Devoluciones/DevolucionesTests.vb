Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("DevolucionesDebitos")>
Public Class DevolucionesDebitosCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' SentDevolucion.Devolucion as the return screens of the D group call it first (Devolucion_Telveza,
''' DevolucionNeta, DevolucionTORVELIX): a return's change and delete move the branch's stock, and
''' the equipment a return brings back goes back in stock under it.
''' </summary>
<Collection("DevolucionesDebitos")>
Public Class DevolucionesTests
    Implements IDisposable

    Private ReadOnly servidor As SqlServerFixture
    Private ReadOnly cultura As New Cultura("es-PY")
    Private ReadOnly devolucion As New SentDevolucion.Devolucion

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Ejecutar("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 21001) BEGIN " &
                 "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, CODVENDEDOR) VALUES (21, 1, '21', 'CLIENTE', 'I21', 0) " &
                 "INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE) VALUES (21, 1, '21', 'IVA I21', 10, 11) " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODIVA, ULTIMOCOSTO) VALUES (21001, 1, '21001', 'EQUIPO I21', 1, 21, 100) " &
                 "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (21001, 1, 10) " &
                 "INSERT INTO EQUIPOSSTOCK (CODEQUIPO, ESN, CODPRODUCTO, CODSUCURSAL, ESTADO, CODVENTA, CODEMPRESA) VALUES (21, 'ESN-I21', 21001, 1, 1, 21, 1) END")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        cultura.Dispose()
    End Sub

    Private Function Ejecutar(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    Private Function Stock() As Decimal
        Return CDec(Ejecutar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 21001 AND CODSUCURSAL = 1"))
    End Function

    ''' <summary>The return's lines as the screens hand them in (their amounts as the screen writes them).</summary>
    Private Shared Function Lineas(ByVal cantidad As String) As DataTable
        Dim tabla As New DataTable
        For Each columna As String In {"Codproducto", "cantidad", "precioventabruto", "precioventaneto", "precioventalista", "costopromedio", "ultimocosto", "poriva", "pordesc", "porcencomi"}
            tabla.Columns.Add(columna)
        Next
        tabla.Rows.Add("21001", cantidad, "1100", "1000", "1100", "100", "100", "10", "0", "0")
        Return tabla
    End Function

    Private Function Grabar(ByVal numero As String, ByVal cantidad As String) As Long
        Dim codigo As Long
        Sesion.Cerrar(Sub() codigo = devolucion.insertar_TELVEZA(1, 1, 1, 1, 1, 21, 1, numero, Today.ToString("dd/MM/yyyy"), "1", "1", "0", "1000", "100", "1100", "0", "0", "0",
                                                                  Lineas(cantidad), "", "", "", "", "0"))
        Assert.True(Sesion.Mensajes.Count = 0, String.Join(vbLf, Sesion.Mensajes))
        Return codigo
    End Function

    <Fact>
    Public Sub ElCambioYElBorradoDeUnaDevolucionMuevenElStock()
        Dim antes As Decimal = Stock()
        Dim codigo As Long = Grabar("2101", "2")
        Assert.NotEqual(0L, codigo)
        Assert.Equal(antes + 2, Stock())

        ' The change takes back the stored lines and saves the return again, under its number.
        Assert.True(devolucion.Modificar(codigo, 1, 1, 1, 1, 21, 1, "2101", Today.ToString("dd/MM/yyyy"), "1", "1", "0", "1000", "100", "1100", "0", "0", "0", Lineas("5")))
        Assert.Equal(antes + 5, Stock())
        Assert.Equal(1, CInt(Ejecutar("SELECT COUNT(*) FROM DEVOLUCION WHERE NUMDEVOLUCION = '2101' AND CODCOMPROBANTE = 1")))
        Dim nuevo As Long = CLng(Ejecutar("SELECT CODDEVOLUCION FROM DEVOLUCION WHERE NUMDEVOLUCION = '2101' AND CODCOMPROBANTE = 1"))

        Assert.True(devolucion.eliminar_TELVEZA(nuevo, 1, Lineas("5")))
        Assert.Equal(antes, Stock())
        Assert.Equal(0, CInt(Ejecutar("SELECT COUNT(*) FROM DEVOLUCION WHERE NUMDEVOLUCION = '2101' AND CODCOMPROBANTE = 1")))
    End Sub

    <Fact>
    Public Sub ElEquipoDevueltoVuelveAlStockBajoLaDevolucion()
        Dim codigo As Long = Grabar("2102", "1")
        Dim equipos As New DataTable
        equipos.Columns.Add("CodDsn")
        equipos.Rows.Add("21")
        devolucion.GuardarSeries(codigo, equipos, Nothing, Nothing)
        Assert.Equal(0, CInt(Ejecutar("SELECT ESTADO FROM EQUIPOSSTOCK WHERE CODEQUIPO = 21")))
        Dim devueltos As DataTable = devolucion.CargarDsn(codigo)
        Assert.Equal("ESN-I21", devueltos.Rows.Cast(Of DataRow).Single()("ESN").ToString)
    End Sub

End Class
