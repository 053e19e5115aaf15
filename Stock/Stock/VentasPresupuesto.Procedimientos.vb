Namespace Stock
''' <summary>
''' What the quote-sale screen (a fragment of a copy of the order sale screen, with the payment panel
''' of the point-of-sale screen and the quotes' panel of VentasSalon) calls and its files do not hold:
''' its tables (Pantallas, as its copies make them), the line's grid and boxes, a line added or the
''' sale's lines loaded, the voucher's number, the customer's and seller's checks, the instalments or
''' cash of the sale, the payment's grids and change, the quotes' panel, a cancel; and the fields that
''' MesaFactura hands it before it shows it.
''' </summary>
Partial Public Class VentasPresupuesto

    ''' <summary>The table's lines that MesaFactura hands in to invoice (its detail, with each line's Facturar mark).</summary>
    Public DetalleAFacturar As DataTable
    ''' <summary>The table (restaurant table) whose consumption MesaFactura invoices here.</summary>
    Public DetalleMesa As DetalleMesa
    ''' <summary>The number of the customer that MesaFactura invoices.</summary>
    Public ClienteCodigo As String

    Private Sub MakeTable()
        detVentas = LineasVentaOrden()
    End Sub

    Private Sub MakeTableFpago()
        detCobranza = CuotasVenta()
    End Sub

    Private Sub MakeTablePresupuestoVenta()
        dtPresupuestoVenta = PresupuestosVenta()
    End Sub

    Private Sub MakeTableFormaCobro()
        dtFormaCobro = FormasCobroVentaPunto()
    End Sub

    Private Sub MakeTableCheque()
        dtCheque = ChequesVentaPunto()
    End Sub

    Private Sub MakeTableTarjeta()
        dtTarjeta = TarjetasVentaPunto()
    End Sub

    Private Sub MakeTableNotaCredito()
        dtNotaCredito = NotasCreditoVentaPunto()
    End Sub

    Private Sub MakeDataStyle()
        EstiloLineasVentaOrden(dgDetalle, Me.Width)
    End Sub

    ''' <summary>The line's boxes emptied, the price open only where the sales' settings let it be changed (MODIFICAPRECIO).</summary>
    Private Sub limpiarDetalle()
        TxtMoneda4.ReadOnly = MODIFICAPRECIO = 0
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        For Each caja As Control In {TextBox9, TextBox10, TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6}
            caja.Text = ""
        Next
    End Sub

    Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>The line in the boxes added to the sale (or put back in place of line Linea), once it has a product and a quantity.</summary>
    Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
        ElseIf Val(TxtMoneda3.TxtMonedaBase) <= 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpiar"
            TxtMoneda3.Focus()
        Else
            MakeDataSet()
            MostrarLineas()
        End If
    End Sub

    ''' <summary>
    ''' The line in the boxes as a row of detVentas, as the order sale screen computes it: the VAT's rate
    ''' (the product's, or with CALCIVA the default one on a taxed line; none for an exempt customer), the
    ''' discount's rate (the sale's with CALCDESC, else the line's), the discount, the net price (without
    ''' VAT on a taxed line) and the VAT.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim cantidad As Decimal = Val(TxtMoneda3.TxtMonedaBase), bruto As Decimal = Val(TxtMoneda4.TxtMonedaBase)
        Dim gravada As Boolean = Val(TxtMoneda6.TxtMonedaBase) <> 0
        Dim porIva As Decimal = Val(TxtMoneda19.TxtMonedaBase), factorIva As Decimal = Val(TxtMoneda20.TxtMonedaBase)
        If ClienteExento = 1 Then
            porIva = 0
        ElseIf CALCIVA = 1 AndAlso gravada Then
            porIva = Val(TxtMoneda22.TxtMonedaBase)
            factorIva = Val(TxtMoneda23.TxtMonedaBase)
        End If
        Dim porDesc As Decimal = Val(If(CALCDESC = 1, TxtMoneda17, TxtMoneda21).TxtMonedaBase)
        Dim neto As Decimal = bruto - bruto * porDesc / 100
        If gravada AndAlso ClienteExento <> 1 Then neto /= factorIva
        If EstadoDetalle <> 2 Then
            Linea = detVentas.Rows.Count + 1
            detVentas.Rows.Add(Linea)
        End If
        detVentas.Rows(Linea - 1).ItemArray = {Linea, TextBox9.Tag, TextBox9.Text, TextBox10.Text, TextBox10.Tag, TxtMoneda3.Text, TxtMoneda4.Text,
            Math.Round(neto, canDecimales), precioventalista, TxtMoneda31.Text, TxtMoneda18.Text, porIva, porDesc,
            funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo), Math.Round(cantidad * bruto * porDesc / 100, canDecimales),
            TxtMoneda5.Text, TxtMoneda6.Text, If(gravada, cantidad * neto * porIva / 100, 0D)}
        Linea = 0
        EstadoDetalle = 0
    End Sub

    ''' <summary>The sale's lines in the grid, the last one current; once it has lines its currency and rate stay as they are.</summary>
    Private Sub MostrarLineas()
        limpiarDetalle()
        MakeDataStyle()
        If detVentas.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            Exit Sub
        End If
        dgDetalle.DataSource = detVentas
        dgDetalle.CurrentCell = New DataGridCell(detVentas.Rows.Count - 1, 0)
        TextBox6.ReadOnly = True
        TxtMoneda1.ReadOnly = True
    End Sub

    ''' <summary>
    ''' The lines of the sale found (codventaBase; tipo 1: of that quote) loaded as lines of this one:
    ''' each through the line's boxes, its amount exempt or taxed as its VAT and the customer say.
    ''' </summary>
    Public Sub CargarDetalle(Optional ByVal tipo As Integer = 0)
        detVentas.Rows.Clear()
        For Each fila As DataRow In sentVentas.DsRecorrerDetalle(codventaBase, tipo).Rows
            TextBox9.Tag = fila("CODPRODUCTO")
            TextBox9.Text = fila("CODIGOBARRA")
            TextBox10.Text = fila("DESPRODUCTO")
            TextBox10.Tag = fila("CODMONEDA")
            ClienteExento = fila("CLIENTEEXENTO")
            DecimalProducto()
            TxtMoneda19.TextoSQL(fila("IVA"))
            TxtMoneda20.TextoSQL(fila("COHEFICIENTE"))
            TxtMoneda3.TextoSQL(fila("CANTIDAD"))
            TxtMoneda4.TextoSQL(fila("PRECIOVENTABRUTO"))
            TxtMoneda18.TextoSQL(fila("COSTOULTIMO"))
            TxtMoneda21.TextoSQL(fila("DESC"))
            TxtMoneda31.TextoSQL(fila("COSTOPROMEDIO"))
            precioventalista = fila("PRECIOVENTALISTA")
            Dim importe As Decimal = fila("CANTIDAD") * fila("PRECIOVENTABRUTO")
            Dim gravada As Boolean = ClienteExento <> 1 AndAlso fila("IVA") > 0
            TxtMoneda5.TextoSQL(If(gravada, 0D, importe))
            TxtMoneda6.TextoSQL(If(gravada, importe, 0D))
            MakeDataSet()
        Next
        MostrarLineas()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' A counter customer (VENTASCONFIG.CLIENTE) or a ticket is sold cash; any other gets its
    ''' instalments: as many as its terms give, the first due its days after the sale's date.
    ''' </summary>
    Private Sub VerificaContadoCredito()
        If funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo) > 0 Or TextBox3.Text = "TK" Then
            RadioButton1.Checked = True
            cmdGrabar.Focus()
            Exit Sub
        End If
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
        Limpiardetallepago()
        GenerarCuotasVenta(detCobranza, Val(TxtMoneda12.TxtMonedaBase), NumericUpDown1.Value, CDate(TextBox22.Text), frecuencia, canDecimales)
        DgCuotas.DataSource = detCobranza
    End Sub

    ''' <summary>The grid of the payment tab shown; the payments' tab takes the focus to its form of payment.</summary>
    Private Sub MostrarDataGridCaja()
        MostrarCobros(TabControl1.SelectedIndex, {dgFormaCobro, dgCheque, dgTarjeta, dgNotaCredito}, {dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito})
        If TabControl1.SelectedIndex = 0 Then TextBox23.Focus()
    End Sub

    ''' <summary>
    ''' The change (what is collected beyond the total) in TxtMoneda27 and Label37, none when a number
    ''' is in TextBox13 or TextBox8; what is still to collect when the collected falls short.
    ''' </summary>
    Private Sub CalcularVuelto()
        vuelto = If(Val(TextBox13.Text) = 0 And Val(TextBox8.Text) = 0, importeIngresado - importeTotal, 0)
        diferencia = If(vuelto >= 0, 0, importeTotal - importeIngresado)
        TxtMoneda27.TextoSQL(vuelto)
        Label37.Text = TxtMoneda27.Text
    End Sub

    ''' <summary>The panel of the quotes taken into the sale, with the boxes of the next one to take empty (Alt+P or its link).</summary>
    Private Sub CargarPresupuestoVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        DeshabilitarPaneles()
        Panel4.Visible = True
        TextBox8.Text = ""
        TextBox5.Text = ""
        TextBox8.Focus()
    End Sub

    ''' <summary>
    ''' After asking: a new sale is emptied (limpiar, which opens its boxes again); one being changed
    ''' keeps its data, the line being edited dropped and its currency, rate and customer open again;
    ''' the buttons back to browsing.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ventas") <> MsgBoxResult.Yes Then
            TextBox9.Focus()
            Exit Sub
        End If
        Mensaje("Operación Cancelada", WinPopup1)
        HabilitarBotones()
        cmdNuevo.Focus()
        If cmdGrabar.Text <> "&Grabar Mod." Then
            limpiar()
            Exit Sub
        End If
        cmdGrabar.Text = "&Grabar"
        Linea = 0
        EstadoDetalle = 0
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TextBox2.ReadOnly = False
    End Sub

    ''' <summary>
    ''' The voucher typed; while a sale is entered, its number is the next of this PC's range for the
    ''' branch (DETPC, within RANGO2), as 001, the machine and seven digits; the voucher's printer is checked.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If Not cmdGrabar.Enabled OrElse TextBox3.ReadOnly Then Exit Sub
        nomImpresora = ""
        TextBox4.Text = ""
        If Val(TextBox3.Tag) = 0 Then Exit Sub
        Dim punto As String = "CODSUCURSAL = " & Val(TextBox17.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP"
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", punto, IpMaquina, EmpCodigo)
        If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", punto, IpMaquina, EmpCodigo) Then
            Dim siguiente As Long = Val(funcion.Descripcion_Tabla("ULTIMO", "DETPC", punto, IpMaquina, EmpCodigo)) + 1
            If siguiente <= funcion.Validar_Tabla("RANGO2", "DETPC", punto, IpMaquina, EmpCodigo) Then
                TextBox4.Tag = siguiente
                Sucursal = If(Len(SucCodigo.ToString) > 1, "0", "00") & SucCodigo.ToString
                TextBox4.Text = "001" & IpMaquina & CStr(siguiente).PadLeft(7, "0"c)
            End If
        End If
        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
            Exit Sub
        End If
        Using p As New System.Drawing.Printing.PrintDocument
            p.PrinterSettings.PrinterName = nomImpresora
            If Not p.PrinterSettings.IsValid Then
                Mensaje("La impresora especificada no es válida", WinPopup1)
                nomImpresora = ""
            End If
        End Using
    End Sub

    ''' <summary>The number may not be that of a sale of the same voucher already saved.</summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox4.Validated
        If Not cmdGrabar.Enabled OrElse TextBox4.Text = "" Then Exit Sub
        If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " ") > 0 Then
            Mensaje("Número de Comprobante ya Existe.!!!", WinPopup1)
            TextBox4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The customer typed: its name; while a sale is entered, its type, credit, terms (30 days when it
    ''' has none) and their instalments, address, exemption, seller and discount; an unknown number may
    ''' be entered as a new customer (ClienteRapido).
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox2.Validated
        Dim numero As String = TextBox2.Text.Trim
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
        If Not cmdGrabar.Enabled Then Exit Sub
        If TextBox2.Text = "" Then
            If numero <> "" Then ClienteNuevo(numero)
            Exit Sub
        End If
        Dim cliente As DataTable = SentTablas.Consulta.Tabla("SELECT CODTIPOCLIENTE, ISNULL(LIMCREDITO, 0) AS LIMCREDITO, ISNULL(DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, " &
            "ISNULL(PORCENTAJE, 0) AS PORCENTAJE, ISNULL(DIRENVIO, '') AS DIRENVIO, ISNULL(CLIENTEEXENTO, 0) AS CLIENTEEXENTO, ISNULL(CODVENDEDOR, 0) AS CODVENDEDOR " &
            "FROM CLIENTES WHERE NUMCLIENTE = @NUMERO AND CODEMPRESA = @EMPRESA", "@NUMERO", TextBox2.Text.Trim, "@EMPRESA", EmpCodigo)
        If cliente.Rows.Count = 0 Then Exit Sub
        Dim datos As DataRow = cliente.Rows(0)
        TextBox11.Text = datos("CODTIPOCLIENTE").ToString
        LimiteCredito = datos("LIMCREDITO")
        diasVencimiento = If(datos("DIASVENCIMIENTO") = 0, 30, datos("DIASVENCIMIENTO"))
        PrimerVencimiento()
        TextBox18.Text = datos("DIRENVIO")
        ClienteExento = datos("CLIENTEEXENTO")
        TextBox7.Tag = datos("CODVENDEDOR")
        TextBox7.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
        Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
        If datos("PORCENTAJE") > 0 Then TxtMoneda17.TextoSQL(datos("PORCENTAJE"))
    End Sub

    ''' <summary>A customer entered for the number typed (ClienteRapido, for the sale's branch); it is then checked as typed.</summary>
    Private Sub ClienteNuevo(ByVal numero As String)
        Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
        Using nuevo As New ClienteRapido With {.codSucursal = TextBox17.Tag, .win = WinPopup1}
            nuevo.TextBox1.Text = numero
            nuevo.TextBox5.Text = numero
            If nuevo.ShowDialog = DialogResult.OK Then
                TextBox2.Text = nuevo.TextBox1.Text
                Label19.Text = nuevo.TextBox3.Text & " " & nuevo.TextBox2.Text
            End If
        End Using
        TextBox2_Validated(Nothing, Nothing)
        TextBox9.Focus()
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)
    End Sub

End Class
End Namespace
