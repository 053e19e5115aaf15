Namespace Stock
''' <summary>
''' What the point-of-sale screens (VentasPunto's copies VentasPuntoCopia and VentasPuntoCambio, whose
''' boxes bear VentasPunto's names) do alike and their files lack: the sale and its line emptied as
''' VentasPunto empties them, their buttons' two states and their lines' table.
''' </summary>
Partial Module Pantallas

    ''' <summary>
    ''' The sale on screen emptied, as VentasPunto's limpiar does it: its bindings, header, totals and
    ''' payment boxes, the rates and counters at 0, the grids, Contado and the first rates chosen, the
    ''' panels hidden; a name that a screen lacks is passed over.
    ''' </summary>
    Public Sub VaciarVentaPunto(ByVal pantalla As Form)
        SinEnlaces(pantalla, False)
        Textos(pantalla, "", "TextBox1", "txtCliente", "TextBox3", "TextBox4", "TextBox5", "TextBox6", "TextBox7", "TextBox9", "TextBox10", "TextBox12", "TextBox17",
               "TextBox18", "TextBox19", "TextBox20", "TextBox22", "TextBox24", "TextBox25", "TextBox26", "TextBox27", "TextBox28", "TextBox29", "TextBox30", "TextBox31",
               "TextBox32", "TextBox33", "TextBox35", "TextBox36", "txtKmRecorridos", "Label19", "Label20", "Label21", "Label29", "Label31", "Label45", "Label48",
               "Label51", "Label55", "Label56", "Label64", "Label65", "Label70", "Label72", "Label75", "Label76", "cmdGrabar")
        For Each i As Integer In {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 26, 28, 29, 30, 32, 33}
            Textos(pantalla, "", "TxtMoneda" & i)
        Next
        For Each i As Integer In {19, 20, 21, 22, 23, 25, 27, 31}
            Textos(pantalla, "0", "TxtMoneda" & i)
        Next
        Textos(pantalla, "0", "TextBox8", "TextBox13", "Label37")
        Textos(pantalla, "1", "TextBox11")
        Textos(pantalla, "EFE", "TextBox23")
        For Each codigo As String In {"TextBox21", "TextBox34"}
            Textos(pantalla, "", codigo)
            For Each c As Control In pantalla.Controls.Find(codigo, True)
                c.Tag = 0
            Next
        Next
        SinDatos(pantalla, "dgDetalle", "DgCuotas")
        For Each nombre As String In {"RadioButton1", "RadioButton5", "RadioButton6", "RadioButton7", "rbCotizacion1Venta", "rbCotizacion2Venta"}
            For Each opcion As RadioButton In pantalla.Controls.Find(nombre, True).OfType(Of RadioButton)
                opcion.Checked = nombre = "RadioButton1" OrElse nombre.StartsWith("rb")
            Next
        Next
        CType(pantalla.Controls.Find("NumericUpDown1", True)(0), NumericUpDown).Value = 0
        CType(pantalla.Controls.Find("NumericUpDown2", True)(0), NumericUpDown).Value = 1
        For Each nombre As String In {"GroupBox2", "GroupBox4", "GroupBox7", "TextBox6", "cmdCobro"}
            For Each c As Control In pantalla.Controls.Find(nombre, True)
                c.Enabled = True
            Next
        Next
        For Each nombre As String In {"Panel1", "Panel3", "Panel4", "lblDatoComprobanteDE"}
            For Each c As Control In pantalla.Controls.Find(nombre, True)
                c.Visible = False
                If nombre = "Panel4" Then c.SendToBack()
            Next
        Next
        pantalla.Controls.Find("TextBox17", True)(0).Focus()
    End Sub

    ''' <summary>The line being entered on a point-of-sale screen: its product and amounts, its icons back in their first state.</summary>
    Public Sub VaciarLineaVentaPunto(ByVal pantalla As Form)
        For Each icono As String In {"Nuevo", "Copiar", "Zoom", "Volcar"}
            pantalla.Controls.Find(icono & "1", True)(0).BringToFront()
            pantalla.Controls.Find(icono & "2", True)(0).SendToBack()
        Next
        Textos(pantalla, "", "TextBox9", "TextBox10", "TxtMoneda3", "TxtMoneda4", "TxtMoneda5", "TxtMoneda6")
        pantalla.Controls.Find("TextBox9", True)(0).Tag = 0
        For Each nombre As String In {"TxtMoneda29", "TxtMoneda32"}
            For Each importe As TextBoxBase In pantalla.Controls.Find(nombre, True).OfType(Of TextBoxBase)
                importe.Text = "0"
                importe.ReadOnly = False
            Next
        Next
    End Sub

    ''' <summary>
    ''' A point-of-sale screen's buttons (Botones), with its void, mail, print, exchange ticket and
    ''' resend buttons as the others; the payment stays open in both states, and its accept and
    ''' delete are closed while browsing.
    ''' </summary>
    Public Sub BotonesVentaPunto(ByVal pantalla As Form, ByVal navegar As Boolean)
        Botones(pantalla, navegar)
        For Each nombre As String In {"cmdAnular", "cmdEnviarMail", "cmdImprimir", "cmdImprimirTicketCambio", "btnReenviarWebService", "cmdCobro", "cmdAceptaFormaCobro", "cmdEliminaFormaCobro"}
            For Each c As Control In pantalla.Controls.Find(nombre, True)
                If nombre = "cmdCobro" Then
                    c.Enabled = True
                ElseIf nombre.Contains("FormaCobro") Then
                    If navegar Then c.Enabled = False
                Else
                    c.Enabled = navegar
                End If
            Next
        Next
    End Sub

    ''' <summary>The sale's lines of a point-of-sale screen (detVentasPunto), as SentVentasPunto.VentasPunto.Insertar reads them.</summary>
    Public Function LineasVentaPunto() As DataTable
        Dim lineas As New DataTable("detVentasPunto")
        lineas.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "Precioventabruto", "Precioventaneto", "Precioventalista", "Exenta", "Gravada"}
            lineas.Columns.Add(columna, GetType(String))
        Next
        lineas.Columns.Add("Eliminado", GetType(Short))
        lineas.Columns.Add("CodProducto", GetType(Long))
        For Each columna As String In {"Iva", "PorIva", "PorDesc", "Costopromedio", "UltimoCosto", "DescuentoLinea", "Descuento"}
            lineas.Columns.Add(columna, GetType(String))
        Next
        lineas.Columns.Add("CodMoneda", GetType(Long))
        lineas.Columns.Add("Porcencomi", GetType(String))
        Return lineas
    End Function

    ''' <summary>The form's controls of those names (those it has) show texto.</summary>
    Private Sub Textos(ByVal pantalla As Form, ByVal texto As String, ByVal ParamArray nombres() As String)
        For Each nombre As String In nombres
            For Each c As Control In pantalla.Controls.Find(nombre, True)
                c.Text = texto
            Next
        Next
    End Sub

    ''' <summary>
    ''' An order sale's lines (detVentas), as VentasOrdenes and VentasPresupuesto fill them: Lin (1-based)
    ''' and, as text (arithmetic on them goes through CDec), the product, its currency, quantity,
    ''' prices, costs, rates, commission, the line's discount and its exempt, taxed and VAT amounts.
    ''' </summary>
    Public Function LineasVentaOrden() As DataTable
        Dim lineas As New DataTable("detVentas")
        lineas.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"CodProducto", "CodigoBarra", "Descripcion", "CodMonedaProducto", "Cantidad", "Precioventabruto", "Precioventaneto",
                                       "Precioventalista", "Costopromedio", "UltimoCosto", "PorIva", "PorDesc", "Porcencomi", "Descuento", "Exenta", "Gravada", "Iva"}
            lineas.Columns.Add(columna, GetType(String))
        Next
        Return lineas
    End Function

    ''' <summary>The grid of an order sale's lines: number, product, description (the width left of the form's), quantity, price, exempt and taxed.</summary>
    Public Sub EstiloLineasVentaOrden(ByVal grilla As DataGrid, ByVal ancho As Integer)
        EstiloGrilla(grilla, "detVentas", {"Cantidad", "Precioventabruto", "Exenta", "Gravada"}, ({"Lin", "N°", 50}), ({"CodigoBarra", "Producto", 150}),
                     ({"Descripcion", "", ancho - 720}), ({"Cantidad", "Cantidad", 100}), ({"Precioventabruto", "Precio", 100}), ({"Exenta", "Exenta", 100}),
                     ({"Gravada", "Gravada", 100}))
    End Sub

    ''' <summary>
    ''' A read-only grid's style for the table named tabla, rows alternating grey and unsorted (the rows
    ''' map to the table's by position): the columns given as (column, header, width), those named in
    ''' derecha aligned right.
    ''' </summary>
    Public Sub EstiloGrilla(ByVal grilla As DataGrid, ByVal tabla As String, ByVal derecha() As String, ByVal ParamArray columnas()() As Object)
        Dim estilo As New DataGridTableStyle With {.MappingName = tabla, .AlternatingBackColor = Color.LightGray, .AllowSorting = False,
                                                   .ReadOnly = True, .SelectionBackColor = Color.PaleGreen}
        For Each columna In columnas
            Dim col As New DataGridTextBoxColumn With {.MappingName = CStr(columna(0)), .HeaderText = CStr(columna(1)), .Width = CInt(columna(2))}
            If derecha.Contains(col.MappingName) Then col.Alignment = HorizontalAlignment.Right
            estilo.GridColumnStyles.Add(col)
        Next
        grilla.ReadOnly = True
        grilla.TableStyles.Clear()
        grilla.TableStyles.Add(estilo)
    End Sub

    ''' <summary>A sale's instalments (detCobranza): Lin, the instalment's number, its amount and due date as text.</summary>
    Public Function CuotasVenta() As DataTable
        Dim cuotas As New DataTable("detCobranza")
        cuotas.Columns.Add("Lin", GetType(Long))
        cuotas.Columns.Add("Cuota", GetType(Long))
        cuotas.Columns.Add("Importe", GetType(String))
        cuotas.Columns.Add("Vencimiento", GetType(String))
        Return cuotas
    End Function

    ''' <summary>The quotes taken into a sale (dtPresupuestoVenta): Lin, the quote's code, its voucher (code and type) and number.</summary>
    Public Function PresupuestosVenta() As DataTable
        Dim presupuestos As New DataTable("dtPresupuestoVenta")
        For Each columna As String In {"Lin", "CodPresupuestoVenta", "CodComprobante", "Comprobante", "Numero"}
            presupuestos.Columns.Add(columna, If(columna = "Comprobante", GetType(String), GetType(Long)))
        Next
        Return presupuestos
    End Function

    ''' <summary>
    ''' A sale's total in cantidad instalments (one, numbered 0 or 1 as given, when it is 0 or 1) from
    ''' the first due date on, frecuencia days apart, each rounded to the sale's decimals: what the
    ''' rounding leaves over is taken off the last one, what it leaves short is added to the first.
    ''' The amounts as the instalment's amount box shows them.
    ''' </summary>
    Public Sub GenerarCuotasVenta(ByVal cuotas As DataTable, ByVal total As Decimal, ByVal cantidad As Integer, ByVal vencimiento As Date, ByVal frecuencia As Decimal,
                                  ByVal decimales As Integer)
        Dim varias As Boolean = cantidad > 1
        Dim importe As Decimal = If(varias, Math.Round(total / cantidad, decimales), total)
        For x As Integer = 1 To If(varias, cantidad, 1)
            cuotas.Rows.Add(cuotas.Rows.Count + 1, If(varias, x, cantidad), ImporteCuota(importe, decimales), CStr(vencimiento))
            vencimiento = vencimiento.AddDays(frecuencia)
        Next
        If Not varias Then Exit Sub
        Dim resto As Decimal = total - importe * cantidad
        Dim fila As DataRow = cuotas.Rows(If(resto < 0, cantidad - 1, 0))
        fila("Importe") = ImporteCuota(importe + resto, decimales)
    End Sub

    Private Function ImporteCuota(ByVal valor As Decimal, ByVal decimales As Integer) As String
        Return Math.Round(valor, decimales, MidpointRounding.AwayFromZero).ToString("N" & decimales)
    End Function

    ''' <summary>
    ''' A point-of-sale sale's payments (dtFormaCobro): keyed by Linea, the line that also ties each
    ''' cheque, card and credit note to its payment; the form of payment, currency, rates and amount.
    ''' </summary>
    Public Function FormasCobroVentaPunto() As DataTable
        Return TablaCobro("dtFormaCobro", "CodForCobro", GetType(Integer), "FormaCobro", GetType(String), "CodMoneda", GetType(Integer), "Moneda", GetType(String),
                          "Cotizacion1", GetType(String), "Cotizacion2", GetType(String), "ImporteFormaCobro", GetType(String))
    End Function

    ''' <summary>The cheques of a point-of-sale sale's payments (dtCheque): bank, number, state, drawer, due date.</summary>
    Public Function ChequesVentaPunto() As DataTable
        Return TablaCobro("dtCheque", "CodBanco", GetType(Integer), "Banco", GetType(String), "Numero", GetType(String), "CodEstado", GetType(Integer),
                          "Librador", GetType(String), "Vencimiento", GetType(String))
    End Function

    ''' <summary>The cards of a point-of-sale sale's payments (dtTarjeta): card, its type, number, instalments, due date.</summary>
    Public Function TarjetasVentaPunto() As DataTable
        Return TablaCobro("dtTarjeta", "CodTarjeta", GetType(Integer), "TipoTarjeta", GetType(String), "Numero", GetType(String), "Cuotas", GetType(Integer),
                          "Vencimiento", GetType(String))
    End Function

    ''' <summary>The credit notes of a point-of-sale sale's payments (dtNotaCredito): voucher and number.</summary>
    Public Function NotasCreditoVentaPunto() As DataTable
        Return TablaCobro("dtNotaCredito", "CodComprobante", GetType(Integer), "Numero", GetType(String))
    End Function

    ''' <summary>A table keyed by Linea (Integer) with the columns given as (name, type) pairs.</summary>
    Private Function TablaCobro(ByVal nombre As String, ByVal ParamArray columnas() As Object) As DataTable
        Dim tabla As New DataTable(nombre)
        tabla.PrimaryKey = {tabla.Columns.Add("Linea", GetType(Integer))}
        For i As Integer = 0 To columnas.Length - 2 Step 2
            tabla.Columns.Add(CStr(columnas(i)), CType(columnas(i + 1), Type))
        Next
        Return tabla
    End Function

    ''' <summary>
    ''' The grid of the payment tab shown (pestana: payments, cheques, cards, credit notes) bound to its
    ''' table with its last row current, the others unbound; an empty table leaves its grid unbound and unstyled.
    ''' </summary>
    Public Sub MostrarCobros(ByVal pestana As Integer, ByVal grillas() As DataGrid, ByVal tablas() As DataTable)
        For Each grilla As DataGrid In grillas
            grilla.DataSource = Nothing
        Next
        If pestana < 0 OrElse pestana >= grillas.Length Then Exit Sub
        If tablas(pestana).Rows.Count <> 0 Then
            grillas(pestana).DataSource = tablas(pestana)
            grillas(pestana).CurrentCell = New DataGridCell(tablas(pestana).Rows.Count - 1, 0)
        Else
            grillas(pestana).TableStyles.Clear()
        End If
    End Sub

End Module
End Namespace
