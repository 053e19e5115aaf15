Namespace Stock
''' <summary>
''' What the sale-with-collection screen (a copy of the debit note screens; its nearest built copy is
''' VentasActivoFijoFE) calls and its files do not hold: its header and line cleared, bindings cleared
''' and buttons' two states (Pantallas), the frame of the box with the focus, its lines' table and grid,
''' a line written, taken back and deleted, a sale loaded (header, lines) and saved.
''' </summary>
Partial Public Class VentasCobro

    ''' <summary>The screen opens on a new sale, with its lines', instalments' and payments' tables made, as its copies start.</summary>
    Private Sub VentasCobro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        detVentas = LineasNota()
        MakeTableFpago()
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MoverLinea(TextBox9, False)
        CargarDatos = True
        TextBox5.Text = ""
        Nuevo()
    End Sub

    ''' <summary>The header, totals, lines and instalments of the sale on screen (Pantallas.VaciarNota).</summary>
    Private Sub limpiar()
        VaciarNota(Me, False)
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.DataSource = Nothing
        Estado = 0
        cuentacuota = 0
    End Sub

    ''' <summary>The line being entered.</summary>
    Private Sub limpiarDetalle()
        VaciarNota(Me, True)
        EstadoDetalle = 0
        Linea = 0
    End Sub

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub

    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub

    ''' <summary>The frame around the box that has the focus (Pantallas.Marco).</summary>
    Private Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Marco(Me, CType(a, Control), Mostrar)
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>The line in the line's boxes written into detVentas (Pantallas.EscribirLineaVenta), its discount that of the line (TxtMoneda29).</summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)
        If detVentas.Columns.Count = 0 Then detVentas = LineasNota()
        If Not myDataSet.Tables.Contains("detVentas") Then myDataSet.Tables.Add(detVentas)
        EscribirLineaVenta(Me, detVentas, Linea, EstadoDetalle, ultimaLinea, TxtMoneda29.Text, canDecimales, ({"precioventalista", precioventalista}), ({"LINEAPEDIDO", lineaPedido}))
        MakeTotales()
    End Sub

    ''' <summary>The lines' grid: line, code, description, quantity, discount, commission, price, exempt and taxed amounts.</summary>
    Private Sub MakeDataStyle()
        EstiloGrilla(dgDetalle, "detVentas", {"Cantidad", "Precioventabruto", "Exenta", "Gravada"}, ({"Lin", "", 25}), ({"Codigo", "Codigo", 100}),
                     ({"Descripcion", "Descripción", If(WindowState = FormWindowState.Maximized, Width - 770, 200)}), ({"Cantidad", "Cantidad", 70}),
                     ({"DescuentoLinea", "Desc.(%)", 70}), ({"Porcencomi", "Comis.(%)", 70}), ({"Precioventabruto", "Precio", 80}), ({"Exenta", "Exenta", 90}),
                     ({"Gravada", "Gravada", 90}))
    End Sub

    ''' <summary>The line Linea (1-based) back in the line's boxes; the next MakeDataSet replaces it.</summary>
    Private Sub CargarLinea()
        Dim fila As DataRow = detVentas.Rows(Linea - 1)
        TextBox9.Tag = fila("CodProducto")
        TextBox9.Text = fila("Codigo")
        TextBox10.Text = fila("Descripcion")
        TxtMoneda3.TextoSQL(fila("Cantidad"))
        TxtMoneda29.TextoSQL(fila("DescuentoLinea"))
        TxtMoneda29.ReadOnly = False
        codestado = sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        TxtMoneda4.TextoSQL(fila("precioventabruto"))
        TxtMoneda5.Text = fila("Exenta")
        TxtMoneda6.Text = fila("Gravada")
        MakeTotales()
        EstadoDetalle = 2
    End Sub

    ''' <summary>The selected line (Linea) deleted once confirmed; the others numbered again.</summary>
    Private Sub EliminarDetalle()
        If Linea = 0 Then Exit Sub
        Dim pregunta As New frmMensaje
        pregunta.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
        pregunta.ShowDialog()
        If pregunta.DialogResult = DialogResult.Yes Then
            Dim i As Integer = Linea - 1
            Linea = 0
            Try
                detVentas.Rows(i).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!")
            End Try
            For i = 0 To detVentas.Rows.Count - 1
                detVentas.Rows(i)("Lin") = i + 1
            Next
            EstadoDetalle = 0
            MakeTotales()
            If detVentas.Rows.Count = 0 Then
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
            End If
        Else
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            TextBox9.Focus()
        End If
        limpiarDetalle()
        pregunta.Dispose()
    End Sub

    ''' <summary>The sale at dslocal's position: its code in TextBox1, then its header, lines and the customer's balance.</summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        SinEnlaces(Me, False)
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        AsignarDataBindsBuscar(Val(TextBox1.Text))
        CargarDetalle()
        saldocliente()
    End Sub

    ''' <summary>The sale's header (SentVentas.Ventas.DsRecorrerDescripcion) in its boxes, the amounts with the currency's decimals.</summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        Enlazar(Me, dsMoverVentas, "TextBox2", "Text", "NUMCLIENTE", "TextBox2", "Tag", "CODCLIENTE", "Label19", "Text", "NOMBRECLIENTE", "TextBox3", "Text", "NUMTIPOCOMPRO",
                "TextBox3", "Tag", "CODCOMPROBANTE", "Label20", "Text", "DESCOMPROBANTE", "TextBox4", "Text", "NUMVENTA", "TextBox5", "Text", "FECHAVENTA",
                "TextBox6", "Text", "NUMMONEDA", "TextBox6", "Tag", "CODMONEDA", "Label21", "Text", "DESMONEDA")
        DecimalMoneda()
        DecimalCotizacion()
        Enlazar(Me, dsMoverVentas, "TextBox20", "Tag", "CODRUTA", "TextBox20", "Text", "NUMRUTA", "Label36", "Text", "DESRUTA", "TextBox7", "Tag", "CODVENDEDOR",
                "TextBox7", "Text", "NUMVENDEDOR", "Label29", "Text", "DESVENDEDOR", "TextBox8", "Text", "ESTADO", "TxtMoneda1", "Text", "COTIZACION1",
                "TxtMoneda2", "Text", "COTIZACION2", "TxtMoneda7", "Text", "TOTALEXENTA", "TxtMoneda8", "Text", "TOTALGRAVADA", "TxtMoneda10", "Text", "TOTALDESCUENTO",
                "TxtMoneda11", "Text", "TOTALIVA", "TextBox11", "Text", "TIPOVENTA", "TextBox13", "Text", "MODALIDADPAGO", "txtNumSucursal", "Text", "NUMSUCURSAL",
                "txtNumSucursal", "Tag", "CODSUCURSAL", "lblDescripSuc", "Text", "DESSUCURSAL", "TextBox18", "Text", "DIRENVIO", "TxtMoneda27", "Text", "COMISIONPROFESIONAL",
                "TextBox29", "Text", "NUMCLIENTEPROFESIONAL", "TextBox29", "Tag", "CODCLIENTEPROFESIONAL", "Label47", "Text", "NOMBRECLIENTEPROFESIONAL",
                "TextBox24", "Text", "NUMCONDICION", "TextBox24", "Tag", "CODCONDICION", "Label43", "Text", "DESCONDICION", "TextBox21", "Text", "NUMLISTA",
                "TextBox21", "Tag", "CODLISTA", "Label39", "Text", "DESLISTA", "TextBox23", "Text", "NUMCHOFER", "TextBox23", "Tag", "CODCHOFER",
                "Label41", "Text", "DESCHOFER", "Label50", "Text", "USUARIO", "lblPedido", "Tag", "CODPEDIDO", "lblPedido", "Text", "NUMPEDIDO")
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        For Each importe As TxtMoneda.TxtMoneda In {TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12}
            importe.TextoSQL(importe.Text)
        Next
    End Sub

    ''' <summary>
    ''' The lines of the sale in TextBox1 (SentVentas.Ventas.drDetalle), each put in the line's boxes with its
    ''' amount, costs, VAT, discount, coefficient and commission and written by MakeDataSet, then the grid.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet
        detVentas = LineasNota()
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        Try
            While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TextBox10.Tag = dr("CODMONEDA")
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                Dim importe As Decimal = CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text)
                TxtMoneda5.TextoSQL(If(dr("IVA") > 0, 0D, importe))
                TxtMoneda6.TextoSQL(If(dr("IVA") > 0, importe, 0D))
                For Each caja As Object() In {({TxtMoneda18, "COSTOULTIMO"}), ({TxtMoneda28, "COSTOPROMEDIO"}), ({TxtMoneda19, "IVA"}), ({TxtMoneda29, "DESC"}),
                                              ({TxtMoneda21, "DESC"}), ({TxtMoneda20, "COHEFICIENTE"}), ({TxtMoneda30, "PORCENCOMI"})}
                    CType(caja(0), TxtMoneda.TxtMoneda).TextoSQL(dr(CStr(caja(1))))
                Next
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet(dr("LINEAPEDIDO"))
                limpiarDetalle()
            End While
        Finally
            dr.Close()
        End Try
        MakeDataStyle()
        dgDetalle.DataSource = If(detVentas.Rows.Count = 0, Nothing, detVentas)
        TextBox3.Focus()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
        If Panel1.Enabled Then
            NumericUpDown1.Focus()
            NumericUpDown1.Select(0, 1)
        End If
    End Sub

End Class
End Namespace
