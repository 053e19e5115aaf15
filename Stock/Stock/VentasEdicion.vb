' Sales-form logic that turns the sale's detail lines into the displayed totals, checks a product
' code typed into the line editor, and sets up the installment grid. Validating TextBox9 looks the
' product up, merges it with an existing line of the same code, loads its data, price, currency
' rate and branch stock, and computes the line amount; editing the price in TxtMoneda4 repeats
' that amount step. MakeTotales rereads detVentas on every call, reloads the IVA table and
' rebuilds TablaDescuento through creaTablaDescuento, then writes the totals into the TxtMoneda
' boxes and dot-decimal copies into their Tags. When TextBox11 holds 1, gravada amounts are
' treated as already including IVA; when it holds 0, IVA is added on top.
Imports System.Data.SqlClient
Imports Funcion
Imports sentFuncion
Imports sentVentas

Namespace stock
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Recomputes every total from scratch out of detVentas, so it can be called after any line
    ''' change. Per-rate gravada sums go into TablaIva and per-discount-rate sums into
    ''' TablaDescuento; the displayed discount is derived from the latter, not from the line
    ''' Descuento values.
    ''' </summary>
    Private Sub MakeTotales()
        Dim totExenta, totGravada, sumaIva As Decimal
        Dim buscaIva As Decimal
        Dim public_porcentajedesc As Decimal
        Dim public_importedesc As Decimal
        Dim descuentoOC As Decimal
        Dim totalSiva As Decimal
        Dim subImporte, subCantidad As Decimal
        ' These split discount fields are reset here because the loop only adds to them.
        descuentogra = 0
        descuentoexe = 0
        ' TablaIva is reloaded on each call, so the IMPORTE accumulation below starts from the
        ' values the query returns rather than from a previous run.
        dsIva2 = sentVentas.DsIva(Principal.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        dsDescuento = sentVentas.DsDescuento(Principal.EmpCodigo)
        ' Must run before the loop: it creates one TablaDescuento row per distinct PorDesc with
        ' IMPORTE 0, which the loop then adds into.
        creaTablaDescuento()
        Dim result As Decimal

        For x = 1 To detVentas.Rows.Count
            result = detVentas.Rows(x - 1)("Exenta")
            totExenta = totExenta + result
            result = detVentas.Rows(x - 1)("Gravada")
            totGravada = totGravada + result

            result = detVentas.Rows(x - 1)("Iva")
            sumaIva = sumaIva + result

            ' A line with any IVA counts its discount as gravada discount; an IVA of zero counts
            ' it as exenta discount.
            If detVentas.Rows(x - 1)("Iva") > 0 Then
                descuentogra = descuentogra + detVentas.Rows(x - 1)("Descuento")
            Else
                descuentoexe = descuentoexe + detVentas.Rows(x - 1)("Descuento")
            End If

            result = detVentas.Rows(x - 1)("Descuento")
            descuentoOC = descuentoOC + result

            result = detVentas.Rows(x - 1)("cantidad")
            subCantidad = subCantidad + result




            result = 0
            ' Adds the line's gravada amount to the IVA table row whose PORCENTAJEIVA equals the
            ' line's Poriva; a rate with no matching row is not accumulated anywhere.
            For y = 1 To TablaIva.Rows.Count
                If detVentas.Rows(x - 1)("Poriva") = TablaIva.Rows(y - 1)("PORCENTAJEIVA") Then
                    result = TablaIva.Rows(y - 1)("IMPORTE")
                    TablaIva.Rows(y - 1)("IMPORTE") = result + detVentas.Rows(x - 1)("Gravada")
                End If
            Next y

            result = 0
            ' Adds the line's gravada plus exenta to its discount-rate row; creaTablaDescuento
            ' guarantees a matching row for every PorDesc present.
            For y = 1 To TablaDescuento.Rows.Count
                If detVentas.Rows(x - 1)("PorDesc") = TablaDescuento.Rows(y - 1)("PORCENTAJEDESCUENTO") Then
                    result = TablaDescuento.Rows(y - 1)("IMPORTE")
                    TablaDescuento.Rows(y - 1)("IMPORTE") = result + detVentas.Rows(x - 1)("Gravada") + detVentas.Rows(x - 1)("Exenta")
                End If
            Next y
        Next x

        result = totExenta + totGravada
        TxtMoneda9.Text = result
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = totExenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        TxtMoneda8.Text = totGravada
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)

        TxtMoneda26.Text = subCantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' The discount is computed per rate and rounded per rate, e.g. a 10 rate with IMPORTE 250
        ' adds Round(25, candecimales). Rows with rate 0 or a non-positive base add nothing.
        subImporte = 0
        For x = 1 To TablaDescuento.Rows.Count
            If TablaDescuento.Rows(x - 1)("PORCENTAJEDESCUENTO") > 0 Then
                public_porcentajedesc = TablaDescuento.Rows(x - 1)("PORCENTAJEDESCUENTO")
                public_importedesc = TablaDescuento.Rows(x - 1)("IMPORTE")
                If public_importedesc > 0 Then
                    subImporte = subImporte + System.Math.Round(((public_importedesc * public_porcentajedesc) / 100), candecimales)
                End If
            End If
        Next x
        ' This replaces the sum of line discounts gathered in the loop, so TxtMoneda10 always
        ' shows the rate-based figure.
        descuentoOC = subImporte
        descuentoOC = System.Math.Round(descuentoOC, candecimales)

        TxtMoneda10.Text = descuentoOC
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        ' With TextBox11 at 0 the IVA is shown and added to the total; with 1 the IVA is already
        ' inside gravada, so the added IVA (totalSiva) is 0.
        If TextBox11.Text = 0 Then
            sumaIva = sentFuncion.Ajuste(sumaIva, candecimales)
            TxtMoneda11.Text = sumaIva

            totalSiva = sumaIva
        Else
            TxtMoneda11.Text = 0
            totalSiva = 0
        End If

        TxtMoneda11.Text = totalSiva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        sumaIva = sentFuncion.Ajuste(sumaIva, candecimales)
        Dim consulta11 As String
        consulta11 = CStr(sumaIva)
        ' The Tag keeps a dot-decimal string for SQL: CStr uses the current culture, so under a
        ' comma-decimal culture "1234,5" becomes "1234.5".
        consulta11 = consulta11.Replace(".", "")
        consulta11 = consulta11.Replace(",", ".")
        TxtMoneda11.Tag = consulta11

        ' For IVA-inclusive prices the taxable base stored in TxtMoneda8.Tag is gravada minus the
        ' IVA.
        If TextBox11.Text = 1 Then
            buscaIva = totGravada - sumaIva
            If TxtMoneda17.Text = 0 Then
                ' When TxtMoneda17 is 0, the IVA is recomputed from the gross gravada at a fixed
                ' 10% rate: 110 / 1.1 = 100, times 10 / 100 gives 10, so the base becomes 100.
                sumaIva = System.Math.Round(System.Convert.ToDouble(totGravada) / 1.1 * 10 / 100, candecimales)
                buscaIva = totGravada - sumaIva
                consulta11 = CStr(sumaIva)
                consulta11 = consulta11.Replace(".", "")
                consulta11 = consulta11.Replace(",", ".")
                TxtMoneda11.Tag = consulta11
            End If
        Else
            ' With IVA added on top, the gravada total itself is the taxable base.
            buscaIva = totGravada
        End If
        buscaIva = sentFuncion.Ajuste(buscaIva, candecimales)
        Dim consulta8 As String
        consulta8 = CStr(buscaIva)
        consulta8 = consulta8.Replace(".", "")
        consulta8 = consulta8.Replace(",", ".")
        TxtMoneda8.Tag = consulta8

        ' Grand total: with TextBox11 at 1 totalSiva is 0, so a gross gravada of 110 with no
        ' exenta and a discount of 5 gives 105.
        result = totExenta + totGravada + totalSiva - descuentoOC
        TxtMoneda12.Text = result
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    ''' <summary>
    ''' Rebuilds TablaDescuento with one row per distinct PorDesc in detVentas, in first-seen order,
    ''' numbered Lin 1..n with IMPORTE 0. An empty detVentas leaves it with no rows.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim Lineas As DataColumn = New DataColumn("Lin", GetType(Long))
        ' Rate and amount are string columns. The column is named "Importe" but is read as
        ' "IMPORTE" elsewhere, which works because DataTable column lookup ignores case.
        Dim factdesc As DataColumn = New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim importe As DataColumn = New DataColumn("Importe", GetType(String))

        TablaDescuento.Columns.Add(Lineas)
        TablaDescuento.Columns.Add(factdesc)
        TablaDescuento.Columns.Add(importe)

        ' checking turns True if the line's rate is already present, so duplicates add no second
        ' row.
        Dim checking As Boolean = False
        For myButton = 1 To detVentas.Rows.Count
            checking = False
            If TablaDescuento.Rows.Count > 0 Then
                For Cont = 1 To TablaDescuento.Rows.Count
                    If detVentas.Rows(myButton - 1)("PorDesc") = TablaDescuento.Rows(Cont - 1)("PORCENTAJEDESCUENTO") Then
                        checking = True
                    End If
                Next Cont
            End If

            If checking = False Then
                Dim factor1 As Integer
                Dim row1 As DataRow
                ' The new row's index is Count before adding, so Rows(factor1 - 1) is the row just
                ' added.
                factor1 = TablaDescuento.Rows.Count + 1
                row1 = TablaDescuento.NewRow()
                row1("Lin") = factor1
                TablaDescuento.Rows.Add(row1)
                TablaDescuento.Rows(factor1 - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(myButton - 1)("PorDesc")
                TablaDescuento.Rows(factor1 - 1)("IMPORTE") = 0

            End If
        Next myButton
    End Sub
    ''' <summary>
    ''' Runs when the product code box is left: it checks the product, merges it with an existing
    ''' line of the same code, loads its data and price, checks stock and computes the line amount.
    ''' An empty code does nothing.
    ''' </summary>
    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        Dim codigoinforme As Long
        Dim informaproducto As Long

        Dim variable3 As Decimal
        Dim variable4 As Decimal

        If TextBox9.Text.Length <> 0 Then
            ' Dashes are turned into slashes and spaces trimmed before lookup, so codes typed
            ' either way match CODIGOBARRA.
            TextBox9.Text = Cadenas.Reemplazar(TextBox9.Text.ToString, "-", "/")
            TextBox9.Text = Cadenas.AllTrim(TextBox9.Text.ToString)

            ' A result of 0 means inactive or not found; either way the entry is refused here,
            ' before the code lookup.
            informaproducto = Validar_Tabla("PRODUCTOACTIVO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            If informaproducto = 0 Then
                Mensaje("Producto no activo...verifique 'Archivos\Productos'")
                TextBox9.Focus()
                Exit Sub
            End If

            codigoinforme = Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            TextBox10.Text = ""
            TextBox10.Tag = 0
            If codigoinforme <> 0 Then
                ' For a new line (EstadoDetalle 0) the quantity defaults to 1.
                If EstadoDetalle = 0 Then
                    TxtMoneda3.Text = 1
                End If

                ' FAC and CON documents allow 23 lines, any other type 45. Reaching the limit
                ' removes the last detVentas2 row and clears the code.
                If TextBox3.Text = "FAC" Or TextBox3.Text = "CON" Then
                    cantidadLineas = 23
                Else
                    cantidadLineas = 45
                End If
                verificarCantidadMadre()
                If detVentas2.Rows.Count >= cantidadLineas Then
                    Dim men12 As String = "HA LLEGADO AL LIMITE DE LINEAS, GRABE ESTE COMPROBANTE !!"
                    MsgBox(men12, vbCritical, "Mensaje")

                    Dim maxi As Long = detVentas2.Rows.Count
                    detVentas2.Rows(maxi - 1).Delete()
                    TextBox9.Text = "" : TextBox9.Focus()
                    Exit Sub
                End If

                ' If another line already holds this code, that line becomes the one being edited
                ' (EstadoDetalle 2, Linea = v) and its quantity is added to the typed one: an
                ' existing 3 plus a typed 1 gives 4. Only the first match is merged.
                For v = 1 To detVentas.Rows.Count
                    ' While editing line Linea, that line itself is skipped so its own quantity is
                    ' not added twice.
                    If EstadoDetalle = 2 And v <> Linea Then
                        If detVentas.Rows(v - 1)("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Linea = v

                            variable3 = detVentas.Rows(v - 1)("Cantidad")
                            variable4 = TxtMoneda3.Text
                            TxtMoneda3.Text = variable3 + variable4
                            Exit For

                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detVentas.Rows(v - 1)("codigo") = TextBox9.Text Then
                                EstadoDetalle = 2
                                Linea = v
                                variable3 = detVentas.Rows(v - 1)("Cantidad")
                                variable4 = TxtMoneda3.Text
                                TxtMoneda3.Text = variable3 + variable4
                                Exit For
                            End If
                        End If
                    End If
                Next v
                Dim ds As New DataSet
                Dim dsprecio1 As New DataSet
                TextBox9.Tag = codigoinforme
                ' Bindings are cleared before being re-added, because WinForms throws when a
                ' second binding is added for the same property.
                TextBox10.DataBindings.Clear()
                TxtMoneda4.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()
                TxtMoneda18.DataBindings.Clear()
                TxtMoneda19.DataBindings.Clear()
                TxtMoneda20.DataBindings.Clear()
                TxtMoneda21.DataBindings.Clear()
                TxtMoneda27.DataBindings.Clear()

                ds.Dispose()
                ds.Clear()
                ds = sentVentas.Productos_Datos(codigoinforme, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, TextBox6.Tag)

                TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", ds, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEDESCUENTO"))
                TxtMoneda27.DataBindings.Add(New Binding("Text", ds, "Table.COSTOPROMEDIO"))
                TxtMoneda4.Text = 0
                ' Code "999" gets no looked-up price; the price box is unlocked and focused for
                ' manual entry instead.
                If TextBox9.Text <> "999" Then
                    ' Clients whose type code is CPER are priced at COSTOPP, falling back to
                    ' ULTIMOCOSTO when that is 0; other clients get SugerirPrecio.
                    If Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", tipocliente, Principal.EmpCodigo) = "CPER" Then
                        Dim Precioventa As Decimal
                        Precioventa = TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", codigoinforme, Principal.EmpCodigo)
                        If Precioventa = 0 Then
                            Precioventa = TraeImporte("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", codigoinforme, Principal.EmpCodigo)
                        End If
                        Precioventa = System.Math.Round(Precioventa, candecimales)
                        TxtMoneda4.Text = Precioventa
                    Else
                        SugerirPrecio(codigoinforme)
                    End If
                Else
                    TxtMoneda4.Enabled = True
                    TxtMoneda4.ReadOnly = False
                    TxtMoneda4.Focus()
                End If

                TxtMoneda4.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()

                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda27.TextoSQL(TxtMoneda27.Text)

                ' The list price is captured here, before any IVA gross-up below, and is the floor
                ' used when ModificaPrecio is 2.
                precioventalista = TxtMoneda4.Text
                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()

                ' For IVA-inclusive documents and non-CPER clients the price is grossed up by the
                ' product's IVA rate: 100 at 10 becomes 110.
                If TextBox11.Text = 1 And Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", tipocliente, Principal.EmpCodigo) <> "CPER" Then
                    Dim prima As Decimal
                    prima = TxtMoneda4.Text + ((TxtMoneda4.Text * TxtMoneda19.Text) / 100)
                    prima = System.Math.Round(prima, candecimales)
                    TxtMoneda4.TextoSQL(prima)
                End If
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                ' Branch stock for the product. With StockNegativo at 0, no stock row, a zero
                ' quantity or a requested quantity above the available one each reset the detail
                ' through agregarNuevoDetalle and show a warning.
                dr = sentVentas.Producto_Sucursal(TextBox9.Tag, TextBox17.Tag)

                Dim Cantidadpedida As Decimal = TxtMoneda3.Text
                Dim cantiddisponible As Decimal
                If dr.HasRows = True Then
                    While dr.Read()
                        cantiddisponible = dr("cantidad")
                        If cantiddisponible = 0 And StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, vbCritical, "Ventas")
                        Else
                            If Cantidadpedida > cantiddisponible And StockNegativo = 0 Then
                                men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, vbCritical, "Ventas")
                            End If
                        End If

                    End While
                Else
                    If StockNegativo = 0 Then
                        men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                        agregarNuevoDetalle()
                        TextBox9.Focus()
                        MsgBox(men, vbCritical, "Ventas")
                    End If
                End If
                dr.Close()

                ' Line amount is quantity times price, placed in TxtMoneda5 (exenta) when the IVA
                ' rate is 0 and in TxtMoneda6 (gravada) otherwise; the other box is set to 0.
                If cmdGrabar.Enabled = True Then
                    If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                        If TxtMoneda3.Text.Length = 0 Then
                            TxtMoneda3.Text = 0
                        End If
                        If TxtMoneda4.Text.Length = 0 Then
                            TxtMoneda4.Text = 0
                        End If
                        Dim variable6, Variable7 As Decimal
                        variable6 = TxtMoneda3.Text
                        Variable7 = TxtMoneda4.Text
                        ' With ModificaPrecio at 2 a price below the list price is put back to the
                        ' list price before the amount is computed.
                        If ModificaPrecio = 2 Then
                            If Variable7 < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.Text = precioventalista
                                Variable7 = precioventalista
                                TxtMoneda4.Focus()
                            End If
                        End If
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoText(variable6 * Variable7)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoText(variable6 * Variable7)
                        End If
                    End If
                End If
            Else
                men = "El codigo de producto no existe...Verifique!!!"
                agregarNuevoDetalle()
                TextBox9.Focus()
                MsgBox(men, vbCritical, "Ventas")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the selling rate for the product's currency (TextBox10.Tag) at the document date in
    ''' TextBox5. Binding then clearing copies the value into the box once without leaving it bound.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    ''' <summary>
    ''' Recomputes the line amount when the price is edited, with the same list-price floor and
    ''' exenta/gravada split as the product-code validation.
    ''' </summary>
    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                Dim variable6, Variable7 As Decimal
                variable6 = TxtMoneda3.Text
                Variable7 = TxtMoneda4.Text
                If ModificaPrecio = 2 Then
                    If Variable7 < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.Text = precioventalista
                        Variable7 = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoText(variable6 * Variable7)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoText(variable6 * Variable7)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the IVA box; a key char of code 0 is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim repeticiones As Short

        repeticiones = Asc(e.KeyChar)
        If repeticiones = 13 Then
            TxtMoneda11.Focus()
        End If
        If repeticiones = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' MakeTotales rewrites TxtMoneda10 from the per-rate discounts, so a value typed there is
    ''' replaced by the computed one.
    ''' </summary>
    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Resets the payment-term inputs; the due date is the document date plus VencimientoFactura
    ''' days, so TextBox5 must hold a date CDate can parse.
    ''' </summary>
    Private Sub limpiaFormaPago()

        NumericUpDown1.Value = 0
        TextBox22.Text = CDate(TextBox5.Text).AddDays(VencimientoFactura)
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        TxtMoneda14.Text = ""
        NumericUpDown1.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the per-installment fields, keeping the installment count and due date.
    ''' </summary>
    Private Sub limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    ''' <summary>
    ''' textfocus2 acts as a small state switch through its Text. From "linea" it adds a new
    ''' installment and sets the text to "agregarcuotas()", so the second check below also runs in
    ''' the same call.
    ''' </summary>
    Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If

        If textfocus2.Text = "agregarcuotas()" Then
            Call agregarcuotas()
            TxtMoneda16.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Creates the empty installment table in the detcobranza field; the result is always Nothing,
    ''' so callers use the field, not the return value.
    ''' </summary>
    Private Function MakeTableFpago()
        detcobranza = New DataTable("detcobranza")

        Dim Linea As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim cuota As DataColumn = New DataColumn("Cuota", GetType(Long))
        Dim importe As DataColumn = New DataColumn("Importe", GetType(String))
        Dim vencimiento As DataColumn = New DataColumn("Vencimiento", GetType(String))

        detcobranza.Columns.Add(Linea)
        detcobranza.Columns.Add(cuota)
        detcobranza.Columns.Add(importe)
        detcobranza.Columns.Add(vencimiento)

        Return Nothing
    End Function

End Class
End Namespace
