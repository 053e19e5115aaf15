Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' The report screens of MDIStock2.MenuRemisionYPendientes (Compras/Ventas por Proveedor, Variación de Precio, Producto
''' en Falta, Stock Valorizado por Compras, Control de Carga de Remisión), opened as their menu handlers open them: Mostrar shows the report in the viewer
''' with the rows of the day's documents (two purchases of one product at two costs and a sale of it).
''' </summary>
<CollectionDefinition("EstadisticosProveedor")>
Public Class EstadisticosProveedorCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("EstadisticosProveedor")>
Public Class EstadisticosProveedorTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 97001) BEGIN " &
                "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, NOMBRE, APELLIDO) VALUES (97, 1, '97', 'PROVEEDOR', 'C11') " &
                "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, COSTOPP, ULTIMOCOSTO, CODPROVEEDOR, FECHAINGRESO, STOCKMINIMO) " &
                "VALUES (97001, 1, '97001', 'PRODUCTO C11', 1, 100, 130, 97, @HOY, 5), (97002, 1, '97002', 'PRODUCTO FIJO C11', 1, 50, 50, 97, @HOY, 0) " &
                "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (97001, 1, 2), (97002, 1, 9) " &
                "INSERT INTO COMPRAS (CODCOMPRA, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, NUMCOMPRA, FECHACOMPRA, COTIZACION1, MODALIDADPAGO, FECGRA) " &
                "VALUES (97, 1, 1, 97, 1, 'C97', @HOY, 1, 0, GETDATE()) " &
                "INSERT INTO COMPRASDETALLE (CODCOMPRA, LINEANUMERO, CODPRODUCTO, CANTIDADCOMPRA, COSTOUNITARIO) VALUES (97, 1, 97001, 4, 100), (97, 2, 97001, 6, 130), (97, 3, 97002, 1, 50) " &
                "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODMONEDA, NUMVENTA, FECHAVENTA, FECHAENTREGA, MODALIDADPAGO, TIPOPRECIO, COTIZACION1) VALUES (97, 1, 1, 1, 'V97', @HOY, @HOY, 1, 1, 1) " &
                "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO) VALUES (97, 1, 97001, 3, 200) END", cnn)
            cmd.Parameters.AddWithValue("@HOY", Today)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The rows that the report viewer shows, one line of text a row.</summary>
    Private Shared Function Filas(ByVal ver As VerInformes) As List(Of String)
        Dim grillas = ver.MyCrystalReportViewer1.Controls(0).Controls.Cast(Of TabPage).SelectMany(Function(p) p.Controls.OfType(Of DataGridView))
        Return grillas.SelectMany(Function(g) CType(g.DataSource, DataTable).Rows.Cast(Of DataRow)).
            Select(Function(f) String.Join("|", f.ItemArray.Select(Function(v) Convert.ToString(v).Trim))).ToList
    End Function

    ''' <summary>
    ''' Opens the screen as the handler does (AbreForm on the main window), lets preparar fill it,
    ''' clicks Mostrar with the message boxes closed, and returns the viewer's rows (Nothing if none).
    ''' </summary>
    Private Shared Function Mostrar(ByVal pantalla As Form, Optional ByVal preparar As Action(Of Form) = Nothing) As List(Of String)
        Principal.MDI.AbreForm(pantalla)
        preparar?.Invoke(pantalla)
        Principal.Ver = Nothing
        Using reloj As New Timer With {.Interval = 200}
            AddHandler reloj.Tick, Sub()
                                       For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                                           abierto.Close()
                                       Next
                                   End Sub
            reloj.Start()
            pantalla.Controls.Find("cmdMostrar", True).OfType(Of Button).Single.PerformClick()
        End Using
        pantalla.Close()
        If Principal.Ver Is Nothing Then Return Nothing
        Dim informe = Filas(Principal.Ver)
        Principal.Ver.Close()
        Return informe
    End Function

    <Fact>
    Public Sub LosInformesMuestranLosDocumentosDelDia()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            ' Compras por Proveedor: the purchases of the day summed by supplier and product.
            Dim compras = Mostrar(New EstadisticoComprasProveedor)
            Assert.Contains(compras, Function(f) f.StartsWith("97|PROVEEDOR C11|97001|PRODUCTO C11|10,"))
            ' Ventas por Proveedor: the product's sale under its supplier.
            Dim ventas = Mostrar(New EstadisticoVentasProveedor)
            Assert.Contains(ventas, Function(f) f.StartsWith("97|PROVEEDOR C11|97001|PRODUCTO C11|3,"))
            ' Variación de Precio: only the product bought at two costs.
            Dim variacion = Mostrar(New ProductosVariacionPrecio)
            Assert.Contains(variacion, Function(f) f.StartsWith("97001|"))
            Assert.DoesNotContain(variacion, Function(f) f.StartsWith("97002|"))
            ' Producto en Falta: the product under its minimum stock, not the other.
            Dim falta = Mostrar(New ProductoStockEnFaltaImpresion2)
            Assert.Contains(falta, Function(f) f.Contains("97001"))
            Assert.DoesNotContain(falta, Function(f) f.Contains("97002"))
            ' Stock Valorizado por Compras: the stock of the products bought, at its cost.
            Dim valorizado = Mostrar(New StockValorizadoCompras)
            Assert.Contains(valorizado, Function(f) f.Contains("|97001|") AndAlso f.Contains("|PRODUCTO C11|"))
            ' Control de Carga de Remisión: the lines of the sale to deliver today.
            Dim remision = Mostrar(New ControlEnvioRemisión)
            Assert.Contains(remision, Function(f) f.Contains("|V97|") AndAlso f.Contains("|97001|"))
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ElRangoDeCodigosNumericosSeComparaComoNumero()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            ' With the numeric box ticked, as the screens open, 97001 to 100000 is a valid range of codes
            ' although "100000" sorts before "97001" as text.
            Dim rango As Action(Of Form) = Sub(f)
                                               f.Controls.Find("TextBox1", True).Single.Text = "97001"
                                               f.Controls.Find("TextBox2", True).Single.Text = "100000"
                                           End Sub
            Assert.Contains(Mostrar(New EstadisticoComprasProveedor, rango), Function(f) f.StartsWith("97|PROVEEDOR C11|97001|"))
            Assert.Contains(Mostrar(New EstadisticoVentasProveedor, rango), Function(f) f.StartsWith("97|PROVEEDOR C11|97001|"))
            Principal.MDI.Dispose()
        End Using
    End Sub

End Class
