Imports System.Data.SqlClient
Imports Xunit

<CollectionDefinition("Reparto")>
Public Class RepartoCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The save of a delivery run that frmReparto and its copy Reparto share (SentReparto.Reparto, first called by them): a new
''' run takes the next number when its own is taken, its sale's line goes in loading; saved again with the line delivered,
''' the line reads back delivered, with its quantity.
''' </summary>
<Collection("Reparto")>
Public Class RepartoTests

    Public Sub New(ByVal servidor As SqlServerFixture)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("IF NOT EXISTS (SELECT 1 FROM VEHICULOS WHERE CODVEHICULO = 2681) BEGIN " &
                 "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE) VALUES (2681, 1, 'F268', 'FACTURA 268') " &
                 "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE) VALUES (2681, 1, '2681', 'PEREZ', 'JUAN') " &
                 "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO) VALUES (2681, 1, '268001', 'CEMENTO') " &
                 "INSERT INTO CHOFERES (CODCHOFER, NUMCHOFER, DESCHOFER, CODEMPRESA) VALUES (2681, '2681', 'CHOFER 268', 1) " &
                 "INSERT INTO RUTAS (CODRUTA, NUMRUTA, DESRUTA, CODEMPRESA) VALUES (2681, '2681', 'RUTA 268', 1) " &
                 "INSERT INTO VEHICULOS (CODVEHICULO, NUMVEHICULO, DESVEHICULO, CODEMPRESA, CODCHOFER) VALUES (2681, '2681', 'CAMION 268', 1, 2681) " &
                 "INSERT INTO ESTADOREPARTO (CODESTADOREPARTO, NUMESTADOREPARTO, DESESTADOREPARTO, CODEMPRESA) VALUES (6, '6', 'EN CARGA', 1) " &
                 "INSERT INTO ESTADOREPARTO (CODESTADOREPARTO, NUMESTADOREPARTO, DESESTADOREPARTO, CODEMPRESA) VALUES (1, '1', 'ENTREGADO', 1) " &
                 "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODCOMPROBANTE, NUMVENTA, FECHAVENTA, CODCLIENTE) VALUES (2681, 1, 2681, '77', '2024-01-10', 2681) " &
                 "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA) VALUES (2681, 1, 2681, 5) " &
                 "INSERT INTO REPARTO (CODREPARTO, CODEMPRESA, NUMREPARTO) VALUES (2680, 1, '7') END", cnn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub ElRepartoTomaElNumeroLibreYSuLineaPasaDeEnCargaAEntregada()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim lineas As New DataTable
            For Each columna In {"Venta", "CodProducto", "TipoComprobante", "NumVenta", "Cantidad", "Estado", "FechaEntrega", "Descripcion"}
                lineas.Columns.Add(columna)
            Next
            lineas.Rows.Add("2681", "2681", "F268", "77", "5", "", "", "")
            Dim datos As New SentReparto.Reparto
            Dim codigo As Long
            Sesion.Cerrar(Sub() codigo = Stock.frmReparto.GrabarReparto(datos, 0, "7", 2681, 2681, 2681, "10/01/2024", lineas, False))
            Assert.Equal("8", datos.DsRecorrerDescripcion(codigo, 1).Tables(0).Rows(0)("NUMREPARTO").ToString)
            Assert.Equal("EN CARGA|5", Linea(datos, codigo))

            lineas.Rows(0)("Estado") = "E.Compl." : lineas.Rows(0)("FechaEntrega") = "11/01/2024"
            Sesion.Cerrar(Sub() Stock.frmReparto.GrabarReparto(datos, codigo, "8", 2681, 2681, 2681, "10/01/2024", lineas, False))
            Assert.Equal("ENTREGADO|5", Linea(datos, codigo))
        End Using
    End Sub

    ''' <summary>The state and quantity of the run's one line, as the screens read it back.</summary>
    Private Shared Function Linea(ByVal datos As SentReparto.Reparto, ByVal codigo As Long) As String
        Dim lector = datos.Dsdetalle(codigo, 1)
        Try
            Assert.True(lector.Read())
            Return lector("ESTADO").ToString & "|" & CDec(lector("ENTREGADOS")).ToString("0")
        Finally
            lector.Close()
        End Try
    End Function

End Class
