Imports Stock
Imports Xunit

''' <summary>
''' Informes > Listados (MDIStock2.MenuProcesosYListados): each menu item opens its range screen, whose Mostrar fills its report
''' with the rows of the stand-in that fall in the ranges (all of them, with the ranges left empty).
''' </summary>
<Collection("ListadosYProcesos")>
Public Class ListadosTests
    Private ReadOnly db As SqlServerFixture
    Private Shared cargado As Boolean

    Public Sub New(ByVal db As SqlServerFixture)
        Me.db = db
        If cargado Then Return
        cargado = True
        For Each linea In {
            "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CODEMPRESA, NUMTIPOCLIENTE, DESTIPOCLIENTE) VALUES (51, 1, '51', 'MINORISTA')",
            "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, RUC, CODTIPOCLIENTE) VALUES (51, 1, 'C51', 'PEREZ', 'JUAN', '123-4', 51)",
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, STOCKMINIMO, STOCKMAXIMO, COSTOPP) VALUES (51, 1, 'B51', 'TALADRO', 5, 20, 1000)",
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (51, 1, 2)",
            "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE) VALUES (51, 1, 'P51', 'ACME', 'SA')",
            "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA) VALUES (51, 1, 'M51', 'DOLAR')",
            "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (51, 1, CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103), 7000, 7100)",
            "INSERT INTO CUENTASUCURSAL (CODSUCURSAL, CODPRODUCTO, CUENTAMERCADERIA, CODEMPRESA) VALUES (1, 51, '1.1.3', 1)",
            "INSERT INTO COMPRAS (CODCOMPRA, CODEMPRESA, CODSUCURSAL, FECHACOMPRA) VALUES (51, 1, 1, '01/01/2024')",
            "INSERT INTO COMPRASDETALLE (CODCOMPRA, CODPRODUCTO) VALUES (51, 51)"}
            Sql(db, linea)
        Next
    End Sub

    <Theory>
    <InlineData("ClientesToolStripMenuItem", "NUMCLIENTE = 'C51' AND TIPOCLIENTE = 'MINORISTA'")>
    <InlineData("ClientesSinMovimientoToolStripMenuItem", "NUMCLIENTE = 'C51'")>
    <InlineData("ProductosToolStripMenuItem", "CODIGOBARRA = 'B51' AND EXISTENCIA = 2")>
    <InlineData("ProveedoresToolStripMenuItem", "NUMPROVEEDOR = 'P51'")>
    <InlineData("MonedasYCotizacionesToolStripMenuItem", "NUMMONEDA = 'M51' AND VENTA = 7100")>
    <InlineData("CuentasPorSucursalToolStripMenuItem", "CODIGOBARRA = 'B51' AND CUENTAMERCADERIA = '1.1.3'")>
    <InlineData("ControlDeReposiciónDeStockToolStripMenuItem", "CODIGOBARRA = 'B51' AND AREPONER = 18")>
    <InlineData("ControlDeAntigüedadDeStockToolStripMenuItem", "CODIGOBARRA = 'B51' AND ULTIMACOMPRA = '01/01/2024'")>
    Public Sub ElListadoMuestraLasFilasDelRango(ByVal opcion As String, ByVal fila As String)
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim pantalla = Sesion.Pulsar(opcion)
            Respondiendo(Sub() CType(pantalla.Controls.Find("cmdMostrar", True).Single(), Button).PerformClick())
            Dim hoja = Principal.Ver.MyCrystalReportViewer1.Controls.OfType(Of TabControl).First().TabPages(0).Controls.OfType(Of DataGridView).First()
            Assert.Single(CType(hoja.DataSource, DataTable).Select(fila))
            Principal.Ver.Close()
        End Using
    End Sub

End Class
