' Turns the item fields of the sales form into rows of the detVentas table shown in dgDetalle, and
' builds that grid's layout. Each line builder reads quantity, gross price, cost and rate text
' boxes, picks IVA and discount percentages through the CALCIVA and CALCDESC flags, and computes
' exempt or taxed amounts, net price and IVA. It then either rewrites the row at Linea - 1 when
' EstadoDetalle is 2 or appends a new row, and finally calls MakeTotales. Both builders leave
' Linea, EstadoDetalle and ultimaLinea set for the rest of the form to read. Option Compare Text
' makes string comparisons here, such as the cmdGrabar caption checks, case-insensitive.
Option Compare Text

'Fecha:16/10/2009
Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Variant of MakeDataSet that differs only in the taxed branch: there the net price is rounded
    ''' and passed through sentFuncion.Ajuste before IVA is computed, so IVA is based on that
    ''' adjusted net price.
    ''' </summary>
    Private Sub MakeDataSetal_11082018()

        Dim dCANTIDAD, dPVB, dEXENTA, dGRAVADA, dIVA, dDESCUENTO, desc, poriva, porDesc, porest As Decimal
        Dim porivatemporal, porestemporal, porcendesc, porcendesc2, porivatemporal2, porestemporal2 As Decimal
        Dim precioNeto As Decimal
        Dim costoprom As Decimal
        ' CDec throws on text that is not a number, so every text box read here must hold a
        ' numeric value before this runs; an empty TxtMoneda3, for example, raises
        ' InvalidCastException.
        dCANTIDAD = CDec(TxtMoneda3.Text)
        dPVB = CDec(TxtMoneda4.Text)
        dEXENTA = 0
        dGRAVADA = CDec(TxtMoneda6.Text)
        ' ultimocosto is a form-level field, not a local; it is written back to TxtMoneda18
        ' further down.
        ultimocosto = CDec(TxtMoneda18.Text)
        precioNeto = 0
        costoprom = CDec(TxtMoneda30.Text)

        ' Two alternative rate pairs are read: TxtMoneda19/20 and TxtMoneda22/23. In each pair the
        ' first value is used as the IVA percentage (poriva) and the second as the divisor
        ' (porest) that removes IVA from an IVA-inclusive price.
        porivatemporal = CDec(TxtMoneda19.Text)
        porestemporal = CDec(TxtMoneda20.Text)

        porcendesc = CDec(TxtMoneda17.Text)

        porcendesc2 = CDec(TxtMoneda21.Text)
        porivatemporal2 = CDec(TxtMoneda22.Text)
        porestemporal2 = CDec(TxtMoneda23.Text)

        ' With CALCIVA = 1, an exempt client gets 0 for both rates; otherwise a line with zero
        ' gravada uses the first pair and a taxed line uses the second. With any other CALCIVA
        ' value, the first pair is always used.
        If CALCIVA = 1 Then
            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CStr(TextBox2.Tag), EmpCodigo, True) = 1 Then 'CLIENTE SIN IVA
                porest = 0
                poriva = 0
            Else
                ' TxtMoneda6 still holds the entered gravada here, converted to a number for the
                ' comparison; it is overwritten by TextoSQL further down, so this check has to run
                ' first.
                If TxtMoneda6.Text = 0 Then
                    porest = porestemporal
                    poriva = porivatemporal
                Else
                    porest = porestemporal2
                    poriva = porivatemporal2
                End If

            End If
        Else
            porest = porestemporal
            poriva = porivatemporal
        End If
        If CALCDESC = 1 Then
            porDesc = porcendesc
        Else
            porDesc = porcendesc2
        End If
        ' desc is the per-unit discount rounded to canDecimales, while dDESCUENTO is the
        ' whole-line discount left unrounded. For example, price 11000 at 10 percent with quantity
        ' 2 gives desc 1100 and dDESCUENTO 2200.
        desc = (dPVB * porDesc) / 100
        desc = System.Math.Round(desc, canDecimales)
        dDESCUENTO = ((dCANTIDAD * dPVB) * porDesc) / 100
        ' Exempt line: the whole amount goes to Exenta, rounded to whole units, and IVA stays 0.
        If TxtMoneda6.Text = 0 Then
            dEXENTA = System.Math.Round(dCANTIDAD * dPVB, 0)
            dGRAVADA = 0
            dIVA = 0
            If precioNeto = 0 Then
                precioNeto = dPVB - desc

            End If
        Else
            dEXENTA = 0
            ' Gravada stores quantity times gross price, before discount and before removing IVA,
            ' rounded to whole units.
            dGRAVADA = System.Math.Round(dCANTIDAD * dPVB, 0)
            If precioNeto = 0 Then
                precioNeto = dPVB - desc

            End If
            ' When TextBox11 is 1, the price is treated as IVA-inclusive and divided by porest.
            ' The porest <> 0 test skips this for exempt clients, whose porest was set to 0,
            ' avoiding division by zero.
            If TextBox11.Text = 1 AndAlso porest <> 0 Then
                'CON IVA INCLUIDO
                precioNeto = System.Math.Round(precioNeto / porest, canDecimales)
                'CON IVA INCLUIDO
                precioNeto = sentFuncion.Ajuste(precioNeto, canDecimales)
            End If
            ' IVA here is computed from the net price after the rounding and Ajuste above, then
            ' rounded to canDecimales.
            dIVA = (((dCANTIDAD * precioNeto) * poriva) / 100)
            dIVA = System.Math.Round(dIVA, canDecimales)
        End If
        ' detVentas is added to myDataSet only on the first call; adding a table that already
        ' belongs to the DataSet would throw.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If
        ' The costs are written back as they were read, which normalises their text through CDec
        ' and CStr.
        TxtMoneda18.Text = CStr(ultimocosto)
        TxtMoneda30.Text = CStr(costoprom)
        ' The Exenta and Gravada columns below are taken from the Text of TxtMoneda5 and
        ' TxtMoneda6, so these two calls must stay ahead of the row writes.
        TxtMoneda5.TextoSQL(CStr(dEXENTA))
        TxtMoneda6.TextoSQL(CStr(dGRAVADA))
        ' EstadoDetalle = 2 marks editing an existing line. Linea is its 1-based line number, so
        ' the row index is Linea - 1; a Linea of 0 here would give index -1.
        If EstadoDetalle = 2 Then 'UPDATE
            detVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("Cantidad") = CStr(TxtMoneda3.Text)
            detVentas.Rows(Linea - 1)("precioventabruto") = CStr(TxtMoneda4.Text)
            detVentas.Rows(Linea - 1)("precioventaneto") = precioNeto
            '@preciolista
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            '@exenta
            detVentas.Rows(Linea - 1)("Exenta") = CStr(TxtMoneda5.Text)
            '@gravada
            detVentas.Rows(Linea - 1)("Gravada") = CStr(TxtMoneda6.Text)
            '@iva
            detVentas.Rows(Linea - 1)("Iva") = dIVA
            '@poriva
            detVentas.Rows(Linea - 1)("PorIva") = poriva
            '@porcendesc
            detVentas.Rows(Linea - 1)("PorDesc") = porDesc
            '@descuento
            detVentas.Rows(Linea - 1)("Descuento") = dDESCUENTO
            '@ultimocosto
            detVentas.Rows(Linea - 1)("UltimoCosto") = CStr(TxtMoneda18.Text)
            '@costopromedio
            detVentas.Rows(Linea - 1)("Costopromedio") = CStr(TxtMoneda30.Text)
            ' Eliminado is set to 0 on every write, so an edited line is stored as not deleted.
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            ' The commission percentage, product code and currency are looked up in PRODUCTOS by
            ' the barcode in TextBox9 for company EmpCodigo, with one lookup per column.
            detVentas.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            ' ultimaLinea keeps the zero-based index of the line just edited. Linea and
            ' EstadoDetalle go back to 0, so the next call inserts unless they are set again.
            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else 'INSERT
            ' Lin is the 1-based position of the new row. For example, with 3 rows already present
            ' the new row gets Lin 4, and because it is appended at the end its index is 3, which
            ' is Companies - 1.
            Dim Companies As Integer = detVentas.Rows.Count + 1
            Dim dataOrderRow As DataRow = detVentas.NewRow
            dataOrderRow("Lin") = Companies
            detVentas.Rows.Add(dataOrderRow)
            detVentas.Rows(Companies - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Companies - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Companies - 1)("Cantidad") = CStr(TxtMoneda3.Text)
            detVentas.Rows(Companies - 1)("precioventabruto") = CStr(TxtMoneda4.Text)
            detVentas.Rows(Companies - 1)("precioventaneto") = precioNeto
            '@preciolista
            detVentas.Rows(Companies - 1)("precioventalista") = precioventalista
            '@exenta
            detVentas.Rows(Companies - 1)("Exenta") = CStr(TxtMoneda5.Text)
            '@gravada
            detVentas.Rows(Companies - 1)("Gravada") = CStr(TxtMoneda6.Text)
            '@iva
            detVentas.Rows(Companies - 1)("Iva") = dIVA
            '@poriva
            detVentas.Rows(Companies - 1)("PorIva") = poriva
            '@porcendesc
            detVentas.Rows(Companies - 1)("PorDesc") = porDesc
            '@descuento
            detVentas.Rows(Companies - 1)("Descuento") = dDESCUENTO
            '@ultimocosto
            detVentas.Rows(Companies - 1)("UltimoCosto") = CStr(TxtMoneda18.Text)
            '@costopromedio
            detVentas.Rows(Companies - 1)("Costopromedio") = CStr(TxtMoneda30.Text)
            detVentas.Rows(Companies - 1)("Eliminado") = 0
            detVentas.Rows(Companies - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Companies - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Companies - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            ' After an insert, ultimaLinea is set to 0 rather than to the new row's index.
            ultimaLinea = 0
        End If
        ' Totals are recomputed after every insert or update, once the row holds its final values.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Same flow as MakeDataSetal_11082018, except in the taxed branch: there IVA is computed from
    ''' the unrounded net price, and only the stored net price is rounded afterwards.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim dCANTIDAD, dPVB, dEXENTA, dGRAVADA, dIVA, dDESCUENTO, desc, poriva, porDesc, porest As Decimal
        Dim porivatemporal, porestemporal, porcendesc, porcendesc2, porivatemporal2, porestemporal2 As Decimal
        Dim precioNeto As Decimal
        Dim costoprom As Decimal
        dCANTIDAD = CDec(TxtMoneda3.Text)
        dPVB = CDec(TxtMoneda4.Text)
        dEXENTA = 0
        dGRAVADA = CDec(TxtMoneda6.Text)
        ultimocosto = CDec(TxtMoneda18.Text)
        precioNeto = 0
        costoprom = CDec(TxtMoneda30.Text)

        porivatemporal = CDec(TxtMoneda19.Text)
        porestemporal = CDec(TxtMoneda20.Text)

        porcendesc = CDec(TxtMoneda17.Text)

        porcendesc2 = CDec(TxtMoneda21.Text)
        porivatemporal2 = CDec(TxtMoneda22.Text)
        porestemporal2 = CDec(TxtMoneda23.Text)

        If CALCIVA = 1 Then
            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CStr(TextBox2.Tag), EmpCodigo, True) = 1 Then 'CLIENTE SIN IVA
                porest = 0
                poriva = 0
            Else
                If TxtMoneda6.Text = 0 Then
                    porest = porestemporal
                    poriva = porivatemporal
                Else
                    porest = porestemporal2
                    poriva = porivatemporal2
                End If

            End If
        Else
            porest = porestemporal
            poriva = porivatemporal
        End If
        If CALCDESC = 1 Then
            porDesc = porcendesc
        Else
            porDesc = porcendesc2
        End If
        desc = (dPVB * porDesc) / 100
        desc = System.Math.Round(desc, canDecimales)
        dDESCUENTO = ((dCANTIDAD * dPVB) * porDesc) / 100
        If TxtMoneda6.Text = 0 Then
            dEXENTA = System.Math.Round(dCANTIDAD * dPVB, 0)
            dGRAVADA = 0
            dIVA = 0
            If precioNeto = 0 Then
                precioNeto = dPVB - desc
            End If
        Else
            dEXENTA = 0
            dGRAVADA = System.Math.Round(dCANTIDAD * dPVB, 0)
            If precioNeto = 0 Then
                ' The discount is recomputed here without rounding, instead of reusing the rounded
                ' desc.
                precioNeto = dPVB - ((dPVB * porDesc) / 100)

            End If
            If TextBox11.Text = 1 AndAlso porest <> 0 Then
                'CON IVA INCLUIDO
                precioNeto = (dPVB - ((dPVB * porDesc) / 100)) / porest
            End If
            ' Continuing the example with quantity 2 and poriva 10: 2 * 9000 * 10 / 100 = 1800,
            ' which is passed through sentFuncion.Ajuste with canDecimales.
            dIVA = sentFuncion.Ajuste(((dCANTIDAD * precioNeto) * poriva) / 100, canDecimales)

            ' The net price is rounded only after IVA has been taken from it, so IVA reflects the
            ' unrounded value.
            precioNeto = Math.Round(precioNeto, canDecimales)

        End If
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If
        TxtMoneda18.Text = CStr(ultimocosto)
        TxtMoneda30.Text = CStr(costoprom)
        TxtMoneda5.TextoSQL(CStr(dEXENTA))
        TxtMoneda6.TextoSQL(CStr(dGRAVADA))
        ' The update and insert below write the same columns, with the same sources, as the two
        ' branches in MakeDataSetal_11082018.
        If EstadoDetalle = 2 Then 'UPDATE
            detVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("Cantidad") = CStr(TxtMoneda3.Text)
            detVentas.Rows(Linea - 1)("precioventabruto") = CStr(TxtMoneda4.Text)
            detVentas.Rows(Linea - 1)("precioventaneto") = precioNeto
            '@preciolista
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            '@exenta
            detVentas.Rows(Linea - 1)("Exenta") = CStr(TxtMoneda5.Text)
            '@gravada
            detVentas.Rows(Linea - 1)("Gravada") = CStr(TxtMoneda6.Text)
            '@iva
            detVentas.Rows(Linea - 1)("Iva") = dIVA
            '@poriva
            detVentas.Rows(Linea - 1)("PorIva") = poriva
            '@porcendesc
            detVentas.Rows(Linea - 1)("PorDesc") = porDesc
            '@descuento
            detVentas.Rows(Linea - 1)("Descuento") = dDESCUENTO
            '@ultimocosto
            detVentas.Rows(Linea - 1)("UltimoCosto") = CStr(TxtMoneda18.Text)
            '@costopromedio
            detVentas.Rows(Linea - 1)("Costopromedio") = CStr(TxtMoneda30.Text)
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            detVentas.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else 'INSERT
            Dim Companies As Integer = detVentas.Rows.Count + 1
            Dim dataOrderRow As DataRow = detVentas.NewRow
            dataOrderRow("Lin") = Companies
            detVentas.Rows.Add(dataOrderRow)
            detVentas.Rows(Companies - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Companies - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Companies - 1)("Cantidad") = CStr(TxtMoneda3.Text)
            detVentas.Rows(Companies - 1)("precioventabruto") = CStr(TxtMoneda4.Text)
            detVentas.Rows(Companies - 1)("precioventaneto") = precioNeto
            '@preciolista
            detVentas.Rows(Companies - 1)("precioventalista") = precioventalista
            '@exenta
            detVentas.Rows(Companies - 1)("Exenta") = CStr(TxtMoneda5.Text)
            '@gravada
            detVentas.Rows(Companies - 1)("Gravada") = CStr(TxtMoneda6.Text)
            '@iva
            detVentas.Rows(Companies - 1)("Iva") = dIVA
            '@poriva
            detVentas.Rows(Companies - 1)("PorIva") = poriva
            '@porcendesc
            detVentas.Rows(Companies - 1)("PorDesc") = porDesc
            '@descuento
            detVentas.Rows(Companies - 1)("Descuento") = dDESCUENTO
            '@ultimocosto
            detVentas.Rows(Companies - 1)("UltimoCosto") = CStr(TxtMoneda18.Text)
            '@costopromedio
            detVentas.Rows(Companies - 1)("Costopromedio") = CStr(TxtMoneda30.Text)
            detVentas.Rows(Companies - 1)("Eliminado") = 0
            detVentas.Rows(Companies - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Companies - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detVentas.Rows(Companies - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            ultimaLinea = 0
        End If
        ' Totals are refreshed after every line change, as in the variant above.
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Builds the dgDetalle layout for detVentas. Only the seven columns added here are displayed;
    ''' the other columns, such as Iva, the costs and the product codes, stay in the table but do
    ''' not appear, because a table style shows only its GridColumnStyles.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim dataStyle As New DataGridTableStyle
        dataStyle.MappingName = "detVentas"
        dataStyle.AlternatingBackColor = Color.LightGray
        ' With sorting disabled, the grid keeps showing the rows in table order.
        dataStyle.AllowSorting = False

        Dim colstyle As DataGridTextBoxColumn
        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Lin"
        ' The Lin column has no header and a narrow width; it only shows the line number.
        colstyle.HeaderText = ""
        colstyle.Width = 25
        dataStyle.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Codigo"
        colstyle.HeaderText = "Codigo"
        colstyle.Width = 90
        dataStyle.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Descripcion"
        colstyle.HeaderText = "Descripción"
        colstyle.Width = 220
        dataStyle.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Cantidad"
        colstyle.HeaderText = "Cantidad"
        colstyle.Width = 70
        dataStyle.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Precioventabruto"
        colstyle.HeaderText = "Precio"
        colstyle.Width = 70
        dataStyle.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Exenta"
        colstyle.HeaderText = "Exenta"
        colstyle.Width = 70
        dataStyle.GridColumnStyles.Add(colstyle)
        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Gravada"
        colstyle.HeaderText = "Gravada"
        colstyle.Width = 70
        dataStyle.GridColumnStyles.Add(colstyle)

        dataStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so line changes go through the text boxes and MakeDataSet rather
        ' than through cell edits.
        dgDetalle.ReadOnly = True
        ' Clearing first leaves a single style mapped to detVentas; adding a second style with the
        ' same MappingName would throw.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dataStyle)

    End Sub
    ''' <summary>
    ''' Same layout as MakeDataStyle, except that the type of the Exenta column depends on the
    ''' cmdGrabar caption.
    ''' </summary>
    Private Sub MakeDataStyleConColor()
        Dim dataStyle As New DataGridTableStyle
        dataStyle.MappingName = "detVentas"
        dataStyle.AlternatingBackColor = Color.LightGray
        dataStyle.AllowSorting = False

        Dim colstyle As DataGridTextBoxColumn
        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Lin"
        colstyle.HeaderText = ""
        colstyle.Width = 25
        dataStyle.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Codigo"
        colstyle.HeaderText = "Codigo"
        colstyle.Width = 90
        dataStyle.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Descripcion"
        colstyle.HeaderText = "Descripción"
        colstyle.Width = 220
        dataStyle.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Cantidad"
        colstyle.HeaderText = "Cantidad"
        colstyle.Width = 70
        dataStyle.GridColumnStyles.Add(colstyle)

        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Precioventabruto"
        colstyle.HeaderText = "Precio"
        colstyle.Width = 70
        dataStyle.GridColumnStyles.Add(colstyle)
        ' The ampersand in each caption marks the access key, and Option Compare Text makes the
        ' test ignore case. ColorGrilla is used for Exenta only while the caption is &Grabar or
        ' &GrabarMod.; otherwise a plain text column is used.
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
            colstyle = New ColorGrilla
            colstyle.MappingName = "Exenta"
            colstyle.HeaderText = "Exenta"
            colstyle.Width = 70
            dataStyle.GridColumnStyles.Add(colstyle)
        Else
            colstyle = New DataGridTextBoxColumn
            colstyle.MappingName = "Exenta"
            colstyle.HeaderText = "Exenta"
            colstyle.Width = 70
            dataStyle.GridColumnStyles.Add(colstyle)
        End If
        colstyle = New DataGridTextBoxColumn
        colstyle.MappingName = "Gravada"
        colstyle.HeaderText = "Gravada"
        colstyle.Width = 70
        dataStyle.GridColumnStyles.Add(colstyle)

        dataStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dataStyle)

    End Sub
    'Limpiamos el detalle
    Public Sub agregarNuevoDetalle()
        ' After clearing, focus goes to TextBox9, whose text the line builders use as the barcode
        ' for the PRODUCTOS lookups.
        limpiarDetalle()
        TextBox9.Focus()

    End Sub
End Class
End Namespace
