Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("Remision")>
Public Class RemisionCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The delivery notes and the stock lists of MDIStock2.MenuRemisionYPendientes, opened through their items on the main
''' window as a logged-in user does: a delivery note of a sale of two products (Remisión) and its
''' voiding (Anular Remisión), Stock en Falta, and each item of those menus opening its screen.
''' </summary>
<Collection("Remision")>
Public Class RemisionTests

    Private ReadOnly servidor As SqlServerFixture
    ''' <summary>The texts of the message boxes that the last Item closed.</summary>
    Private ReadOnly mensajes As New List(Of String)

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>Runs the control's own handler of that event (OnValidated, OnKeyPress ...), as typing or leaving it does.</summary>
    Private Shared Sub Evento(ByVal control As Control, ByVal metodo As String, Optional ByVal argumentos As EventArgs = Nothing)
        GetType(Control).GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {If(argumentos, EventArgs.Empty)})
    End Sub

    ''' <summary>Types the text in the box and leaves it.</summary>
    Private Shared Sub Escribir(ByVal caja As Control, ByVal texto As String)
        caja.Text = texto
        Evento(caja, "OnValidated")
    End Sub

    ''' <summary>
    ''' Clicks the main window's item of that name; each modal form that it opens, and those opened from
    ''' them, goes once to responder. Message boxes are closed, and their texts kept in mensajes, unless
    ''' responder answers them. A timer does not tick again while its handler runs, so three take turns:
    ''' one answers the dialog that another's form opened.
    ''' </summary>
    Private Sub Item(ByVal nombre As String, ByVal responder As Func(Of Form, Boolean))
        mensajes.Clear()
        Dim opcion = CType(GetType(MDIStock2).GetProperty(nombre, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Principal.MDI), ToolStripItem)
        Dim vistos As New HashSet(Of Form)
        Dim relojes = Enumerable.Range(0, 3).Select(Function(i) New Timer With {.Interval = 150 + 40 * i}).ToList()
        For Each reloj In relojes
            AddHandler reloj.Tick,
                Sub()
                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible AndAlso Not vistos.Contains(x)).ToArray()
                        vistos.Add(f)
                        If responder(f) Then Continue For
                        If f.GetType().DeclaringType Is GetType(MessageBox) Then mensajes.Add(Texto(f))
                        f.Close()
                    Next
                End Sub
            reloj.Start()
        Next
        Try
            opcion.PerformClick()
        Finally
            relojes.ForEach(Sub(r) r.Dispose())
        End Try
    End Sub

    ''' <summary>The text of a message box.</summary>
    Private Shared Function Texto(ByVal caja As Form) As String
        Return CStr(caja.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(caja))
    End Function

    ''' <summary>
    ''' A cash sale (CON) of two products to a customer, 10 × 50.000 and 3 × 20.000, saved through Ventas (Show Room)
    ''' with the next number of this PC's range (0010010000015), the screen then closed; the remission voucher RE15 of this PC.
    ''' </summary>
    Private Sub Venta()
        Valor("IF NOT EXISTS (SELECT 1 FROM MONEDA WHERE CODMONEDA = 1) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, PRIORIDAD, DECIMALES) VALUES (1, 1, 'GS', 'GUARANIES', 1, 0)")
        Valor("IF NOT EXISTS (SELECT 1 FROM MONEDA WHERE CODMONEDA = 2) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, PRIORIDAD, DECIMALES) VALUES (2, 1, 'US', 'DOLARES', 0, 2)")
        Valor("INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO) SELECT CODMONEDA, 1, CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103), 1, 1 FROM MONEDA")
        Valor("INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD) VALUES (151, 1, '10', 'IVA 10', 10, 1.1, 1)")
        Valor("INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CODEMPRESA, NUMDESCUENTO, PORCENTAJEDESCUENTO) VALUES (151, 1, '0', 0)")
        Valor("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, VENTAS, REMISION, ELECTRONICO) VALUES (151, 1, 'CON', 'CONTADO', 1, 0, 0), (152, 1, 'RE15', 'NOTA DE REMISION', 0, 1, 0)")
        Valor("INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, NROTIMBRADO, IMPRESORA) VALUES ('001', 1, 1, 151, 1, 9999999, 14, '12345678', ''), ('001', 1, 1, 152, 1, 9999999, 6, '12345678', '')")
        Valor("INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, RUC) VALUES (151, 1, '15', 'TRANSPORTES', '80000015-1')")
        Valor("INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (151, 1, '151', 'ANA')")
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, RUC, CODVENDEDOR, DIASVENCIMIENTO, LIMCREDITO) VALUES (151, 1, '151', 'PEREZ', 'JUAN', '800-1', 151, 30, 0)")
        Valor("INSERT INTO CHOFERES (CODCHOFER, CODEMPRESA, NUMCHOFER, DESCHOFER) VALUES (151, 1, '151', 'LUIS')")
        Valor("INSERT INTO VEHICULOS (CODVEHICULO, CODEMPRESA, NUMVEHICULO, DESVEHICULO, CODCHOFER) VALUES (151, 1, '151', 'CAMION', 151)")
        Valor("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, PRODUCTOACTIVO, CODIVA, CODDESCUENTO, ULTIMOCOSTO, COSTOPP, PORCENCOMI) " &
              "VALUES (151, 1, '15101', 'CEMENTO', 1, 1, 151, 151, 500, 500, 0), (152, 1, '15102', 'ARENA', 1, 1, 151, 151, 500, 500, 0)")
        Valor("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (151, 1, 20), (152, 1, 20)")
        Item("ShowRoomToolStripMenuItem",
            Function(f)
                Select Case True
                    Case TypeOf f Is Ventas
                        Dim v = CType(f, Ventas)
                        v.cmdNuevo.PerformClick()
                        Escribir(v.TextBox2, "151")
                        Escribir(v.TextBox3, "CON")
                        For Each linea In {({"15101", "10", "50000"}), ({"15102", "3", "20000"})}
                            Escribir(v.TextBox9, linea(0))
                            v.TxtMoneda3.Text = linea(1)
                            Escribir(v.TxtMoneda4, linea(2))
                            v.txtFocus.Text = "linea"
                            Evento(v.txtFocus, "OnGotFocus")
                        Next
                        v.RadioButton1.Checked = True
                        v.cmdGrabar.PerformClick()
                        f.Close()
                    Case TypeOf f Is frmMensaje
                        CType(f, frmMensaje).DialogResult = DialogResult.No
                    Case Else
                        Return False
                End Select
                Return True
            End Function)
    End Sub

    ''' <summary>
    ''' Remisión: the sale's voucher and number bring its two lines with all of them pending; delivering
    ''' all of it (the vehicle, its driver and the delivery point given, the sale's last six digits confirmed)
    ''' saves the note with the next number of this PC's remission voucher; the screen opens the next one and
    ''' closes, the program going on, also with a row in each table of its remission panel's boxes (the reason of issue,
    ''' the cost's and the remission's responsible, the condition of negotiation). Anular Remisión finds the note with its search and voids it.
    ''' </summary>
    <Fact>
    Public Sub Remision_EntregaLaVentaYAnularLaDejaAnulada()
        Valor("INSERT INTO MOTIVOEMISION (CODMOTIVOEMISION, NUMMOTIVOEMISION, DESMOTIVOEMISION, CODTIPOMOTIVO, CODEMPRESA) VALUES (1, 1, 'DEVOLUCION', 1, 1); " &
              "INSERT INTO RESPONSABLECOSTO VALUES (1, 1, '1', 'EMISOR'); INSERT INTO RESPONSABLEREMISION VALUES (1, 1, '1', 'EMISOR'); INSERT INTO CONDICIONNEGOCIACION VALUES (1, 1, '1', 'CONTADO')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Venta()
            Dim pendientes As String = "", nota As String = "", siguiente As String = "", cerrada As Boolean
            Item("RemisiónToolStripMenuItem",
                Function(f)
                    Select Case True
                        Case TypeOf f Is EntregaMercaderiaRemisionCOPIA2
                            Dim pantalla = CType(f, EntregaMercaderiaRemisionCOPIA2)
                            Escribir(pantalla.TextBox3, "CON")
                            Escribir(pantalla.TextBox4, "0010010000015")
                            pendientes = String.Join(";", CType(pantalla.dgDetalle.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) $"{r("Codigo")}|{r("CantidadVentas")}|{r("Pendientes")}"))
                            Escribir(pantalla.TextBox32, "151")
                            Escribir(pantalla.TextBox37, "001")
                            pantalla.CheckBox1.Checked = True
                            pantalla.cmdGrabar.PerformClick()
                            siguiente = pantalla.TextBox29.Text
                            f.Close()
                            cerrada = Not f.Visible
                        Case TypeOf f Is ConfirmarEntrega
                            CType(f, ConfirmarEntrega).TextBox2.Text = "000015"
                            f.Close()
                        Case TypeOf f Is frmMensaje
                            Dim ventana = CType(f, frmMensaje)
                            If ventana.lblmensaje2.Visible Then nota = ventana.lblmensaje2.Text
                            ventana.DialogResult = If(ventana.lblMensaje.Text.StartsWith("Desea imprimir"), DialogResult.No, DialogResult.Yes)
                        Case Else
                            Return False
                    End Select
                    Return True
                End Function)
            Assert.Empty(mensajes)
            Assert.Equal("15101|10,00|10,00;15102|3,00|3,00", pendientes)
            Assert.Equal("NOTA DE REMISION N°: 0010010000007", nota)
            Assert.Equal("0010010000008", siguiente)
            Assert.True(cerrada)
            Assert.True(Principal.MDI.Visible)
            Assert.Equal("0010010000015|0|15101:10;15102:3", CStr(Valor("SELECT RTRIM(V.NUMVENTA) + '|' + CONVERT(VARCHAR, R.ESTADO) FROM REMISION R INNER JOIN VENTAS V ON V.CODVENTA = R.CODVENTA " &
                                                                          "WHERE R.NUMREMISION = '0010010000007' AND R.CODCOMPROBANTE = 152")) & "|" &
                         String.Join(";", {"15101", "15102"}.Select(Function(p) p & ":" & CInt(Valor("SELECT D.CANTIDAD FROM REMISIONDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE P.CODIGOBARRA = '" & p & "'")))))

            Item("AnularRemisiónToolStripMenuItem",
                Function(f)
                    Select Case True
                        Case TypeOf f Is AnularRemision
                            Dim pantalla = CType(f, AnularRemision)
                            Escribir(pantalla.TextBox3, "RE15")
                            Evento(pantalla.TextBox4, "OnKeyPress", New KeyPressEventArgs("*"c))
                            Evento(pantalla.TextBox4, "OnValidated")
                            pantalla.cmdAnular.PerformClick()
                            f.Close()
                        Case TypeOf f Is BuscadoresGrilla
                            ' A click on the grid takes its current row, the only note listed; closing then returns it.
                            Evento(f.Controls.Find("dgResultado", True).Single, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                            f.Close()
                        Case f.GetType().DeclaringType Is GetType(MessageBox)
                            mensajes.Add(Texto(f))
                            f.DialogResult = DialogResult.Yes
                        Case Else
                            Return False
                    End Select
                    Return True
                End Function)
            Assert.Equal({"¿Está seguro de anular este comprobante?"}, mensajes)
            Assert.Equal(1, CInt(Valor("SELECT ESTADO FROM REMISION WHERE NUMREMISION = '0010010000007'")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Remisión: an amount that is not a number (a space typed in the IVA amount box) is kept when the box is
    ''' left, with no error and the IVA box as it was.
    ''' </summary>
    <Fact>
    Public Sub Remision_UnImporteQueNoEsNumeroNoDaError()
        Using New Cultura("es-PY")
            Using pantalla As New EntregaMercaderiaRemisionCOPIA2
                pantalla.cmdGrabar.Enabled = True
                Dim iva = pantalla.TextBox42.Text
                Escribir(pantalla.TextBox41, " ")
                Assert.Equal(iva, pantalla.TextBox42.Text)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Stock en Falta: a product under its minimum stock, typed and added, is listed as in short supply
    ''' with its stock; taken off, it is no longer listed.
    ''' </summary>
    <Fact>
    Public Sub StockEnFalta_ListaElProductoBajoSuMinimoQueSeAgregaYNoElQueSeQuita()
        Valor("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, PRODUCTOACTIVO, STOCKMINIMO, CANTIDAD) VALUES (153, 1, '15301', 'CAL', 1, 1, 5, 2)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim pantalla = CType(Sesion.Pulsar("PruebaToolStripMenuItem"), StockEnFalta)
            Dim lista = Function() CType(pantalla.Controls.Find("DGproducto", True).Single(), DataGridView).Rows.Cast(Of DataGridViewRow).
                                   Select(Function(r) $"{r.Cells("Codigo de Barra").Value}|{r.Cells("EN FALTA").Value}|{CInt(r.Cells("CANTIDAD").Value)}").ToList()
            Escribir(pantalla.TextBox1, "15301")
            Sesion.Cerrar(Sub() pantalla.Agregar.PerformClick())
            Assert.Contains("15301|SI|2", lista())
            Escribir(pantalla.TextBox1, "15301")
            Sesion.Cerrar(Sub() pantalla.Eliminar.PerformClick())
            Assert.DoesNotContain(lista(), Function(f) f.StartsWith("15301|"))
            Assert.Empty(Sesion.Mensajes)
            pantalla.Close()
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Control de Carga de Remisión: a currency with a rate for the end date shows it; another one with no rate for
    ''' that date then leaves the rate box empty, not the first one's rate, which the report would take.
    ''' </summary>
    <Fact>
    Public Sub ControlEnvioRemision_UnaMonedaSinCotizacionNoDejaLaCotizacionDeLaAnterior()
        Valor("IF NOT EXISTS (SELECT 1 FROM MONEDA WHERE CODMONEDA = 1) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, PRIORIDAD, DECIMALES) VALUES (1, 1, 'GS', 'GUARANIES', 1, 0)")
        Valor("IF NOT EXISTS (SELECT 1 FROM MONEDA WHERE CODMONEDA = 2) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, PRIORIDAD, DECIMALES) VALUES (2, 1, 'US', 'DOLARES', 0, 2)")
        Valor("INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, PRIORIDAD, DECIMALES) VALUES (151, 1, 'EU', 'EUROS', 0, 2)")
        Valor("INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO) VALUES (1, 1, CONVERT(DATETIME, '02/01/2020', 103), 1, 1), (2, 1, CONVERT(DATETIME, '02/01/2020', 103), 7300, 7300)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim pantalla = CType(Sesion.Pulsar("ControlDeCargaDeRemisiónToolStripMenuItem"), ControlEnvioRemisión)
            pantalla.Fecha2.Text = "02/01/2020"
            Escribir(pantalla.txtNumSucursalDesde9, "US")
            Dim conCotizacion = pantalla.TxtMoneda1.Text
            Escribir(pantalla.txtNumSucursalDesde9, "EU")
            Assert.NotEqual("", conCotizacion)
            Assert.Equal("", pantalla.TxtMoneda1.Text)
            pantalla.Close()
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>Each item of the menus that MDIStock2.MenuRemisionYPendientes handles opens its screen (as a window of the main one, or as a dialog).</summary>
    <Fact>
    Public Sub MenusDeMDIStock2_MenuRemisionYPendientes_CadaItemAbreSuPantalla()
        Dim pantallas As New Dictionary(Of String, Type) From {
            {"VariaciónDePrecioToolStripMenuItem", GetType(ProductosVariacionPrecio)}, {"ProductosConStockMinimoOCeroToolStripMenuItem", GetType(ProductoStockMinimo)},
            {"StockValorizadoComprasToolStripMenuItem", GetType(StockValorizadoCompras)}, {"PruebaToolStripMenuItem", GetType(StockEnFalta)},
            {"ProductoEnFaltaToolStripMenuItem", GetType(ProductoStockEnFaltaImpresion2)}, {"ConfiguracionDeCorreoToolStripMenuItem", GetType(frmConfiguracionEmail)},
            {"InutilizarVentaToolStripMenuItem", GetType(AnularDevolucionVenta)}, {"VerPendientesFEToolStripMenuItem", GetType(frmPendientesDeEnvios)},
            {"ToolStripMenuItem13", GetType(AnularVenta)}, {"RemisiónToolStripMenuItem", GetType(EntregaMercaderiaRemisionCOPIA2)},
            {"ControlDeCargaDeRemisiónToolStripMenuItem", GetType(ControlEnvioRemisión)}, {"ToolStripMenuItem14", GetType(EstadisticoComprasProveedor)},
            {"PorProveedorToolStripMenuItem", GetType(EstadisticoVentasProveedor)}, {"MedidaToolStripMenuItem", GetType(Medida)}, {"TalleToolStripMenuItem", GetType(Talle)},
            {"AnularRemisiónToolStripMenuItem", GetType(AnularRemision)}, {"InutilizarRemisiónToolStripMenuItem", GetType(AnularRemision)}}
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim abiertas As New List(Of String)
            For Each opcion In pantallas
                Dim pantalla = Sesion.Pulsar(opcion.Key)
                abiertas.Add(opcion.Key & "=" & pantalla?.GetType().Name & If(pantalla?.Text.StartsWith("Inutilizar"), " (inutiliza)", ""))
                If pantalla IsNot Nothing AndAlso Not pantalla.IsDisposed Then pantalla.Close()
            Next
            Assert.Equal(pantallas.Select(Function(p) p.Key & "=" & p.Value.Name & If(p.Key.StartsWith("Inutilizar"), " (inutiliza)", "")), abiertas)
            Principal.MDI.Dispose()
        End Using
    End Sub

End Class
