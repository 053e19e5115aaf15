Namespace Stock
''' <summary>
''' Orden de Producción: what its files call and lack, over its data class
''' (SentOrdenProduccion.OrdenProduccion): its start and buttons, an empty order, the company's
''' orders and the binding of one, its currency and rates, and its reports (the order, its formulas).
''' </summary>
Partial Public Class OrdenProduccion

    Private dr As SqlClient.SqlDataReader
    Private sentdetpc As New SentDetallePc.DetPc
    Private myDataSet As DataSet

    Private Sub OrdenProduccion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sentOrdenProduccion = New SentOrdenProduccion.OrdenProduccion
        sentFuncion = New Funcion.Funcion
        Limpiar()
        CargarDatos = True
        VerificarDatos()
        HabilitarBotones()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    ''' <summary>An empty order: its header, its products and raw materials (new tables) and their grids.</summary>
    Private Sub Limpiar()
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox14, Label2, Label4, Label7, Label11,
               TxtMoneda1, TxtMoneda2, TxtMoneda8)
        MakeTableProductos()
        MakeTableMateriaPrima()
        For Each grilla As DataGrid In {dgProductos, dgMateriaPrima}
            grilla.TableStyles.Clear()
            grilla.DataSource = Nothing
        Next
        AgregarNuevosProductos()
        AgregarNuevaMateriaPrima()
        estadoDetalle = 0
        recalculo = False
    End Sub

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
        SinEnlaces(Me, True)
    End Sub

    ''' <summary>Browsing: a new order may be started, none saved.</summary>
    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    ''' <summary>Editing: the order may be saved.</summary>
    Private Sub DeshabilitarBotones()
        Botones(Me, False)
        cmdGrabar.Text = "&Grabar"
    End Sub

    ''' <summary>The company's orders (dtcodigo, and ds's "Table" that the moves go through), loaded again after a save or a deletion.</summary>
    Private Sub VerificarDatos()
        If Not CargarDatos Then Exit Sub
        dtcodigo = sentOrdenProduccion.DsRecorrerCodigo(EmpCodigo).Copy()
        Dim tabla As DataTable = dtcodigo.Copy()
        tabla.TableName = "Table"
        ds = New DataSet
        ds.Tables.Add(tabla)
        CargarDatos = False
    End Sub

    ''' <summary>Shows the order at the position of the orders given.</summary>
    Private Sub AsignarDataBinds(ByVal datos As DataSet)
        If datos.Tables("Table").Rows.Count = 0 Then Exit Sub
        AsignarDataBindsBuscar(datos.Tables("Table").Rows(BindingContext(datos, "Table").Position)("CODORDENPRODUCCION"))
    End Sub

    ''' <summary>Shows the order given: its header, then its products and raw materials.</summary>
    Private Sub AsignarDataBindsBuscar(ByVal codOrden As Long)
        Limpiar()
        Dim orden As DataTable = sentOrdenProduccion.DsRecorrerDescripcion(codOrden)
        If orden.Rows.Count = 0 Then Exit Sub
        Dim f As DataRow = orden.Rows(0)
        TextBox1.Text = CStr(codOrden)
        For Each c In {({TextBox2, Label2, "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL"}), ({TextBox3, Label4, "CODCOMPROBANTE", "NUMCOMPROBANTE", "DESCOMPROBANTE"}),
                       ({TextBox5, Label7, "CODPROVEEDOR", "NUMPROVEEDOR", "PROVEEDOR"}), ({TextBox8, Label11, "CODMONEDA", "NUMMONEDA", "DESMONEDA"})}
            CType(c(0), Control).Tag = f(CStr(c(2)))
            CType(c(0), Control).Text = f(CStr(c(3))) & ""
            CType(c(1), Control).Text = f(CStr(c(4))) & ""
        Next
        TextBox4.Text = f("NUMERO") & ""
        TextBox6.Text = f("FECHA") & ""
        TextBox7.Text = f("OBSERVACION") & ""
        DecimalMoneda()
        TxtMoneda1.TextoSQL(f("COTIZACION1"))
        TxtMoneda2.TextoSQL(f("COTIZACION2"))
        CargarProductos()
    End Sub

    ''' <summary>The company's default currency, its rates for the order's date and its decimals.</summary>
    Private Sub MonedaPredeterminada()
        Dim moneda As DataTable = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
        If moneda.Rows.Count = 0 Then
            Mensaje("No existe moneda predeterminada")
            Exit Sub
        End If
        TextBox8.Tag = moneda.Rows(0)("CODMONEDA")
        TextBox8.Text = moneda.Rows(0)("NUMMONEDA")
        Label11.Text = moneda.Rows(0)("DESMONEDA")
        MonedaCotizacion(0)
        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' The selling rate for the order's date of the currency given, in TxtMoneda1's Tag (what a raw
    ''' material's cost in that currency is converted by); 0 means the order's currency, whose rates
    ''' also fill TxtMoneda1 and TxtMoneda2, with a message when the date has none.
    ''' </summary>
    Private Sub MonedaCotizacion(ByVal codMoneda As Long)
        Dim cotizacion As DataTable = sentFuncion.Moneda_Cotizacion(EmpCodigo, If(codMoneda = 0, Val(TextBox8.Tag), codMoneda), TextBox6.Text).Tables("Table")
        Dim cotizacion1 As Decimal = If(cotizacion.Rows.Count = 0, 0D, CDec(cotizacion.Rows(0)("Cotizacion1venta")))
        TxtMoneda1.Tag = cotizacion1
        If codMoneda <> 0 Then Exit Sub
        TxtMoneda1.TextoSQL(cotizacion1)
        TxtMoneda2.TextoSQL(If(cotizacion.Rows.Count = 0, 0D, CDec(cotizacion.Rows(0)("Cotizacion2venta"))))
        If cotizacion1 = 0 Then Mensaje("No existe una cotizacion para la fecha " & TextBox6.Text.Trim)
    End Sub

    Private Sub DecimalMoneda()
        canDecimalesRedondeo = DecimalesOrden(TextBox8, TxtMoneda1, TxtMoneda2, TxtMoneda4, TxtMoneda5, TxtMoneda7)
    End Sub

    ''' <summary>The currency and its rates may change only while the order has no products (their costs are in it).</summary>
    Private Sub HabilitarMoneda()
        For Each caja As Control In {TextBox8, TxtMoneda1, TxtMoneda2}
            caja.Enabled = dtProductos.Rows.Count = 0
        Next
    End Sub

    ''' <summary>The formula of the product of the line selected, with its costs.</summary>
    Private Sub InformesFormulas(ByVal opcion As Integer)
        If dtProductos.Rows.Count = 0 Then Exit Sub
        Dim producto As Object = dtProductos.Rows(Math.Max(dgProductos.CurrentRowIndex, 0))("CODPRODUCTO")
        MostrarInforme(New Reportes.impFormula, informe.ImpFormula(sentFuncion.Validar_Tabla("CODFORMULA", "PRODUCCIONFORMULA", "ESTADO = 1 AND CODPRODUCTO", producto, EmpCodigo),
                                                                   canDecimalesRedondeo, 0))
    End Sub

    ''' <summary>The order shown in the viewer, as ImprimirOrdenProduccion prints it.</summary>
    Private Sub VerConsulta()
        MostrarInforme(New Reportes.impOrdenProduccion, informe.ImpOrdenProduccion("", EmpCodigo, EmpDescripcion, Val(TextBox1.Text), canDecimalesRedondeo))
    End Sub

End Class
End Namespace
