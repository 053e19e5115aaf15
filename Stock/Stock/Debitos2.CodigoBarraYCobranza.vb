' Handles product entry and instalment rows on the Debitos2 sales form. A code typed into TextBox9
' is looked up, bound into the detail fields, converted to the document currency, checked against
' branch stock and given its discount, commission and line amounts. Weighed-item labels go through
' CodigoBarra, which rewrites TextBox9 and calls the same handler again. Detail edits share
' detVentas, EstadoDetalle and Linea, and the price floor precioventalista set on entry is
' enforced again in txtmoneda4_Validated. Instalments live in detCobranza, which MakeTableFpago
' must build before MakeDataSetCobranza writes rows into it.
Imports System
Imports System.Math
Imports System.Data
Imports System.Data.DataRow
Imports Funcion.sentFuncion

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the product code field loses validation focus; the whole detail line is rebuilt
    ''' from the database each time, so re-validating the same code reloads price, cost and stock.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Set on every validation, before any amount below is written into these four fields.
        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4

        Dim NumProducto As Long
        Dim preciounit As Decimal
        Dim cantidadsucursal As Decimal


        If TextBox9.Text <> "" Then
            ' A 13-character code starting with "20" is read as a weighed-item label. CodigoBarra
            ' replaces TextBox9 with the 5-digit product code and runs this handler again on that
            ' code, so this call stops there.
            If TextBox9.Text.Length = 13 Then 'SI EL LARGO ES IGUAL A 13 Leo codigo de barra
                If TextBox9.Text.Substring(0, 2) = "20" Then
                    CodigoBarra()
                    Exit Sub

                End If

            End If
            ' A zero result means no product has this barcode for the company, which falls to the
            ' branch that clears the detail and reports the code as missing.
            NumProducto = Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            If NumProducto <> 0 Then 'Existe el Producto
                TextBox6.ReadOnly = True

                ' The line limit only applies to a new line (EstadoDetalle 0) on a "FAC" document;
                ' editing an existing line is never blocked by it.
                If detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And TextBox3.Text = "FAC" Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbNewLine & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                Else
                    Dim CantidadVender As Decimal
                    Dim cantidadDetalle As Decimal
                    Dim cantidadanterior As Decimal
                    Dim countAdd As Decimal

                    ' For a new line the quantity starts at 1, unless etiquetaPesable is "20", so
                    ' a quantity already placed in TxtMoneda3 by CodigoBarra is kept only in that
                    ' case.
                    If etiquetaPesable <> "20" Then
                        If EstadoDetalle = 0 Then
                            countAdd = 1 '--- Agrego para sumar +1 a la cantidad de item pesables. 
                            TxtMoneda3.Text = countAdd
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        End If
                    End If


                    ' A code already present in detVentas switches the form into edit mode on the
                    ' first matching row: Linea becomes that 1-based row number, quantity is reset
                    ' to 1 and the row's gross price is reloaded.
                    For X As Integer = 1 To detVentas.Rows.Count
                        ' While a line is being edited, the row at Linea itself is skipped, so
                        ' only another row with the same code can move the edit to it; that row,
                        ' reaching the Else, does nothing because EstadoDetalle is 2.
                        If EstadoDetalle = 2 And X <> Linea Then
                            If detVentas.Rows(X - 1).Item("codigo") = TextBox9.Text Then
                                EstadoDetalle = 2
                                Linea = X
                                cantidadDetalle = detVentas.Rows(X - 1).Item("Cantidad")
                                cantidadanterior = CDec(TxtMoneda3.Text)
                                TxtMoneda3.Text = 1
                                TxtMoneda4.Text = detVentas.Rows(X - 1).Item("precioventabruto")
                                Exit For

                            End If
                        Else

                            If EstadoDetalle = 0 Then
                                If detVentas.Rows(X - 1).Item("codigo") = TextBox9.Text Then
                                    EstadoDetalle = 2
                                    Linea = X
                                    cantidadDetalle = detVentas.Rows(X - 1).Item("Cantidad")
                                    cantidadanterior = CDec(TxtMoneda3.Text)
                                    TxtMoneda3.Text = 1
                                    TxtMoneda4.Text = detVentas.Rows(X - 1).Item("precioventabruto")
                                    Exit For


                                End If
                            End If

                        End If
                    Next
                    Dim Data As DataSet = New DataSet

                    Dim DataSuc As DataSet = New DataSet

                    ' The product number kept in the Tag is what Producto_Sucursal receives for
                    ' the stock lookup further down.
                    TextBox9.Tag = NumProducto

                    Data.Dispose()
                    Data.Clear()
                    Data = sentVentas.Productos_Datos(NumProducto, EmpCodigo, SucCodigo, 1, TextBox6.Tag)

                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()

                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()
                    ' WinForms throws when a control property is bound twice, so the clearing
                    ' calls just above must stay before these Add calls.
                    TextBox10.DataBindings.Add(New Binding("Text", Data, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", Data, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New Binding("Text", Data, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New Binding("Text", Data, "Table.COSTOPP"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", Data, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", Data, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", Data, "Table.PORCENTAJEDESCUENTO"))
                    TextBox19.DataBindings.Add(New Binding("Text", Data, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", Data, "Table.PRODUCTOACTIVO"))

                    ' For an exempt customer the bound IVA values are overwritten with rate 0 and
                    ' coefficient 1, so a price of 100 stays 100.
                    If ClienteExento = 1 Then
                        TxtMoneda19.Text = "0"
                        TxtMoneda20.Text = "1"
                    End If

                    ' The Tag is bound to PRODUCTOACTIVO; a value of 0 stops here, before any
                    ' price, cost or stock work.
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

                    ' A new line starts with price 0 for SugerirPrecio to fill; an edited line
                    ' keeps the price loaded from its detVentas row.
                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        preciounit = CDec(TxtMoneda4.Text)
                    End If

                    SugerirPrecio(NumProducto, listaprecio)

                    codmoneda = CLng(TextBox6.Tag)
                    CotizacionMonedaProducto()

                    ' When TextBox11 is 1 the list price gets IVA added: product rate if CALCIVA
                    ' is 0, otherwise TxtMoneda22. Example: 100 at 22 gives 122, then Ajuste to 2
                    ' places and rounding to canDecimales.
                    If TextBox11.Text = 1 Then
                        Dim precioventaconiva As Decimal
                        Dim precioventa As Decimal
                        Dim iva As Decimal
                        precioventa = precioventalista
                        If CALCIVA = 0 Then
                            iva = TxtMoneda19.Text
                        Else
                            iva = TxtMoneda22.Text

                        End If
                        precioventaconiva = precioventa + ((precioventa * iva) / 100)

                        precioventaconiva = Ajuste(precioventaconiva, 2)

                        precioventaconiva = Round(precioventaconiva, canDecimales)

                        TxtMoneda4.Text = precioventaconiva
                        TxtMoneda4.TextoSQL(precioventaconiva)

                    End If
                    ' Whatever ends up in TxtMoneda4 becomes the floor that ModificaPrecio 2
                    ' enforces here and in txtmoneda4_Validated.
                    precioventalista = CDec(TxtMoneda4.Text)


                    If TxtMoneda18.Text = "" Then
                        TxtMoneda18.Text = 0
                    End If
                    ultimocosto = CDec(TxtMoneda18.Text)

                    ' When the product's currency differs from the document's, cost is multiplied
                    ' by TxtMoneda15 and divided by TxtMoneda1. Example: cost 10, TxtMoneda15 40,
                    ' TxtMoneda1 1 gives 400.
                    If TextBox10.Tag <> TextBox6.Tag Then
                        ultimocosto = Ajuste((ultimocosto * TxtMoneda15.Text) / TxtMoneda1.Text, 2)
                    End If

                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                    costopro = CDec(TxtMoneda28.Text)
                    ' costoproorigen keeps the average cost as loaded, before the currency
                    ' conversion below.
                    costoproorigen = CDec(TxtMoneda28.Text)
                    If TextBox10.Tag <> TextBox6.Tag Then
                        costopro = Ajuste((costopro * TxtMoneda15.Text) / TxtMoneda1.Text, 2)
                    End If

                    TxtMoneda28.Text = costopro
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)

                    If TxtMoneda3.Text.Length = 0 Then
                        TxtMoneda3.Text = 0
                    End If

                    ' Stock is only enforced when StockNegativo is 0. A zero or short stock shows
                    ' a message and calls agregarNuevoDetalle, but the handler carries on filling
                    ' the line.
                    dr = sentVentas.Producto_Sucursal(TextBox9.Tag, txtNumSucursal.Tag)
                    CantidadVender = TxtMoneda3.Text
                    If dr.HasRows Then
                        While dr.Read()
                            cantidadsucursal = CDec(dr!cantidad)
                            If cantidadsucursal = 0 And StockNegativo = 0 Then
                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                            Else
                                If CantidadVender > cantidadsucursal And StockNegativo = 0 Then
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

                    ' Line amounts use quantity × price with no discount here;
                    ' txtmoneda4_Validated recomputes them with the discount.
                    If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                        Dim cantidad As Decimal = TxtMoneda3.Text
                        Dim importeunitario As Decimal = TxtMoneda4.Text
                        If ModificaPrecio = 2 Then
                            If importeunitario < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If
                        ' A product with IVA rate 0 puts its amount in TxtMoneda5 and zeroes
                        ' TxtMoneda6; a taxed one does the reverse. Example: 2 × 50 = 100 goes to
                        ' one of them.
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(cantidad * importeunitario)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(cantidad * importeunitario)
                        End If

                    End If
                    ' Products in state "NOR" get editable discount and commission, with
                    ' commission taken from the seller in TextBox7 and discount from the product's
                    ' discount code.
                    If TextBox19.Text.Trim = "NOR" Then
                        TxtMoneda29.ReadOnly = False
                        TxtMoneda30.ReadOnly = False

                        comision = Funcion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        Dim productoDescuento As Long = Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                        porcen = Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", productoDescuento, EmpCodigo)
                        TxtMoneda29.Text = porcen

                    Else
                        TxtMoneda29.ReadOnly = True
                        Dim CodEstadoProducto As Decimal = Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                        Dim nombreStProducto As String = Funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", CodEstadoProducto, EmpCodigo)

                        ' An "OFERTA" product takes its commission from the product itself and
                        ' locks it, showing the product's discount percentage.
                        If nombreStProducto = "OFERTA" Then
                            TxtMoneda30.ReadOnly = True
                            comision = Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            Dim productoDescuento As Long = Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            porcen = Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", productoDescuento, EmpCodigo)
                            TxtMoneda29.Text = porcen
                        Else
                            ' In any other state the discount is looked up but not written to
                            ' TxtMoneda29, and comision keeps its earlier value.
                            Dim productoDescuento As Decimal = Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            porcen = Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", productoDescuento, EmpCodigo)
                        End If

                    End If

                    ' Commission, discount and branch stock are pushed through TextoSQL so the
                    ' fields show formatted values.
                    TxtMoneda30.Text = comision


                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                    TxtMoneda31.Text = cantidadsucursal
                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)

                End If 'Se termina el primer if 
            Else
                ' An unknown code clears the detail and returns focus for another entry.
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()

            End If
        Else
            ' An empty code just clears the detail line.
            limpiarDetalle()
        End If

    End Sub

    ''' <summary>
    ''' Splits a weighed-item label into product code and quantity, then runs the normal entry path
    ''' for that product.
    ''' </summary>
    Private Sub CodigoBarra()
        Dim codigoProductoLeido = TextBox9.Text
        ' Example: "2001234012505" gives product code "01234" and digits "01250", read as 1250 /
        ' 1000 = 1.25. The 13th character is not read; a non-digit in the quantity part makes CDec
        ' throw.
        Dim codigoProducto As String = codigoProductoLeido.Substring(2, 5)
        Dim importe As Decimal
        Dim prefijo As String = codigoProductoLeido.Substring(0, 2)
        If prefijo = "20" Then
            importe = CDec(codigoProductoLeido.Substring(7, 5))
            importe = importe / 1000
            TextBox9.Text = codigoProducto
            ' TextBox9_Validated replaces this quantity with 1 when etiquetaPesable is not "20" on
            ' a new line, or when the code matches an existing detVentas row.
            TxtMoneda3.TextoSQL(importe)
            ' The rewritten code has five characters, so this call takes the lookup path and does
            ' not come back into CodigoBarra.
            TextBox9_Validated(Nothing, Nothing)
            TxtMoneda3_Validated(Nothing, Nothing)
            ' An empty quantity after both validations means the line could not be completed, so
            ' the detail is cleared.
            If TxtMoneda3.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
            Else
            End If

        Else
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the line amounts with discount once a price is entered, but only while the save
    ''' button is active in new or modify mode.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            ' The check is against the exact button captions, including the ampersand access-key
            ' markers.
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda29.Text.Length = 0 Then
                    TxtMoneda29.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                ' If the code is already on a detVentas row, that row's quantity is added to the
                ' entered one. Example: 3 on the row and 2 entered gives 5 in TxtMoneda3.
                For X As Integer = 1 To detVentas.Rows.Count
                    If detVentas.Rows(X - 1).Item("codigo") = TextBox9.Text Then
                        Dim cc As Decimal = detVentas.Rows(X - 1).Item("Cantidad")
                        Dim at As Decimal = CDec(TxtMoneda3.Text)
                        TxtMoneda3.Text = cc + at
                        Exit For
                    End If
                Next
                Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
                Dim importeunitario As Decimal = CDec(TxtMoneda4.Text)
                Dim porcentajedesc As Decimal = CDec(TxtMoneda29.Text)
                ' Under ModificaPrecio 2 a price below the list floor is reset, and the reset
                ' value is also used for the amount below.
                If ModificaPrecio = 2 Then
                    If importeunitario < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        importeunitario = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                ' Exempt example: quantity 2, price 100, discount 10 gives 2 × (100 − 10) = 180,
                ' rounded to canDecimales.
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(Round(cantidad * (importeunitario - ((importeunitario * porcentajedesc) / 100)), canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    ' For taxed products the discount amount is rounded to canDecimales on its own
                    ' before being subtracted, so results can differ from the exempt formula in
                    ' the last decimal.
                    TxtMoneda6.TextoSQL(Round(cantidad * (importeunitario - Round(((importeunitario * porcentajedesc) / 100), canDecimales)), canDecimales))
                    Dim importet As Decimal = Round(cantidad * (importeunitario - ((importeunitario * porcentajedesc) / 100)), canDecimales)

                End If
                ' A price that is zero or negative after multiplying by TxtMoneda1 is rejected and
                ' the detail cleared.
                cotizacionMP = TxtMoneda1.Text
                If importeunitario * cotizacionMP <= 0 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to TxtMoneda11.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TxtMoneda11.Focus()
        End If
        ' A key whose character code is 0 is swallowed so it does not reach the control.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any change to this field triggers a full recalculation of the totals.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()

    End Sub
    ''' <summary>
    ''' Resets the payment section and returns focus to NumericUpDown1 to start again.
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
    ''' Clears only the instalment number, amount and due date, leaving the other payment fields as
    ''' they are.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    ''' <summary>
    ''' The text of textfocus2 works as a step marker; focusing the control runs the step it names.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus

        If textfocus2.Text = "linea" Then
            ' Only when a new instalment is accepted does the marker move on; the next If then
            ' runs in this same call, so both steps can happen in one focus event.
            If agregarNuevaCuota() Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            End If
        End If

        ' After the instalments are added, focus goes to the instalment number field for the next
        ' entry.
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh empty detCobranza: Lin and Cuota hold numbers, while Importe and Vencimiento
    ''' hold the text typed into the form.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim Cuota As DataColumn = New DataColumn("Cuota", GetType(Long))
        Dim Importe As DataColumn = New DataColumn("Importe", GetType(String))
        Dim Vencimiento As DataColumn = New DataColumn("Vencimiento", GetType(String))

        detCobranza.Columns.Add(Lin)
        detCobranza.Columns.Add(Cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Vencimiento)

    End Function
    ''' <summary>
    ''' Writes the instalment fields into detCobranza, updating the row at Linea_2 in edit mode or
    ''' appending a new row.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        ' Tables are matched by name, so while a table called detCobranza is already in
        ' myDataSet2, a newer one from MakeTableFpago is not added.
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If
        ' In edit mode Linea_2 is a 1-based row number; after the update both edit markers go back
        ' to 0 so the next call appends.
        If EstadoDetalle2 = 2 Then

            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim nrofila2 As Integer
            Dim fila2 As DataRow
            ' Lin is the new row's 1-based position. Example: with 2 rows, the new row gets Lin 3.
            nrofila2 = detCobranza.Rows.Count + 1
            fila2 = detCobranza.NewRow()
            fila2.Item("Lin") = nrofila2
            detCobranza.Rows.Add(fila2)
            ' A blank instalment number falls back to the line number, so the third row gets Cuota
            ' 3.
            detCobranza.Rows(nrofila2 - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", nrofila2, TxtMoneda16.Text)
            detCobranza.Rows(nrofila2 - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(nrofila2 - 1).Item("Vencimiento") = TextBox25.Text

        End If

    End Function

End Class
End Namespace
