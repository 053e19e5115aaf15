Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' The stock movements of the Movimientos menu on the SQL Server stand-in: each screen as its menu
''' handler creates it, driven through its own buttons and fields, and what it stored read back.
''' </summary>
<CollectionDefinition("Movimientos")>
Public Class MovimientosCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("Movimientos")>
Public Class MovimientosTests

    Private ReadOnly db As SqlServerFixture

    Public Sub New(ByVal db As SqlServerFixture)
        Me.db = db
        Principal.EmpCodigo = 1 : Principal.EmpDescripcion = "EMPRESA"
        Principal.SucCodigo = 1 : Principal.SucDescripcion = "CASA CENTRAL"
        Principal.UsuCodigo = 1 : Principal.UsuNivel = 1 : Principal.NumSistemas = "2"
        Principal.funcion = New Funcion.Funcion
        Principal.informe = New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
        Principal.ConfiguracionFactura()
        Sesion.CargarConfiguraciones()
        Datos()
    End Sub

    Private Function Ejecutar(ByVal sql As String) As Object
        Using cnn As New SqlConnection(db.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>A product, the vouchers of the movements with this machine's point of issue, the currency and its rate of today, a concept, a supplier and a carrier.</summary>
    Private Sub Datos()
        If CLng(Ejecutar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODPRODUCTO = 31")) > 0 Then Exit Sub
        Dim hoy As String = Date.Today.ToString("yyyyMMdd")
        Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODIVA, ULTIMOCOSTO, COSTOPP, PRODUCTOACTIVO) VALUES (31, 1, '3100', 'YERBA', 1, 1, 1000, 900, 1)")
        Ejecutar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (31, 1, 10)")
        Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, COSTOPP, PRODUCTOACTIVO) VALUES (32, 1, '3200', 'AZUCAR', 1, 500, 1)")
        Ejecutar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (32, 1, 10)")
        Ejecutar("INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE) VALUES (1, 1, '10', 'IVA 10', 10, 1.1)")
        Ejecutar("INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1)")
        Ejecutar("INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (2, 1, 'US', 'DOLARES', 2, 2)")
        Ejecutar("INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (1, 1, '" & hoy & "', 1, 1)")
        Ejecutar("INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (2, 1, '" & hoy & "', 1, 1)")
        Ejecutar("INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CODEMPRESA, NUMTIPOCLIENTE, DESTIPOCLIENTE) VALUES (1, 1, 'CONS', 'CONSUMIDOR')")
        Ejecutar("INSERT INTO CONCEPTO (CODCONCEPTO, CODEMPRESA, NUMCONCEPTO, DESCONCEPTO) VALUES (1, 1, '1', 'AJUSTE DE STOCK')")
        For Each c As String() In {New String() {"41", "AJU", "AJUSTE"}, New String() {"42", "OC", "ORDEN DE COMPRA"}, New String() {"43", "TRA", "TRANSFERENCIA"}, New String() {"44", "INV", "INVENTARIO"}}
            Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES (" & c(0) & ", 1, '" & c(1) & "', '" & c(2) & "', 0)")
            Ejecutar("INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA) VALUES ('001', 1, 1, " & c(0) & ", 1, 9999999, 0, '')")
        Next
        Ejecutar("INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE) VALUES (1, 1, '1', 'PROVEEDOR', 'UNO')")
        Ejecutar("INSERT INTO TIPOTRANSPORTE (CODTRANSPORTE, CODEMPRESA, NUMTRANSPORTE, DESTRANSPORTE) VALUES (1, 1, '1', 'PROPIO')")
        Ejecutar("INSERT INTO TIPOTRANSPORTE (CODTRANSPORTE, CODEMPRESA, NUMTRANSPORTE, DESTRANSPORTE) VALUES (2, 1, '2', 'FLETE')")
        Ejecutar("INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL, CODSUCURSALPERTENECE) VALUES (2, 1, 2, 'DEPOSITO', 2)")
    End Sub

    ''' <summary>Runs the action with a timer that closes every modal window (message boxes, confirmations) it opens, answering Yes; the screen itself, when it is one, stays.</summary>
    Private Shared Sub Cerrando(ByVal accion As Action, Optional ByVal pantalla As Form = Nothing)
        Dim reloj As New Timer With {.Interval = 150}
        AddHandler reloj.Tick, Sub()
                                   For Each abierto As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If abierto.Modal AndAlso abierto IsNot pantalla Then
                                           abierto.DialogResult = DialogResult.Yes
                                           abierto.Close()
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Try
            accion()
        Finally
            reloj.Stop()
            reloj.Dispose()
        End Try
    End Sub

    ''' <summary>Types the text into the box and leaves it, as the user does: its Validated handlers run.</summary>
    Private Shared Sub Escribir(ByVal caja As Control, ByVal texto As String)
        caja.Text = texto
        Evento(caja, "OnValidated")
    End Sub

    ''' <summary>Raises the control's event through its On... method, as Windows does when the focus moves.</summary>
    Private Shared Sub Evento(ByVal control As Control, ByVal metodo As String)
        GetType(Control).GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Ajuste_GrabaElAjusteEnMas_YSumaLaCantidadAlStockDeLaSucursal()
        Dim antes As Decimal = CDec(Ejecutar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 31 AND CODSUCURSAL = 1"))
        Using New Cultura("es-PY")
            Dim f As New Ajustes
            Cerrando(Sub()
                         f.Show()
                         Application.DoEvents()
                         f.cmdNuevo.PerformClick()
                         Escribir(f.TextBox3, "AJU")
                         Escribir(f.TextBox7, "1")
                         f.RadioButton1.Checked = True
                         Escribir(f.TextBox9, "3100")
                         Escribir(f.TxtMoneda3, "5")
                         f.txtFocus.Text = "linea"
                         Evento(f.txtFocus, "OnGotFocus")
                         f.cmdGrabar.PerformClick()
                         f.Close()
                     End Sub)
        End Using
        Assert.Equal(1L, CLng(Ejecutar("SELECT COUNT(*) FROM AJUSTE WHERE CODEMPRESA = 1 AND TIPOAJUSTE = 1")))
        Assert.Equal(antes + 5, CDec(Ejecutar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 31 AND CODSUCURSAL = 1")))
    End Sub

    ''' <summary>An adjustment down takes the quantity from the branch's stock; deleting it, as the screen shows it after saving, gives it back.</summary>
    <Fact>
    Public Sub Ajuste_EnMenosRestaDelStock_YAlEliminarloLoDevuelve()
        Dim stock = Function() CDec(Ejecutar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 31 AND CODSUCURSAL = 1"))
        Dim antes As Decimal = stock()
        Dim despuesDeGrabar As Decimal
        Using New Cultura("es-PY")
            Dim f As New Ajustes
            Cerrando(Sub()
                         f.Show()
                         Application.DoEvents()
                         f.cmdNuevo.PerformClick()
                         Escribir(f.TextBox3, "AJU")
                         Escribir(f.TextBox7, "1")
                         f.RadioButton2.Checked = True
                         Escribir(f.TextBox9, "3100")
                         Escribir(f.TxtMoneda3, "2")
                         f.txtFocus.Text = "linea"
                         Evento(f.txtFocus, "OnGotFocus")
                         f.cmdGrabar.PerformClick()
                         despuesDeGrabar = stock()
                         f.cmdEliminar.PerformClick()
                         f.Close()
                     End Sub)
        End Using
        Assert.Equal(antes - 2, despuesDeGrabar)
        Assert.Equal(antes, stock())
    End Sub

    ''' <summary>An adjustment moved to another branch gives its quantity back to the branch it was saved in.</summary>
    <Fact>
    Public Sub Ajuste_ModificadoAOtraSucursal_DevuelveElStockASuSucursal()
        Dim stock = Function(sucursal As Integer) CDec(Ejecutar("SELECT ISNULL(SUM(CANTIDAD), 0) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 31 AND CODSUCURSAL = " & sucursal))
        Dim antes1 As Decimal = stock(1), antes2 As Decimal = stock(2)
        Using New Cultura("es-PY")
            Dim f As New Ajustes
            Cerrando(Sub()
                         f.Show()
                         Application.DoEvents()
                         f.cmdNuevo.PerformClick()
                         Escribir(f.TextBox3, "AJU")
                         Escribir(f.TextBox7, "1")
                         f.RadioButton2.Checked = True
                         Escribir(f.TextBox9, "3100")
                         Escribir(f.TxtMoneda3, "2")
                         f.txtFocus.Text = "linea"
                         Evento(f.txtFocus, "OnGotFocus")
                         f.cmdGrabar.PerformClick()
                         f.Close()
                     End Sub)
            Dim detalle As New DataTable
            For Each columna In {"Codproducto", "Cantidad", "costopromedio", "Costo"}
                detalle.Columns.Add(columna)
            Next
            detalle.Rows.Add("31", "2", "900", "1000")
            Dim codigo = CLng(Ejecutar("SELECT MAX(CODAJUSTE) FROM AJUSTE"))
            Assert.True(New SentAjustes.Ajustes().Modificar(codigo, 1, 1, 1, 2, 41, CStr(Ejecutar("SELECT NUMAJUSTE FROM AJUSTE WHERE CODAJUSTE = " & codigo)), Date.Today.ToString("yyyyMMdd"), "1", "1", 1, 0, "2000", detalle))
        End Using
        Assert.Equal(antes1, stock(1))
        Assert.Equal(antes2 - 2, stock(2))
    End Sub

    ''' <summary>The product's cost, shown with its thousands grouped ("1.000"), lets the user leave its box, as Tab does.</summary>
    <Fact>
    Public Sub Ajuste_ElCostoConMilesDelProducto_DejaSalirDeSuCaja()
        Dim salida As New System.ComponentModel.CancelEventArgs
        Using New Cultura("es-PY")
            Dim f As New Ajustes
            Cerrando(Sub()
                         f.Show()
                         Application.DoEvents()
                         f.cmdNuevo.PerformClick()
                         Escribir(f.TextBox3, "AJU")
                         Escribir(f.TextBox9, "3100")
                         GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.TxtMoneda4, {salida})
                         f.Close()
                     End Sub)
        End Using
        Assert.False(salida.Cancel)
    End Sub

    <Fact>
    Public Sub OrdenCompra_GrabaLaOrdenConSusLineas_NumeraDesdeElPuntoDeExpedicion_YModificaSinPerderLineas()
        Using New Cultura("es-PY")
            Dim f As New OrdenCompra
            Cerrando(Sub()
                         f.Show()
                         Application.DoEvents()
                         f.cmdNuevo.PerformClick()
                         Escribir(f.TextBox2, "1")
                         Escribir(f.TextBox3, "OC")
                         Escribir(f.TextBox7, "1")
                         Escribir(f.TextBox9, "3100")
                         Escribir(f.TxtMoneda3, "2")
                         f.txtFocus.Text = "linea"
                         Evento(f.txtFocus, "OnGotFocus")
                         f.cmdGrabar.PerformClick()
                         f.cmdModificar.PerformClick()
                         f.TextBox18.Text = "30 DIAS"
                         Escribir(f.TextBox7, "2")
                         f.cmdGrabar.PerformClick()
                         f.Close()
                     End Sub)
        End Using
        Assert.Equal("30 DIAS", CStr(Ejecutar("SELECT RTRIM(PLAZOENTREGA) FROM ORDENCOMPRA WHERE CODCOMPROBANTE = 42")))
        Assert.Equal(2L, CLng(Ejecutar("SELECT CODTRANSPORTE FROM ORDENCOMPRA WHERE CODCOMPROBANTE = 42")))
        Assert.Equal("1", CStr(Ejecutar("SELECT RTRIM(NUMORDENCOMPRA) FROM ORDENCOMPRA WHERE CODPROVEEDOR = 1 AND CODCOMPROBANTE = 42")))
        Assert.Equal(2000D, CDec(Ejecutar("SELECT SUM(CANTIDAD * COSTO) FROM ORDENCOMPRADETALLE WHERE CODPRODUCTO = 31")))
        Assert.Equal(1L, CLng(Ejecutar("SELECT ULTIMO FROM DETPC WHERE CODCOMPROBANTE = 42")))
    End Sub

    ''' <summary>Nuevo, the number and the description typed, Grabar: the screen's table gets the row and the screen shows it.</summary>
    Private Shared Sub Alta(ByVal f As Form, ByVal numero As String, ByVal descripcion As String)
        Dim caja = Function(nombre As String) f.Controls.Find(nombre, True).Single()
        Cerrando(Sub()
                     f.Show()
                     Application.DoEvents()
                     CType(caja("cmdNuevo"), Button).PerformClick()
                     caja("TextBox1").Text = numero
                     caja("TextBox2").Text = descripcion
                     CType(caja("cmdGrabar"), Button).PerformClick()
                     Application.DoEvents()
                 End Sub)
        Assert.Equal(descripcion, caja("TextBox2").Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub EstadoReparto_GrabaElEstado()
        Alta(New frmEstadoReparto, "1", "ENTREGADO")
        Assert.Equal("ENTREGADO", CStr(Ejecutar("SELECT RTRIM(DESESTADOREPARTO) FROM ESTADOREPARTO WHERE NUMESTADOREPARTO = '1' AND CODEMPRESA = 1")))
    End Sub

    <Fact>
    Public Sub RubroDeCliente_YTiposDeNotificaciones_GrabanCadaUnoEnSuTabla()
        Alta(New RubroCliente, "7", "FARMACIA")
        Alta(New TipoNotificaciones, "7", "AVISO DE PAGO")
        Assert.Equal("FARMACIA", CStr(Ejecutar("SELECT RTRIM(DESRUBROCLIENTE) FROM RUBROCLIENTE WHERE NUMRUBROCLIENTE = '7'")))
        Assert.Equal("AVISO DE PAGO", CStr(Ejecutar("SELECT RTRIM(DESTIPONOTIFICACION) FROM TIPONOTIFICACION WHERE NUMTIPONOTIFICACION = '7'")))
    End Sub

    <Fact>
    Public Sub Inventario_GrabaElConteoDeLaSucursal()
        Using New Cultura("es-PY")
            Dim f As New Inventario
            Cerrando(Sub()
                         f.Show()
                         Application.DoEvents()
                         f.cmdNuevo.PerformClick()
                         Escribir(f.TextBox3, "INV")
                         f.RadioButton1.Checked = True
                         Escribir(f.TextBox9, "3100")
                         Escribir(f.TxtMoneda3, "8")
                         f.txtFocus.Text = "linea"
                         Evento(f.txtFocus, "OnGotFocus")
                         f.cmdGrabar.PerformClick()
                         f.Close()
                     End Sub)
        End Using
        Assert.Equal(1L, CLng(Ejecutar("SELECT COUNT(*) FROM INVENTARIO WHERE CODEMPRESA = 1 AND CODCOMPROBANTE = 44 AND TIPOINVENTARIO = 1")))
    End Sub

    ''' <summary>
    ''' Movimientos > Transferencia de Productos opens with its customer-type list and no error box; two
    ''' products typed in and left (the second with no last cost, only its average one)
    ''' go from CASA CENTRAL to branch 2: the quantities leave the one and reach the other.
    ''' </summary>
    <Fact>
    Public Sub Transferencia_GrabaElTrasladoEntreSucursales()
        Dim stock = Function(producto As Integer, sucursal As Integer) CDec(If(Ejecutar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & producto & " AND CODSUCURSAL = " & sucursal), 0D))
        Dim antes = {stock(31, 1), stock(32, 1), stock(31, 2), stock(32, 2)}
        Dim tipo As Object = Nothing
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Sesion.Pulsar("TransferenciaToolStripMenuItem",
                          Sub(f) Cerrando(Sub()
                                              Dim t = CType(f, Transferencia)
                                              tipo = t.ComboBox1.SelectedValue
                                              t.cmdNuevo.PerformClick()
                                              Escribir(t.TextBox3, "TRA")
                                              Escribir(t.TextBox7, "2")
                                              Escribir(t.TxtMoneda7, "10")
                                              For Each codigo In {"3100", "3200"}
                                                  Escribir(t.TextBox9, codigo)
                                                  Escribir(t.TxtMoneda3, "3")
                                                  t.txtFocus.Text = "linea"
                                                  Evento(t.txtFocus, "OnGotFocus")
                                              Next
                                              t.cmdGrabar.PerformClick()
                                              t.Close()
                                          End Sub, f))
            Principal.MDI.Dispose()
        End Using
        Assert.DoesNotContain(Sesion.Mensajes, Function(m) m.StartsWith("No se pudo realizar la Conexi"))
        Assert.Equal("CONS", tipo)
        Assert.Equal({antes(0) - 3, antes(1) - 3, antes(2) + 3, antes(3) + 3}, {stock(31, 1), stock(32, 1), stock(31, 2), stock(32, 2)})
    End Sub

    ''' <summary>
    ''' A transfer saved through SentTransferencia's insertar (the Transferencia screen's save) stores the
    ''' system's version, SISTEMAS.VERSION of CODSISTEMAS 2, in TRANFERENCIA.VERSION, not the text of a
    ''' comparison (True or False).
    ''' </summary>
    <Fact>
    Public Sub Transferencia_GuardaLaVersionDelSistema()
        Ejecutar("IF NOT EXISTS (SELECT 1 FROM SISTEMAS WHERE CODSISTEMAS = 2) INSERT INTO SISTEMAS (CODSISTEMAS, CODEMPRESA, NUMSISTEMAS, DESSISTEMAS, VERSION) VALUES (2, 1, '92', 'STOCK', '5.4.1')")
        Dim detalles As New DataTable
        For Each columna In {"Codproducto", "Cantidad", "costopromedio", "Costo"}
            detalles.Columns.Add(columna)
        Next
        detalles.Rows.Add(31, 1, 900, 1000)
        Dim codigo As Long
        Using New Cultura("es-PY")
            Sesion.Cerrar(Sub() codigo = New SentTransferencia.transferencia().insertar(1, 1, 1, 1, 1, 2, 43, "9001", Date.Today, Date.Today, "1", "1", "1000", detalles,
                                                                                       "001", 1, "", "", "", "", "", "", "", ""))
        End Using
        Assert.NotEqual(0L, codigo)
        Assert.Equal("5.4.1", CStr(Ejecutar("SELECT RTRIM(VERSION) FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codigo)))
    End Sub

    ''' <summary>
    ''' TransferenciasModificacion: a sixteen-digit card serial typed as the first code and left suggests
    ''' the last code in full, the first plus the cards still to place (CantidadAux - 1), or the first itself.
    ''' </summary>
    <Fact>
    Public Sub TransferenciasModificacion_SugiereElUltimoCodigoDeUnaSerieLarga()
        Dim campo = Function(nombre As String) GetType(TransferenciasModificacion).GetField(nombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using New Cultura("es-PY")
            Using pantalla As New TransferenciasModificacion
                CType(campo("detTarjeta").GetValue(pantalla), DataTable).Columns.AddRange({New DataColumn("CodProducto", GetType(Long)), New DataColumn("Cantidad", GetType(Decimal))})
                CType(campo("detTpy").GetValue(pantalla), DataTable).Columns.Add("CodProducto", GetType(Long))
                pantalla.TextBox6.Tag = 31
                pantalla.TextBox9.Text = "1234567890123456"
                pantalla.TextBox20.Text = ""
                Dim dejar = Sub() GetType(TransferenciasModificacion).GetMethod("TextBox9_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pantalla, {pantalla.TextBox9, EventArgs.Empty})
                campo("CantidadAux").SetValue(pantalla, 10D)
                dejar()
                Assert.Equal("1234567890123465", pantalla.TextBox20.Text)
                pantalla.TextBox20.Text = ""
                campo("CantidadAux").SetValue(pantalla, 0D)
                dejar()
                Assert.Equal("1234567890123456", pantalla.TextBox20.Text)
            End Using
        End Using
    End Sub

End Class
