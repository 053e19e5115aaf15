' Handlers for a pre-mix production order form, mostly guarded on cmdGrabar being enabled.
' Entering a product barcode resolves the product, its active formula and currency, then prices
' the formula's raw materials into a unit cost and a total. Control codes travel in the Tag of the
' text boxes, and running figures sit in shared fields (costo, aux, cantidad, rendimiento).
' Changing the quantity recomputes the total, and the branch box assigns a branch to the selected
' raw-material row after a stock check. Editing the formula reruns the barcode handler and then
' rebuilds the raw-material rows.
Namespace Stock
Partial Public Class OrdenProduccionPreMezclaDerivados
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim CodigoFormula As String = ""


        ' Nothing is recalculated while saving is disabled, which also makes the call from the
        ' formula editor do nothing then.
        If Not cmdGrabar.Enabled Then Exit Sub
        If TextBox9.Text <> "" Then


            ' A lookup result of "0" is treated as no product with that barcode.
            If funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo) = "0" Then
                Mensaje("Producto no existe", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If
            ' The product code is only resolved for active products, so an inactive barcode leaves
            ' a zero Tag and ends up in the no-formula branch.
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            CodigoFormula = funcion.Descripcion_Tabla("CODFORMULA", "PRODUCCIONPREMEZCLAFORMULA", " ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            TextBox10.Tag = CodigoFormula
            If Val(TextBox9.Tag) > 0 Then
                ' The formula code found above is put into the condition, so this counts active
                ' formulas with that code for the product.
                If funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONPREMEZCLAFORMULA", "CODFORMULA =" & CodigoFormula & " AND ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then ' REALIZO EL INGRESO EN EL DETALLE SI SE ENCUENTRA EN LA FORMULA
                    ' Only one finished product is allowed per order unless estadoDetalle is 2;
                    ' existing rows send the user back to adding products.
                    If dtProductos.Rows.Count > 0 And estadoDetalle <> 2 Then
                        Mensaje("No puede ingresar mas de un producto", WinPopup1)
                        AgregarNuevosProductos()
                        Exit Sub
                    End If
                    TextBox8.Tag = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)


                    TextBox8.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox8.Tag), EmpCodigo)
                    Label11.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox8.Tag), EmpCodigo)
                    MonedaCotizacion()

                    rendimiento = funcion.Descripcion_Tabla("''), (RENDIMIENTO", "PRODUCCIONPREMEZCLAFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    ' The yield fills the quantity only for a new detail (estadoDetalle 0) whose
                    ' quantity is still empty, so a typed quantity is kept.
                    If estadoDetalle = 0 Then
                        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(rendimiento)

                    End If
                    Dim dt As New DataTable
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)

                    dt.Rows.Clear()


                    ' Raw materials come from the product, the TextBox2 code, the base currency
                    ' and the chosen formula code.
                    dt = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase, Val(TextBox10.Tag))
                    costo = 0
                    cantidad = 0
                    aux = 0


                    ' Each material adds quantity × average cost to costo; materials in another
                    ' currency are converted at that day's sale quote.
                    For i As Integer = 0 To (dt.Rows.Count - 1) Step 1

                        cantidad = dt.Rows(i).Item("CANTIDAD")

                        TxtMoneda6.TextoSQL(cantidad)
                        TxtMoneda7.TextoSQL(CDec(dt.Rows(i).Item("COSTOPROMEDIO")))
                        If Val(TextBox8.Tag) <> Val(dt.Rows(i).Item("CODMONEDA")) Then
                            ' Only the first row of the quote table is used. MonedaCotizacion runs
                            ' earlier, and TxtMoneda1 is the divisor here.
                            cotizacionProducto = funcion.Moneda_Cotizacion(EmpCodigo, Val(dt.Rows(i).Item("CODMONEDA")), Fecha1.FechaCadena).Tables("Table").Rows(0).Item("Cotizacion1venta")
                            cotizacionMoneda = TxtMoneda1.Text
                            aux = CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text)
                            ' Example: 5 units at 4 with a material quote of 100 and TxtMoneda1 at
                            ' 50 add 5×4×100/50 = 40; another 10 units at 2 in the same currency
                            ' add 20, so costo is 60.
                            costo = costo + ((aux * cotizacionProducto) / cotizacionMoneda)
                        Else
                            costo = costo + (CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text))

                        End If

                    Next
                    dt.Dispose()
                    ' Unit cost is total material cost over the yield, rounded to 5 decimals; 60
                    ' over a yield of 30 gives 2.00000.
                    TxtMoneda4.Text = Math.Round(costo / rendimiento, 5)
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)


                    aux = TxtMoneda3.Text
                    costo = TxtMoneda4.Text
                    ' Total is quantity × unit cost rounded to canDecimalesRedondeo; a quantity of
                    ' 15 at 2.00000 gives 30.
                    TxtMoneda5.TextoSQL(Math.Round(aux * costo, canDecimalesRedondeo))

                Else
                    AgregarNuevosProductos()
                    Mensaje("El Producto ingresado no tiene fórmula o no existe!", WinPopup1)
                    TextBox9.Focus()
                End If

            End If
        End If
    End Sub
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled Then
            If TxtMoneda3.Text <> "" Then


                ' Recomputes the total from the new quantity and the unit cost already shown, with
                ' the same rounding as the barcode handler.
                aux = TxtMoneda3.Text
                costo = TxtMoneda4.Text
                TxtMoneda5.TextoSQL(Math.Round(costo * aux, canDecimalesRedondeo))

            End If

        End If

    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label15, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        Dim stockSucursal, cantidadRenglon As Decimal
        If TextBox6.Text <> "" And Not TextBox6.ReadOnly Then

            ' Reads the stock of the product in TextBox14 at the chosen branch.
            stockSucursal = funcion.Descripcion_Tabla("''), (CANTIDAD", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(TextBox6.Tag) & " AND CODPRODUCTO = " & Val(TextBox14.Tag) & "--", "", EmpCodigo)
            ' The grid's current row index is used directly as the row of dtMateriaPrima, so the
            ' grid must show that table in the same order.
            cantidadRenglon = dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CANTIDAD")
            If cantidadRenglon > stockSucursal Then
                Mensaje("La cantidad en stock del producto " & vbNewLine & Label20.Text & " en la sucursal " & vbNewLine & Label15.Text & vbNewLine & " no es suficiente", WinPopup1)
                ' Stock short of the row quantity clears the branch and keeps focus here, so the
                ' row stays without a branch.
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""
                TextBox6.Focus()

            Else
                Mensaje("Sucursal agregada", WinPopup1)
                dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CODSUCURSAL") = TextBox6.Tag
                dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("SUCURSAL") = Label15.Text

                ' After assigning, the inputs are locked and cleared, then SeleccionarMateriaPrima
                ' runs.
                TextBox6.ReadOnly = True
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""
                TextBox14.Tag = "0"
                TextBox14.Text = ""
                Label20.Text = ""
                SeleccionarMateriaPrima()

            End If

        Else
            ' An empty or read-only branch box just resets the branch and material inputs without
            ' touching the row.
            TextBox6.ReadOnly = True
            TextBox6.Tag = "0"
            TextBox6.Text = ""
            Label15.Text = ""
            TextBox14.Tag = "0"
            TextBox14.Text = ""
            Label20.Text = ""
        End If

    End Sub
    Private Sub cmdEditFotmula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditFotmula.Click
        If TextBox9.Text.Trim <> "" Then

            Dim Cadena As String
            Dim Tipo As String
            Dim ValorCadena As String
            Cadena = TextBox15.Text.Trim
            ValorCadena = "0"

            ' Any "/" in the formula name marks it as not an original formula and blocks editing.
            For i As Integer = 1 To TextBox15.Text.Trim.Length
                Tipo = Mid(TextBox15.Text.Trim, i, 1)
                If Mid(TextBox15.Text.Trim, i, 1) = "/" Then
                    ValorCadena = "1"
                    Exit For
                Else
                    ValorCadena = "0"
                End If

            Next


            If CDbl(ValorCadena) = 1 Then
                Mensaje("Debe elejir una formula original para poder editar", WinPopup1)
            Else
                Dim EditFormula As New OrdenProdEditarFormulaPreMezcla
                EditFormula.Textbox4.Tag = TextBox10.Tag
                If EditFormula.ShowDialog = DialogResult.OK Then
                    ' Only an OK result takes the edited formula code, product code and name from
                    ' the dialog.
                    TextBox10.Tag = EditFormula.Textbox4.Tag
                    TextBox9.Tag = EditFormula.textbox2.Tag
                    TextBox15.Text = EditFormula.Textbox4.Text.Trim
                End If


                EditFormula.Dispose()
                Me.Enabled = True
                ' The barcode handler is rerun directly to reprice with the new formula; it
                ' ignores its sender and event arguments.
                Me.TextBox9_Validated(Nothing, Nothing)
                ' Raw-material rows are cleared before AgregarProductos, so rows from the old
                ' formula do not stay.
                dtMateriaPrima.Rows.Clear()
                AgregarProductos()
            End If
        Else
            Mensaje("Seleccione una Receta", WinPopup1)
        End If
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

End Class
End Namespace
