' Handles the detail lines of a retail sale form. It covers applying a global discount percentage
' to every line, validating the comprobante, budget and container codes typed into text boxes, and
' computing container weight. It also loads a saved sale's or budget's lines into the in-memory
' detVentas table bound to dgDetalle. CargarDetalle reads rows from sentVentas, copies each into
' the entry controls, then calls MakeDataSet and limpiarDetalle for that row. detVentas is shared
' form state: MakeTable defines it, CargarDetalle fills it, and the discount handler rewrites its
' rows in place before calling MakeTotales.
Imports System.Data.SqlClient
Imports System.Math
Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empty text becomes 0 first. Nothing is recalculated while cmdGrabar is disabled, when the
    ''' text is not numeric, when CALCDESC is not 1, or when there are no detail lines.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If TxtMoneda17.Text = "" Then TxtMoneda17.TextoSQL(0)
        If cmdGrabar.Enabled = False Then Exit Sub
        If Not IsNumeric(TxtMoneda17.Text) Then Exit Sub
        ' A percentage above PORCIENTODESCUENTO is replaced by that limit and focus returns to the
        ' box, so no line is recalculated with the rejected value.
        If CDec(TxtMoneda17.Text) > PORCIENTODESCUENTO Then
            MsgBox("El Porcentaje de Descuento no puede ser mayor a " + PORCIENTODESCUENTO.ToString + vbCrLf + "Consulte con el Administrador", MsgBoxStyle.Information, "Venta")
            TxtMoneda17.TextoSQL(PORCIENTODESCUENTO)
            TxtMoneda17.Focus()
            Exit Sub
        End If
        If CALCDESC <> 1 Then Exit Sub
        If Not IsNumeric(TxtMoneda17.Text) Then Exit Sub
        If detVentas.Rows.Count = 0 Then Exit Sub
        Dim Descuento As Decimal
        Dim PrecioVentaNeto As Decimal
        Dim cantidad As Decimal
        Dim Precioventabruto As Decimal
        Dim Lin As Integer
        For Lin = 0 To detVentas.Rows.Count - 1
            Dim Iva As Decimal
            Dim Exenta As Decimal

            cantidad = detVentas.Rows(Lin).Item("cantidad")
            Precioventabruto = detVentas.Rows(Lin).Item("precioventabruto")
            ' PrecioVentaNeto briefly holds the per-unit discount. For example, bruto 100 at 10%
            ' gives 10, and with cantidad 3 the line's Descuento is 30. Both are rounded to
            ' canDecimales.
            PrecioVentaNeto = Precioventabruto * CDec(TxtMoneda17.Text) / 100
            PrecioVentaNeto = Math.Round(PrecioVentaNeto, canDecimales)
            Descuento = cantidad * Precioventabruto * CDec(TxtMoneda17.Text) / 100
            Descuento = Math.Round(Descuento, canDecimales)
            detVentas.Rows(Lin).Item("PorDesc") = TxtMoneda17.Text
            detVentas.Rows(Lin).Item("Descuento") = Descuento
            detVentas.Rows(Lin).Item("precioventaneto") = Precioventabruto - PrecioVentaNeto
            ' Exenta recomputes the discounted unit price from the row's stored gross price,
            ' giving 90 in the example above.
            Exenta = CDec(detVentas.Rows(Lin).Item("PrecioVentaBruto")) - Math.Round((CDec(detVentas.Rows(Lin).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100), canDecimales)
            If CDec(detVentas.Rows(Lin).Item("PorIva")) > 0 Then
                ' For taxed lines the tax is taken out of the price: 90 / 1.21 rounds to 74.38
                ' with two decimals, and Iva = 3 × 74.38 × 21 / 100 = 46.8594, left unrounded.
                ' Lines with PorIva 0 keep their previous iva value.
                Exenta = Math.Round(Exenta / (1 + (CDec(detVentas.Rows(Lin).Item("PorIva")) / 100)), canDecimales)
                Iva = (cantidad * Exenta) * CDec(detVentas.Rows(Lin).Item("poriva")) / 100
                detVentas.Rows(Lin).Item("iva") = Iva
            End If
            detVentas.Rows(Lin).Item("PrecioVentaNeto") = Exenta

        Next
        ' Totals are rebuilt once, after every line has been rewritten.
        MakeTotales()

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        ' A throwaway label receives the description, so validating the comprobante code shows
        ' nothing beside the box; only the returned message is displayed.
        Dim lblAux As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox8, lblAux, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim lblAux As New Label
        ' The table argument carries a WHERE filter limiting the lookup to open (ESTADO = 0)
        ' budgets of the current client, comprobante, number and company. The trailing "--" makes
        ' SQL ignore anything appended after it. Val turns empty tags into 0.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox5, lblAux, "CODPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODCLIENTE = " & CStr(Val(TextBox2.Tag)) & " AND CODCOMPROBANTE = " & CStr(Val(TextBox8.Tag)) & " AND ESTADO = 0 AND NUMPRESUPUESTO = " & CStr(Val(TextBox5.Text)) & " AND CODEMPRESA = " & EmpCodigo & " --", "FECHAPRESUPUESTO", "NUMORDENCOMPRA", EmpCodigo), WinPopup1)
        ' A budget that was found is rejected if VENTASPRESUPUESTO already links it to a sale. Tag
        ' and text are then cleared so it cannot be loaded.
        If TextBox5.Tag > 0 Then
            If funcion.Validar_Tabla_Sin_Empresa("CODPRESUPUESTO", "VENTASPRESUPUESTO", "CODPRESUPUESTO", CStr(TextBox5.Tag)) > 0 Then
                Mensaje("Este presupuesto pertenece a otra Venta", WinPopup1)
                TextBox5.Tag = 0
                TextBox5.Text = ""
                TextBox5.Focus()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub TextBox19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarEnvase, TextBox19, Label39, "CODENVASE", "ENVASE", "DESENVASE", "NUMENVASE", EmpCodigo), WinPopup1)
        ' Once a container code is accepted, its PESO value becomes the unit weight in
        ' TxtMoneda26. The total weight is then recomputed, or the quantity defaults to 1 and the
        ' weight to 0.
        If Not TextBox19.Text.Equals("") Then
            Dim Dato As Decimal = funcion.Descripcion_Tabla("''), (PESO", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
            TxtMoneda26.TextoSQL(Dato)
            If Not TxtMoneda28.Text.Equals("") Then
                TxtMoneda28_Validated(sender, e)
            Else
                TxtMoneda28.TextoSQL(1)
                TxtMoneda30.TextoSQL(0)
            End If

            Dim controlarPeso As Byte = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
            Dim controlarStock As Byte = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
            ' The quantity box is locked only when the container controls neither weight nor
            ' stock.
            If controlarPeso = 0 And controlarStock = 0 Then
                TxtMoneda28.ReadOnly = True
            Else
                TxtMoneda28.ReadOnly = False
            End If
        End If
    End Sub

    Private Sub TxtMoneda28_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda28.Validated
        If Not IsNumeric(TxtMoneda26.Text) Then Exit Sub
        If Not IsNumeric(TxtMoneda28.Text) Then Exit Sub
        Dim PesoUnitario As Decimal = CDec(TxtMoneda26.Text)
        Dim CantidadEnvase As Decimal = CDec(TxtMoneda28.Text)
        ' Total weight is unit weight times container quantity, rounded to CANDECIMALESCANTIDAD,
        ' e.g. 2.5 × 4 = 10.
        Dim PesoTotal As Decimal = Math.Round(PesoUnitario * CantidadEnvase, CInt(CANDECIMALESCANTIDAD))
        TxtMoneda30.TextoSQL(CStr(PesoTotal))
    End Sub

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        ' Grids are refreshed only when the panel is shown, not when it is hidden.
        If Panel1.Visible Then
            MostrarDataGrid()
        End If
    End Sub
    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        If Panel4.Visible Then
            MostrarDataGridPresupuesto()
        End If
    End Sub

    ''' <summary>
    ''' With tipo 0, the entry boxes and existing lines are cleared and the sale numbered in
    ''' TextBox1 is loaded. With any other tipo, the budget coded in TextBox5.Tag is loaded on top
    ''' of the lines already present.
    ''' </summary>
    Sub CargarDetalle(Optional ByVal tipo As Integer = 0)
        Dim dt As DataTable
        If tipo = 0 Then
            limpiarDetalle()
            dt = sentVentas.DsRecorrerDetalle(CLng(Val(TextBox1.Text)), 0)
            detVentas.Rows.Clear()
        Else
            dt = sentVentas.DsRecorrerDetalle(CLng(Val(TextBox5.Tag)), 1)
        End If
        Try
            For i = 0 To dt.Rows.Count - 1
                Dim PrecioVentaBruto As Decimal
                Dim PrecioVentaNeto As Decimal
                Dim Cantidad As Decimal
                Dim Cot As Decimal
                ' Each source row is pushed into the entry controls; MakeDataSet runs only after
                ' all of them are filled.
                TextBox9.Tag = dt.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = dt.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = dt.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = dt.Rows(i).Item("CODMONEDA")
                ClienteExento = CInt(dt.Rows(i).Item("CLIENTEEXENTO"))
                ' These run after the product code and currency are placed in the tags above,
                ' since they are called with no arguments.
                DecimalProducto()
                CotizacionMonedaProducto()

                TxtMoneda19.TextoSQL(dt.Rows(i).Item("IVA"))
                TxtMoneda20.TextoSQL(dt.Rows(i).Item("COHEFICIENTE"))
                ' Cantidad is reused as scratch for several quantity columns; its final value is
                ' CANTIDAD, which the amounts below use.
                Cantidad = dt.Rows(i).Item("CANTIDADBRUTA")
                TxtMoneda33.TextoSQL(Cantidad)
                Cantidad = dt.Rows(i).Item("CANTIDADMINIMA")
                TxtMoneda35.TextoSQL(Cantidad)
                Cantidad = dt.Rows(i).Item("CANTIDADENVASE")
                TxtMoneda35.Tag = Cantidad
                Cantidad = dt.Rows(i).Item("CANTIDAD")
                TxtMoneda3.TextoSQL(Cantidad)
                PrecioVentaBruto = dt.Rows(i).Item("PRECIOVENTABRUTO")
                TxtMoneda4.TextoSQL(PrecioVentaBruto)
                TxtMoneda18.TextoSQL(dt.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda21.TextoSQL(dt.Rows(i).Item("DESC"))
                precioventalista = dt.Rows(i).Item("PRECIOVENTALISTA")

                TxtMoneda31.TextoSQL(dt.Rows(i).Item("COSTOPROMEDIO"))

                If tipo = 1 Then
                    For j = 0 To detVentas.Rows.Count - 1
                        ' A budget line whose barcode matches an existing line adds to it, e.g. 2
                        ' + 3 = 5. EstadoDetalle 2 and the 1-based Linea mark which row to update;
                        ' if several rows match, the last one wins.
                        If detVentas.Rows(j)("CODIGOBARRA") = dt.Rows(i)("CODIGOBARRA") Then
                            Dim valor1 As Decimal = detVentas.Rows(j)("CANTIDAD")
                            Dim valor2 As Decimal = dt.Rows(i)("CANTIDAD")
                            TxtMoneda3.TextoSQL(valor1 + valor2)
                            Cantidad = TxtMoneda3.Text
                            EstadoDetalle = 2
                            Linea = j + 1
                        End If
                    Next
                    ' A budget priced in another currency is converted through the budget's rate
                    ' and the form's rate in TxtMoneda1, e.g. 10 × 4 / 2 = 20.
                    If Not dt.Rows(i)("MONEDAPRESUPUESTO") = TextBox6.Tag Then
                        Cot = TxtMoneda1.Text
                        PrecioVentaNeto = dt.Rows(i)("PRECIOVENTABRUTO") * dt.Rows(i)("COTIZACION") / Cot
                        TxtMoneda4.TextoSQL(PrecioVentaNeto)
                        PrecioVentaBruto = TxtMoneda4.Text

                    End If
                End If


                ' Line amount is gross price × quantity, rounded. It goes to TxtMoneda5 when the
                ' client is exempt or the product's IVA is 0, otherwise to TxtMoneda6, and the
                ' other box is zeroed.
                If ClienteExento <> 1 Then
                    If dt.Rows(i)("IVA") = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round(PrecioVentaBruto * Cantidad, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(PrecioVentaBruto * Cantidad, canDecimales))
                    End If
                Else
                    TxtMoneda5.TextoSQL(Math.Round(PrecioVentaBruto * Cantidad, canDecimales))
                    TxtMoneda6.Text = 0
                End If

                ' The line is stored first and then the entry boxes are cleared for the next
                ' source row.
                MakeDataSet()
                limpiarDetalle()

            Next
        Finally
            ' The Finally block runs even if a row fails to convert, so the grid is always rebound
            ' to whatever lines were stored.
            dt.Rows.Clear()
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim i As Integer = detVentas.Rows.Count - 1
                    ' Selecting the last row leaves the grid positioned on the most recently added
                    ' line.
                    Dim myCell As New DataGridCell(i, 0)
                    Me.dgDetalle.CurrentCell = myCell
                Else
                    ' With no lines, styles and data source are removed so the grid shows nothing.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        cmdNuevo.Focus()
    End Sub

    Private Sub MakeTable()
        ' A new table replaces any previous detVentas. All columns except Lin are strings, so
        ' numeric values must be converted on read, as the discount handler does with CDec.
        detVentas = New DataTable("detVentas")
        Dim Linea As New DataColumn("Lin", GetType(Long))
        Dim CodProducto As New DataColumn("CodProducto", GetType(String))
        Dim CodigoBarra As New DataColumn("CodigoBarra", GetType(String))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim CodMonedaProducto As New DataColumn("CodMonedaProducto", GetType(String))
        Dim CantidadBruta As New DataColumn("CantidadBruta", GetType(String))
        Dim CantidadMinima As New DataColumn("CantidadMinima", GetType(String))
        Dim CantidadEnvase As New DataColumn("CantidadEnvase", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(String))
        Dim Precioventalista As New DataColumn("Precioventalista", GetType(String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim PorComi As New DataColumn("Porcencomi", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))

        detVentas.Columns.Add(Linea)
        detVentas.Columns.Add(CodProducto)
        detVentas.Columns.Add(CodigoBarra)
        detVentas.Columns.Add(Descripcion)
        detVentas.Columns.Add(CodMonedaProducto)
        detVentas.Columns.Add(CantidadBruta)
        detVentas.Columns.Add(CantidadMinima)
        detVentas.Columns.Add(CantidadEnvase)
        detVentas.Columns.Add(Cantidad)
        detVentas.Columns.Add(Precioventabruto)
        detVentas.Columns.Add(Precioventaneto)
        detVentas.Columns.Add(Precioventalista)
        detVentas.Columns.Add(Costopromedio)
        detVentas.Columns.Add(UltimoCosto)
        detVentas.Columns.Add(PorIva)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(PorComi)
        detVentas.Columns.Add(Descuento)
        detVentas.Columns.Add(Exenta)
        detVentas.Columns.Add(Gravada)
        detVentas.Columns.Add(Iva)

    End Sub
End Class

End Namespace
