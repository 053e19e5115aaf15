Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' Informes > Productos, Ajustes, Inventario, Transferencias, Orden de Compra and Compras: each
''' menu item opens its screen, whose Mostrar shows its report in the viewer with the rows of the
''' documents of the day (a purchase, an order, an adjustment, a count, a transfer and a sale of
''' one product; another product with no movement).
''' </summary>
<CollectionDefinition("InformesStock")>
Public Class InformesStockCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("InformesStock")>
Public Class InformesStockTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Dim hoy As String = Today.ToString("dd/MM/yyyy")
        Ejecutar("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 96001) BEGIN " &
            "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, '1', 'GUARANIES', 0, 1) " &
            "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (2, 1, '2', 'DOLARES', 2, 0) " &
            "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (1, 1, @HOY, 1, 1), (2, 1, @HOY, 4, 4) " &
            "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL) VALUES (96, 1, '96', 'DEPOSITO C6') " &
            "INSERT INTO PLANCUENTAS (CODPLANCUENTA, CODEMPRESA, NUMPLANCUENTA, DESPLANCUENTA) VALUES (96, 1, '1019601', 'MERCADERIAS C6') " &
            "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, NOMBRE, APELLIDO) VALUES (96, 1, '96', 'PROVEEDOR', 'C6') " &
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, COSTOPP, ULTIMOCOSTO, CUENTAMERCADERIA, CODPROVEEDOR, FECHAINGRESO) " &
            "VALUES (96001, 1, 'C6MOVIDO', 'PRODUCTO CON MOVIMIENTOS', 1, 100, 120, 96, 96, @HOY), (96002, 1, 'C6QUIETO', 'PRODUCTO SIN MOVIMIENTOS', 1, 50, 50, 96, 96, @HOY) " &
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (96001, 1, 10), (96002, 1, 4) " &
            "INSERT INTO AJUSTE (CODAJUSTE, CODMONEDA, CODEMPRESA, CODSUCURSAL, NUMAJUSTE, FECHAAJUSTE, TIPOAJUSTE, COTIZACION1) VALUES (96, 1, 1, 1, 'A96', @HOY, 1, 1) " &
            "INSERT INTO AJUSTEDETALLE (CODAJUSTE, LINEANUMERO, CODPRODUCTO, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO) VALUES (96, 1, 96001, 5, 100, 120) " &
            "INSERT INTO INVENTARIO (CODINVENTARIO, CODMONEDA, CODEMPRESA, CODSUCURSAL, NUMINVENTARIO, FECHAINVENTARIO, COTIZACION1) VALUES (96, 1, 1, 1, 'I96', @HOY, 1) " &
            "INSERT INTO INVENTARIODETALLE (CODINVENTARIO, CODPRODUCTO, CANTIDAD, COSTOPP, COSTOULTIMO) VALUES (96, 96001, 10, 100, 120) " &
            "INSERT INTO TRANFERENCIA (CODTRANSFERENCIA, CODEMPRESA, CODSUCURSAL, SUCURSALDESTINO, CODMONEDA, NUMTRANSFERENCIA, FECHATRANSFERENCIA, COTIZACION1) VALUES (96, 1, 1, 96, 1, 'T96', @HOY, 1) " &
            "INSERT INTO TRANSFERENCIASDETALLE (CODTRANSFERENCIA, CODPRODUCTO, CANTIDADTRANFERENCIA, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) VALUES (96, 96001, 2, 100, 120, 1) " &
            "INSERT INTO COMPRAS (CODCOMPRA, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, NUMCOMPRA, FECHACOMPRA, COTIZACION1, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA, MODALIDADPAGO, FECGRA) " &
            "VALUES (96, 1, 1, 96, 1, 'C96', @HOY, 1, 1100, 110, 1210, 0, GETDATE()) " &
            "INSERT INTO COMPRASDETALLE (CODCOMPRA, LINEANUMERO, CODPRODUCTO, CANTIDADCOMPRA, COSTOUNITARIO) VALUES (96, 1, 96001, 10, 121) " &
            "INSERT INTO ORDENCOMPRA (CODORDENCOMPRA, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, NUMORDENCOMPRA, FECHAORDEN, COTIZACION1, ESTADO) VALUES (96, 1, 1, 96, 1, 'O96', @HOY, 1, 0) " &
            "INSERT INTO ORDENCOMPRADETALLE (CODORDENCOMPRA, CODPRODUCTO, CANTIDAD, COSTO, LINEANUMERO) VALUES (96, 96001, 10, 121, 1) " &
            "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODMONEDA, NUMVENTA, FECHAVENTA, COTIZACION1) VALUES (96, 1, 1, 1, 'V96', @HOY, 1) " &
            "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO) VALUES (96, 1, 96001, 3, 200) END", "@HOY", hoy)
    End Sub

    Private Sub Ejecutar(ByVal sql As String, ByVal ParamArray valores() As Object)
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand(sql, cnn)
            For i As Integer = 0 To valores.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The rows that the report viewer shows, one line of text a row.</summary>
    Private Shared Function Filas(ByVal ver As VerInformes) As List(Of String)
        Dim grillas = ver.MyCrystalReportViewer1.Controls(0).Controls.Cast(Of TabPage).SelectMany(Function(p) p.Controls.OfType(Of DataGridView))
        Return grillas.SelectMany(Function(g) CType(g.DataSource, DataTable).Rows.Cast(Of DataRow)).
            Select(Function(f) String.Join("|", f.ItemArray.Select(Function(v) Convert.ToString(v).Trim))).ToList
    End Function

    ''' <summary>Runs accion while a timer closes each message box it shows.</summary>
    Private Shared Sub Cerrando(ByVal accion As Action)
        Using reloj As New Timer With {.Interval = 200}
            AddHandler reloj.Tick, Sub()
                                       For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                                           abierto.Close()
                                       Next
                                   End Sub
            reloj.Start()
            accion()
        End Using
    End Sub

    ''' <summary>
    ''' Opens the screen of the menu item, lets preparar fill it, clicks its Mostrar while a timer
    ''' closes each message box, and returns the rows that the report viewer shows, Nothing if it
    ''' showed none; closes both windows.
    ''' </summary>
    Private Shared Function Mostrar(ByVal item As String, Optional ByVal preparar As Action(Of Form) = Nothing) As List(Of String)
        Sesion.Abrir()
        Dim pantalla As Form = Sesion.Pulsar(item)
        Assert.NotNull(pantalla)
        preparar?.Invoke(pantalla)
        Principal.Ver = Nothing
        Cerrando(Sub() pantalla.Controls.Find("cmdMostrar", True).OfType(Of Button).Single.PerformClick())
        pantalla.Close()
        If Principal.Ver Is Nothing Then Return Nothing
        Dim informe = Filas(Principal.Ver)
        Principal.Ver.Close()
        Return informe
    End Function

    <Theory>
    <InlineData("ControlDeProductosSinMovimientosToolStripMenuItem", "C6QUIETO", "C6MOVIDO")>
    <InlineData("ListaDePreciosToolStripMenuItem", "C6MOVIDO", "C6QUIETO")>
    <InlineData("ExistenciaDeProductosPorSucursalToolStripMenuItem", "C6QUIETO", Nothing)>
    <InlineData("StockValorizadoToolStripMenuItem", "C6MOVIDO", Nothing)>
    <InlineData("FichaDelArtículoToolStripMenuItem", "TRANSFERENCIA RECIBIDA", "C6QUIETO")>
    <InlineData("CargaToolStripMenuItem", "A96", "I96")>
    <InlineData("MovimientoToolStripMenuItem", "A96", "I96")>
    <InlineData("ResumenPorCuentaContableToolStripMenuItem", "MERCADERIAS C6|600", Nothing)>
    <InlineData("TomaDeInventarioToolStripMenuItem", "C6QUIETO", Nothing)>
    <InlineData("CargaToolStripMenuItem1", "I96", "A96")>
    <InlineData("MovimientoToolStripMenuItem1", "I96", "A96")>
    <InlineData("DiferenciaDeInventarioToolStripMenuItem", "A96", Nothing, "TextBox1")>
    <InlineData("CargaToolStripMenuItem2", "T96", Nothing)>
    <InlineData("MovimientoToolStripMenuItem2", "T96", Nothing)>
    <InlineData("ResumenPorCuentaContableToolStripMenuItem1", "MERCADERIAS C6|240", Nothing)>
    <InlineData("OrdenDeCompraToolStripMenuItem", "O96", Nothing)>
    <InlineData("MovimientoToolStripMenuItem3", "O96", Nothing)>
    <InlineData("CargaToolStripMenuItem4", "C96", Nothing)>
    <InlineData("MovimientoToolStripMenuItem4", "C96", Nothing)>
    <InlineData("ResumenPorComprobanteToolStripMenuItem", "C96", Nothing)>
    <InlineData("ResumenPorCuentaContableToolStripMenuItem2", "MERCADERIAS C6|1210", Nothing)>
    Public Sub CadaInforme_MuestraLasFilasDeSusDocumentos(ByVal item As String, ByVal esta As String, ByVal noEsta As String, Optional ByVal sucursal As String = Nothing)
        Using New Cultura("es-PY")
            Dim informe = Mostrar(item, Sub(pantalla) If sucursal IsNot Nothing Then pantalla.Controls.Find(sucursal, True).Single.Text = "001")
            Assert.NotNull(informe)
            Assert.Contains(informe, Function(f) f.Contains(esta))
            If noEsta IsNot Nothing Then Assert.DoesNotContain(informe, Function(f) f.Contains(noEsta))
        End Using
    End Sub

    ''' <summary>
    ''' The ranges and kinds of a screen filter its report, and a reversed range shows none: the
    ''' adjustments of kind MENOS leave out the surplus, and Hasta Sucursal below Desde stops the load
    ''' control.
    ''' </summary>
    <Fact>
    Public Sub LosFiltrosDeLaPantalla_DejanFueraLoQueNoEntra()
        Using New Cultura("es-PY")
            Dim menos = Mostrar("MovimientoToolStripMenuItem", Sub(pantalla) CType(pantalla.Controls.Find("ComboBox4", True).Single, ComboBox).SelectedIndex = 0)
            Assert.DoesNotContain(menos, Function(f) f.Contains("A96"))
            Assert.Null(Mostrar("CargaToolStripMenuItem", Sub(pantalla)
                                                              pantalla.Controls.Find("TextBox1", True).Single.Text = "2"
                                                              pantalla.Controls.Find("TextBox2", True).Single.Text = "1"
                                                          End Sub))
        End Using
    End Sub

    ''' <summary>
    ''' A report in another currency gives the documents' amounts through their own rate and the
    ''' report's: the adjustment's average cost of 100 guaraníes is 25 dollars at 4, its 5 units 125.
    ''' </summary>
    <Fact>
    Public Sub UnInformeEnOtraMoneda_ConvierteLosImportes()
        Using New Cultura("es-PY")
            Dim dolares = Mostrar("CargaToolStripMenuItem", Sub(pantalla)
                                                              pantalla.Controls.Find("TextBox5", True).Single.Text = "2"
                                                              pantalla.GetType.GetMethod("TextBox5_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                                  Invoke(pantalla, {pantalla, EventArgs.Empty})
                                                          End Sub)
            Assert.True(dolares.Any(Function(f) f.Contains("A96") AndAlso f.Contains("|25|125|")), String.Join(" / ", dolares))
        End Using
    End Sub

    ''' <summary>
    ''' Movimiento de Presupuestos opens in the company's main currency (PRIORIDAD 1), not in the
    ''' first one by name, so its amounts are not divided by the dollar's rate.
    ''' </summary>
    <Fact>
    Public Sub MovimientoPresupuestos_AbreEnLaMonedaPrincipal()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim pantalla As Form = Nothing
            Cerrando(Sub() pantalla = Sesion.Pulsar("MovimientoToolStripMenuItem5"))
            Assert.Equal("GUARANIES", pantalla.Controls.Find("ComboBox2", True).Single.Text)
            pantalla.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Stock Valorizado: a branch code typed into its range shows the branch's name when the box is
    ''' left, and an account that does not exist is cleared with its message.
    ''' </summary>
    <Fact>
    Public Sub StockValorizado_UnCodigoEscrito_MuestraSuNombre_YUnaCuentaQueNoExisteSeBorra()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim pantalla As Form = Sesion.Pulsar("StockValorizadoToolStripMenuItem")
            Dim dejar = Sub(caja As String, texto As String)
                            pantalla.Controls.Find(caja, True).Single.Text = texto
                            Cerrando(Sub() pantalla.GetType.GetMethod(caja & "_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                         Invoke(pantalla, {pantalla, EventArgs.Empty}))
                        End Sub
            dejar("TextBox9", "96")
            dejar("TxtConta1", "9999")
            Assert.Equal("DEPOSITO C6", pantalla.Controls.Find("Label18", True).Single.Text.Trim)
            Assert.Equal("", pantalla.Controls.Find("TxtConta1", True).Single.Text)
            pantalla.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Control de Antigüedad de Stock opens in the currency of priority 1 (guaraníes), not in the first
    ''' one by name (dólares), whose rate its amounts would be divided by.
    ''' </summary>
    <Fact>
    Public Sub AntiguedadDeStock_AbreEnLaMonedaDePrioridad()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim pantalla As Form = Sesion.Pulsar("ControlDeAntigüedadDeStockToolStripMenuItem")
            Assert.Equal("GUARANIES", pantalla.Controls.Find("ComboBox2", True).Single.Text)
            pantalla.Close()
        End Using
    End Sub

End Class
