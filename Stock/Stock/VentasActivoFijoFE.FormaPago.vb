' Turns a scanned or typed product code into a filled sale detail line, and builds the instalment
' table for the payment terms. When the code field is validated, the product is looked up. A
' matching detail line is found for merging, and product data is bound into the detail fields. The
' price is then suggested and converted, branch stock is checked, the subtotal goes to the exempt
' or taxed field, and discount and commission are filled. Weighed-item labels are split into a
' product code and a quantity before the same path runs. The form-level fields EstadoDetalle,
' Linea and precioventalista carry state between these handlers.
Imports Datos.BD


Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' The four total fields are set to four decimals on every validation, before any amount is
        ' written to them.
        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4

        Dim CODPROD As Long

        If TextBox9.Text <> "" Then
            If (TextBox9.Text.Length = 13) Then
                ' A 13-character code starting with "20" is a weighed-item label. CodigoBarra
                ' rewrites TextBox9 to the embedded product code and re-enters this handler, which
                ' does the lookup on the rewritten code, so this call stops there.
                If TextBox9.Text.Substring(0, 2) = "20" Then 'pefijo de 2 digitos
                    CodigoBarra()
                    Exit Sub
                End If
            End If


            ' Validar_Tabla gives the CODPRODUCTO of the product with this barcode. A result of 0
            ' sends control to the "does not exist" branch at the end.
            CODPROD = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            If CODPROD <> 0 Then
                TextBox6.ReadOnly = True
                ' The line limit applies only to new lines (EstadoDetalle = 0) on "FAC" documents,
                ' once the table already holds cantidadLineas rows. Merging into an existing line
                ' is still allowed.
                If detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And TextBox3.Text = "FAC" Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & _
                     "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                Else


                    Dim Cant_COMPARAR As Decimal
                    Dim CantPrevia As Decimal
                    Dim NuevaCantidad As Decimal
                    Dim CantPreLinea As Decimal

                    ' A new line of a normal product starts at quantity 1. A weighed entry keeps
                    ' the quantity that CodigoBarra wrote before calling this handler.
                    If etiquetaPesable <> "20" Then
                        If EstadoDetalle = 0 Then
                            CantPreLinea = 1
                            TxtMoneda3.Text = CantPreLinea
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        End If
                    End If


                    ' Finds a detail row with the same code; rows are 1-based here, so the row
                    ' index is i - 1. In edit mode (EstadoDetalle = 2) the row being edited
                    ' (Linea) is skipped, so a match elsewhere moves Linea to that row. A match
                    ' resets the quantity to 1 and takes the row's precioventabruto as the price.
                    For i As Integer = 1 To detVentas.Rows.Count

                        If EstadoDetalle = 2 And i <> Linea Then
                            If detVentas.Rows(i - 1)("codigo") = TextBox9.Text Then
                                EstadoDetalle = 2
                                Linea = i
                                CantPrevia = detVentas.Rows(i - 1)("Cantidad")
                                Cant_COMPARAR = TxtMoneda3.Text
                                TxtMoneda3.Text = 1
                                TxtMoneda4.Text = detVentas.Rows(i - 1)("precioventabruto")
                                Exit For
                            End If
                        Else
                            If EstadoDetalle = 0 Then
                                If detVentas.Rows(i - 1)("codigo") = TextBox9.Text Then
                                    EstadoDetalle = 2
                                    Linea = i
                                    CantPrevia = detVentas.Rows(i - 1)("Cantidad")
                                    Cant_COMPARAR = TxtMoneda3.Text
                                    TxtMoneda3.Text = 1
                                    TxtMoneda4.Text = detVentas.Rows(i - 1)("precioventabruto")
                                    Exit For
                                End If
                            End If
                        End If
                    Next

                    Dim st As New DataSet
                    Dim PUnitario As New DataSet

                    ' The product code is kept in the Tag so the branch stock query further down
                    ' can use it.
                    TextBox9.Tag = CODPROD
                    st.Dispose()
                    st.Clear()

                    st = sentVentas.Productos_Datos(CODPROD, EmpCodigo, SucCodigo, 1, TextBox6.Tag)

                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()
                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()

                    ' Each binding path "Table.<column>" points the control at the current row of
                    ' the table named "Table" in st. WinForms refuses a second binding of the same
                    ' control property, which is why the earlier bindings were cleared above.
                    TextBox10.DataBindings.Add(New Binding("Text", st, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", st, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New Binding("Text", st, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New Binding("Text", st, "Table.COSTOPP"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", st, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", st, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", st, "Table.PORCENTAJEDESCUENTO"))

                    TextBox19.DataBindings.Add(New Binding("Text", st, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", st, "Table.PRODUCTOACTIVO"))

                    ' For exempt customers, the bound tax rate and coefficient are overwritten
                    ' with 0 and 1.
                    If ClienteExento = 1 Then
                        TxtMoneda19.Text = "0"
                        TxtMoneda20.Text = "1"
                    End If

                    ' The Tag is bound to PRODUCTOACTIVO. A value of 0 empties the code field and
                    ' stops here, before any price or stock work.
                    If TextBox19.Tag = 0 Then
                        Mensaje("Este producto ya está INACTIVO...")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If

                    DecimalCotizacionProducto()

                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        CantPrevia = TxtMoneda4.Text
                    End If

                    SugerirPrecio(CODPROD, listaprecio)

                    codmoneda = TextBox6.Tag

                    CotizacionMonedaProducto()

                    ' Example: list price 1000 at a 10% rate gives 1000 + 100 = 1100, which is
                    ' then adjusted by Ajuste and rounded to canDecimales. The rate comes from the
                    ' product field TxtMoneda19 when CALCIVA = 0, and from TxtMoneda22 otherwise.
                    If TextBox11.Text = 1 Then 'Si el producto es en guaranies cobrar el IVA incluido
                        Dim auxiva, precio As Decimal

                        precio = precioventalista
                        If CALCIVA = 0 Then
                            auxiva = TxtMoneda19.Text
                        Else
                            auxiva = TxtMoneda22.Text
                        End If
                        auxiva = precio + ((precio * auxiva) / 100)
                        auxiva = sentFuncion.Ajuste(auxiva, 2) 'redondear el precio
                        auxiva = Math.Round(auxiva, canDecimales)

                        TxtMoneda4.Text = auxiva

                        TxtMoneda4.TextoSQL(auxiva)

                    End If

                    ' From here on, precioventalista holds the price as shown. It is the floor
                    ' that the ModificaPrecio = 2 checks compare against.
                    precioventalista = TxtMoneda4.Text

                    If TxtMoneda18.Text = "" Then TxtMoneda18.Text = 0
                    ultimocosto = TxtMoneda18.Text
                    ' When the product's currency (CODMONEDA in TextBox10.Tag) differs from the
                    ' document's (TextBox6.Tag), the cost is converted. For example, a cost of 10
                    ' with TxtMoneda15 = 7000 and TxtMoneda1 = 1 becomes 70000.
                    If TextBox10.Tag <> TextBox6.Tag Then
                        ultimocosto = sentFuncion.Ajuste(((ultimocosto * TxtMoneda15.Text) / TxtMoneda1.Text), 2)
                    End If
                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                    costopro = TxtMoneda28.Text
                    ' costoproorigen keeps the average cost before any currency conversion.
                    costoproorigen = TxtMoneda28.Text

                    If TextBox10.Tag <> TextBox6.Tag Then
                        costopro = sentFuncion.Ajuste(((costopro * TxtMoneda15.Text) / TxtMoneda1.Text), 2)
                    End If
                    TxtMoneda28.Text = costopro

                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)

                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If
                    ' The reader gives this product's stock in the branch held in
                    ' txtNumSucursal.Tag. Each row read overwrites NuevaCantidad, so the last
                    ' row's quantity is the one shown in TxtMoneda31. With no rows, NuevaCantidad
                    ' stays 0.
                    dr = sentVentas.Producto_Sucursal(TextBox9.Tag, txtNumSucursal.Tag)
                    Cant_COMPARAR = TxtMoneda3.Text

                    If dr.HasRows Then
                        While dr.Read
                            NuevaCantidad = dr("cantidad")
                            ' The warnings appear only when StockNegativo = 0. Each one calls
                            ' agregarNuevoDetalle and moves focus back to the code field before
                            ' showing the message.
                            If NuevaCantidad = 0 And StockNegativo = 0 Then
                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                            Else
                                If Cant_COMPARAR > NuevaCantidad And StockNegativo = 0 Then
                                    men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                                End If
                            End If
                        End While
                    Else
                        If StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                        End If
                    End If

                    dr.Close()

                    ' The subtotal is quantity × price. It goes to TxtMoneda5 when the tax rate is
                    ' 0, and to TxtMoneda6 otherwise: 3 × 1100 puts 3300 in TxtMoneda6 and 0 in
                    ' TxtMoneda5.
                    If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                        Dim cantidad, precio As Decimal

                        cantidad = TxtMoneda3.Text
                        precio = TxtMoneda4.Text

                        ' With ModificaPrecio = 2, a price below the list price is replaced by the
                        ' list price before the subtotal is computed.
                        If (ModificaPrecio = 2) Then
                            If (precio < precioventalista) Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                precio = precioventalista
                                TxtMoneda4.Focus()
                            End If
                        End If


                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(cantidad * precio)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(cantidad * precio)
                        End If
                    End If


                    ' In state "NOR", discount and commission are editable. The commission is the
                    ' seller's percentage, and the discount is the percentage of the product's
                    ' discount code.
                    If TextBox19.Text.Trim = "NOR" Then
                        TxtMoneda29.ReadOnly = False 'Habilitar descuento cuando el estado es normal
                        TxtMoneda30.ReadOnly = False 'Habilitar comisión cuando el estado es normal

                        comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)

                        Dim Coddescu As Long
                        Coddescu = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

                        porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", Coddescu, EmpCodigo)
                        TxtMoneda29.Text = porcen
                    Else

                        ' Outside "NOR", the discount field is locked. For "OFERTA", the
                        ' commission comes from the product itself and its field is locked too.
                        ' For any other state, porcen is looked up but TxtMoneda29 is not
                        ' assigned.
                        TxtMoneda29.ReadOnly = True
                        Dim codestado As Decimal = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                        Dim desestado As String = funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestado, EmpCodigo)
                        If (desestado = "OFERTA") Then
                            TxtMoneda30.ReadOnly = True 'Deshabilitar comisión cuando el estado es oferta
                            comision = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            Dim CodDescuen As Long
                            CodDescuen = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", CodDescuen, EmpCodigo)
                            TxtMoneda29.Text = porcen
                        Else
                            Dim CodDescu As Decimal
                            CodDescu = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", CodDescu, EmpCodigo)
                        End If

                    End If

                    ' comision is written for every state. For states other than "NOR" and
                    ' "OFERTA", it keeps whatever value it already had.
                    TxtMoneda30.Text = comision
                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)

                    TxtMoneda31.Text = NuevaCantidad
                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)



                End If
            Else
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
        End If



    End Sub

    ''' <summary>
    ''' Reads a 13-character weighed-item label. Characters 3 to 7 are the product code, and
    ''' characters 8 to 12 divided by 1000 are the quantity. Example: "2012345012507" gives code
    ''' "12345" and 01250 / 1000 = 1.25.
    ''' </summary>
    Private Sub CodigoBarra()

        Dim numero As String
        Dim numero2 As String
        Dim suNombre As String
        numero = TextBox9.Text
        numero2 = numero.Substring(2, 5)

        suNombre = numero.Substring(0, 2)
        If (suNombre = "20") Then
            Dim PrecioPesable As Decimal
            PrecioPesable = CDec(numero.Substring(7, 5))

            PrecioPesable = PrecioPesable / 1000

            ' The quantity is written before the code handler runs, so that handler sees the
            ' weighed quantity instead of setting 1. After it, the quantity field's own validation
            ' runs.
            TextBox9.Text = numero2
            TxtMoneda3.TextoSQL(PrecioPesable)
            Call TextBox9_Validated(Nothing, Nothing)
            Call TxtMoneda3_Validated(Nothing, Nothing)
            ' An empty quantity after both handlers means the entry was rejected, so the detail is
            ' cleared.
            If TxtMoneda3.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Recomputes the line total when the price is confirmed. This runs only while saving is
    ''' enabled and the button caption is "&amp;Grabar" or "&amp;GrabarMod.". Empty quantity,
    ''' discount and price fields count as 0.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

        If cmdGrabar.Enabled = True Then
            If (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda29.Text.Length = 0 Then
                    TxtMoneda29.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                Dim cantidad, precio, iva, cantprevia As Decimal

                ' When the code is already in the detail, that row's quantity is added to the
                ' entered one. For example, an existing 2 plus an entered 1 leaves 3 in the
                ' quantity field.
                For i As Integer = 1 To detVentas.Rows.Count
                    If detVentas.Rows(i - 1)("codigo") = TextBox9.Text Then

                        cantprevia = detVentas.Rows(i - 1)("Cantidad")
                        Dim canti As Decimal
                        canti = TxtMoneda3.Text
                        TxtMoneda3.Text = cantprevia + canti

                        Exit For
                    End If
                Next

                cantidad = TxtMoneda3.Text
                precio = TxtMoneda4.Text
                Dim PORC As Decimal = TxtMoneda29.Text

                If (ModificaPrecio = 2) Then
                    If (precio < precioventalista) Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                If TxtMoneda19.Text = 0 Then

                    ' The discount is applied per unit. For example, quantity 3, price 1100 and a
                    ' 10% discount give 3 × (1100 − 110) = 2970. The taxed branch also rounds the
                    ' discount amount to canDecimales before subtracting it.
                    TxtMoneda5.TextoSQL(Math.Round(cantidad * (precio - ((precio * PORC) / 100)), canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidad * (precio - Math.Round((precio * PORC) / 100, canDecimales)), canDecimales))
                    iva = Math.Round(cantidad * (precio - ((precio * PORC) / 100)), canDecimales)
                End If

                cotizacionMP = TxtMoneda1.Text

                ' A price that is zero or negative after multiplying by the exchange rate in
                ' TxtMoneda1 clears the detail and returns to the code field.
                If (precio * cotizacionMP) <= 0 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Enter moves focus to TxtMoneda11, and a key whose code is 0 is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The totals are recalculated whenever this amount is confirmed.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Resets every payment-term field, including the instalment count, and puts focus on the count
    ''' so entry starts again.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        NumericUpDown1.Focus()

    End Sub

    ''' <summary>
    ''' Clears only the instalment number, amount and due-date fields that MakeDataSetCobranza
    ''' reads, leaving the rest of the payment terms intact.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""

    End Sub

    ''' <summary>
    ''' textfocus2 works as a step marker. When "linea" passes agregarNuevaCuota, the text becomes
    ''' "agregarcuotas()". The second check then sees that text in the same call, so agregarcuotas
    ''' runs straight away and focus goes to the instalment number.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            If agregarNuevaCuota() Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            End If
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Each call builds a new empty detCobranza, replacing the previous one. Importe and
    ''' Vencimiento are string columns, so amounts and dates are kept as typed.
    ''' </summary>
    Private Function MakeTableFpago()


        ' Create new DataTable instance.
        detCobranza = New DataTable("detCobranza")

        ' Create new DataColumn, set DataType, ColumnName and add to DataTable.    
        Dim column As New DataColumn("Lin", GetType(Long))
        Dim column2 As New DataColumn("Cuota", GetType(Long))
        Dim column3 As New DataColumn("Importe", GetType(String))
        Dim column4 As New DataColumn("Vencimiento", GetType(String))
        ' Add the Column to the DataColumnCollection.
        detCobranza.Columns.Add(column)
        detCobranza.Columns.Add(column2)
        detCobranza.Columns.Add(column3)
        detCobranza.Columns.Add(column4)


    End Function


    ''' <summary>
    ''' The table is attached to myDataSet2 only if no table with that name is already there.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If (myDataSet2.Tables.Contains("detCobranza") = False) Then
            myDataSet2.Tables.Add(detCobranza)
        End If

        ' With EstadoDetalle2 = 2, the row Linea_2 (1-based) is overwritten in place, and both
        ' markers are reset so the next call appends.
        If (EstadoDetalle2 = 2) Then

            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else


            ' A new row gets Lin = row count + 1, and the instalment number defaults to Lin when
            ' TxtMoneda16 is empty. For example, with 2 rows present, both Lin and Cuota become 3.
            Dim NewRows As Integer = detCobranza.Rows.Count + 1
            Dim row2 As DataRow
            row2 = detCobranza.NewRow
            row2("Lin") = NewRows
            detCobranza.Rows.Add(row2)

            detCobranza.Rows(NewRows - 1)("Cuota") = IIf(TxtMoneda16.Text = "", NewRows, TxtMoneda16.Text)
            detCobranza.Rows(NewRows - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(NewRows - 1)("Vencimiento") = TextBox25.Text
        End If
    End Function

End Class
End Namespace
