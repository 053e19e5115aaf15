Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.Shared
Imports Stock
Imports Xunit

<CollectionDefinition("Informes")>
Public Class InformesCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The reports of Informes > Compras, Presupuestos and Ventas (MDIStock2.MenuInformesVentas) on their own SQL
''' Server stand-in: a purchase, a sale, two quotes (one cancelled) and a cancelled sale in the
''' audit, each screen as its menu item opens it and what its Mostrar hands to the report.
''' </summary>
<Collection("Informes")>
Public Class InformesTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            If CInt(New SqlCommand("SELECT COUNT(*) FROM VENTAS WHERE CODVENTA = 701", cnn).ExecuteScalar()) > 0 Then Return
            Dim hoy As New SqlParameter("@HOY", Today)
            Dim cmd As New SqlCommand(
                "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, SIMBOLO, DECIMALES, PRIORIDAD) VALUES (1, 1, '1', 'GUARANIES', 'GS', 0, 1); " &
                "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (1, 1, @HOY, 1, 1); " &
                "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (2, 1, @HOY, 7000, 7000); " &
                "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, NOMBRE) VALUES (701, 1, '701', 'PROVEEDOR C7'); " &
                "INSERT INTO LABORATORIO (CODLABORATORIO, CODEMPRESA, NUMLABORATORIO, DESLABORATORIO) VALUES (701, 1, '701', 'LAB C7'); " &
                "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, PORCENCOMI, ULTIMOCOSTO, CODLABORATORIO) VALUES (701, 1, '701', 'PRODUCTO C7', 10, 600, 701); " &
                "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, RUC) VALUES (701, 1, '701', 'CLIENTE', 'C7', '80000001-1'); " &
                "INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR, PORCOMISION) VALUES (701, 1, '701', 'VENDEDOR C7', 5); " &
                "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE) VALUES (701, 1, '701', 'FACTURA C7'); " &
                "INSERT INTO TIPOGASTODET (CODTIPOGASTODET, CODEMPRESA, NUMTIPOGASTODET, DESTIPOGASTODET) VALUES (701, 1, '701', 'FLETE C7'); " &
                "INSERT INTO TIPOLISTA (CODLISTA, CODEMPRESA, NUMLISTA, DESLISTA) VALUES (701, 1, '701', 'LISTA C7'); " &
                "INSERT INTO PRECIO (CODPRODUCTO, CODLISTA, CODSUCURSAL, CODEMPRESA, PRECIOVENTA) VALUES (701, 701, 1, 1, 1000); " &
                "INSERT INTO COMPRAS (CODCOMPRA, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, CODMONEDA, NUMCOMPRA, FECHACOMPRA, MODALIDADPAGO, TOTALCOMPRA, COTIZACION1, ESTADO, CODTIPOGASTODET) " &
                "VALUES (701, 1, 1, 701, 701, 1, '001-001-0000701', @HOY, 1, 6000, 1, 0, 701); " &
                "INSERT INTO COMPRASDETALLE (CODCOMPRA, CODPRODUCTO, CANTIDADCOMPRA, COSTOUNITARIO, LINEANUMERO) VALUES (701, 701, 10, 600, 1); " &
                "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODCOMPROBANTE, CODMONEDA, NUMVENTA, FECHAVENTA, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, CODLISTA) " &
                "VALUES (701, 1, 1, 701, 701, 701, 1, '001-001-0000701', @HOY, 0, 0, 9091, 909, 0, 0, 701); " &
                "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODCOMPROBANTE, CODMONEDA, NUMVENTA, FECHAVENTA, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, CODLISTA) " &
                "VALUES (703, 1, 1, 701, 701, 701, 1, '001-001-0000703', @HOY, 0, 3000, 0, 0, 0, 0, 701); " &
                "INSERT INTO VENTASDETALLE (CODVENTA, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, COSTOULTIMO, LINEANUMERO) VALUES (701, 701, 8, 1250, 1250, 600, 1); " &
                "INSERT INTO PRESUPUESTOVENTAS (CODPRESUPUESTO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, NUMPRESUPUESTO, FECHAPRESUPUESTO, ESTADO, CODMONEDA) VALUES (701, 1, 1, 701, 701, 'P-701', @HOY, 1, 1); " &
                "INSERT INTO PRESUPUESTOVENTAS (CODPRESUPUESTO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, NUMPRESUPUESTO, FECHAPRESUPUESTO, ESTADO, CODMONEDA) VALUES (702, 1, 1, 701, 701, 'P-702', @HOY, 0, 1); " &
                "INSERT INTO PRESUPUESTOVENTASDETALLE (CODPRESUPUESTO, CODPRODUCTO, CANTIDAD, PRECIOVENTANETO, LINEANUMERO) VALUES (701, 701, 3, 1250, 1); " &
                "INSERT INTO PRESUPUESTOVENTASDETALLE (CODPRESUPUESTO, CODPRODUCTO, CANTIDAD, PRECIOVENTANETO, LINEANUMERO) VALUES (702, 701, 2, 1250, 1); " &
                "INSERT INTO AUDITORIAMOVIMIENTOS (CODIGO, MOVIMIENTO, SUCURSAL, COMPROBANTE, NUMERO, IMPORTE, OBSERVACION, FECHA, INSERTAR, MODIFICAR, ELIMINAR, USUARIO, EMPRESA) " &
                "VALUES (701, 'VENTAS', '1', 'FACTURA C7', '001-001-0000702', 5000, 'ANULACIÓN', @HOY, 0, 0, 1, 1, 1)", cnn)
            cmd.Parameters.Add(hoy)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Runs accion; the message boxes and dialogs that it shows are closed. Returns their texts.
    ''' </summary>
    Private Shared Function Cerrando(ByVal accion As Action) As List(Of String)
        Dim textos As New List(Of String)
        Using reloj As New Timer With {.Interval = 200}
            AddHandler reloj.Tick, Sub()
                                       For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                                           Dim texto = abierto.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           textos.Add(If(texto Is Nothing, abierto.Text, CStr(texto.GetValue(abierto))))
                                           abierto.Close()
                                       Next
                                   End Sub
            reloj.Start()
            accion()
            Application.DoEvents()
        End Using
        Return textos
    End Function

    ''' <summary>
    ''' The menu item opens its screen; Mostrar, with the screen's own ranges (this month), hands the
    ''' report the rows that esperado stands in, and not those of ausente (the quotes in force and the
    ''' cancelled ones).
    ''' </summary>
    <Theory>
    <InlineData("ResumenPorFechaToolStripMenuItem", "PROVEEDOR C7")>
    <InlineData("FormasDePagoToolStripMenuItem", "CREDITO")>
    <InlineData("GastosDeImportaciónToolStripMenuItem", "FLETE C7")>
    <InlineData("ControlDeCostosDeImportaciónToolStripMenuItem", "PRODUCTO C7")>
    <InlineData("ControlDeCargaToolStripMenuItem", "PRODUCTO C7")>
    <InlineData("CargaToolStripMenuItem5", "P-701", "P-702")>
    <InlineData("MovimientoToolStripMenuItem5", "P-701")>
    <InlineData("AnuladosToolStripMenuItem", "P-702", "P-701")>
    <InlineData("CargaToolStripMenuItem6", "CLIENTE C7")>
    <InlineData("CargaConCriteriosDeOrdenaciónToolStripMenuItem", "CLIENTE C7")>
    <InlineData("CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem", "PRODUCTO C7")>
    <InlineData("MovimientoToolStripMenuItem6", "PRODUCTO C7")>
    <InlineData("ResumenToolStripMenuItem", "CLIENTE C7")>
    <InlineData("ResumenDeIvaToolStripMenuItem", "CLIENTE C7")>
    <InlineData("FacturasEmitidasConUtilidadNetaToolStripMenuItem", "5200")>
    <InlineData("VentasPorVendedorToolStripMenuItem", "VENDEDOR C7")>
    <InlineData("FacturasEmitidasToolStripMenuItem", "0000701,80000001-1,CLIENTE C7,""909,00"",""10000,00""")>
    <InlineData("FacturasAnuladasToolStripMenuItem", "001-001-0000702")>
    <InlineData("ComisionesPorProductosToolStripMenuItem", "1000")>
    <InlineData("LiquidaciónDeComisionesToolStripMenuItem", "VENDEDOR C7")>
    <InlineData("VentasPorVendedorListaDePrecioToolStripMenuItem", "LISTA C7")>
    Public Sub ElInforme_MuestraLoCargado(ByVal item As String, ByVal esperado As String, Optional ByVal ausente As String = Nothing)
        Dim informe = Mostrar(item, Nothing)
        Assert.Contains(esperado, informe)
        If ausente IsNot Nothing Then Assert.DoesNotContain(ausente, informe)
    End Sub

    ''' <summary>
    ''' A range of the screen bounds the listing: from branch 2 on, the sale of branch 1 is left out.
    ''' </summary>
    <Fact>
    Public Sub ElRango_DejaFueraLoQueNoAbarca()
        Assert.DoesNotContain("CLIENTE C7", Mostrar("CargaToolStripMenuItem6", Sub(pantalla) pantalla.Controls.Find("TextBox1", True).Single().Text = "2"))
    End Sub

    ''' <summary>
    ''' Carga con criterios de ordenación lists the sales in the order of the first criterion chosen: by
    ''' date and number the first sale comes first, by total the smaller one.
    ''' </summary>
    <Fact>
    Public Sub LaCargaOrdenada_SigueElCriterioElegido()
        Const item As String = "CargaConCriteriosDeOrdenaciónToolStripMenuItem"
        Dim porFecha = Mostrar(item, Nothing)
        Assert.True(porFecha.IndexOf("0000701") < porFecha.IndexOf("0000703"), porFecha)
        Dim porTotal = Mostrar(item, Sub(pantalla) CType(pantalla.Controls.Find("ComboBox1", True).Single(), ComboBox).SelectedItem = "Total")
        Assert.True(porTotal.IndexOf("0000703") < porTotal.IndexOf("0000701"), porTotal)
    End Sub

    ''' <summary>
    ''' Opens the screen from its menu item, lets antes fill it, clicks Mostrar and returns what the
    ''' report prints (CSV).
    ''' </summary>
    Private Shared Function Mostrar(ByVal item As String, ByVal antes As Action(Of Form)) As String
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim pantalla As Form = Nothing
            Cerrando(Sub() pantalla = Sesion.Pulsar(item))
            Assert.True(pantalla IsNot Nothing, String.Join(" | ", Sesion.Mensajes))
            antes?.Invoke(pantalla)
            Principal.reporte = Nothing
            Dim mensajes = Cerrando(AddressOf CType(pantalla.Controls.Find("cmdMostrar", True).First(), Button).PerformClick)
            Assert.True(Principal.reporte IsNot Nothing, String.Join(" | ", mensajes))
            Try
                Using lector As New StreamReader(CType(Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).ExportToStream(ExportFormatType.CharacterSeparatedValues))
                    Return lector.ReadToEnd()
                End Using
            Finally
                Principal.Ver?.Close()
                pantalla.Close()
            End Try
        End Using
    End Function

End Class
