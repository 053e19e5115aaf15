Namespace stock
''' <summary>
''' What the import purchase screen calls and its files lack, as its copies (the CompraCOPIA
''' screens) hold it: the lines' table (the columns that SentComprasImportacion saves, with the
''' prorated cost that MakeTotales works out), its grid and the line added or changed with its
''' prices; the boxes cleared, the bindings and the buttons' two states (through Pantallas); the
''' decimals of the currencies, the expenses' default currency and rate; the grids of the panels;
''' the printouts of the purchase and of its payment order.
''' </summary>
Partial Public Class ComprasImportacion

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

    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

    ''' <summary>The header, the totals and every detail of the screen emptied.</summary>
    Private Sub limpiar()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox7, TextBox11, TextBox12, TextBox13, Label19, Label20, Label29, Label32, Label35)
        For Each importe As TxtMoneda.TxtMoneda In {TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda23, TxtMoneda26, TxtMoneda27}
            importe.Text = ""
        Next
        limpiarDetalle()
        limpiardetallepago()
        LimpiarOrdenCompra()
        LimpiarGastoCompra()
        LimpiarPorcentajePrecio()
    End Sub

    Private Sub limpiarDetalle()
        agregarNuevoDetalle()
        SinLineas(detCompra, dgDetalle)
    End Sub

    Private Shared Sub SinLineas(ByVal tabla As DataTable, ByVal grilla As DataGrid)
        tabla.Rows.Clear()
        grilla.TableStyles.Clear()
        grilla.DataSource = Nothing
    End Sub

    ''' <summary>The line's boxes emptied for the next product.</summary>
    Public Sub agregarNuevoDetalle()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
    End Sub

    Private Sub LimpiarOrdenCompra()
        TextBox14.Text = ""
        TextBox15.Text = ""
        SinLineas(detOrdenCompra, dgOrdenCompra)
    End Sub

    Private Sub LimpiarGastoCompra()
        For Each c As Control In {TextBox16, TextBox17, Label41, Label45, TxtMoneda18, TxtMoneda19, TxtMoneda21}
            c.Text = ""
        Next
        SinLineas(detGastoCompra, dgGastoCompra)
    End Sub

    Private Sub LimpiarPorcentajePrecio()
        TextBox18.Text = ""
        Label48.Text = ""
        TxtMoneda22.Text = ""
        SinLineas(detPorcentajePrecio, dgPorcentajePrecio)
    End Sub

    ''' <summary>
    ''' The lines: what the screen shows and the values that SentComprasImportacion saves (the
    ''' amounts as text, as the boxes give them).
    ''' </summary>
    Private Sub MakeTable()
        detCompra = New DataTable("detCompra")
        detCompra.Columns.Add("Lin", GetType(Long))
        detCompra.Columns.Add("CodProducto", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "Costo", "CostoBruto", "Exenta", "Gravada", "Iva", "PorIva", "UltimoCosto",
                                       "costopromedio", "costoprorrateado", "costoprorrateadoMonedaProducto", "mayorista", "detalle", "sugemayo", "sugedeta"}
            detCompra.Columns.Add(columna, GetType(String))
        Next
    End Sub

    Private Sub MakeDataStyle()
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "detCompra"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False
        estilo.SelectionBackColor = Color.PaleGreen
        Dim columnas() As String = {"Lin", "Codigo", "Descripcion", "Cantidad", "CostoBruto", "Exenta", "Gravada", "costoprorrateado"}
        Dim titulos() As String = {"", "Codigo", "Descripción", "Cantidad", "Costo", "Exenta", "Gravada", "Costo Prorrateado"}
        Dim anchos() As Integer = {30, 90, Me.Width - 660, 70, 70, 75, 80, 100}
        For i As Integer = 0 To columnas.Length - 1
            Dim columna As New DataGridTextBoxColumn
            columna.MappingName = columnas(i)
            columna.HeaderText = titulos(i)
            columna.Width = anchos(i)
            estilo.GridColumnStyles.Add(columna)
        Next
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estilo)
    End Sub

    ''' <summary>
    ''' The product in the line's boxes added to the lines, or the line chosen (EstadoDetalle 2)
    ''' changed: its exempt or taxed amount, its VAT, its cost without VAT, its last cost in the
    ''' product's currency and its average cost with the branch's stock; then the prices and the
    ''' totals.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim costo As Decimal = CDec(TxtMoneda4.Text)
        Dim porIva As Decimal = CDec(TxtMoneda17.Text)
        Dim exenta, gravada, iva As Decimal
        If CDbl(TxtMoneda6.Text) = 0 Then
            exenta = Math.Round(cantidad * costo, candecimales)
        Else
            gravada = Math.Round(cantidad * costo, candecimales)
            costo = costo / CDec(TxtMoneda20.Text)
            iva = cantidad * costo * porIva / 100
        End If
        Dim ultimoCosto As Decimal = costo
        If TextBox10.Tag <> TextBox6.Tag Then
            ultimoCosto = If(costo = Math.Round(ultimoC, candecimales), ultimoC, costo) * CDec(TxtMoneda1.Text) / CDec(TxtMoneda15.Text)
        End If
        Dim existencia As Decimal = Val(funcion.Descripcion_Tabla("SUM(CANTIDAD)", "PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL ",
                                                                 " (S.CODSUCURSALPERTENECE = " & Val(TextBox8.Tag) & ") AND CODPRODUCTO = " & Val(TextBox9.Tag) & " --", TextBox9.Tag, CStr(EmpCodigo)))
        Dim costoPromedio As Decimal = If(costopro = 0 OrElse existencia + cantidad = 0, costo, (existencia * costopro + cantidad * costo) / (existencia + cantidad))
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)

        If Not myDataSet.Tables.Contains("detCompra") Then myDataSet.Tables.Add(detCompra)
        Dim fila As DataRow
        If EstadoDetalle = 2 Then
            fila = detCompra.Rows(Linea - 1)
            Linea = 0
            EstadoDetalle = 0
        Else
            fila = detCompra.NewRow()
            fila("Lin") = detCompra.Rows.Count + 1
            detCompra.Rows.Add(fila)
        End If
        fila("Codigo") = TextBox9.Text
        fila("Descripcion") = TextBox10.Text
        fila("Cantidad") = TxtMoneda3.Text
        fila("Costo") = costo
        fila("CostoBruto") = TxtMoneda4.Text
        fila("Exenta") = TxtMoneda5.Text
        fila("Gravada") = TxtMoneda6.Text
        fila("Iva") = iva
        fila("PorIva") = TxtMoneda17.Text
        fila("UltimoCosto") = ultimoCosto
        fila("costopromedio") = costoPromedio
        fila("costoprorrateado") = TxtMoneda4.Text
        fila("costoprorrateadoMonedaProducto") = TxtMoneda4.Text
        fila("CodProducto") = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(EmpCodigo))
        Cargarprecio()
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Each line's wholesale and retail prices of the branch, and the prices suggested by the
    ''' purchase's percentages over its cost where they are higher.
    ''' </summary>
    Private Sub Cargarprecio()
        For Each fila As DataRow In detCompra.Rows
            Dim precios(1) As Decimal
            For tipo As Integer = 1 To 2
                precios(tipo - 1) = funcion.Descripcion_Tabla("1), (PRECIOVENTA", "PRECIO WHERE CODTIPOCLIENTE = " & tipo & " AND CODSUCURSAL = " & SucCodigo & " AND CODPRODUCTO = " & fila("CODPRODUCTO") &
                                                              " AND CODMONEDA = " & Val(TextBox10.Tag) & " AND CODEMPRESA = " & EmpCodigo & " --", "", "", CStr(EmpCodigo))
            Next
            fila("mayorista") = precios(0)
            fila("detalle") = precios(1)
            Dim sugeridos(1) As Decimal
            For Each porcentaje As DataRow In detPorcentajePrecio.Rows
                Dim costo As Decimal = CDec(fila("COSTO"))
                sugeridos(If(porcentaje("CODTIPOCLIENTE") = 1, 0, 1)) = costo + Math.Round(costo * CDec(porcentaje("PORCENTAJE")) / 100, 5)
            Next
            fila("sugemayo") = Math.Max(sugeridos(0), precios(0))
            fila("sugedeta") = Math.Max(sugeridos(1), precios(1))
        Next
    End Sub

    ''' <summary>The line chosen in the grid (Linea) in the line's boxes, to be changed.</summary>
    Private Sub CargarLinea()
        Dim fila As DataRow = detCompra.Rows(Linea - 1)
        TextBox9.Tag = fila("CodProducto")
        TextBox9.Text = fila("Codigo")
        TextBox10.Text = fila("Descripcion")
        For Each importe As Object() In {New Object() {TxtMoneda3, "Cantidad"}, New Object() {TxtMoneda4, "CostoBruto"}, New Object() {TxtMoneda5, "Exenta"}, New Object() {TxtMoneda6, "Gravada"}}
            CType(importe(0), TxtMoneda.TxtMoneda).DataBindings.Clear()
            CType(importe(0), TxtMoneda.TxtMoneda).TextoSQL(fila(CStr(importe(1))))
        Next
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>The amounts of the purchase take the decimals of its currency (TextBox6).</summary>
    Private Sub decimalmoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
        candecimales = If(decimales = 0, 0, CANDECIMALESIMPORTE)
        For Each importe As TxtMoneda.TxtMoneda In {TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda13, TxtMoneda14}
            importe.TxtMonedaDecimales = candecimales
        Next
    End Sub

    Private Sub DecimalCotizacion()
        DecimalesCotizacion(TxtMoneda1, TxtMoneda2, TxtMoneda18, TxtMoneda19)
    End Sub

    ''' <summary>The rate of the product's currency (TextBox10.Tag) takes its decimals.</summary>
    Private Sub DecimalCotizacionProducto()
        Dim conDecimales As Boolean = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo, True)
        TxtMoneda15.TxtMonedaDecimales = If(conDecimales, CANDECIMALESIMPORTE, 0)
    End Sub

    ''' <summary>The expense's currency (TextBox17) is the company's default one, with its decimals and rates.</summary>
    Private Sub MonedaPredeterminadaGasto()
        Try
            Dim moneda As DataSet = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox17.DataBindings.Clear()
            Label45.DataBindings.Clear()
            Label45.DataBindings.Add(New Binding("Text", moneda, "Table.DESMONEDA"))
            TextBox17.DataBindings.Add(New Binding("Text", moneda, "Table.NUMMONEDA"))
            TextBox17.DataBindings.Add(New Binding("Tag", moneda, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            decimalMonedaGasto()
            MonedaCotizacionGasto()
        Catch
            Vaciar(TextBox17, Label45)
        End Try
    End Sub

    ''' <summary>The expense's rates (TxtMoneda18/19) of its currency on the purchase's date.</summary>
    Private Sub MonedaCotizacionGasto()
        Try
            Dim cotizacion As DataSet = funcion.Moneda_Cotizacion(EmpCodigo, TextBox17.Tag, TextBox5.Text)
            For Each importe As Object() In {New Object() {TxtMoneda18, "Table.Cotizacion1Compra"}, New Object() {TxtMoneda19, "Table.Cotizacion2Compra"}}
                Dim caja As TxtMoneda.TxtMoneda = CType(importe(0), TxtMoneda.TxtMoneda)
                caja.DataBindings.Clear()
                caja.DataBindings.Add(New Binding("Text", cotizacion, CStr(importe(1))))
                caja.DataBindings.Clear()
                caja.TextoSQL(caja.Text)
            Next
        Catch
            TxtMoneda18.Text = ""
            TxtMoneda19.Text = ""
        Finally
            If TxtMoneda18.Text.Length = 0 Or TxtMoneda19.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub decimalMonedaGasto()
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo)
        candecimales = If(decimales = 0, 0, CANDECIMALESIMPORTE)
        TxtMoneda21.TxtMonedaDecimales = candecimales
    End Sub

    ''' <summary>The grid of a panel shown again on its last row: 1 the orders, 2 the expenses, 3 the percentages.</summary>
    Private Sub MostrarDataGrid(ByVal tipo As Integer)
        Dim grilla As DataGrid = {dgOrdenCompra, dgGastoCompra, dgPorcentajePrecio}(tipo - 1)
        Dim tabla As DataTable = {detOrdenCompra, detGastoCompra, detPorcentajePrecio}(tipo - 1)
        Dim datos As DataSet = {myDataSet3, myDataSet4, myDataSet5}(tipo - 1)
        grilla.DataSource = Nothing
        If tabla.Rows.Count <> 0 Then
            grilla.DataSource = datos.Tables(tabla.TableName)
            grilla.CurrentCell = New DataGridCell(tabla.Rows.Count - 1, 0)
        Else
            grilla.TableStyles.Clear()
        End If
    End Sub

    Private Sub VerConsulta()

    End Sub

    ''' <summary>The purchase saved printed on the printer of its branch and voucher (impCompraCosto).</summary>
    Private Sub ImprimirComprobante()
        ImprimirEnImpresora("Desea imprimir este Comprobante", New impCompraCosto, informe.ImpCompra(Val(TextBox1.Text), candecimales))
    End Sub

    ''' <summary>The payment order of the purchase printed (infOrdenPago).</summary>
    Private Sub ImprimirOrdenPago()
        ImprimirEnImpresora("Desea imprimir la Orden de Pago", New infOrdenPago, informe.InfOrdenPago(Val(TextBox1.Text)))
    End Sub

    Private Sub ImprimirEnImpresora(ByVal pregunta As String, ByVal informeImpreso As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal datos As DataSet)
        If MsgBox(pregunta, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.No Then
            Mensaje("Comprobante no impreso")
            Exit Sub
        End If
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Val(TextBox8.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)
        If nomImpresora = "" Then
            Mensaje("No ha seleccionado una impresora")
            Exit Sub
        End If
        Mensaje("Imprimiendo comprobante")
        reporte = informeImpreso
        reporte.SetDataSource(datos)
        reporte.PrintOptions.PrinterName = nomImpresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

End Class
End Namespace
