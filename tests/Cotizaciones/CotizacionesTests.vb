Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("Cotizaciones")>
Public Class CotizacionesCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' A guaraní document in the seed's company (MONEDA1 guaraníes without decimals, MONEDA2 dollars) with
''' today's rates GS 1 and US 7.300, through the menu items of Orden Compra, Ajuste, Devolucion de Venta and
''' Devolución de Compra: each is saved with COTIZACION1 1 and COTIZACION2 7.300, the dollar's rate in
''' guaraníes, so that an amount times COTIZACION1 / COTIZACION2 is the amount in dollars. The company has a
''' sale and a purchase of a product to return, and an earlier adjustment, which the Ajuste screen opens on.
''' </summary>
<Collection("Cotizaciones")>
Public Class CotizacionesTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        If CLng(Valor("SELECT COUNT(*) FROM MONEDA")) > 0 Then Return
        For Each sql As String In {
            "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1), (2, 1, 'US', 'DOLARES', 2, 0)",
            "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO) VALUES (1, 1, @HOY, 1, 1), (2, 1, @HOY, 7300, 7300)",
            "INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD) VALUES (1, 1, '10', 'IVA 10', 10, 1.1, 1)",
            "INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CODEMPRESA, NUMDESCUENTO, PORCENTAJEDESCUENTO) VALUES (1, 1, '0', 0)",
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, PRODUCTOACTIVO, DESPRODUCTO, CODMONEDA, CODIVA, CODDESCUENTO, ULTIMOCOSTO, COSTOPP, PORCENCOMI) " &
                "VALUES (391, 1, '391', 1, 'YERBA', 1, 1, 1, 1000, 900, 0)",
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (391, 1, 10)",
            "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES (391, 1, 'OC', 'ORDEN DE COMPRA', 0), " &
                "(392, 1, 'AJU', 'AJUSTE', 0), (393, 1, 'CRE', 'CREDITO', 0), (394, 1, 'NC', 'NOTA DE CREDITO', 0), (395, 1, 'FC', 'FACTURA COMPRA', 0), (396, 1, 'NCP', 'NOTA CREDITO PROVEEDOR', 0)",
            "INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA) VALUES ('001', 1, 1, 391, 1, 9999, 0, ''), ('001', 1, 1, 392, 1, 9999, 0, '')",
            "INSERT INTO CONCEPTO (CODCONCEPTO, CODEMPRESA, NUMCONCEPTO, DESCONCEPTO) VALUES (1, 1, '1', 'AJUSTE DE STOCK')",
            "INSERT INTO AJUSTE (CODAJUSTE, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, CODMONEDA, COTIZACION1, COTIZACION2, TIPOAJUSTE, CODUSUARIO) " &
                "VALUES (390, 1, 1, 392, '0', @HOY, 1, 1, 1, 7300, 1, 1)",
            "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE, RUC) VALUES (39, 1, '39', 'PROVEEDOR', 'SA', '80000039-1')",
            "INSERT INTO TIPOTRANSPORTE (CODTRANSPORTE, CODEMPRESA, NUMTRANSPORTE, DESTRANSPORTE) VALUES (1, 1, '1', 'PROPIO')",
            "INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (39, 1, '39', 'ANA')",
            "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CODEMPRESA, NUMTIPOCLIENTE, DESTIPOCLIENTE) VALUES (39, 1, 'CONS', 'CONSUMIDOR')",
            "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, CODTIPOCLIENTE, CODVENDEDOR, DIASVENCIMIENTO, LIMCREDITO) VALUES (39, 1, '39', 'PEREZ', 'JUAN', 39, 39, 30, 0)",
            "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODCOMPROBANTE, CODMONEDA, NUMVENTA, FECHAVENTA, MODALIDADPAGO, " &
                "COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO) VALUES (391, 1, 1, 39, 39, 393, 1, '391', @HOY, 0, 1, 7300, 0, 1818, 182, 0, 0)",
            "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOULTIMO, " &
                "COSTOPROMEDIO, IVA, [DESC], PORCENCOMI) VALUES (391, 1, 391, 1, 2, 1000, 909, 1000, 900, 900, 10, 0, 0)",
            "INSERT INTO COMPRAS (CODCOMPRA, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, CODMONEDA, NUMCOMPRA, FECHACOMPRA, MODALIDADPAGO, COTIZACION1, COTIZACION2, " &
                "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA) VALUES (391, 1, 1, 39, 395, 1, '391', @HOY, 0, 1, 7300, 0, 1818, 182, 2000)",
            "INSERT INTO COMPRASDETALLE (CODCOMPRA, LINEANUMERO, CODPRODUCTO, CANTIDADCOMPRA, COSTOUNITARIO, COSTOBRUTO, IVA, COSTOPROMEDIO) VALUES (391, 1, 391, 2, 1000, 1000, 10, 900)"}
            Valor(sql)
        Next
    End Sub

    Private Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@HOY", Today)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>The document's two rates as saved, in whole guaraníes: "COTIZACION1|COTIZACION2".</summary>
    Private Function Cotizaciones(ByVal tabla As String, ByVal condicion As String) As String
        Return CStr(Valor("SELECT CONVERT(VARCHAR, CONVERT(INT, COTIZACION1)) + '|' + CONVERT(VARCHAR, CONVERT(INT, COTIZACION2)) FROM " & tabla & " WHERE " & condicion))
    End Function

    ''' <summary>Raises the control's event through its On... method, as leaving or entering it does.</summary>
    Private Shared Sub Evento(ByVal control As Control, ByVal metodo As String)
        GetType(Control).GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Types the text into the box and leaves it: its Validated handlers run.</summary>
    Private Shared Sub Escribir(ByVal caja As Control, ByVal texto As String)
        caja.Text = texto
        Evento(caja, "OnValidated")
    End Sub

    ''' <summary>
    ''' Opens the screen of the menu item in a new session and runs accion on it; each question and print
    ''' prompt shown meanwhile is answered No, also while the screen closes (closing validates its boxes).
    ''' </summary>
    Private Shared Sub EnPantalla(ByVal item As String, ByVal accion As Action(Of Form))
        Using cultura As New Cultura("es-PY"), reloj As New Timer With {.Interval = 150}
            AddHandler reloj.Tick, Sub()
                                       For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso (TypeOf f Is frmMensaje OrElse f.GetType().DeclaringType Is GetType(MessageBox))).ToArray()
                                           abierto.DialogResult = DialogResult.No
                                       Next
                                   End Sub
            Sesion.Abrir()
            reloj.Start()
            Sesion.Pulsar(item, accion)
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub OrdenDeCompra_EnGuaranies_SeGrabaConLaCotizacionDelDolar()
        EnPantalla("OrdenCompraToolStripMenuItem", Sub(f)
                                                       Dim o = CType(f, OrdenCompra)
                                                       o.cmdNuevo.PerformClick()
                                                       Escribir(o.TextBox2, "39")
                                                       Escribir(o.TextBox3, "OC")
                                                       Escribir(o.TextBox7, "1")
                                                       Escribir(o.TextBox9, "391")
                                                       Escribir(o.TxtMoneda3, "2")
                                                       o.txtFocus.Text = "linea"
                                                       Evento(o.txtFocus, "OnGotFocus")
                                                       o.cmdGrabar.PerformClick()
                                                   End Sub)
        Assert.Equal("1|7300", Cotizaciones("ORDENCOMPRA", "CODCOMPROBANTE = 391"))
    End Sub

    <Fact>
    Public Sub Ajuste_EnGuaranies_SeGrabaConLaCotizacionDelDolar()
        EnPantalla("AjusteToolStripMenuItem", Sub(f)
                                                  Dim a = CType(f, Ajustes)
                                                  a.cmdNuevo.PerformClick()
                                                  Escribir(a.TextBox3, "AJU")
                                                  Escribir(a.TextBox7, "1")
                                                  a.RadioButton1.Checked = True
                                                  Escribir(a.TextBox9, "391")
                                                  Escribir(a.TxtMoneda3, "5")
                                                  a.txtFocus.Text = "linea"
                                                  Evento(a.txtFocus, "OnGotFocus")
                                                  a.cmdGrabar.PerformClick()
                                              End Sub)
        Assert.Equal("1|7300", Cotizaciones("AJUSTE", "CODCOMPROBANTE = 392 AND CODAJUSTE <> 390"))
    End Sub

    <Fact>
    Public Sub DevolucionDeVenta_EnGuaranies_SeGrabaConLaCotizacionDelDolar()
        EnPantalla("DevolucionDeVentaToolStripMenuItem", Sub(f)
                                                             Dim d = CType(f, DevolucionFE)
                                                             Escribir(d.TextBox3, "NC")
                                                             Escribir(d.TextBox4, "001001000391")
                                                             Escribir(d.TextBox2, "39")
                                                             Escribir(d.TextBox8, "CRE")
                                                             Escribir(d.TextBox7, "391")
                                                             Escribir(d.TextBox9, "391")
                                                             Escribir(d.TxtMoneda3, "1")
                                                             d.txtFocus.Text = "linea"
                                                             Evento(d.txtFocus, "OnGotFocus")
                                                             d.cmdGrabar.PerformClick()
                                                         End Sub)
        Assert.Equal("1|7300", Cotizaciones("DEVOLUCION", "CODVENTA = 391"))
    End Sub

    <Fact>
    Public Sub DevolucionDeCompra_EnGuaranies_SeGrabaConLaCotizacionDelDolar()
        EnPantalla("RecetaToolStripMenuItem", Sub(f)
                                                  Dim d = CType(f, DevolucionCompra)
                                                  Escribir(d.TextBox2, "39")
                                                  Escribir(d.TextBox3, "NCP")
                                                  Escribir(d.TextBox4, "001001000391")
                                                  Escribir(d.txtNroTimbrado, "12345678")
                                                  Escribir(d.TextBox8, "FC")
                                                  Escribir(d.TextBox7, "391")
                                                  Escribir(d.TextBox9, "391")
                                                  d.txtFocus.Text = "linea"
                                                  Evento(d.txtFocus, "OnGotFocus")
                                                  d.cmdGrabar.PerformClick()
                                              End Sub)
        Assert.Equal("1|7300", Cotizaciones("DEVOLUCIONCOMPRA", "CODCOMPRA = 391"))
    End Sub

End Class
