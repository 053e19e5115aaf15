Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' Informes > Ventas, Devoluciones, Estadísticos and Ranking (MDIStock2.MenuInformesEstadisticos): each menu item opens
''' its screen from the main window, whose Mostrar lists the documents of the day: a sale of two
''' lines with a discount and a commission, a cancelled sale, a sales return, a purchase, a purchase
''' return and a transfer to a vehicle.
''' </summary>
<CollectionDefinition("Estadisticos")>
Public Class EstadisticosCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("Estadisticos")>
Public Class EstadisticosTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 98001) BEGIN " &
                "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, '1', 'GUARANIES', 0, 1), (2, 1, '2', 'DOLARES', 2, 0) " &
                "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (1, 1, @DIA, 1, 1), (2, 1, @DIA, 4, 4) " &
                "INSERT INTO SUCURSAL (CODSUCURSAL, CODEMPRESA, NUMSUCURSAL, DESSUCURSAL) VALUES (98, 1, '98', 'MOVIL C8') " &
                "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE) VALUES (98, 1, '98', 'CLIENTE', 'C8'), (99, 1, '99', 'OTRO', 'C8') " &
                "INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (98, 1, '98', 'VENDEDOR C8') " &
                "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, NOMBRE, APELLIDO) VALUES (98, 1, '98', 'PROVEEDOR C8', '') " &
                "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, COSTOPP, ULTIMOCOSTO, CODPROVEEDOR) " &
                "VALUES (98001, 1, 'C8MUCHO', 'PRODUCTO MUCHO', 1, 50, 50, 98), (98002, 1, 'C8POCO', 'PRODUCTO POCO', 1, 10, 10, 98) " &
                "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENDEDOR, CODMONEDA, NUMVENTA, FECHAVENTA, COTIZACION1, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, MODALIDADPAGO, FECGRA) " &
                "VALUES (98, 1, 1, 98, 98, 1, 'V98', @HOY, 1, 0, 1000, 100, 0, 0, 0, @HORA), (99, 1, 1, 99, 98, 1, 'V99', @HOY, 1, 0, 9000, 900, 0, 1, 0, @HORA) " &
                "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, COSTOULTIMO, PORCENCOMI) " &
                "VALUES (98, 1, 98001, 10, 100, 90, 50, 10), (98, 2, 98002, 1, 100, 100, 10, 0), (99, 1, 98002, 90, 100, 100, 10, 0) " &
                "INSERT INTO DEVOLUCION (CODDEVOLUCION, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODVENTA, NUMDEVOLUCION, FECHADEVOLUCION, TOTALDEVOLUCION, ESTADO) VALUES (98, 1, 1, 98, 98, 'D98', @HOY, 180, 0) " &
                "INSERT INTO DEVOLUCIONDETALLE (CODDEVOLUCION, LINEANUMERO, CODPRODUCTO, CANTIDADDEVUELTA, PRECIOBRUTO) VALUES (98, 1, 98001, 2, 90) " &
                "INSERT INTO COMPRAS (CODCOMPRA, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODMONEDA, NUMCOMPRA, FECHACOMPRA, COTIZACION1, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA, MODALIDADPAGO, FECGRA) " &
                "VALUES (98, 1, 1, 98, 1, 'C98', @HOY, 1, 1000, 100, 1100, 0, @HORA) " &
                "INSERT INTO COMPRASDETALLE (CODCOMPRA, LINEANUMERO, CODPRODUCTO, CANTIDADCOMPRA, COSTOUNITARIO) VALUES (98, 1, 98001, 20, 50) " &
                "INSERT INTO DEVOLUCIONCOMPRA (CODDEVOLUCION, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPRA, NUMDEVOLUCION, FECHADEVOLUCION, TOTALDEVOLUCION) VALUES (98, 1, 1, 98, 98, 'DC98', @HOY, 150) " &
                "INSERT INTO DEVOLUCIONCOMPRADETALLE (CODDEVOLUCION, LINEANUMERO, CODPRODUCTO, CANTIDADDEVUELTA, COSTONETO) VALUES (98, 1, 98001, 3, 50) " &
                "INSERT INTO TRANFERENCIA (CODTRANSFERENCIA, CODEMPRESA, CODSUCURSAL, SUCURSALDESTINO, CODMONEDA, NUMTRANSFERENCIA, FECHATRANSFERENCIA, COTIZACION1) VALUES (98, 1, 1, 98, 1, 'T98', @HOY, 1) " &
                "INSERT INTO TRANSFERENCIASDETALLE (CODTRANSFERENCIA, CODPRODUCTO, CANTIDADTRANFERENCIA, LINEANUMERO) VALUES (98, 98001, 25, 1) END", cnn)
            cmd.Parameters.AddWithValue("@HOY", Today)
            cmd.Parameters.AddWithValue("@DIA", Today.ToString("dd/MM/yyyy"))
            cmd.Parameters.AddWithValue("@HORA", Today.AddHours(17).AddMinutes(30))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The screen of the menu item with the day's rows that its Mostrar lists, one line of text a row.</summary>
    Private Shared Function Listar(ByVal item As String) As List(Of String)
        Sesion.Abrir()
        Dim pantalla = CType(Sesion.Pulsar(item), RangoGrilla)
        pantalla.Fecha1.Value = Today
        pantalla.Fecha2.Value = Today
        pantalla.cmdMostrar.PerformClick()
        Dim filas = CType(pantalla.dgDatos.DataSource, DataTable).Rows.Cast(Of DataRow).
            Select(Function(f) String.Join("|", f.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.#####", Globalization.CultureInfo.InvariantCulture), Convert.ToString(v).Trim)))).ToList
        Principal.MDI.Dispose()
        Return filas
    End Function

    ''' <summary>Each listing shows its rows in its order (the first row given), and leaves out the cancelled sale.</summary>
    <Theory>
    <InlineData("InformeCargaVentaDescargaToolStripMenuItem", "C8MUCHO|PRODUCTO MUCHO|25|10|15", 0)>
    <InlineData("CargaToolStripMenuItem7", "D98", 0)>
    <InlineData("ResumenToolStripMenuItem1", "98|CLIENTE C8|1|180", 0)>
    <InlineData("CargaToolStripMenuItem8", "DC98", 0)>
    <InlineData("ResumenToolStripMenuItem2", "98|PROVEEDOR C8|1|150", 0)>
    <InlineData("PorImporteToolStripMenuItem1", "C8MUCHO|PRODUCTO MUCHO", 0)>
    <InlineData("PorUtilidadToolStripMenuItem", "C8MUCHO|PRODUCTO MUCHO|10|900|500|400", 0)>
    <InlineData("PorCantidadToolStripMenuItem2", "C8MUCHO|PRODUCTO MUCHO|10", 0)>
    <InlineData("PorImporteToolStripMenuItem2", "C8MUCHO|PRODUCTO MUCHO|900", 0)>
    <InlineData("PorCantidadToolStripMenuItem3", "98|CLIENTE C8|11", 0)>
    <InlineData("PorImporteToolStripMenuItem3", "98|CLIENTE C8|1000", 0)>
    <InlineData("MejorHoraDeVentaToolStripMenuItem", "17|1|1100", 0)>
    <InlineData("MejorDíaDeVentaToolStripMenuItem", "|1|1100", 0)>
    Public Sub CadaListado_MuestraLasFilasDelDia(ByVal item As String, ByVal fila As String, ByVal posicion As Integer)
        Using New Cultura("es-PY")
            Dim filas = Listar(item)
            If posicion < 0 Then
                Assert.Contains(filas, Function(f) f.Contains(fila))
            Else
                Assert.Contains(fila, filas(posicion))
            End If
            Assert.DoesNotContain(filas, Function(f) f.Contains("V99") OrElse f.Contains("OTRO"))
        End Using
    End Sub

    ''' <summary>
    ''' The report screens: Mostrar, with the screen's own defaults and the day in its dates, shows
    ''' its report with the day's lines (the first row given), the cancelled sale left out.
    ''' </summary>
    <Theory>
    <InlineData("InformeComisionPorFamiliaVendedorToolStripMenuItem", "98|VENDEDOR C8|")>
    <InlineData("InformeDeDescuentosToolStripMenuItem", "C8MUCHO|PRODUCTO MUCHO|10|100|90|100")>
    <InlineData("ComisiónDeVendedoresPorPrdoctosToolStripMenuItem", "98|VENDEDOR C8|C8MUCHO|PRODUCTO MUCHO|8|720|72")>
    <InlineData("PorCantidadToolStripMenuItem", "C8MUCHO|PRODUCTO MUCHO|20")>
    <InlineData("MovimientoToolStripMenuItem7", "D98|", "TextBox15", "TextBox16")>
    <InlineData("MovimientoToolStripMenuItem8", "DC98|", "TextBox15", "TextBox16")>
    <InlineData("PorImporteToolStripMenuItem", "C8MUCHO|PRODUCTO MUCHO|{MES}|1000|", "TextBox15", "TextBox16")>
    <InlineData("PorCantidadToolStripMenuItem1", "C8MUCHO|PRODUCTO MUCHO|{MES}|10|", "TextBox15", "TextBox16")>
    Public Sub CadaInforme_MuestraLasLineasDelDia(ByVal item As String, ByVal fila As String, Optional ByVal desde As String = "Fecha1", Optional ByVal hasta As String = "Fecha2")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim pantalla = Sesion.Pulsar(item)
            For Each campo In {desde, hasta}
                pantalla.Controls.Find(campo, True).Single.Text = Today.ToString("dd/MM/yyyy")
            Next
            Dim antes = Application.OpenForms.OfType(Of VerInformes).ToList
            Dim mensajes As New List(Of String)
            Using reloj As New Timer With {.Interval = 200}
                AddHandler reloj.Tick, Sub()
                                           For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                                               mensajes.Add(abierto.Text)
                                               abierto.Close()
                                           Next
                                       End Sub
                reloj.Start()
                pantalla.Controls.Find("cmdMostrar", True).OfType(Of Button).Single.PerformClick()
            End Using
            Assert.Empty(mensajes)
            Dim ver = Application.OpenForms.OfType(Of VerInformes).Except(antes).Single
            Dim filas = ver.MyCrystalReportViewer1.Controls(0).Controls.Cast(Of TabPage).SelectMany(Function(p) p.Controls.OfType(Of DataGridView)).
                SelectMany(Function(g) CType(g.DataSource, DataTable).Rows.Cast(Of DataRow)).
                Select(Function(f) String.Join("|", f.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.#####", Globalization.CultureInfo.InvariantCulture), Convert.ToString(v).Trim)))).ToList
            ver.Close()
            Principal.MDI.Dispose()
            Assert.Contains(fila.Replace("{MES}", Today.ToString("yyyyMM")), filas(0))
            Assert.DoesNotContain(filas, Function(f) f.Contains("V99"))
        End Using
    End Sub
End Class
