Imports Stock
Imports Xunit

''' <summary>
''' Procesos (MDIStock2.MenuProcesosYListados): each menu item's screen does its work on the stand-in. The sales, returns and
''' estimates to void are typed by voucher type and number, as the user does; the dialogs' questions get Yes.
''' </summary>
<Collection("ListadosYProcesos")>
Public Class ProcesosTests
    Private ReadOnly db As SqlServerFixture

    Public Sub New(ByVal db As SqlServerFixture)
        Me.db = db
    End Sub

    Private Sub Cargar(ByVal ParamArray lineas As String())
        For Each linea In lineas
            Sql(db, linea)
        Next
    End Sub

    Private Function Producto(ByVal codigo As Integer, ByVal stock As Integer) As String()
        Return {"IF NOT EXISTS (SELECT 1 FROM IVA WHERE CODIVA = 52) INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE) VALUES (52, 1, '52', 'IVA 10', 10, 11)",
                $"INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODIVA, GARANTIA, COSTOPP, ACTUALIZARSTOCK) VALUES ({codigo}, 1, 'B{codigo}', 'TALADRO', 52, 12, 500, 1)",
                $"INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES ({codigo}, 1, {stock})",
                $"INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE) VALUES ({codigo}, 1, 'C{codigo}', 'PEREZ', 'JUAN')",
                $"INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES ({codigo}, 1, 'T{codigo}', 'COMPROBANTE', 0)",
                "IF NOT EXISTS (SELECT 1 FROM MONEDA WHERE CODMONEDA = 1) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES) VALUES (1, 1, 'GS', 'GUARANIES', 0)",
                $"INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES ({codigo}, 1, 'V{codigo}', 'VENDEDOR')",
                $"INSERT INTO MOTIVOEMISION (CODMOTIVOEMISION, NUMMOTIVOEMISION, DESMOTIVOEMISION, CODTIPOMOTIVO, CODEMPRESA) VALUES ({codigo}, {codigo}, 'ERROR', 0, 1)"}
    End Function

    <Fact>
    Public Sub RangoDeComprobantesGrabaLaPcYSusRangos()
        Cargar(Producto(52, 0))
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim r = CType(Sesion.Pulsar("ActualizarPrecioDeVentaDeProductosToolStripMenuItem"), RangodeComprobantes)
            r.cmdNuevo.PerformClick()
            r.TextBox1.Text = "10.0.0.52" : r.TextBox2.Text = "CAJA52" : r.TextBox3.Text = "Caja 52"
            Validar(r.TextBox4, "001")
            r.cmdGrabar.PerformClick()
            Validar(r.TextBox5, "T52")
            r.TextBox6.Text = "1" : r.TextBox7.Text = "500" : r.TextBox10.Text = "12345678" : r.Fecha2.Text = "31/12/2030"
            r.cmdAgregar.PerformClick()
            Assert.Equal(1, CInt(Sql(db, "SELECT COUNT(*) FROM DETPC WHERE IP = '10.0.0.52' AND CODCOMPROBANTE = 52")))
        End Using
    End Sub

    <Fact>
    Public Sub AnularPresupuestoRegistraLaAnulacion()
        Cargar(Producto(53, 0))
        Cargar("INSERT INTO PRESUPUESTOVENTAS (CODPRESUPUESTO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMPRESUPUESTO, FECHAPRESUPUESTO, ESTADO, CODMONEDA, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO) VALUES (53, 1, 1, 53, 53, '53', '01/02/2024', 1, 1, 0, 1000, 100, 0)",
               "INSERT INTO PRESUPUESTOVENTASDETALLE (CODPRESUPUESTO, CODPRODUCTO, LINEANUMERO, CANTIDAD, PRECIOVENTABRUTO) VALUES (53, 53, 1, 2, 550)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim a = CType(Sesion.Pulsar("RangoDeComprobantesToolStripMenuItem"), AnularPresupuesto2)
            Validar(a.TextBox3, "T53")
            Validar(a.TextBox4, "53")
            Assert.Equal("PEREZ JUAN", a.Label4.Text)
            Respondiendo(Sub() a.cmdAnular.PerformClick())
            Assert.Equal(1, CInt(Sql(db, "SELECT COUNT(*) FROM AUDITORIAMOVIMIENTOS WHERE MOVIMIENTO = 'Presupuesto' AND NUMERO = '53'")))
        End Using
    End Sub

    <Fact>
    Public Sub InutilizarVentaAnulaLaVentaYDevuelveElStock()
        Cargar(Producto(54, 8))
        Cargar("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, CODMONEDA, NUMVENTA, FECHAVENTA, ESTADO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO) VALUES (54, 1, 1, 54, 54, 1, '0010010000054', '01/02/2024', 0, 0, 2000, 200, 0)",
               "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO, IVA) VALUES (54, 1, 54, 2, 1100, 10)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim a = CType(Sesion.Pulsar("AnularFacturaToolStripMenuItem"), AnularVenta)
            Validar(a.TextBox3, "T54")
            Validar(a.TextBox4, "0010010000054")
            Validar(a.TextBox2, "54")
            Respondiendo(Sub() a.cmdAnular.PerformClick())
            Assert.Equal(1, CInt(Sql(db, "SELECT ESTADO FROM VENTAS WHERE CODVENTA = 54")))
            Assert.Equal(10D, CDec(Sql(db, "SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 54")))
        End Using
    End Sub

    <Fact>
    Public Sub AnularDevolucionLaAnulaYSacaElStockDevuelto()
        Cargar(Producto(55, 5))
        Cargar("INSERT INTO DEVOLUCION (CODDEVOLUCION, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMDEVOLUCION, FECHADEVOLUCION, ESTADO, TOTALDEVOLUCION, CODMONEDA, CODVENDEDOR) VALUES (55, 1, 1, 55, 55, '0010010000055', '01/02/2024', 0, 550, 1, 55)",
               "INSERT INTO DEVOLUCIONDETALLE (CODDEVOLUCION, LINEANUMERO, CODPRODUCTO, CANTIDADDEVUELTA, PRECIOBRUTO, IVA) VALUES (55, 1, 55, 1, 550, 10)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim a = CType(Sesion.Pulsar("AnularDevaToolStripMenuItem"), AnularDevolucionVenta)
            Validar(a.TextBox3, "T55")
            Validar(a.TextBox4, "0010010000055")
            Validar(a.TextBox2, "55")
            Respondiendo(Sub() a.cmdAnular.PerformClick())
            Assert.Equal(1, CInt(Sql(db, "SELECT ESTADO FROM DEVOLUCION WHERE CODDEVOLUCION = 55")))
            Assert.Equal(4D, CDec(Sql(db, "SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 55")))
        End Using
    End Sub

    <Fact>
    Public Sub GeneracionDeGarantiasGrabaLaGarantiaDeLaVenta()
        Cargar(Producto(56, 0))
        Cargar("INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, CODMONEDA, NUMVENTA, FECHAVENTA, ESTADO) VALUES (900056, 1, 1, 56, 56, 1, '0010010000056', '01/02/2024', 0)",
               "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO, IVA) VALUES (900056, 1, 56, 1, 1100, 10)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Sesion.Pulsar("GeneraciónDeGarantíasToolStripMenuItem",
                Sub(f)
                    Dim g = CType(f, GeneracionGarantia)
                    g.cmdUltimo.PerformClick() ' the last sale, the newest
                    CType(g.dgDetalle.DataSource, DataTable).Rows(0)("SERIE") = "SN-56"
                    g.cmdGrabar.PerformClick()
                End Sub)
            Assert.Equal("SN-56 01/02/2025", CStr(Sql(db, "SELECT SERIE + ' ' + CONVERT(VARCHAR(10), FECFINGARANTIA, 103) FROM VENTASGARANTIA WHERE CODVENTA = 900056")))
        End Using
    End Sub

    <Fact>
    Public Sub CierreInventarioGeneralPoneElStockContado()
        Cargar(Producto(57, 5))
        Cargar("INSERT INTO INVENTARIO (CODINVENTARIO, CODEMPRESA, CODSUCURSAL, NUMINVENTARIO, FECHAINVENTARIO, TIPOINVENTARIO, ESTADO) VALUES (57, 1, 1, '57', '01/02/2024', 1, 0)",
               "INSERT INTO INVENTARIODETALLE (CODINVENTARIO, CODPRODUCTO, CANTIDAD) VALUES (57, 57, 7)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim c = CType(Sesion.Pulsar("GeneralToolStripMenuItem"), CierreInventarioGeneral)
            c.Fecha1.Text = "02/02/2024"
            Respondiendo(Sub() c.cmdCierre.PerformClick())
            Assert.Equal(7D, CDec(Sql(db, "SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 57")))
        End Using
    End Sub

    <Fact>
    Public Sub ActualizarListaDePreciosGeneraLaListaDesdeLaBase()
        Cargar(Producto(58, 0))
        Cargar("IF NOT EXISTS (SELECT 1 FROM MONEDA WHERE CODMONEDA = 1) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES) VALUES (1, 1, 'GS', 'GUARANIES', 0)",
               "IF NOT EXISTS (SELECT 1 FROM MONEDA WHERE CODMONEDA = 2) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES) VALUES (2, 1, 'US', 'DOLARES', 2)",
               "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) SELECT CODMONEDA, 1, CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103), 1, 1 FROM MONEDA WHERE CODMONEDA IN (1, 2) AND NOT EXISTS (SELECT 1 FROM COTIZACION X WHERE X.CODMONEDA = MONEDA.CODMONEDA AND X.FECHAMOVIMIENTO = CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103))",
               "INSERT INTO TIPOLISTA (CODLISTA, CODEMPRESA, NUMLISTA, DESLISTA, CODMONEDA) VALUES (581, 1, '581', 'BASE', 1)",
               "INSERT INTO TIPOLISTA (CODLISTA, CODEMPRESA, NUMLISTA, DESLISTA, CODMONEDA) VALUES (582, 1, '582', 'MAYORISTA', 1)",
               "INSERT INTO PRECIO (CODPRODUCTO, CODEMPRESA, CODSUCURSAL, CODLISTA, CODMONEDA, PRECIOVENTA) VALUES (58, 1, 1, 581, 1, 1000)")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim g = CType(Sesion.Pulsar("ActualizarListaDePreciosToolStripMenuItem"), GeneraPrecios)
            Validar(g.TextBox6, "582")
            Validar(g.TextBox7, "581")
            Validar(g.TextBox3, "GS")
            g.TxtMoneda1.TextoSQL("10")
            g.TxtMoneda3.Text = "0"
            Respondiendo(Sub() g.cmdActualizar.PerformClick())
            Assert.Equal(1100D, CDec(Sql(db, "SELECT PRECIOVENTA FROM PRECIO WHERE CODLISTA = 582 AND CODPRODUCTO = 58")))
            Assert.Equal("0", Convert.ToString(Sql(db, "SELECT REDONDEO FROM PRECIO WHERE CODLISTA = 582 AND CODPRODUCTO = 58")))
        End Using
    End Sub

    <Fact>
    Public Sub DescargaVehiculosRestaLoVendidoDeLoCargado()
        Cargar(Producto(60, 0))
        Cargar("INSERT INTO TRANFERENCIA (CODTRANSFERENCIA, CODEMPRESA, CODSUCURSAL, SUCURSALDESTINO, NUMTRANSFERENCIA, FECHATRANSFERENCIA) VALUES (60, 1, 1, 1, '60', GETDATE())",
               "INSERT INTO TRANSFERENCIASDETALLE (CODTRANSFERENCIA, CODPRODUCTO, CANTIDADTRANFERENCIA, COSTOULTIMO) VALUES (60, 60, 5, 500)",
               "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, CODMONEDA, NUMVENTA, FECHAVENTA, ESTADO) VALUES (60, 1, 1, 60, 60, 1, '0010010000060', GETDATE(), 0)",
               "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA) VALUES (60, 1, 60, 2)")
        Dim descarga As DataTable = Nothing
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Sesion.Pulsar("DescargaVehículosToolStripMenuItem", Sub(f) descarga = CType(CType(f, DescargaVehiculos).dgDetalle.DataSource, DataTable))
        End Using
        Assert.Equal(3D, CDec(descarga.Rows.Find("B60")("ADESCARGAR")))
    End Sub

    <Fact>
    Public Sub VerificacionAjustaElStockALosMovimientos()
        Cargar(Producto(59, 9))
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim v = CType(Sesion.Pulsar("VerificaciónProductosToolStripMenuItem"), Verificacion)
            Validar(v.TextBox2, "001")
            Respondiendo(Sub() v.cmdVerificar.PerformClick())
            Assert.Equal(0D, CDec(Sql(db, "SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 59")))
        End Using
    End Sub

    ''' <summary>Cierre de Inventario Parcial: the branch lookup opened with * and closed with none chosen leaves the branch.</summary>
    <Fact>
    Public Sub CierreInventarioParcial_BuscarSucursalSinElegir_DejaLaSucursal()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim c = CType(Sesion.Pulsar("ParcialToolStripMenuItem"), CierreInventarioParcial)
            Dim sucursal = c.TextBox2.Text
            Sesion.Cerrar(Sub() GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c.TextBox2, {New KeyPressEventArgs("*"c)}))
            Assert.Equal(sucursal, c.TextBox2.Text)
        End Using
    End Sub

End Class
