' Turns the item currently typed into the form's text boxes into one row of the detVentas table,
' either overwriting the line being edited or appending a new one. Rates, discount, exempt or
' taxed amount and Iva are computed from the text-box values. The exempt and taxed amounts are
' written back to TxtMoneda5 and TxtMoneda6 and then copied from them into the row. Form-level
' state drives the flow: EstadoDetalle and Linea pick the row to edit and are reset afterwards,
' and ultimaLinea records which row was touched. Last, the truncated quantity and price are shown
' in the text-box pair tied to the item code, and MakeTotales is called.
Imports Funcion
Imports BD

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' lineaPedido is stored unchanged in the LINEAPEDIDO column, and callers that omit it store 0.
    ''' Each Decimal below is converted implicitly from text-box text, so a blank or non-numeric box
    ''' throws before any row is touched.
    ''' </summary>
    Private Sub MakeDataSet_Debitos(Optional ByVal lineaPedido As Integer = 0)
        Dim Cantidad As Decimal = TxtMoneda3.Text
        Dim Monto As Decimal = TxtMoneda4.Text
        Dim PrecioVentaNeto As Decimal
        Dim DescuentoLinea As Decimal = TxtMoneda29.Text 'Porcentaje de descuento de linea
        Dim Costopromedio As Decimal = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        Dim CostoPromedioDetalle As Decimal = TxtMoneda28.Text
        Dim Porc_Descuento, Descuento, Exenta, Iva, Gra As Decimal
        Dim PorcentajeIva5, PorcentajeCentral5 As Decimal
        Dim PorcentajeIva10 As Decimal = TxtMoneda19.Text
        Dim PorcentajeCentral10 As Decimal = TxtMoneda20.Text
        Dim PorCada As Decimal = 0
        Dim PorIva As Decimal
        Dim PorcentajeCentral As Decimal
        Dim PorcentajeSalida As Decimal
        Dim PorcentajeExenta As Decimal = TxtMoneda21.Text
        PorcentajeIva5 = TxtMoneda22.Text
        PorcentajeCentral5 = TxtMoneda23.Text

        ' With CALCIVA = 1 the rate pair depends on TxtMoneda6: zero selects the ...10 pair from
        ' TxtMoneda19/20, anything else the ...5 pair from TxtMoneda22/23. With any other CALCIVA
        ' the ...10 pair is used.
        If CALCIVA = 1 Then

            If TxtMoneda6.Text = 0 Then
                PorcentajeCentral = PorcentajeCentral10
                PorIva = PorcentajeIva10
            Else
                PorcentajeCentral = PorcentajeCentral5
                PorIva = PorcentajeIva5
            End If

        Else
            PorcentajeCentral = PorcentajeCentral10
            PorIva = PorcentajeIva10
        End If

        ' Only an upper cap is applied, so a negative percentage passes through and raises the
        ' amounts instead of lowering them.
        PorcentajeSalida = DescuentoLinea

        ' The capped value feeds Descuento, Descuentos, PorDesc, Exenta and Gravada.
        If PorcentajeSalida > 100 Then
            PorcentajeSalida = 100
        End If


        ' Descuento is the per-unit discount and Descuentos the discount for the whole quantity,
        ' and neither is rounded; Cantidad 3, Monto 1000 and 10 percent give 100 and 300.
        Descuento = ((Monto * PorcentajeSalida) / 100)
        Dim Descuentos As Decimal = (((Cantidad * Monto) * PorcentajeSalida) / 100)


        ' And binds tighter than Or, so the line is exempt when TxtMoneda6 is zero and the
        ' uncapped discount is not exactly 100, or when the central percentage is zero. The second
        ' case also keeps the taxed branch from dividing by zero.
        If Me.TxtMoneda6.Text = 0 And DescuentoLinea <> 100 Or PorcentajeCentral = 0 Then

            ' The per-unit discount is rounded to canDecimales before it is subtracted, and the
            ' product is rounded again; with canDecimales 0, Cantidad 3, Monto 1000 and 10 percent
            ' this is 3 * (1000 - 100) = 2700.
            Exenta = Math.Round(Cantidad * (Monto - (Math.Round(((Monto * PorcentajeSalida) / 100), canDecimales))), canDecimales)
            'no se calcula ni el iva
            Gra = 0
            Iva = 0
            If PrecioVentaNeto = 0 Then
                PrecioVentaNeto = Monto - Descuento
            End If

        Else
            Exenta = 0
            Gra = Math.Round(Cantidad * (Monto - (Math.Round(((Monto * PorcentajeSalida) / 100), canDecimales))), canDecimales)
            If PrecioVentaNeto = 0 Then
                PrecioVentaNeto = Monto - Descuento
            End If
            ' Dividing by PorcentajeCentral gives the base that Iva is computed on; Monto 1100, no
            ' discount and PorcentajeCentral 1.1 give 1000, and with Cantidad 2 and PorIva 10 the
            ' next line yields Iva 200.
            PrecioVentaNeto = Math.Round(PrecioVentaNeto / PorcentajeCentral, 2)
            Iva = Math.Round((((Cantidad * PrecioVentaNeto) * PorIva) / 100), 2)
        End If

        Dim j As Integer

        ' The table is attached to myDataSet only on the first call, so later calls reuse the same
        ' table and its existing rows.
        If Me.myDataSet.Tables.Contains("detVentas") = False Then

            myDataSet.Tables.Add(detVentas)

        End If

        TxtMoneda18.Text = ultimocosto

        ' Exenta and Gravada reach the row only through these two boxes, so they must be written
        ' before either branch below reads TxtMoneda5.Text and TxtMoneda6.Text.
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gra)

        ' Linea is the 1-based number of the line being edited, so its row index is Linea - 1.
        ' Resetting Linea and EstadoDetalle afterwards makes the next call append unless edit mode
        ' is set again.
        If EstadoDetalle = 2 Then '------MODIFICAR

            detVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1)("precioventaneto") = PrecioVentaNeto
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Exenta") = (TxtMoneda5.Text)
            detVentas.Rows(Linea - 1)("Gravada") = (TxtMoneda6.Text)
            detVentas.Rows(Linea - 1)("Iva") = Iva
            detVentas.Rows(Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Linea - 1)("PorIva") = PorIva
            detVentas.Rows(Linea - 1)("PorDesc") = PorcentajeSalida

            detVentas.Rows(Linea - 1)("Descuento") = (Descuentos)
            detVentas.Rows(Linea - 1)("UltimoCosto") = (TxtMoneda18.Text)
            detVentas.Rows(Linea - 1)("Costopromedio") = (TxtMoneda28.Text)
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            detVentas.Rows(Linea - 1)("Porcencomi") = TxtMoneda30.Text
            ' CodProducto and CodMoneda come from sentFuncion.Validar_Tabla, called with the
            ' PRODUCTOS table, the CODIGOBARRA column, the code in TextBox9 and EmpCodigo.
            detVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            detVentas.Rows(Linea - 1)("LINEAPEDIDO") = lineaPedido
            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0

        Else
            'añadimos una línea más en la fila
            j = detVentas.Rows.Count + 1

            ' Lin gets Count + 1 and the values are then written at index j - 1, which is where
            ' Rows.Add places the new row at the end of the table.
            Dim theRow = detVentas.NewRow
            theRow("Lin") = j
            detVentas.Rows.Add(theRow)
            detVentas.Rows(j - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(j - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(j - 1)("Cantidad") = (TxtMoneda3.Text)
            detVentas.Rows(j - 1)("precioventabruto") = (TxtMoneda4.Text)
            detVentas.Rows(j - 1)("precioventaneto") = PrecioVentaNeto
            detVentas.Rows(j - 1)("precioventalista") = precioventalista
            detVentas.Rows(j - 1)("Exenta") = (TxtMoneda5.Text)
            detVentas.Rows(j - 1)("Gravada") = (TxtMoneda6.Text)
            detVentas.Rows(j - 1)("Iva") = Iva
            detVentas.Rows(j - 1)("PorIva") = PorIva
            detVentas.Rows(j - 1)("PorDesc") = PorcentajeSalida
            detVentas.Rows(j - 1)("Descuento") = (Descuentos)
            detVentas.Rows(j - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(j - 1)("UltimoCosto") = (TxtMoneda18.Text)
            detVentas.Rows(j - 1)("Costopromedio") = (TxtMoneda28.Text)
            detVentas.Rows(j - 1)("Eliminado") = 0
            detVentas.Rows(j - 1)("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(j - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(j - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            detVentas.Rows(j - 1)("LINEAPEDIDO") = lineaPedido
            ' ultimaLinea is 0 after an append and holds the edited row index after a modify.
            ultimaLinea = 0
        End If


        'Seccion para mostrar el valor de cada moneda por conversor
        Dim indice, indice2 As String

        ' Both values are round-tripped through text: dots become commas and only the text before
        ' the first comma is kept, so with a comma decimal separator 2,5 becomes 2 and 1500,75
        ' becomes 1500.
        Cantidad = CStr(Cantidad).Replace(".", ",")
        Monto = CStr(Monto).Replace(".", ",")

        ' Appending a comma guarantees that IndexOf finds one, so a value with no fraction yields
        ' its full length instead of -1 and Substring does not fail.
        indice = (CStr(Monto) & ",").IndexOf(",")
        Monto = CStr(Monto).Substring(0, indice)

        indice2 = (CStr(Cantidad) & ",").IndexOf(",")
        Cantidad = CStr(Cantidad).Substring(0, indice2)

        ' Every check compares the same TextBox9 text, so at most one pair of boxes is updated,
        ' and a code not listed here leaves all of them unchanged.
        If TextBox9.Text = "1" Then
            TxtMoneda32.Text = Cantidad
            TxtMoneda70.Text = Monto
        End If
        If TextBox9.Text = "2" Then
            TxtMoneda33.Text = Cantidad
            TxtMoneda71.Text = Monto
        End If
        If TextBox9.Text = "3" Then
            TxtMoneda34.Text = Cantidad
            TxtMoneda72.Text = Monto
        End If
        If TextBox9.Text = "4" Then
            TxtMoneda36.Text = Cantidad
            TxtMoneda73.Text = Monto
        End If
        If TextBox9.Text = "5" Then
            TxtMoneda37.Text = Cantidad
            TxtMoneda74.Text = Monto
        End If
        If TextBox9.Text = "36" Then
            TxtMoneda38.Text = Cantidad
            TxtMoneda75.Text = Monto
        End If
        If TextBox9.Text = "37" Then
            TxtMoneda39.Text = Cantidad
            TxtMoneda76.Text = Monto
        End If
        If TextBox9.Text = "6" Then
            TxtMoneda40.Text = Cantidad
            TxtMoneda77.Text = Monto
        End If
        If TextBox9.Text = "20" Then
            TxtMoneda42.Text = Cantidad
            TxtMoneda129.Text = Monto
        End If
        If TextBox9.Text = "21" Then
            TxtMoneda43.Text = Cantidad
            TxtMoneda130.Text = Monto
        End If
        If TextBox9.Text = "22" Then
            TxtMoneda44.Text = Cantidad
            TxtMoneda131.Text = Monto
        End If
        If TextBox9.Text = "23" Then
            TxtMoneda45.Text = Cantidad
            TxtMoneda132.Text = Monto
        End If
        If TextBox9.Text = "24" Then
            TxtMoneda46.Text = Cantidad
            TxtMoneda133.Text = Monto
        End If
        If TextBox9.Text = "30" Then
            TxtMoneda47.Text = Cantidad
            TxtMoneda134.Text = Monto
        End If
        If TextBox9.Text = "31" Then
            TxtMoneda48.Text = Cantidad
            TxtMoneda135.Text = Monto
        End If
        If TextBox9.Text = "32" Then
            TxtMoneda49.Text = Cantidad
            TxtMoneda136.Text = Monto
        End If
        If TextBox9.Text = "25" Then
            TxtMoneda53.Text = Cantidad
            TxtMoneda137.Text = Monto
        End If
        If TextBox9.Text = "26" Then
            TxtMoneda54.Text = Cantidad
            TxtMoneda138.Text = Monto
        End If
        If TextBox9.Text = "27" Then
            TxtMoneda55.Text = Cantidad
            TxtMoneda139.Text = Monto
        End If
        If TextBox9.Text = "28" Then
            TxtMoneda56.Text = Cantidad
            TxtMoneda140.Text = Monto
        End If
        If TextBox9.Text = "29" Then
            TxtMoneda57.Text = Cantidad
            TxtMoneda141.Text = Monto
        End If
        If TextBox9.Text = "33" Then
            TxtMoneda58.Text = Cantidad
            TxtMoneda142.Text = Monto
        End If
        If TextBox9.Text = "34" Then
            TxtMoneda59.Text = Cantidad
            TxtMoneda143.Text = Monto
        End If
        If TextBox9.Text = "35" Then
            TxtMoneda60.Text = Cantidad
            TxtMoneda144.Text = Monto
        End If
        If TextBox9.Text = "15" Then
            TxtMoneda67.Text = Cantidad
            TxtMoneda146.Text = Monto
        End If
        If TextBox9.Text = "19" Then
            TxtMoneda151.Text = Cantidad
            TxtMoneda152.Text = Monto
        End If
        If TextBox9.Text = "14" Then
            TxtMoneda62.Text = Cantidad
            TxtMoneda147.Text = Monto
        End If
        If TextBox9.Text = "16" Then
            TxtMoneda68.Text = Cantidad
            TxtMoneda148.Text = Monto
        End If
        If TextBox9.Text = "17" Then
            TxtMoneda66.Text = Cantidad
            TxtMoneda149.Text = Monto
        End If
        If TextBox9.Text = "13" Then
            TxtMoneda69.Text = Cantidad
            TxtMoneda150.Text = Monto
        End If
        If TextBox9.Text = "65" Then
            TxtMoneda154.Text = Cantidad
            TxtMoneda155.Text = Monto
        End If
        If TextBox9.Text = "66" Then
            TxtMoneda61.Text = Cantidad
            TxtMoneda155.Text = Monto
        End If
        If TextBox9.Text = "67" Then
            TxtMoneda156.Text = Cantidad
            TxtMoneda157.Text = Monto
        End If
        If TextBox9.Text = "68" Then
            TxtMoneda179.Text = Cantidad
            TxtMoneda180.Text = Monto
        End If
        If TextBox9.Text = "69" Then
            TxtMoneda181.Text = Cantidad
            TxtMoneda182.Text = Monto
        End If
        '---FIN DE SECCION -----

        MakeTotales()


    End Sub

End Class
End Namespace
