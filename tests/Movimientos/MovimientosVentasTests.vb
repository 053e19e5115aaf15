Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.Shared
Imports Stock
Imports Xunit

<CollectionDefinition("MovimientosVentas")>
Public Class MovimientosVentasCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The Movimientos and sales menus (MDIStock2.MenuMovimientos, MDIStock2.MenuVentasYConsultas) from the logged-in main window on the
''' SQL Server stand-in: a sale through Ventas (Show Room), a return through DevolucionFE with the
''' customer's receipt it opens, a sale that Ventas refuses, and each item of the menus opening its
''' screen. The currencies 1 and 2 at 1 today, VAT 10, a customer with a seller and a collector, the
''' default carrier (supplier 15), two products with 10 in stock and this machine's (001) range of
''' credit sales (CRE, last 4716) and of credit notes (NC).
''' </summary>
<Collection("MovimientosVentas")>
Public Class MovimientosVentasTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        If CLng(Valor("SELECT COUNT(*) FROM PRODUCTOS WHERE CODPRODUCTO = 151")) > 0 Then Return
        For Each sql As String In {
            "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1), (2, 1, 'US', 'DOLARES', 2, 0)",
            "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO) VALUES (1, 1, @HOY, 1, 1), (2, 1, @HOY, 1, 1)",
            "INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD) VALUES (15, 1, '10', 'IVA 10', 10, 1.1, 1)",
            "INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CODEMPRESA, NUMDESCUENTO, PORCENTAJEDESCUENTO) VALUES (15, 1, '0', 0)",
            "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES (151, 1, 'CRE', 'CREDITO', 0), (152, 1, 'NC', 'NOTA DE CREDITO', 0)",
            "INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA) VALUES ('001', 1, 1, 151, 1, 9999, 4716, '')",
            "INSERT INTO TIPOFORMACOBRO (CODFORCOBRO, CODEMPRESA, NUMFORCOBRO, DESFORCOBRO) VALUES (15, 1, 'NC', 'NOTA DE CREDITO')",
            "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE, RUC) VALUES (15, 1, '15', 'TRANSPORTES', 'SA', '80000015-1')",
            "INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (15, 1, '15', 'ANA')",
            "INSERT INTO COBRADOR (CODCOBRADOR, CODEMPRESA, NUMCOBRADOR, DESCOBRADOR) VALUES (15, 1, '15', 'LUIS')",
            "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CODEMPRESA, NUMTIPOCLIENTE, DESTIPOCLIENTE) VALUES (15, 1, 'CONS', 'CONSUMIDOR')",
            "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, CODTIPOCLIENTE, CODVENDEDOR, CODCOBRADOR, DIASVENCIMIENTO, LIMCREDITO) VALUES (15, 1, '15', 'PEREZ', 'JUAN', 15, 15, 15, 30, 0)",
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, PRODUCTOACTIVO, DESPRODUCTO, CODMONEDA, CODIVA, CODDESCUENTO, ULTIMOCOSTO, COSTOPP, PORCENCOMI) " &
                "VALUES (151, 1, '151', 1, 'YERBA', 1, 15, 15, 500, 500, 0), (152, 1, '152', 1, 'AZUCAR', 1, 15, 15, 500, 500, 0)",
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (151, 1, 10), (152, 1, 10)"}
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
    ''' Runs accion on the screen shown by a menu item; each other modal form it shows is answered:
    ''' the customer's receipt is saved with its own button, the rest get respuesta's answer to their
    ''' text (Nothing: No). Returns the texts of those forms.
    ''' </summary>
    Private Shared Function Respondiendo(ByVal pantalla As Form, ByVal accion As Action, ByVal respuesta As Func(Of String, DialogResult)) As List(Of String)
        Dim textos As New List(Of String)
        Using reloj As New Timer With {.Interval = 150}
            AddHandler reloj.Tick, Sub()
                                       For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f IsNot pantalla).ToArray()
                                           Dim campo = abierto.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           Dim texto = If(campo Is Nothing, abierto.Text, CStr(campo.GetValue(abierto)))
                                           textos.Add(texto)
                                           If TypeOf abierto Is CobroCliente Then
                                               CType(abierto, CobroCliente).cmdGrabar.PerformClick()
                                           Else
                                               abierto.DialogResult = If(respuesta Is Nothing, DialogResult.No, respuesta(texto))
                                           End If
                                       Next
                                   End Sub
            reloj.Start()
            accion()
        End Using
        Return textos
    End Function

    ''' <summary>Enters a product line: its code, quantity and price, and adds it.</summary>
    Private Shared Sub Linea(ByVal pantalla As Ventas, ByVal codigo As String, ByVal cantidad As String, ByVal precio As String)
        Escribir(pantalla.TextBox9, codigo)
        pantalla.TxtMoneda3.Text = cantidad
        pantalla.TxtMoneda4.Text = precio
        Evento(pantalla.TxtMoneda4, "OnValidated")
        pantalla.txtFocus.Text = "linea"
        Evento(pantalla.txtFocus, "OnGotFocus")
    End Sub

    ''' <summary>
    ''' Ventas from Movimientos > Ventas > Show Room: a cash sale to customer 15 of 2 × 1.000 of each
    ''' product is stored with the next number of the machine's range after the branch and the point of issue (001 001), its two lines and its total
    ''' (4.000, taxed and VAT), takes the quantities from the branch's stock; the screen, closed, leaves the
    ''' main window (closing deactivates the machine without a message), whose Informes > Ventas > Facturas
    ''' Emitidas shows the sale with that total.
    ''' </summary>
    <Fact>
    Public Sub Venta_DeDosProductos_GuardaLineasYTotales_MueveElStock_YTomaElNumeroDelRango()
        Dim stock = Function(producto As Integer) CDec(Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & producto))
        Dim antes = {stock(151), stock(152)}
        Dim abierta As Boolean, aviso As String = Nothing
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Sesion.Pulsar("ShowRoomToolStripMenuItem",
                          Sub(f) Respondiendo(f, Sub()
                                                     Dim v = CType(f, Ventas)
                                                     v.cmdNuevo.PerformClick()
                                                     Escribir(v.TextBox2, "15")
                                                     Escribir(v.TextBox3, "CRE")
                                                     v.RadioButton1.Checked = True
                                                     Linea(v, "151", "2", "1000")
                                                     Linea(v, "152", "2", "1000")
                                                     v.cmdGrabar.PerformClick()
                                                     v.Close()
                                                     abierta = v.Visible
                                                     aviso = Principal.MDI.WinPopup1.WinPopupMensaje
                                                 End Sub, Nothing))
            Assert.False(abierta)
            Assert.True(Principal.MDI.Visible)
            Assert.NotEqual("Ha ocurrido un error al intentar desactivar esta máquina", aviso)
            Assert.Equal("0010010004717|15|0|4000|2", CStr(Valor("SELECT RTRIM(NUMVENTA) + '|' + CONVERT(VARCHAR, CODCLIENTE) + '|' + CONVERT(VARCHAR, MODALIDADPAGO) + '|' + " &
                                                        "CONVERT(VARCHAR, CONVERT(INT, TOTALGRAVADA + TOTALIVA)) + '|' + CONVERT(VARCHAR, (SELECT COUNT(*) FROM VENTASDETALLE D WHERE D.CODVENTA = V.CODVENTA)) " &
                                                        "FROM VENTAS V WHERE NUMVENTA = '0010010004717'")))
            Assert.Equal({antes(0) - 2, antes(1) - 2}, {stock(151), stock(152)})
            Assert.Equal(4717L, CLng(Valor("SELECT ULTIMO FROM DETPC WHERE IP = '001' AND CODCOMPROBANTE = 151")))
            ' Informes > Ventas > Facturas Emitidas, this month's sales, from the same main window.
            Dim listado = Sesion.Pulsar("FacturasEmitidasToolStripMenuItem")
            Principal.reporte = Nothing
            Sesion.Cerrar(AddressOf CType(listado.Controls.Find("cmdMostrar", True).First(), Button).PerformClick)
            Using lector As New StreamReader(CType(Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).ExportToStream(ExportFormatType.CharacterSeparatedValues))
                Assert.Matches(",0010010004717,.*,""4000,00"",", lector.ReadToEnd())
            End Using
            Principal.Ver?.Close()
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' A saved credit sale of two products, found again (as its search loads it) and changed with Modificar (Yes): its
    ''' second line is deleted and the sale saved; the sale keeps one line and the deleted line's
    ''' quantity goes back to the branch's stock.
    ''' </summary>
    <Fact>
    Public Sub Venta_Modificada_SinSuSegundaLinea_LaGuardaYDevuelveElStock()
        Valor("IF NOT EXISTS (SELECT 1 FROM CONDICIONPAGO WHERE CODCONDICION = 1) INSERT INTO CONDICIONPAGO (CODCONDICION, CODEMPRESA, NUMCONDICION, DESCONDICION) VALUES (1, 1, '1', 'CONTADO')")
        Valor("IF NOT EXISTS (SELECT 1 FROM TIPOLISTA WHERE CODLISTA = 0) INSERT INTO TIPOLISTA (CODLISTA, CODEMPRESA, NUMLISTA, DESLISTA) VALUES (0, 1, '0', 'GENERAL')")
        Valor("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODCOMPROBANTE, CODMONEDA, NUMVENTA, FECHAVENTA, MODALIDADPAGO, COTIZACION1, COTIZACION2, " &
              "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, CODCONDICION, CODLISTA, CODUSUARIO, TIPOVENTA, PORCENTAJEDESCUENTO, TIPOPRECIO, CODPROVEEDOR1) " &
              "VALUES (9502, 1, 1, 15, 15, 151, 1, '0010010009502', @HOY, 0, 1, 1, 0, 1818, 182, 0, 0, 1, 0, 1, 1, 0, 1, 15)")
        Valor("INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOULTIMO, " &
              "COSTOPROMEDIO, IVA, [DESC], PORCENCOMI) VALUES (9502, 1, 151, 1, 1, 1000, 909, 1000, 500, 500, 10, 0, 0), (9502, 2, 152, 1, 1, 1000, 909, 1000, 500, 500, 10, 0, 0)")
        Dim stock = Function() CDec(Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = 152"))
        Dim antes = stock()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Sesion.Pulsar("ShowRoomToolStripMenuItem",
                          Sub(f)
                              Dim v = CType(f, Ventas)
                              Respondiendo(f, Sub()
                                                  v.TextBox1.Text = "9502"
                                                  GetType(Ventas).GetMethod("AsignarDataBindsBuscar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v, {9502L})
                                                  v.CargarDetalle()
                                                  v.cmdModificar.PerformClick()
                                                  GetType(Ventas).GetField("Linea", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(v, 2)
                                                  Evento(v.Borrar2, "OnClick")
                                              End Sub, Function(texto) DialogResult.Yes)
                              Respondiendo(f, Sub()
                                                  v.cmdGrabar.PerformClick()
                                                  v.Close()
                                              End Sub, Nothing)
                          End Sub)
            Principal.MDI.Dispose()
        End Using
        Assert.Equal("151", CStr(Valor("SELECT CONVERT(VARCHAR, MAX(CODPRODUCTO)) + CASE WHEN COUNT(*) = 1 THEN '' ELSE '+' END FROM VENTASDETALLE WHERE CODVENTA = 9502")))
        Assert.Equal(antes + 1, stock())
    End Sub

    ''' <summary>
    ''' A saved sale of one product, found again and changed with Modificar (Yes): a new line typed into its
    ''' code box is entered (the loaded lines' parent codes are there to check it against) and the sale
    ''' saved with both lines; the new line's quantity leaves the branch's stock.
    ''' </summary>
    <Fact>
    Public Sub Venta_Modificada_ConUnaLineaNueva_LaGuardaYMueveElStock()
        Valor("IF NOT EXISTS (SELECT 1 FROM CONDICIONPAGO WHERE CODCONDICION = 1) INSERT INTO CONDICIONPAGO (CODCONDICION, CODEMPRESA, NUMCONDICION, DESCONDICION) VALUES (1, 1, '1', 'CONTADO')")
        Valor("IF NOT EXISTS (SELECT 1 FROM TIPOLISTA WHERE CODLISTA = 0) INSERT INTO TIPOLISTA (CODLISTA, CODEMPRESA, NUMLISTA, DESLISTA) VALUES (0, 1, '0', 'GENERAL')")
        Valor("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODCOMPROBANTE, CODMONEDA, NUMVENTA, FECHAVENTA, MODALIDADPAGO, COTIZACION1, COTIZACION2, " &
              "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, CODCONDICION, CODLISTA, CODUSUARIO, TIPOVENTA, PORCENTAJEDESCUENTO, TIPOPRECIO, CODPROVEEDOR1) " &
              "VALUES (9503, 1, 1, 15, 15, 151, 1, '0010010009503', @HOY, 0, 1, 1, 0, 909, 91, 0, 0, 1, 0, 1, 1, 0, 1, 15)")
        Valor("INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOULTIMO, " &
              "COSTOPROMEDIO, IVA, [DESC], PORCENCOMI) VALUES (9503, 1, 151, 1, 1, 1000, 909, 1000, 500, 500, 10, 0, 0)")
        Dim stock = Function() CDec(Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = 1 AND CODPRODUCTO = 152"))
        Dim antes = stock()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Sesion.Pulsar("ShowRoomToolStripMenuItem",
                          Sub(f)
                              Dim v = CType(f, Ventas)
                              Respondiendo(f, Sub()
                                                  v.TextBox1.Text = "9503"
                                                  GetType(Ventas).GetMethod("AsignarDataBindsBuscar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v, {9503L})
                                                  v.CargarDetalle()
                                                  v.cmdModificar.PerformClick()
                                              End Sub, Function(texto) DialogResult.Yes)
                              Respondiendo(f, Sub()
                                                  Linea(v, "152", "1", "1000")
                                                  v.cmdGrabar.PerformClick()
                                                  v.Close()
                                              End Sub, Nothing)
                          End Sub)
            Principal.MDI.Dispose()
        End Using
        Assert.Equal(2L, CLng(Valor("SELECT COUNT(*) FROM VENTASDETALLE WHERE CODVENTA = 9503")))
        Assert.Equal(antes - 1, stock())
    End Sub

    ''' <summary>
    ''' Ventas opened and closed, and started with Nuevo and closed with no line entered (no product's VAT rate yet), closes with no
    ''' message and leaves the main window.
    ''' </summary>
    <Fact>
    Public Sub Venta_NuevaSinLineas_SeCierraYDejaLaVentanaPrincipal()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            For Each nuevo In {False, True}
                Dim abierta As Boolean, avisos As List(Of String) = Nothing
                Sesion.Pulsar("ShowRoomToolStripMenuItem", Sub(f)
                                                               If nuevo Then Respondiendo(f, Sub() CType(f, Ventas).cmdNuevo.PerformClick(), Nothing)
                                                               avisos = Respondiendo(f, Sub()
                                                                                            f.Close()
                                                                                            abierta = f.Visible
                                                                                        End Sub, Nothing)
                                                           End Sub)
                Assert.False(abierta)
                Assert.Empty(avisos)
            Next
            Assert.True(Principal.MDI.Visible)
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Ventas checks the sale before storing it: with no customer, Grabar answers "No ha seleccionado un
    ''' Cliente" and neither the sale nor the range's last number moves.
    ''' </summary>
    <Fact>
    Public Sub Venta_SinCliente_LoAvisaYNoGuardaNada()
        Dim ventas = CLng(Valor("SELECT COUNT(*) FROM VENTAS"))
        Dim ultimo = CLng(Valor("SELECT ULTIMO FROM DETPC WHERE IP = '001' AND CODCOMPROBANTE = 151"))
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim aviso As String = Nothing
            Sesion.Pulsar("ShowRoomToolStripMenuItem",
                          Sub(f) Respondiendo(f, Sub()
                                                     Dim v = CType(f, Ventas)
                                                     v.cmdNuevo.PerformClick()
                                                     Escribir(v.TextBox3, "CRE")
                                                     Linea(v, "151", "1", "1000")
                                                     v.cmdGrabar.PerformClick()
                                                     aviso = Principal.MDI.WinPopup1.WinPopupMensaje
                                                 End Sub, Nothing))
            Principal.MDI.Dispose()
            Assert.Equal("No ha seleccionado un Cliente", aviso)
        End Using
        Assert.Equal(ventas, CLng(Valor("SELECT COUNT(*) FROM VENTAS")))
        Assert.Equal(ultimo, CLng(Valor("SELECT ULTIMO FROM DETPC WHERE IP = '001' AND CODCOMPROBANTE = 151")))
    End Sub

    ''' <summary>
    ''' After CRE gave the sale its number, a second voucher type with no range on this machine (NC):
    ''' Ventas asks for its range and clears the type and the number, keeping none of CRE's.
    ''' </summary>
    <Fact>
    Public Sub Venta_OtroComprobanteSinRangoEnLaMaquina_LoAvisaYBorraElNumero()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim tipo As String = Nothing, numero As String = Nothing, aviso As String = Nothing
            Sesion.Pulsar("ShowRoomToolStripMenuItem",
                          Sub(f) Respondiendo(f, Sub()
                                                     Dim v = CType(f, Ventas)
                                                     v.cmdNuevo.PerformClick()
                                                     Escribir(v.TextBox2, "15")
                                                     Escribir(v.TextBox3, "CRE")
                                                     Escribir(v.TextBox3, "NC")
                                                     tipo = v.TextBox3.Text : numero = v.TextBox4.Text
                                                     aviso = Principal.MDI.WinPopup1.WinPopupMensaje
                                                 End Sub, Nothing))
            Principal.MDI.Dispose()
            Assert.Equal({"", "", "Debe crear el tipo de comprobante NC en la Maquina 001 !!!"}, {tipo, numero, aviso})
        End Using
    End Sub

    ''' <summary>
    ''' With prices that may only go up (VENTASCONFIG.MODIFICAPRECIO 2), a price typed below the list price
    ''' (a CPER customer's: the product's cost, 500) is put back to it, and the line's amount is 2 × 500.
    ''' </summary>
    <Fact>
    Public Sub Venta_PrecioMenorAlDeLista_VuelveAlPrecioDeListaConSuImporte()
        Valor("IF NOT EXISTS (SELECT 1 FROM CLIENTES WHERE CODCLIENTE = 16) BEGIN " &
              "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CODEMPRESA, NUMTIPOCLIENTE, DESTIPOCLIENTE) VALUES (16, 1, 'CPER', 'PERSONAL') " &
              "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, CODTIPOCLIENTE, CODVENDEDOR, CODCOBRADOR, DIASVENCIMIENTO, LIMCREDITO) " &
              "VALUES (16, 1, '16', 'GOMEZ', 'ANA', 16, 15, 15, 30, 0) END")
        Valor("UPDATE VENTASCONFIG SET MODIFICAPRECIO = 2 WHERE CODEMPRESA = 1")
        Try
            Using New Cultura("es-PY")
                Sesion.Abrir()
                Dim precio, importe As Decimal
                Sesion.Pulsar("ShowRoomToolStripMenuItem",
                              Sub(f) Respondiendo(f, Sub()
                                                         Dim v = CType(f, Ventas)
                                                         v.cmdNuevo.PerformClick()
                                                         Escribir(v.TextBox2, "16")
                                                         Escribir(v.TextBox3, "CRE")
                                                         Escribir(v.TextBox9, "151")
                                                         v.TxtMoneda3.Text = "2"
                                                         Escribir(v.TxtMoneda4, "100")
                                                         precio = CDec(v.TxtMoneda4.Text) : importe = CDec(v.TxtMoneda6.Text)
                                                     End Sub, Nothing))
                Principal.MDI.Dispose()
                Assert.Equal({500D, 1000D}, {precio, importe})
            End Using
        Finally
            Valor("UPDATE VENTASCONFIG SET MODIFICAPRECIO = 1 WHERE CODEMPRESA = 1")
        End Try
    End Sub

    ''' <summary>
    ''' DevolucionFE from Movimientos > Devolucion de Venta: one of the two products of a cash sale comes
    ''' back; the return is stored, its quantity goes back to the branch's stock, and the customer's
    ''' receipt (CobroCliente) that it opens keeps the credit note on account: a receipt on account (TIPCOBRO
    ''' 0) for the amount returned, paid with the note.
    ''' </summary>
    <Fact>
    Public Sub Devolucion_DeUnProductoDeUnaVentaContado_LoDevuelveAlStock_YDejaLaNotaDeCreditoACuenta()
        If CLng(Valor("SELECT COUNT(*) FROM VENTAS WHERE CODVENTA = 1501")) = 0 Then
            Valor("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODCOMPROBANTE, CODMONEDA, NUMVENTA, FECHAVENTA, MODALIDADPAGO, " &
                  "COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO) VALUES (1501, 1, 1, 15, 15, 151, 1, '1501', @HOY, 0, 1, 1, 0, 3636, 364, 0, 0)")
            Valor("INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOULTIMO, " &
                  "COSTOPROMEDIO, IVA, [DESC], PORCENCOMI) VALUES (1501, 1, 151, 1, 2, 1000, 909, 1000, 500, 500, 10, 0, 0), (1501, 2, 152, 1, 2, 1000, 909, 1000, 500, 500, 10, 0, 0)")
        End If
        Dim stock = CDec(Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 151 AND CODSUCURSAL = 1"))
        Dim textos As List(Of String) = Nothing
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Sesion.Pulsar("DevolucionDeVentaToolStripMenuItem",
                          Sub(f) textos = Respondiendo(f, Sub()
                                                              Dim d = CType(f, DevolucionFE)
                                                              Escribir(d.TextBox3, "NC")
                                                              Escribir(d.TextBox4, "001001000123")
                                                              Escribir(d.TextBox2, "15")
                                                              Escribir(d.TextBox8, "CRE")
                                                              Escribir(d.TextBox7, "1501")
                                                              Escribir(d.TextBox9, "151")
                                                              d.TxtMoneda3.Text = "1"
                                                              Evento(d.TxtMoneda3, "OnValidated")
                                                              d.txtFocus.Text = "linea"
                                                              Evento(d.txtFocus, "OnGotFocus")
                                                              d.cmdGrabar.PerformClick()
                                                          End Sub, Function(texto) If(texto.Contains("todo el detalle"), DialogResult.No, DialogResult.Yes)))
            Principal.MDI.Dispose()
        End Using
        Assert.Contains("Cobro de Clientes", textos)
        Assert.Equal("1|1", CStr(Valor("SELECT CONVERT(VARCHAR, COUNT(*)) + '|' + CONVERT(VARCHAR, CONVERT(INT, SUM(DD.CANTIDADDEVUELTA))) FROM DEVOLUCION D " &
                                       "INNER JOIN DEVOLUCIONDETALLE DD ON DD.CODDEVOLUCION = D.CODDEVOLUCION WHERE D.CODVENTA = 1501 AND DD.CODPRODUCTO = 151")))
        Assert.Equal(stock + 1, CDec(Valor("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 151 AND CODSUCURSAL = 1")))
        Assert.Equal("0|1000|15|001001000123", CStr(Valor("SELECT RTRIM(C.TIPCOBRO) + '|' + CONVERT(VARCHAR, CONVERT(INT, C.IMPORTECOBRO)) + '|' + CONVERT(VARCHAR, C.CODCLIENTE) + '|' + " &
                                                          "RTRIM(N.NUMNOTACREDITO) FROM COBRANZAS C INNER JOIN NOTACREDITO N ON N.CODCOBRANZA = C.CODCOBRANZA")))
    End Sub

    ''' <summary>
    ''' Each item of the Movimientos and sales menus (and the other items of their handler files) opens its
    ''' screen, as a dialog or as a window of the main one.
    ''' </summary>
    <Theory>
    <InlineData("AjusteToolStripMenuItem", "Ajustes")>
    <InlineData("InventarioToolStripMenuItem", "Inventario")>
    <InlineData("TransferenciaToolStripMenuItem", "Transferencia")>
    <InlineData("OrdenCompraToolStripMenuItem", "OrdenCompra")>
    <InlineData("CompraToolStripMenuItem", "CompraCOPIAconretencion")>
    <InlineData("DevolucionDeCompraToolStripMenuItem", "CompraImportacion")>
    <InlineData("VentaMayoristaToolStripMenuItem", "Ventas")>
    <InlineData("ShowRoomToolStripMenuItem", "Ventas")>
    <InlineData("VentasCuotasToolStripMenuItem", "Ventas")>
    <InlineData("DevolucionDeVentaToolStripMenuItem", "DevolucionFE")>
    <InlineData("RecetaToolStripMenuItem", "DevolucionCompra")>
    <InlineData("PedidosNorvodorMovilToolStripMenuItem", "PresupuestoVenta2")>
    <InlineData("CocinaToolStripMenuItem", "PresupuestoLordalix")>
    <InlineData("EstadoRepartoToolStripMenuItem", "frmEstadoReparto")>
    <InlineData("RubroDeClienteToolStripMenuItem", "RubroCliente")>
    <InlineData("TiposDeNotificacionesToolStripMenuItem", "TipoNotificaciones")>
    <InlineData("ActualizarLimiteDeCreditoToolStripMenuItem", "ProcesoActualizacionLimiteCredito")>
    <InlineData("ConsultaProductosToolStripMenuItem", "BuscadoresGrilla")>
    <InlineData("ConsultaPreciosToolStripMenuItem", "BuscadoresGrilla")>
    Public Sub ElItemDelMenu_AbreSuPantalla(ByVal item As String, ByVal pantalla As String)
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim antes = Principal.MDI.MdiChildren
            Dim opcion = CType(GetType(MDIStock2).GetProperty(item, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Principal.MDI), ToolStripItem)
            Dim dialogo As Form = Nothing
            ' The message boxes and the dialogs over the screen are closed; the screen shown as a dialog is
            ' closed once it has finished loading: when it has been shown if it opened dialogs while loading.
            Dim mostrada, anidados As Boolean
            Using reloj As New Timer With {.Interval = 200}
                AddHandler reloj.Tick, Sub()
                                           Dim modales = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                                           For Each abierto In modales
                                               If dialogo Is Nothing AndAlso abierto.GetType().DeclaringType IsNot GetType(MessageBox) Then
                                                   dialogo = abierto
                                                   AddHandler dialogo.Shown, Sub() mostrada = True
                                               ElseIf abierto IsNot dialogo Then
                                                   anidados = True
                                                   abierto.Close()
                                               End If
                                           Next
                                           If modales.Length = 1 AndAlso modales(0) Is dialogo AndAlso (mostrada OrElse Not anidados) Then dialogo.DialogResult = DialogResult.Cancel
                                       End Sub
                reloj.Start()
                opcion.PerformClick()
            End Using
            Application.DoEvents()
            Dim abierta = If(dialogo, Principal.MDI.MdiChildren.Except(antes).FirstOrDefault())
            Principal.MDI.Dispose()
            Assert.Equal(pantalla, abierta?.GetType().Name)
        End Using
    End Sub

End Class
