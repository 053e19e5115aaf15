Namespace stock
''' <summary>
''' What the consignment sales screen (VentasConsignacion) calls and its files do not hold, taken from
''' the sales screen (Ventas) that it copies: its line's table, its clearing, its buttons' two states,
''' a line written to the table and shown, the sale read by its code, and its preview.
''' </summary>
Partial Public Class VentasConsignacion

    ''' <summary>The sale's lines: what MakeDataSet writes and SentVentas.Ventas.insertar reads.</summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")
        detVentas.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "precioventabruto", "precioventaneto", "precioventalista", "Exenta", "Gravada",
                                       "Iva", "PorIva", "PorDesc", "Descuento", "UltimoCosto", "Costopromedio", "Porcencomi"}
            detVentas.Columns.Add(columna, GetType(String))
        Next
        detVentas.Columns.Add("Eliminado", GetType(Short))
        detVentas.Columns.Add("CodProducto", GetType(Long))
        detVentas.Columns.Add("CodMoneda", GetType(Long))
    End Sub

    ''' <summary>The line being entered: the product, its amounts and the costs, VAT and discount it brought.</summary>
    Private Sub limpiarDetalle()
        Vaciar(TextBox9, TextBox10, TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda18, TxtMoneda19, TxtMoneda20, TxtMoneda21, TxtMoneda27)
        TxtMoneda4.ReadOnly = (ModificaPrecio = 0)
        EstadoDetalle = 0
        Linea = 0
    End Sub

    ''' <summary>The header, the totals and the lines of the sale on screen.</summary>
    Private Sub limpiar()
        SinEnlaces(Me, True)
        SinEnlaces(Me, False)
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox17, TextBox18, TextBox19, TextBox20, TextBox21, TextBox22,
               Label19, Label20, Label21, Label29, Label31, Label34, Label37, TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11,
               TxtMoneda12, TxtMoneda14, TxtMoneda17, TxtMoneda25, TxtMoneda26)
        TextBox11.Text = 0
        TextBox13.Text = 0
        If detVentas IsNot Nothing Then detVentas.Rows.Clear()
        If detcobranza IsNot Nothing Then detcobranza.Rows.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.DataSource = Nothing
        Estado = 0
        cuentacuota = 0
    End Sub

    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub

    ''' <summary>Today as dd/MM/yyyy.</summary>
    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

    ''' <summary>The amounts' boxes take the decimals of the sale's currency (TextBox6).</summary>
    Private Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        candecimales = If(decimales = 0, 0, CANDECIMALESIMPORTE)
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12,
                                                 TxtMoneda13, TxtMoneda14, TxtMonedaTemp}
            caja.TxtMonedaDecimales = candecimales
        Next
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
    End Sub

    ''' <summary>The sale's header by its code.</summary>
    Private Function DsRecorrerDescripcion(ByVal codigo As Long, ByVal codEmpresa As Long) As DataSet
        Return sentVentas.DsRecorrerDescripcion(codigo, codEmpresa)
    End Function

    ''' <summary>The frame around the line's box that has the focus (Pantallas.Marco).</summary>
    Private Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Marco(Me, CType(a, Control), Mostrar)
    End Sub

    ''' <summary>The sale on screen in the report viewer, laid out as impresiondirecta prints it.</summary>
    Private Sub VerConsulta()
        MostrarInforme(New impNotaRemision, informe.infConsultaVenta("", EmpCodigo, EmpDescripcion, TextBox17.Tag, Label31.Text, TextBox3.Text, TextBox4.Text, TextBox6.Tag, Label21.Text,
            candecimales, detVentas, TextBox2.Text, Label19.Text, TextBox5.Text, Label20.Text, TextBox7.Text, TextBox6.Text, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase,
            TxtMoneda10.TxtMonedaBase, TxtMoneda12.TxtMonedaBase))
    End Sub

    Private Sub MakeDataSet()
        ' PrecioBruto holds TxtMoneda3, the value later stored as "Cantidad", while PrecioBrutoL
        ' and Cantidad both hold TxtMoneda4, the unit price. The formulas below use these names as
        ' they stand.
        Dim PrecioBruto As Decimal = TxtMoneda3.Text
        Dim Cantidad As Decimal = TxtMoneda4.Text
        Dim PrecioBrutoL As Decimal = TxtMoneda4.Text
        Dim ExentaL As Decimal
        Dim Exenta As Decimal = TxtMoneda6.Text
        Dim Gravada As Decimal
        Dim PrecioNetoL As Decimal
        Dim ultimoCostoL As Decimal = TxtMoneda18.Text
        Dim ultimoCostoG As Decimal = TxtMoneda27.Text
        Dim tempDes1 As Decimal = TxtMoneda19.Text
        Dim tempDes2 As Decimal = TxtMoneda20.Text
        Dim tempDesT As Decimal
        Dim tempPor1 As Decimal = TxtMoneda17.Text
        Dim tempPor2 As Decimal = TxtMoneda21.Text
        Dim tempPorT As Decimal
        Dim tempPor1C As Decimal = PORIVA
        Dim tempPor2C As Decimal = COIVA
        Dim tempPorTC As Decimal
        Dim Desc As Decimal
        Dim DescuentoTotal As Decimal
        Dim Iva As Decimal
        ' With CALCIVA = 1 the tax percentage and divisor come from the PORIVA/COIVA fields;
        ' otherwise they come from TxtMoneda19 and TxtMoneda20.
        If CALCIVA = 1 Then
            tempPorTC = tempPor2C
            tempPorT = tempPor1C
        Else
            tempPorTC = tempDes2
            tempPorT = tempDes1
        End If

        If CALCDESC = 1 Then
            tempDesT = tempPor1
        Else
            tempDesT = tempPor2
        End If

        ' Desc is the per-unit discount, e.g. price 1000 at 10% gives 100. DescuentoTotal covers
        ' the whole line, e.g. 3 x 1000 x 10 / 100 = 300.
        Desc = (PrecioBrutoL * tempDesT) / 100
        Desc = Math.Round(Desc, candecimales)
        DescuentoTotal = (((PrecioBruto * PrecioBrutoL) * tempDesT) / 100)
        DescuentoTotal = Math.Round(DescuentoTotal, candecimales)

        ' TxtMoneda6 must still hold the entered value here, because it is overwritten with
        ' Gravada further down. Zero makes the whole line exempt with no VAT.
        If TxtMoneda6.Text = 0 Then
            ExentaL = PrecioBruto * PrecioBrutoL
            Gravada = 0
            Iva = 0
        Else
            ExentaL = 0
            Gravada = PrecioBruto * PrecioBrutoL
            ' PrecioNetoL starts at 0, so the net price is the unit price minus the per-unit
            ' discount.
            If PrecioNetoL = 0 Then PrecioNetoL = PrecioBrutoL - Desc
            ' The divisor must not be zero, because Decimal division by zero throws. Example: net
            ' 1100 / 1.1 = 1000, then Iva = 2 x 1000 x 10 / 100 = 200.
            PrecioNetoL = Math.Round((PrecioNetoL / tempPorTC), candecimales)
            Iva = ((PrecioBruto * PrecioNetoL) * tempPorT) / 100
            Iva = Math.Round(Iva, candecimales)
        End If
        ' Costs are rescaled only when the two tags differ. Example: cost 50 x 4 / 2 = 100.
        ' TxtMoneda1 must not be zero.
        If TextBox10.Tag <> TextBox6.Tag Then
            ultimoCostoL = ultimoCostoL * TxtMoneda15.Text / TxtMoneda1.Text
            ultimoCostoL = Math.Round(ultimoCostoL, candecimales)
            ultimoCostoG = ultimoCostoG * TxtMoneda15.Text / TxtMoneda1.Text
            ultimoCostoG = Math.Round(ultimoCostoG, candecimales)
        End If

        ' The table can belong to the DataSet only once, and adding it a second time throws, so it
        ' is added on the first line only.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If

        TxtMonedaTemp.TextoText(ultimoCostoL)
        TxtMoneda18.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoText(ultimoCostoG)
        TxtMoneda27.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoText(PrecioBruto)
        TxtMoneda3.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoText(PrecioBrutoL)
        TxtMoneda4.Text = TxtMonedaTemp.Text

        TxtMonedaTemp2.TextoText(PrecioNetoL)
        TxtMonedaTemp3.TextoText(precioventalista)

        TxtMonedaTemp.TextoSQL(ExentaL)
        TxtMoneda5.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoSQL(Gravada)
        TxtMoneda6.Text = TxtMonedaTemp.Text

        ' TxtMonedaTemp now holds the formatted VAT and is read into "Iva" below, so it must not
        ' be reused before the row is written.
        TxtMonedaTemp.TextoSQL(Iva)


        ' Linea is 1-based, so the row index is Linea - 1.
        If EstadoDetalle = 2 Then ' Actualizar linea en el detalle
            detVentas.Rows(Me.Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Me.Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Me.Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Me.Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Me.Linea - 1)("precioventaneto") = TxtMonedaTemp2.Text
            detVentas.Rows(Me.Linea - 1)("precioventalista") = TxtMonedaTemp3.Text
            detVentas.Rows(Me.Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Me.Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Me.Linea - 1)("Iva") = TxtMonedaTemp.Text
            detVentas.Rows(Me.Linea - 1)("PorIva") = tempPorT
            detVentas.Rows(Me.Linea - 1)("PorDesc") = tempDesT
            detVentas.Rows(Me.Linea - 1)("Descuento") = DescuentoTotal
            detVentas.Rows(Me.Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1)("Costopromedio") = TxtMoneda27.Text
            detVentas.Rows(Me.Linea - 1)("Eliminado") = 0
            detVentas.Rows(Me.Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(Me.Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(Me.Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            Dim dgc As New DataGridCell(Me.Linea - 1, 0)
            dgDetalle.CurrentCell = dgc
            dgDetalle.Select(Me.Linea - 1)
            ' Resetting both values makes the next line append instead of overwriting this row.
            Me.Linea = 0
            EstadoDetalle = 0
        Else ' agregar linea al detalle
            Dim ultLin As Integer
            Dim drDetalle As DataRow
            ' Rows.Add appends at the end, so ultLin - 1 is the index of the new row.
            ultLin = detVentas.Rows.Count + 1
            drDetalle = detVentas.NewRow
            drDetalle("Lin") = ultLin
            detVentas.Rows.Add(drDetalle)
            detVentas.Rows(ultLin - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(ultLin - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(ultLin - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(ultLin - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(ultLin - 1)("precioventaneto") = TxtMonedaTemp2.Text
            detVentas.Rows(ultLin - 1)("precioventalista") = TxtMonedaTemp3.Text
            detVentas.Rows(ultLin - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(ultLin - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(ultLin - 1)("Iva") = TxtMonedaTemp.Text
            detVentas.Rows(ultLin - 1)("PorIva") = tempPorT
            detVentas.Rows(ultLin - 1)("PorDesc") = tempDesT
            detVentas.Rows(ultLin - 1)("Descuento") = DescuentoTotal
            detVentas.Rows(ultLin - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(ultLin - 1)("Costopromedio") = TxtMoneda27.Text
            detVentas.Rows(ultLin - 1)("Eliminado") = 0
            detVentas.Rows(ultLin - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(ultLin - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(ultLin - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        End If

        MakeTotales()

    End Sub
    Private Sub MakeDataStyle()
        Dim cts As New DataGridTableStyle
        ' The style applies only while this matches the table name "detVentas".
        cts.MappingName = "detVentas"
        cts.AlternatingBackColor = Color.LightGray

        Dim tc As New DataGridTextBoxColumn
        tc.MappingName = "Lin"
        tc.HeaderText = "Lin"
        tc.Width = 40
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Codigo"
        tc.HeaderText = "Codigo"
        tc.Width = 110
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Descripcion"
        tc.HeaderText = "Descripción"
        tc.Width = 200
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Cantidad"
        tc.HeaderText = "Cantidad"
        tc.Width = 64
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Precioventabruto"
        tc.HeaderText = "Precio"
        tc.Width = 70
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Exenta"
        tc.HeaderText = "Exenta"
        tc.Width = 50
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Gravada"
        tc.HeaderText = "Gravada"
        tc.Width = 70
        cts.GridColumnStyles.Add(tc)

        cts.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True

        ' This runs on every added line, and the collection rejects a second style with the same
        ' mapping name, so the old style is cleared first.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(cts)

    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Linea must be a valid 1-based row number. Setting EstadoDetalle = 2 makes the next
    ''' MakeDataSet update this row in place.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detVentas.Rows(Me.Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Me.Linea - 1)("Descripcion")
        TxtMoneda3.Text = detVentas.Rows(Me.Linea - 1)("Cantidad")
        TxtMoneda4.Text = detVentas.Rows(Me.Linea - 1)("Precioventabruto")
        TxtMoneda5.Text = detVentas.Rows(Me.Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Me.Linea - 1)("Gravada")
        MakeTotales()

        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

End Class
End Namespace
