Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("Cierre")>
Public Class CierreCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<CollectionDefinition("CierreSinMoneda")>
Public Class CierreSinMonedaCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' Screens that the menus open close with their X and leave the main window, after opening them, after Nuevo and
''' after a save (under Mono closing validates every box of the screen, and an exception in a handler ends the program).
''' The currencies and today's rates, a product with stock, a second branch (002), the transfer and adjustment vouchers
''' with this machine's ranges, a concept, a discount, a customer type and an electronic sales return; no adjustment yet.
''' </summary>
<Collection("Cierre")>
Public Class CierreTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        If CLng(Valor("SELECT COUNT(*) FROM PRODUCTOS WHERE CODPRODUCTO = 411")) > 0 Then Return
        For Each orden In {
            "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1), (2, 1, 'US', 'DOLARES', 2, 2)",
            "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO) VALUES (1, 1, @HOY, 1, 1), (2, 1, @HOY, 1, 1)",
            "INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD) VALUES (1, 1, '10', 'IVA 10', 10, 1.1, 1)",
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODIVA, ULTIMOCOSTO, COSTOPP, PRODUCTOACTIVO) VALUES (411, 1, '411', 'YERBA', 1, 1, 1000, 900, 1)",
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (411, 1, 20)",
            "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL, CODSUCURSALPERTENECE) VALUES (2, 1, '002', 'DEPOSITO', 2)",
            "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CODEMPRESA, NUMTIPOCLIENTE, DESTIPOCLIENTE) VALUES (1, 1, 'CONS', 'CONSUMIDOR')",
            "INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CODEMPRESA, NUMDESCUENTO, PORCENTAJEDESCUENTO) VALUES (1, 1, '0', 0)",
            "INSERT INTO CONCEPTO (CODCONCEPTO, CODEMPRESA, NUMCONCEPTO, DESCONCEPTO, PRIORIDAD) VALUES (1, 1, '1', 'AJUSTE DE STOCK', 1)",
            "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES (411, 1, 'TRA', 'TRANSFERENCIA', 0), (412, 1, 'AJU', 'AJUSTE', 0), (413, 1, 'NCE', 'NOTA DE CREDITO', 1), " &
                "(414, 1, 'FC', 'FACTURA COMPRA', 0), (415, 1, 'NCP', 'NOTA CREDITO PROVEEDOR', 0)",
            "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE, RUC) VALUES (41, 1, '41', 'PROVEEDOR', 'SA', '80000041-1')",
            "INSERT INTO COMPRAS (CODCOMPRA, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, CODMONEDA, NUMCOMPRA, FECHACOMPRA, MODALIDADPAGO, COTIZACION1, COTIZACION2, " &
                "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA) VALUES (411, 1, 1, 41, 414, 1, '411', @HOY, 0, 1, 1, 0, 1818, 182, 2000)",
            "INSERT INTO COMPRASDETALLE (CODCOMPRA, LINEANUMERO, CODPRODUCTO, CANTIDADCOMPRA, COSTOUNITARIO, COSTOBRUTO, IVA, COSTOPROMEDIO) VALUES (411, 1, 411, 2, 1000, 1000, 10, 900)",
            "INSERT INTO DEVOLUCION (CODDEVOLUCION, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMDEVOLUCION, FECHADEVOLUCION) VALUES (411, 1, 1, 413, '001001000411', @HOY)",
            "INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA) VALUES ('001', 1, 1, 411, 1, 9999999, 0, ''), ('001', 1, 1, 412, 1, 9999999, 0, '')"}
            Valor(orden)
        Next
    End Sub

    Private Function Valor(ByVal consulta As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand(consulta, cnn)
            cmd.Parameters.AddWithValue("@HOY", Today)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Types the text into the box and leaves it: its Validated handlers run.</summary>
    Private Shared Sub Escribir(ByVal caja As Control, ByVal texto As String)
        caja.Text = texto
        GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(caja, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Enters a line of the screen's detail: the product's code, its quantity, and the line added as the Enter of its last box does.</summary>
    Private Shared Sub Linea(ByVal pantalla As Form, ByVal codigo As String, ByVal cantidad As String)
        Dim caja = Function(nombre As String) pantalla.Controls.Find(nombre, True).Single()
        Escribir(caja("TextBox9"), codigo)
        Escribir(caja("TxtMoneda3"), cantidad)
        caja("txtFocus").Text = "linea"
        GetType(Control).GetMethod("OnGotFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(caja("txtFocus"), {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Opens the screen from its menu item on a new main window, lets enPantalla work on it and closes it as its X
    ''' does, while a timer answers each message box (Yes to a question); their texts are kept in mensajes. Tells
    ''' whether the screen is still open.
    ''' </summary>
    Friend Shared Function Abierta(ByVal item As String, Optional ByVal enPantalla As Action(Of Form) = Nothing, Optional ByVal mensajes As List(Of String) = Nothing) As Boolean
        Dim sigue As Boolean, modal As Boolean
        Dim cerrar = Sub(f As Form)
                         enPantalla?.Invoke(f)
                         f.Close()
                         sigue = f.Visible
                     End Sub
        Using reloj As New Timer With {.Interval = 150}
            AddHandler reloj.Tick, Sub()
                                       For Each caja In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso (f.GetType().Assembly IsNot GetType(MDIStock2).Assembly OrElse TypeOf f Is frmMensaje)).ToArray()
                                           Dim texto = caja.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           mensajes?.Add(If(texto Is Nothing, caja.Text, CStr(texto.GetValue(caja))))
                                           caja.DialogResult = If(TypeOf caja Is frmMensaje, DialogResult.No, DialogResult.Yes)
                                       Next
                                   End Sub
            reloj.Start()
            Sesion.Abrir()
            Dim pantalla = Sesion.Pulsar(item, Sub(f)
                                                   modal = True
                                                   cerrar(f)
                                               End Sub)
            If Not modal Then cerrar(pantalla)
        End Using
        Return sigue
    End Function

    ''' <summary>
    ''' Movimientos > Transferencia de Productos: two transfers of a product to branch 002 take the range's numbers
    ''' one after the other (0010010000001, 0010010000002), and the screen closes with its destination and vehicle boxes empty, with no message.
    ''' </summary>
    <Fact>
    Public Sub Transferencia_DosTraslados_TomanNumerosSeguidos_YLaPantallaSeCierra()
        Dim mensajes As New List(Of String)
        Using New Cultura("es-PY")
            Assert.False(Abierta("TransferenciaToolStripMenuItem",
                                 Sub(f)
                                     Dim t = CType(f, Transferencia)
                                     For vez = 1 To 2
                                         t.cmdNuevo.PerformClick()
                                         Escribir(t.TextBox3, "TRA")
                                         Escribir(t.TextBox7, "002")
                                         Escribir(t.TxtMoneda7, "10")
                                         Linea(t, "411", "1")
                                         t.cmdGrabar.PerformClick()
                                     Next
                                 End Sub, mensajes))
            Assert.True(Principal.MDI.Visible)
            Principal.MDI.Dispose()
        End Using
        Assert.Equal("0010010000001|0010010000002", CStr(Valor("SELECT MIN(RTRIM(NUMTRANSFERENCIA)) + '|' + MAX(RTRIM(NUMTRANSFERENCIA)) FROM TRANFERENCIA")))
        Assert.DoesNotContain(mensajes, Function(m) m.Contains("vehículo")) ' closing asks nothing of the empty vehicle box
    End Sub

    ''' <summary>
    ''' Movimientos > Devolución de Compra: a number typed before the voucher type is left; then the return of a
    ''' purchase's product is saved, and the screen closes.
    ''' </summary>
    <Fact>
    Public Sub DevolucionDeCompra_NumeroAntesDelComprobante_GrabaYSeCierra()
        Using New Cultura("es-PY")
            Assert.False(Abierta("RecetaToolStripMenuItem",
                                 Sub(f)
                                     Dim d = CType(f, DevolucionCompra)
                                     Escribir(d.TextBox4, "001001000411")
                                     Escribir(d.TextBox2, "41")
                                     Escribir(d.TextBox3, "NCP")
                                     Escribir(d.txtNroTimbrado, "12345678")
                                     Escribir(d.TextBox8, "FC")
                                     Escribir(d.TextBox7, "411")
                                     Linea(d, "411", "1")
                                     d.cmdGrabar.PerformClick()
                                 End Sub))
            Assert.True(Principal.MDI.Visible)
            Principal.MDI.Dispose()
        End Using
        Assert.Equal(1L, CLng(Valor("SELECT COUNT(*) FROM DEVOLUCIONCOMPRA WHERE NUMDEVOLUCION = '001001000411'")))
    End Sub

    ''' <summary>
    ''' Movimientos > Ajuste on a company with no adjustment yet opens with no error box, saves an adjustment of the
    ''' product and closes.
    ''' </summary>
    <Fact>
    Public Sub Ajuste_PrimerAjuste_AbreSinErrorGrabaYSeCierra()
        Dim mensajes As New List(Of String)
        Using New Cultura("es-PY")
            Assert.False(Abierta("AjusteToolStripMenuItem",
                                 Sub(f)
                                     Dim a = CType(f, Ajustes)
                                     a.cmdNuevo.PerformClick()
                                     Escribir(a.TextBox3, "AJU")
                                     Linea(a, "411", "5")
                                     a.cmdGrabar.PerformClick()
                                 End Sub, mensajes))
            Assert.True(Principal.MDI.Visible)
            Principal.MDI.Dispose()
        End Using
        Assert.DoesNotContain(mensajes, Function(m) m.Contains("Conversion failed"))
        Assert.Equal(1L, CLng(Valor("SELECT COUNT(*) FROM AJUSTE")))
    End Sub

    ''' <summary>Movimientos > Devolucion de Venta: the new document it opens with cancelled (the last return shown) and Nuevo pressed, it closes.</summary>
    <Fact>
    Public Sub DevolucionDeVenta_TrasCancelarYNuevo_SeCierra()
        Using New Cultura("es-PY")
            Assert.False(Abierta("DevolucionDeVentaToolStripMenuItem", Sub(f)
                                                                           CType(f, DevolucionFE).cmdCancelar.PerformClick()
                                                                           CType(f, DevolucionFE).cmdNuevo.PerformClick()
                                                                       End Sub))
            Assert.True(Principal.MDI.Visible)
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>Estadísticos' Compras and Ventas por Proveedor, whose year's last day has no rate, close and leave the main window.</summary>
    <Theory>
    <InlineData("ToolStripMenuItem14")>
    <InlineData("PorProveedorToolStripMenuItem")>
    Public Sub EstadisticoPorProveedor_SinCotizacion_SeCierra(ByVal item As String)
        Using New Cultura("es-PY")
            Assert.False(Abierta(item))
            Assert.True(Principal.MDI.Visible)
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>Archivos' and Tablas' screens close after Nuevo with their boxes empty.</summary>
    <Theory>
    <InlineData("ProductoToolStripMenuItem1")>
    <InlineData("SucursalToolStripMenuItem")>
    <InlineData("DescuentoToolStripMenuItem")>
    <InlineData("TipoDeClienteToolStripMenuItem")>
    Public Sub Tabla_TrasNuevo_SeCierra(ByVal item As String)
        Using New Cultura("es-PY")
            Assert.False(Abierta(item, Sub(f) CType(f.Controls.Find("cmdNuevo", True).Single(), Button).PerformClick()))
            Assert.True(Principal.MDI.Visible)
            Principal.MDI.Dispose()
        End Using
    End Sub

End Class

''' <summary>The report screens on the seed's database, with no currency yet: they close and leave the main window.</summary>
<Collection("CierreSinMoneda")>
Public Class CierreSinMonedaTests

    Public Sub New(ByVal servidor As SqlServerFixture)
    End Sub

    <Theory>
    <InlineData("StockValorizadoToolStripMenuItem")>
    <InlineData("InformeDeDescuentosToolStripMenuItem")>
    Public Sub Informe_SinMoneda_SeCierra(ByVal item As String)
        Using New Cultura("es-PY")
            Assert.False(CierreTests.Abierta(item))
            Assert.True(Principal.MDI.Visible)
            Principal.MDI.Dispose()
        End Using
    End Sub

End Class
