Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' Archivos > Tablas: each menu item opens its screen from the main window, and the screen writes
''' its table on the SQL Server stand-in.
''' </summary>
<CollectionDefinition("Tablas")>
Public Class TablasCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("Tablas")>
Public Class TablasTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    Private Shared Function Control(Of T As Control)(ByVal f As Form, ByVal nombre As String) As T
        Return CType(f.Controls.Find(nombre, True).Single(), T)
    End Function

    ''' <summary>Nuevo, the number and the description typed, Grabar: the row is in the table.</summary>
    <Theory>
    <InlineData("PRODUCTO1ToolStripMenuItem", "TextBox1", "TextBox2", "FAMILIA", "NUMFAMILIA", "DESFAMILIA")>
    <InlineData("PRODUCTO2ToolStripMenuItem", "TextBox1", "TextBox2", "LINEA", "NUMLINEA", "DESLINEA")>
    <InlineData("PRODUCTO3ToolStripMenuItem", "TextBox1", "TextBox2", "RUBRO", "NUMRUBRO", "DESRUBRO")>
    <InlineData("CategoríaToolStripMenuItem", "TextBox1", "TextBox2", "CATEGORIAPRODUCTO", "NUMCATEGORIA", "DESCATEGORIA")>
    <InlineData("SubCategoríaToolStripMenuItem", "TextBox1", "TextBox2", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", "DESSUBCATEGORIA")>
    <InlineData("PRODUCTO4ToolStripMenuItem", "TextBox1", "TextBox2", "COLOR", "NUMCOLOR", "DESCOLOR")>
    <InlineData("PRODUCTO5ToolStripMenuItem", "TextBox1", "TextBox2", "TALLE", "NUMTALLE", "DESTALLE")>
    <InlineData("MarcaToolStripMenuItem", "TextBox1", "TextBox2", "MARCAS", "NUMMARCAS", "DESMARCAS")>
    <InlineData("TipoDeClienteToolStripMenuItem", "TextBox2", "TextBox3", "TIPOCLIENTE", "NUMTIPOCLIENTE", "DESTIPOCLIENTE")>
    <InlineData("GastoDeCompraToolStripMenuItem", "TextBox2", "TextBox3", "GASTOCOMPRA", "NUMGASTO", "DESGASTO")>
    <InlineData("RutasToolStripMenuItem", "TextBox1", "TextBox2", "RUTAS", "NUMRUTA", "DESRUTA")>
    <InlineData("TipoDeTransporteToolStripMenuItem", "TextBox2", "TextBox3", "TIPOTRANSPORTE", "NUMTRANSPORTE", "DESTRANSPORTE")>
    Public Sub LaPantallaDeLaTabla_GrabaUnRegistroNuevo(ByVal item As String, ByVal numero As String, ByVal descripcion As String,
                                                         ByVal tabla As String, ByVal columnaNumero As String, ByVal columnaDescripcion As String)
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = Sesion.Pulsar(item)
            Control(Of Button)(f, "cmdNuevo").PerformClick()
            Control(Of TextBox)(f, numero).Text = "77"
            Control(Of TextBox)(f, descripcion).Text = "NUEVO " & tabla
            Control(Of Button)(f, "cmdGrabar").PerformClick()
            Assert.Equal("NUEVO " & tabla, Valor("SELECT RTRIM(" & columnaDescripcion & ") FROM " & tabla & " WHERE " & columnaNumero & " = '77' AND CODEMPRESA = 1"))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>Tipo de Cliente: Modificar, a new number typed, Grabar: the row has the new number.</summary>
    <Fact>
    Public Sub TipoDeCliente_ModificarGrabaElNumeroNuevo()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = Sesion.Pulsar("TipoDeClienteToolStripMenuItem")
            Control(Of Button)(f, "cmdNuevo").PerformClick()
            Control(Of TextBox)(f, "TextBox2").Text = "61"
            Control(Of TextBox)(f, "TextBox3").Text = "TIPO A MODIFICAR"
            Control(Of Button)(f, "cmdGrabar").PerformClick()
            Control(Of Button)(f, "cmdUltimo").PerformClick()
            Assert.Equal("61", Control(Of TextBox)(f, "TextBox2").Text)
            Control(Of Button)(f, "cmdModificar").PerformClick()
            Control(Of TextBox)(f, "TextBox2").Text = "62"
            Control(Of Button)(f, "cmdGrabar").PerformClick()
            Assert.Equal("62", Valor("SELECT RTRIM(NUMTIPOCLIENTE) FROM TIPOCLIENTE WHERE DESTIPOCLIENTE = 'TIPO A MODIFICAR' AND CODEMPRESA = 1"))
            Principal.MDI.Dispose()
        End Using
    End Sub


    ''' <summary>Types the text in the box and leaves it, as the user does, so that its Validated runs.</summary>
    Private Shared Sub Escribir(ByVal caja As TextBox, ByVal texto As String, ByVal siguiente As Control)
        caja.Focus()
        caja.Text = texto
        siguiente.Focus()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ConceptoDeAjuste_GrabaElConceptoConPrioridad()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Sesion.Pulsar("ConceptoDeAjusteToolStripMenuItem",
                          Sub(d)
                              Dim p = CType(d, Concepto)
                              p.cmdNuevo.PerformClick()
                              p.TextBox1.Text = "C1"
                              p.TextBox2.Text = "ROTURA"
                              p.CheckBox1.Checked = True
                              p.cmdGrabar.PerformClick()
                          End Sub)
            Assert.Equal(1L, CLng(Valor("SELECT PRIORIDAD FROM CONCEPTO WHERE NUMCONCEPTO = 'C1'")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub CondicionDeVenta_GrabaPlazoPorcentajeYCredito()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("CondiciónDeVentaToolStripMenuItem"), CondicionCompra)
            p.cmdNuevo.PerformClick()
            p.TextBox1.Text = "30D"
            p.TextBox2.Text = "CREDITO 30 DIAS"
            p.TextBox3.Text = "2,5"
            p.TextBox4.Text = "30"
            p.CheckBox1.Checked = True
            p.cmdGrabar.PerformClick()
            Assert.Equal("30|2.5|1", Valor("SELECT CAST(PLAZO AS VARCHAR(10)) + '|' + CAST(CAST(PORCENTAJE AS FLOAT) AS VARCHAR(10)) + '|' + CAST(MODALIDADPAGO AS VARCHAR(10)) FROM CONDICIONPAGO WHERE NUMCONDICION = '30D'"))
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub TipoDeComprobante_GrabaDondeSeUsaYLoMuestraAlVolver()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("TipoDeComprobanteToolStripMenuItem"), TipoComprobante)
            p.cmdNuevo.PerformClick()
            p.TextBox1.Text = "FC"
            p.TextBox2.Text = "FACTURA CONTADO"
            p.CheckedListBox1.SetItemChecked(1, True)
            p.CheckedListBox1.SetItemChecked(11, True)
            p.cmdGrabar.PerformClick()
            Assert.Equal("0|1|1", Valor("SELECT CAST(COMPRAS AS VARCHAR(1)) + '|' + CAST(VENTAS AS VARCHAR(1)) + '|' + CAST(ELECTRONICO AS VARCHAR(1)) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'FC'"))
            p.cmdPrimero.PerformClick()
            p.cmdUltimo.PerformClick()
            Assert.Equal("FC", p.TextBox1.Text)
            Assert.Equal({"Ventas", "Electrónico"}, p.CheckedListBox1.CheckedItems.Cast(Of String)().ToArray())
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub Moneda_GrabaSimboloYDecimales()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("MonedaToolStripMenuItem"), Monedas)
            p.cmdNuevo.PerformClick()
            p.TextBox1.Text = "EUR"
            p.TextBox2.Text = "EURO"
            p.TextBox3.Text = "€"
            p.CheckBox1.Checked = True
            p.cmdGrabar.PerformClick()
            Assert.Equal("€|1", Valor("SELECT SIMBOLO + '|' + CAST(DECIMALES AS VARCHAR(1)) FROM MONEDA WHERE NUMMONEDA = 'EUR'"))
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub Repartidores_GrabaCedulaYDireccion()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("RepartidoresToolStripMenuItem"), formChoferes)
            p.cmdNuevo.PerformClick()
            p.TextBox1.Text = "R1"
            p.TextBox2.Text = "JUAN PEREZ"
            p.TextBox3.Text = "1234567"
            p.TextBox4.Text = "AVDA. ESPAÑA 100"
            p.cmdGrabar.PerformClick()
            Assert.Equal("1234567|AVDA. ESPAÑA 100", Valor("SELECT NUMCEDULA + '|' + DIRECCION FROM CHOFERES WHERE NUMCHOFER = 'R1'"))
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub GastoContable_GrabaElTipoConSusLineas()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("GastoContableToolStripMenuItem"), TipoGasto)
            p.cmdNuevo.PerformClick()
            p.TextBox1.Text = "G1"
            p.TextBox2.Text = "IMPORTACION"
            p.DataGridView1.Rows.Add("01", "FLETE")
            p.cmdGrabar.PerformClick()
            Assert.Equal("FLETE", Valor("SELECT D.DESTIPOGASTODET FROM TIPOGASTODET D INNER JOIN TIPOGASTO T ON T.CODTIPOGASTO = D.CODTIPOGASTO WHERE T.NUMTIPOGASTO = 'G1' AND D.NUMTIPOGASTODET = '01'"))
            Assert.Equal(2, p.DataGridView1.Rows.Count) ' the saved line and the row for a new one
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub GastoContable_DosLineasUnaConElNumeroDeLaDeOtroTipo_SeGraban()
        Valor("INSERT INTO TIPOGASTO (CODTIPOGASTO, NUMTIPOGASTO, DESTIPOGASTO, CODEMPRESA) VALUES (80, 'G8', 'FLETES', 1)")
        Valor("INSERT INTO TIPOGASTODET (CODTIPOGASTODET, CODTIPOGASTO, NUMTIPOGASTODET, DESTIPOGASTODET, CODEMPRESA) VALUES (80, 80, '07', 'SEGURO', 1)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("GastoContableToolStripMenuItem"), TipoGasto)
            p.cmdNuevo.PerformClick()
            p.TextBox1.Text = "G9"
            p.TextBox2.Text = "ADUANA"
            p.DataGridView1.Rows.Add("07", "DESPACHO")
            p.DataGridView1.Rows.Add("08", "ALMACEN")
            p.cmdGrabar.PerformClick()
            Assert.Equal("DESPACHO", Valor("SELECT D.DESTIPOGASTODET FROM TIPOGASTODET D INNER JOIN TIPOGASTO T ON T.CODTIPOGASTO = D.CODTIPOGASTO WHERE T.NUMTIPOGASTO = 'G9' AND D.NUMTIPOGASTODET = '07'"))
            Assert.Equal("SEGURO", Valor("SELECT DESTIPOGASTODET FROM TIPOGASTODET WHERE CODTIPOGASTODET = 80"))
            Assert.Equal("ALMACEN", Valor("SELECT D.DESTIPOGASTODET FROM TIPOGASTODET D INNER JOIN TIPOGASTO T ON T.CODTIPOGASTO = D.CODTIPOGASTO WHERE T.NUMTIPOGASTO = 'G9' AND D.NUMTIPOGASTODET = '08'"))
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub CotizacionDeMonedas_GrabaLaDelDiaYLaCambia()
        Valor("INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA) VALUES (90, 1, 'USD', 'DOLAR')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("CotizaciónDeMonedasToolStripMenuItem"), Cotizacion)
            p.ComboBox1.SelectedValue = 90D
            p.TextBox2.Text = "7300"
            p.TextBox3.Text = "7250"
            p.TextBox4.Text = "7.310,50"
            p.cmdGrabar.PerformClick()
            p.TextBox2.Text = "7400"
            p.TextBox3.Text = "7250"
            p.TextBox4.Text = "7.310,50"
            p.cmdGrabar.PerformClick()
            Assert.Equal("1|7400|7310.5", Valor("SELECT CAST(COUNT(*) AS VARCHAR(5)) + '|' + CAST(CAST(MAX(FACTORVENTA) AS INT) AS VARCHAR(10)) + '|' + CAST(CAST(MAX(FACTORVENTASET) AS FLOAT) AS VARCHAR(10)) FROM COTIZACION WHERE CODMONEDA = 90"))
            Assert.Equal(1, p.dgdatos.Rows.Count)
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>A user with no rights on the module (no MODULOUSUARIO row) is refused: the screen does not open.</summary>
    <Fact>
    Public Sub CotizacionDeMonedas_SinElModuloNoSeAbre()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Principal.UsuCodigo = 99
            Assert.Null(Sesion.Pulsar("CotizaciónDeMonedasToolStripMenuItem"))
            Assert.Contains("Acceso Denegado", Sesion.Mensajes)
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub DatosCtaBancariaClientes_GrabaLaCuentaDelCliente()
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE) VALUES (50, 1, 'C50', 'GOMEZ', 'ANA')")
        Valor("INSERT INTO BANCO (CODBANCO, CODEMPRESA, NUMBANCO, DESBANCO) VALUES (5, 1, 'B5', 'BANCO CINCO')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("DatosCtaBancariaClientesToolStripMenuItem"), ClientesCtaBancaria)
            Escribir(p.TextBox1, "C50", p.TextBox3)
            Assert.Equal("GOMEZ ANA", p.Label2.Text)
            Escribir(p.TextBox3, "B5", p.TextBox4)
            p.TextBox4.Text = "ANA GOMEZ"
            p.TextBox5.Text = "0012345"
            p.cmdGrabar.PerformClick()
            Assert.Equal("ANA GOMEZ|0012345", Valor("SELECT TITULAR + '|' + NUMCUENTA FROM CLIENTESCTABANCARIA WHERE CODCLIENTE = 50 AND CODBANCO = 5"))
            Assert.Equal(1, p.dgdatos.Rows.Count)
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub DescuentoProductoPorCliente_GrabaElDescuentoDelProducto()
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE) VALUES (51, 1, 'C51', 'RUIZ', 'LUIS')")
        Valor("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, PRODUCTOACTIVO) VALUES (60, 1, '6001', 'YERBA', 1)")
        Valor("INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CODEMPRESA, NUMDESCUENTO, PORCENTAJEDESCUENTO) VALUES (4, 1, 'D10', 10)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("DescuentoProductoPorClienteToolStripMenuItem"), DescuentoClienteProducto)
            Escribir(p.TextBox1, "C51", p.TextBox3)
            Escribir(p.TextBox3, "6001", p.TextBox4)
            Escribir(p.TextBox4, "D10", p.TextBox5)
            p.TextBox5.Text = "500"
            p.cmdGrabar.PerformClick()
            Assert.Equal("4|500", Valor("SELECT CAST(CODDESCUENTO AS VARCHAR(5)) + '|' + CAST(CAST(IMPORTEDESCUENTO AS INT) AS VARCHAR(10)) FROM DESCUENTOCLIENTEPRODUCTO WHERE CODCLIENTE = 51 AND CODPRODUCTO = 60"))
            Principal.MDI.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub CuentaProductoSucursal_GrabaLasCuentasDeLaSucursal()
        Valor("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, PRODUCTOACTIVO) VALUES (61, 1, '6101', 'AZUCAR', 1)")
        Valor("INSERT INTO PLANCUENTAS (CODPLANCUENTA, CODEMPRESA, NUMPLANCUENTA, DESPLANCUENTA) VALUES (11, 1, '1.1.01', 'MERCADERIAS')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("CuentaProductoSucursalToolStripMenuItem"), CuentaProductoSucursal)
            Escribir(p.TextBox1, "6101", p.TextBox3)
            Assert.Equal("AZUCAR", p.Label2.Text)
            Escribir(p.TextBox3, "001", p.TextBox4)
            Escribir(p.TextBox4, "1.1.01", p.TextBox5)
            p.cmdGrabar.PerformClick()
            Assert.Equal("11|", Valor("SELECT CAST(CUENTAMERCADERIA AS VARCHAR(5)) + '|' + ISNULL(CAST(CUENTACOSTO AS VARCHAR(5)), '') FROM CUENTASUCURSAL WHERE CODPRODUCTO = 61 AND CODSUCURSAL = 1"))
            Assert.Equal("1.1.01", p.dgdatos.Rows(0).Cells("NUMCUENTAMERCADERIA").Value.ToString.Trim)
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>Quitar deletes one branch's accounts, and the audit names the product and that branch.</summary>
    <Fact>
    Public Sub CuentaProductoSucursal_QuitarUnaSucursal_AuditaEsaSucursal()
        Valor("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, PRODUCTOACTIVO) VALUES (62, 1, '6201', 'HARINA', 1) " &
              "INSERT INTO CUENTASUCURSAL (CODSUCURSAL, CODPRODUCTO, CODEMPRESA) VALUES (1, 62, 1)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("CuentaProductoSucursalToolStripMenuItem"), CuentaProductoSucursal)
            Escribir(p.TextBox1, "6201", p.TextBox3)
            p.dgdatos.CurrentCell = p.dgdatos.Rows(0).Cells("NUMSUCURSAL")
            Confirmando(p.cmdQuitar)
            Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM CUENTASUCURSAL WHERE CODPRODUCTO = 62")))
            Assert.Equal("62", CStr(Valor("SELECT RTRIM(NUMCODIGO) FROM AUDITORIATABLAS WHERE TABLA = 'Cuentas - Producto Sucursal' AND DESCRIPCION LIKE 'HARINA Nro. Sucursal%'")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' A vehicle typed in the screen is saved; changing another one keeps the brand, type and
    ''' supplier that it was saved with.
    ''' </summary>
    <Fact>
    Public Sub Vehiculos_GrabaElVehiculo_YAlModificarOtroConservaSuMarca()
        Valor("INSERT INTO CHOFERES (CODCHOFER, CODEMPRESA, NUMCHOFER, DESCHOFER) VALUES (30, 1, 'CH30', 'PEDRO')")
        Valor("INSERT INTO VEHICULOS (CODVEHICULO, CODEMPRESA, NUMVEHICULO, DESVEHICULO, CODCHOFER, MARCA, CODTIPOVEHICULO) VALUES (99, 1, 'Z9', 'FURGON', 30, 'SCANIA', 2)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("VehículosToolStripMenuItem"), Vehiculos)
            p.cmdNuevo.PerformClick()
            Escribir(p.TextBox1, "V9", p.TextBox2)
            Escribir(p.TextBox2, "CAMION", p.TextBox3)
            Escribir(p.TextBox3, "CH30", p.txtTipo)
            p.txtTipo.Text = "1"
            p.txtMarca.Text = "VOLVO"
            p.cmdGrabar.PerformClick()
            Assert.Equal("VOLVO|30", Valor("SELECT MARCA + '|' + CAST(CODCHOFER AS VARCHAR(5)) FROM VEHICULOS WHERE NUMVEHICULO = 'V9'"))
            p.cmdUltimo.PerformClick()
            p.cmdModificar.PerformClick()
            p.TextBox2.Text = "FURGON GRANDE"
            p.cmdGrabar.PerformClick()
            Assert.Equal("FURGON GRANDE|SCANIA|2", Valor("SELECT DESVEHICULO + '|' + MARCA + '|' + CAST(CODTIPOVEHICULO AS VARCHAR(5)) FROM VEHICULOS WHERE NUMVEHICULO = 'Z9'"))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>Clicks the button while a timer answers Yes to the question (frmMensaje) that it asks.</summary>
    Private Shared Sub Confirmando(ByVal boton As Button)
        Using reloj As New Timer With {.Interval = 200}
            AddHandler reloj.Tick, Sub()
                                       For Each pregunta In Application.OpenForms.OfType(Of frmMensaje).ToArray()
                                           pregunta.cmdSi.PerformClick()
                                       Next
                                   End Sub
            reloj.Start()
            boton.PerformClick()
        End Using
    End Sub

    ''' <summary>Linea: the line picked in Buscar, not the one shown before, is the one Eliminar deletes.</summary>
    <Fact>
    Public Sub Linea_EliminaLaLineaElegidaEnBuscar()
        Valor("INSERT INTO LINEA (CODLINEA, CODEMPRESA, NUMLINEA, DESLINEA) VALUES (8801, 1, 'L1', 'ZZ PRIMERA'), (8802, 1, 'L2', 'AA ELEGIDA')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim l = CType(Sesion.Pulsar("PRODUCTO2ToolStripMenuItem"), Linea)
            ' The search lists by description, so its first row, which a click takes, is the line L2.
            Using reloj As New Timer With {.Interval = 200}
                AddHandler reloj.Tick, Sub()
                                           For Each buscador As BuscadoresGrilla In Application.OpenForms.OfType(Of BuscadoresGrilla).ToArray()
                                               GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(buscador.Controls.Find("dgResultado", True).Single, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
                                               buscador.Close()
                                           Next
                                       End Sub
                reloj.Start()
                l.cmdBuscar.PerformClick()
            End Using
            Assert.Equal("L2", l.TextBox1.Text)
            Confirmando(l.cmdEliminar)
            Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM LINEA WHERE CODLINEA = 8802")))
            Assert.Equal(1L, CLng(Valor("SELECT COUNT(*) FROM LINEA WHERE CODLINEA = 8801")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>Marcas: the brand picked in Buscar, not the one shown before, is the one Eliminar deletes.</summary>
    <Fact>
    Public Sub Marcas_EliminaLaMarcaElegidaEnBuscar()
        Valor("INSERT INTO MARCAS (CODMARCAS, CODEMPRESA, NUMMARCAS, DESMARCAS) VALUES (8811, 1, 'M1', 'AA ELEGIDA'), (8812, 1, 'M2', 'ZZ ULTIMA')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim m = CType(Sesion.Pulsar("MarcaToolStripMenuItem"), MARCAS)
            m.cmdUltimo.PerformClick()
            Using reloj As New Timer With {.Interval = 200}
                AddHandler reloj.Tick, Sub()
                                           For Each buscador In Application.OpenForms.OfType(Of Buscar).ToArray()
                                               buscador.TxtBuscar.Text = "ELEGIDA"
                                               buscador.btnAceptar.PerformClick()
                                           Next
                                       End Sub
                reloj.Start()
                m.cmdBuscar.PerformClick()
            End Using
            Assert.Equal("M1", m.TextBox1.Text)
            Confirmando(m.cmdEliminar)
            Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM MARCAS WHERE CODMARCAS = 8811")))
            Assert.Equal(1L, CLng(Valor("SELECT COUNT(*) FROM MARCAS WHERE CODMARCAS = 8812")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' The table screens refuse a new row whose code is in use, and delete the row shown after the
    ''' question.
    ''' </summary>
    <Fact>
    Public Sub LasPantallasDeTabla_RechazanUnCodigoUsado_YEliminanElRegistroMostrado()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("SubCategoríaToolStripMenuItem"), SubCategoria)
            For Each descripcion In {"PRIMERA", "SEGUNDA"}
                p.cmdNuevo.PerformClick()
                p.TextBox1.Text = "S1"
                p.TextBox2.Text = descripcion
                p.cmdGrabar.PerformClick()
            Next
            Assert.Equal("Codigo ya existe", p.WinPopup1.WinPopupMensaje)
            p.cmdCancelar.PerformClick()
            Assert.Equal("PRIMERA", Valor("SELECT MAX(DESSUBCATEGORIA) FROM SUBCATEGORIAPRODUCTO WHERE NUMSUBCATEGORIA = 'S1'"))
            p.cmdUltimo.PerformClick()
            Assert.Equal("S1", p.TextBox1.Text)
            Confirmando(p.cmdEliminar)
            Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM SUBCATEGORIAPRODUCTO WHERE NUMSUBCATEGORIA = 'S1'")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Tipo de Transporte: after a modification is cancelled the code box takes a new code again, and a code in
    ''' use is not saved a second time.
    ''' </summary>
    <Fact>
    Public Sub TipoDeTransporte_TrasCancelarAceptaElCodigo_YNoRepiteUnCodigoUsado()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f = Sesion.Pulsar("TipoDeTransporteToolStripMenuItem")
            Dim codigo = Control(Of TextBox)(f, "TextBox2")
            Control(Of Button)(f, "cmdModificar").PerformClick()
            Control(Of Button)(f, "cmdCancelar").PerformClick()
            For Each descripcion In {"PRIMERO", "SEGUNDO"}
                Control(Of Button)(f, "cmdNuevo").PerformClick()
                Assert.False(codigo.ReadOnly)
                codigo.Text = "T9"
                Control(Of TextBox)(f, "TextBox3").Text = descripcion
                Control(Of Button)(f, "cmdGrabar").PerformClick()
            Next
            Assert.Equal(1L, CLng(Valor("SELECT COUNT(*) FROM TIPOTRANSPORTE WHERE NUMTRANSPORTE = 'T9'")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' The line screens keep one line per bank for a customer, Quitar deletes the line picked and
    ''' Eliminar all the customer's lines.
    ''' </summary>
    <Fact>
    Public Sub LasPantallasDeLineas_NoRepitenLaLinea_QuitanLaElegida_YEliminanTodas()
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE) VALUES (52, 1, 'C52', 'SOSA', 'EVA')")
        Valor("INSERT INTO BANCO (CODBANCO, CODEMPRESA, NUMBANCO, DESBANCO) VALUES (6, 1, 'B6', 'BANCO SEIS')")
        Valor("INSERT INTO BANCO (CODBANCO, CODEMPRESA, NUMBANCO, DESBANCO) VALUES (7, 1, 'B7', 'BANCO SIETE')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("DatosCtaBancariaClientesToolStripMenuItem"), ClientesCtaBancaria)
            Escribir(p.TextBox1, "C52", p.TextBox3)
            For Each banco In {"B6", "B7", "B6"}
                Escribir(p.TextBox3, banco, p.TextBox4)
                p.TextBox5.Text = "CTA-" & banco
                p.cmdGrabar.PerformClick()
            Next
            Assert.Equal("Ya existe una cuenta de este Banco para el Cliente", p.WinPopup1.WinPopupMensaje)
            Assert.Equal(2, p.dgdatos.Rows.Count)
            p.dgdatos.CurrentCell = p.dgdatos.Rows(1).Cells("CUENTA")
            Confirmando(p.cmdQuitar)
            Assert.Equal("6", CStr(Valor("SELECT CAST(MAX(CODBANCO) AS VARCHAR(5)) FROM CLIENTESCTABANCARIA WHERE CODCLIENTE = 52")))
            Confirmando(p.cmdEliminar)
            Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM CLIENTESCTABANCARIA WHERE CODCLIENTE = 52")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>Reporte of a table screen lists the company's rows in the report viewer.</summary>
    <Fact>
    Public Sub Rutas_ElReporteListaLasRutas()
        Valor("INSERT INTO RUTAS (CODRUTA, CODEMPRESA, NUMRUTA, DESRUTA) VALUES (40, 1, 'R40', 'RUTA NORTE')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("RutasToolStripMenuItem"), frmRutas)
            p.cmdReporte.PerformClick()
            Assert.True(Principal.Ver.Visible)
            Using lector As New IO.StreamReader(CType(Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).ExportToStream(CrystalDecisions.Shared.ExportFormatType.CharacterSeparatedValues))
                Assert.Contains("R40,RUTA NORTE,EMPRESA", lector.ReadToEnd())
            End Using
            Principal.Ver.Close()
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Colores: a code in use typed for a new colour is refused; after Cancelar, a modification of
    ''' the shown colour is saved.
    ''' </summary>
    <Fact>
    Public Sub Colores_TrasRechazarUnCodigoYCancelar_GrabaLaModificacion()
        Valor("INSERT INTO COLOR (NUMCOLOR, CODEMPRESA, DESCOLOR) VALUES ('D1', 1, 'COLOR D1')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("PRODUCTO4ToolStripMenuItem"), frmColor)
            p.cmdNuevo.PerformClick()
            Escribir(p.TextBox1, "D1", p.TextBox2)
            Assert.Equal("", p.TextBox1.Text)
            p.cmdCancelar.PerformClick()
            Dim codigo = p.TextBox1.Text.Trim
            p.cmdModificar.PerformClick()
            p.TextBox2.Text = "MODIFICADO"
            p.cmdGrabar.PerformClick()
            Assert.Equal("MODIFICADO", Valor("SELECT RTRIM(DESCOLOR) FROM COLOR WHERE NUMCOLOR = '" & codigo & "' AND CODEMPRESA = 1"))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>Colores: Eliminar deletes the shown colour of this company only, not another company's colour of that number.</summary>
    <Fact>
    Public Sub Colores_EliminarBorraSoloElColorDeLaEmpresa()
        Valor("INSERT INTO COLOR (NUMCOLOR, CODEMPRESA, DESCOLOR) VALUES ('E9', 1, 'ROJO UNO'), ('E9', 2, 'ROJO DOS')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("PRODUCTO4ToolStripMenuItem"), frmColor)
            p.TextBox1.Text = "E9"
            Confirmando(p.cmdEliminar)
            Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM COLOR WHERE NUMCOLOR = 'E9' AND CODEMPRESA = 1")))
            Assert.Equal(1L, CLng(Valor("SELECT COUNT(*) FROM COLOR WHERE NUMCOLOR = 'E9' AND CODEMPRESA = 2")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>Colores > Reporte: the colours' range screen lists those between Desde and Hasta.</summary>
    <Fact>
    Public Sub Colores_ElRangoListaLosColoresEntreDesdeYHasta()
        For Each color In {"A1", "B1", "C1"}
            Valor("INSERT INTO COLOR (NUMCOLOR, CODEMPRESA, DESCOLOR) VALUES ('" & color & "', 1, 'COLOR " & color & "')")
        Next
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim p = CType(Sesion.Pulsar("PRODUCTO4ToolStripMenuItem"), frmColor)
            p.cmdReporte.PerformClick()
            Dim rango = Application.OpenForms.OfType(Of RangoColor).Single()
            rango.TextBox1.Text = "A1"
            rango.TextBox2.Text = "B1"
            rango.cmdMostrar.PerformClick()
            Using lector As New IO.StreamReader(CType(Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).ExportToStream(CrystalDecisions.Shared.ExportFormatType.CharacterSeparatedValues))
                Dim filas = lector.ReadToEnd()
                Assert.Contains("B1,COLOR B1", filas)
                Assert.DoesNotContain("C1,", filas)
            End Using
            Principal.Ver.Close()
            rango.Close()
            Principal.MDI.Dispose()
        End Using
    End Sub

End Class
