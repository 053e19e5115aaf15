' Handles product-line and payment-field entry on the VentasLX sales form. When a barcode is
' validated, TextBox9_Validated checks the product, checks branch stock, the line limit and
' duplicates, and then binds the product's data from sentVentas.Productos_Datos. It then picks a
' price, converts costs and fills in the exempt or taxed amount, discount and commission.
' txtmoneda4_Validated recomputes the line amount after a price edit and enforces the list-price
' floor stored in precioventalista. TextBox9_Validated must therefore run first on each line,
' because it sets that floor and the other shared fields (porcen, comision, ultimocosto,
' costopro). The last handlers move focus, recompute totals and blank the payment-entry fields.
Imports Funcion.sentFuncion
Imports BD.Ventas
Imports Fecha.FechaLocal
Imports System.IO.Ports
Imports WinPopup.sentPopupReloj
Imports sentLimiteCredito.LimiteCredito
Imports TxtMoneda.TextBoxMoneda
Imports sentMantenimientoPrecio.SentMantenimiento
Imports Reportes.Reportes
Imports TextConta.Conta
Imports FacturacionElectronica.siger
Imports Emailer
Imports EsquemasFacturacionElectronica.sifen

Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the barcode box loses focus. Rejected products clear the line through
    ''' agregarNuevoDetalle or limpiarDetalle and return focus to TextBox9. Accepted ones fill every
    ''' detail box used by the line.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' The price and amount boxes are switched to four decimals before any product value is
        ' written into them.
        TxtMoneda4.TxtMonedaDecimales = 4
        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4
        Dim producto As Long
        Dim actualizar As Long
        Dim resultado As Decimal
        Dim sumador As Decimal
        Dim suc As Integer, ultlin As Integer
        Dim codigo As String, precant As Decimal, pdv As String
        Dim actualstockaux As Decimal, actualstockauxmax As Decimal
        Dim rslimite As Decimal
        ' Products whose CODFAMILIA is 3 are refused on this screen. The lookup runs before the
        ' empty-text test below.
        If funcion.Validar_Tabla("CODFAMILIA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "") = 3 Then
            men = "Este producto no puede ser facturado en esta pantalla...Verifique!!!"

            agregarNuevoDetalle()
            TextBox9.Focus()
            MsgBox(men, MsgBoxStyle.Critical, "Ventas")
            Exit Sub
        End If
        If TextBox9.Text <> "" Then
            ' A result of 0 means no product has this barcode, which leads to the "no existe"
            ' branch at the end.
            producto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
            If producto <> 0 Then
                ' Once a product is on the line, TextBox6 is locked. Its Tag is later passed as
                ' the currency for price data and cost conversion.
                TextBox6.ReadOnly = True
                TextBox9.Tag = producto

                Dim sucursal As Integer
                Dim sal As Decimal
                ' RadioButton5 selects branch 17 with SUC "001", and RadioButton6 selects branch
                ' 18 with SUC "002". If neither is checked, sucursal stays 0 and TextBox27 keeps
                ' its previous text.
                If RadioButton5.Checked = True Then
                    sucursal = 17
                    TextBox27.Text = "001"
                Else
                    If RadioButton6.Checked = True Then
                        sucursal = 18
                        TextBox27.Text = "002"
                    End If
                End If
                If CType(Me.TxtMoneda3, TextBox).Text.Length = 0 Then CType(Me.TxtMoneda3, TextBox).Text = 0
                ' In new-line mode (EstadoDetalle 0) the stock test assumes a quantity of 1.
                ' Otherwise it uses the quantity already typed.
                If EstadoDetalle = 0 Then
                    sumador = 1
                Else
                    sumador = CType(Me.TxtMoneda3, TextBox).Text
                End If
                dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), sucursal)
                ' ACTUALIZARSTOCK = 1 marks products whose stock is checked. For others the
                ' shortage tests below are skipped.
                actualizar = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
                If dr.HasRows Then
                    While dr.Read
                        sal = dr("cantidad")
                        ' With zero stock in the chosen branch and negative stock not allowed,
                        ' stock in branch 18 is checked instead of rejecting the line outright.
                        If sal = 0 And StockNegativo = 0 Then

                            ' rslimite ends up holding the cantidad of the last row read from
                            ' branch 18. It stays 0 if that branch has no row.
                            dr3 = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), 18)
                            Do While dr3.Read
                                rslimite = dr3("cantidad")
                            Loop
                            ' Positive stock in branch 18 switches the line to RadioButton6
                            ' (branch 18, SUC "002") and warns that a transfer will be generated.
                            If rslimite > 0 Then
                                '-----------------Decision Max.
                                Mensaje("Esta linea generara una Transferencia!!!")
                                RadioButton6.Checked = True
                                CType(Me.TxtMoneda3, TextBox).Focus()

                            End If
                            dr3.Close()
                        Else
                            If actualizar = 1 Then
                                ' Branch 17 is exempt from this shortage test. For example,
                                ' sumador 5 against sal 3 in branch 18 is rejected when
                                ' StockNegativo is 0.
                                If sumador > sal And StockNegativo = 0 And sucursal <> 17 Then ' no pueda venderse mas q el stock  
                                    men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"

                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                                    dr.Close()
                                    Exit Sub
                                End If
                            End If
                        End If

                    End While

                Else
                    ' With no stock row for the branch, the warning appears only when both
                    ' negative stock is disallowed and the product tracks stock.
                    If StockNegativo = 0 Then
                        If actualizar = 1 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"

                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                        End If
                    End If
                End If
                dr.Close()
                '************inlcuir >*********
                If detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And Me.Tag = 1 Or detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And Me.Tag = 2 Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If
                ' A new line always starts with quantity 1, even if another quantity had been
                ' typed.
                If EstadoDetalle = 0 Then
                    precant = 1
                    CType(Me.TxtMoneda3, TextBox).Text = precant
                    TxtMoneda3.TextoSQL(CType(Me.TxtMoneda3, TextBox).Text)
                End If
                '************incluir <*********
                resultado = 0
                For a = 1 To detVentas.Rows.Count

                    If detVentas.Rows(a - 1).Item("codigo") = TextBox9.Text And detVentas.Rows(a - 1).Item("SUC") = "001" Then
                        suc = suc + 1
                    Else
                        If detVentas.Rows(a - 1).Item("codigo") = TextBox9.Text And detVentas.Rows(a - 1).Item("SUC") = "002" Then
                            ultlin = ultlin + 1
                        End If
                    End If
                Next
                Dim fLin As Integer
                fLin = 0
                ' A product may appear only once per SUC value, so it can be on at most two lines:
                ' one for "001" and one for "002". In new-line mode a repeat clears the entry
                ' boxes and stops. In mode 2 the matching line's Lin number goes to subirlineadet
                ' instead.
                For y = 1 To detVentas.Rows.Count
                    pdv = detVentas.Rows(y - 1).Item("SUC")
                    fLin = detVentas.Rows(y - 1).Item("Lin")
                    If detVentas.Rows(y - 1).Item("codigo") = TextBox9.Text And detVentas.Rows(y - 1).Item("SUC") = TextBox27.Text And RadioButton5.Checked = True And EstadoDetalle = 0 Then
                        MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                        TextBox9.Text = ""
                        TextBox10.Text = ""
                        CType(Me.TxtMoneda3, TextBox).Text = ""
                        CType(Me.TxtMoneda4, TextBox).Text = ""
                        CType(Me.TxtMoneda5, TextBox).Text = ""
                        CType(Me.TxtMoneda6, TextBox).Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    Else
                        If detVentas.Rows(y - 1).Item("codigo") = TextBox9.Text And pdv = TextBox27.Text And RadioButton6.Checked = True And EstadoDetalle = 0 Then
                            MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                            TextBox9.Text = ""
                            TextBox10.Text = ""
                            CType(Me.TxtMoneda3, TextBox).Text = ""
                            CType(Me.TxtMoneda4, TextBox).Text = ""
                            CType(Me.TxtMoneda5, TextBox).Text = ""
                            CType(Me.TxtMoneda6, TextBox).Text = ""
                            TextBox9.Focus()
                            Exit Sub
                        End If

                        If detVentas.Rows(y - 1).Item("codigo") = TextBox9.Text And pdv = TextBox27.Text And RadioButton6.Checked = True And EstadoDetalle = 2 Then
                            subirlineadet(fLin)
                            CType(Me.TxtMoneda3, TextBox).Focus()
                        Else
                            If detVentas.Rows(y - 1).Item("codigo") = TextBox9.Text And detVentas.Rows(y - 1).Item("SUC") = TextBox27.Text And RadioButton5.Checked = True And EstadoDetalle = 2 Then
                                subirlineadet(fLin)
                                CType(Me.TxtMoneda3, TextBox).Focus()
                            End If
                        End If
                    End If

                Next

                Dim dsp As New DataSet
                Dim dsU As New DataSet

                TextBox9.Tag = producto
                dsp.Dispose()
                dsp.Clear()
                dsp = sentVentas.Productos_Datos(producto, EmpCodigo, SucCodigo, 1, TextBox6.Tag)
                ' Existing bindings are removed before new ones are added, because WinForms throws
                ' when a second binding targets a property that is already bound.
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                estadotxt.DataBindings.Clear()
                activotxt.DataBindings.Clear()

                TextBox10.DataBindings.Add(New Binding("Text", dsp, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", dsp, "Table.CODMONEDA"))
                CType(Me.TxtMoneda18, TextBox).DataBindings.Add(New Binding("Text", dsp, "Table.ULTIMOCOSTO"))
                CType(Me.TxtMoneda28, TextBox).DataBindings.Add(New Binding("Text", dsp, "Table.COSTOPP"))
                CType(Me.TxtMoneda19, TextBox).DataBindings.Add(New Binding("Text", dsp, "Table.PORCENTAJEIVA"))
                CType(Me.TxtMoneda20, TextBox).DataBindings.Add(New Binding("Text", dsp, "Table.COHEFICIENTEIVA"))
                CType(Me.TxtMoneda21, TextBox).DataBindings.Add(New Binding("Text", dsp, "Table.PORCENTAJEDESCUENTO"))
                TextBox19.DataBindings.Add(New Binding("Text", dsp, "Table.NUMESTADOPRODUCTO"))
                TextBox19.DataBindings.Add(New Binding("Tag", dsp, "Table.PRODUCTOACTIVO"))
                ' For tax-exempt customers, the bound IVA percentage and coefficient are
                ' overwritten with 0 and 1.
                If ClienteExento = 1 Then
                    CType(Me.TxtMoneda19, TextBox).Text = "0"
                    CType(Me.TxtMoneda20, TextBox).Text = "1"
                End If
                ' TextBox19.Tag is bound to PRODUCTOACTIVO, and 0 marks the product inactive. The
                ' code is cleared and the line stops there.
                If TextBox19.Tag = 0 Then
                    Mensaje("Este producto ya está INACTIVO...")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If
                DecimalCotizacionProducto()
                TxtMoneda18.TextoSQL(CType(Me.TxtMoneda18, TextBox).Text)
                TxtMoneda28.TextoSQL(CType(Me.TxtMoneda28, TextBox).Text)
                TxtMoneda19.TextoSQL(CType(Me.TxtMoneda19, TextBox).Text)
                TxtMoneda20.TextoSQL(CType(Me.TxtMoneda20, TextBox).Text)
                TxtMoneda21.TextoSQL(CType(Me.TxtMoneda21, TextBox).Text)

                Dim preciovental As Decimal

                ' A new line starts with price 0. In edit mode the price already in TxtMoneda4 is
                ' kept unless a pending-order row replaces it below.
                If EstadoDetalle = 0 Then
                    CType(Me.TxtMoneda4, TextBox).Text = 0
                Else
                    preciovental = CType(Me.TxtMoneda4, TextBox).Text

                End If
                Dim existen As Integer

                existen = 0
                Dim i As Integer
                Dim precioventa As Decimal
                ' A row in detallePedido with the same barcode supplies the gross sale price,
                ' rounded to canDecimales. If several rows match, the last one wins.
                For i = 0 To detallePedido.Rows.Count - 1
                    If detallePedido.Rows(i).Item("CODIGOBARRA") = TextBox9.Text Then
                        CType(Me.TxtMoneda4, TextBox).Text = Math.Round(detallePedido.Rows(i).Item("PRECIOVENTABRUTO"), canDecimales)
                        TxtMoneda4.TextoSQL(CType(Me.TxtMoneda4, TextBox).Text)
                        existen = 1
                    End If
                Next
                ' Without an order price, SugerirPrecio fills the price from list listaprecio and
                ' CotizacionMonedaProducto runs with codmoneda set to TextBox6.Tag.
                If existen = 0 Then
                    SugerirPrecio(producto, listaprecio)
                    codmoneda = TextBox6.Tag
                    CotizacionMonedaProducto()
                    ' When TextBox11 is 1, IVA is added to the suggested price. The rate comes
                    ' from TxtMoneda19 if CALCIVA is 0, otherwise from TxtMoneda22.
                    If TextBox11.Text = 1 Then
                        precioventa = CType(Me.TxtMoneda4, TextBox).Text
                        Dim iva As Decimal
                        If CALCIVA = 0 Then
                            iva = CType(Me.TxtMoneda19, TextBox).Text
                        Else
                            iva = CType(Me.TxtMoneda22, TextBox).Text
                        End If
                        ' Example: price 100 with IVA 10 gives 100 + 1000/100 = 110. The result
                        ' then goes through sentFuncion.Ajuste with 2 and is rounded to
                        ' canDecimales.
                        precioventa = precioventa + (precioventa * iva) / 100
                        precioventa = sentFuncion.Ajuste(precioventa, 2)

                        precioventa = Math.Round(precioventa, canDecimales)

                        CType(Me.TxtMoneda4, TextBox).Text = precioventa
                        TxtMoneda4.TextoSQL(precioventa)
                    End If
                End If
                ' The price shown now becomes the floor that both validation handlers enforce when
                ' ModificaPrecio is 2.
                precioventalista = CType(Me.TxtMoneda4, TextBox).Text
                If CType(Me.TxtMoneda18, TextBox).Text = "" Then CType(Me.TxtMoneda18, TextBox).Text = 0
                ultimocosto = CType(Me.TxtMoneda18, TextBox).Text
                ' TextBox10.Tag holds the product's CODMONEDA. When it differs from TextBox6.Tag,
                ' the cost is scaled by TxtMoneda15 / TxtMoneda1, for example 10 × 7000 / 1 =
                ' 70000. TxtMoneda1 must be nonzero here, or the Decimal division throws.
                If TextBox10.Tag <> TextBox6.Tag Then

                    ultimocosto = sentFuncion.Ajuste(ultimocosto * CType(Me.TxtMoneda15, TextBox).Text / CType(Me.TxtMoneda1, TextBox).Text, 2)
                End If
                CType(Me.TxtMoneda18, TextBox).Text = ultimocosto
                TxtMoneda18.TextoSQL(CType(Me.TxtMoneda18, TextBox).Text)
                costopro = CType(Me.TxtMoneda28, TextBox).Text
                costoproorigen = CType(Me.TxtMoneda28, TextBox).Text ' es usado para calcular el codif.nc
                If TextBox10.Tag <> TextBox6.Tag Then
                    costopro = sentFuncion.Ajuste(costopro * CType(Me.TxtMoneda15, TextBox).Text / CType(Me.TxtMoneda1, TextBox).Text, 2)
                End If
                CType(Me.TxtMoneda28, TextBox).Text = costopro
                TxtMoneda28.TextoSQL(CType(Me.TxtMoneda28, TextBox).Text)

                ' Amounts are filled only when saving is enabled and a quantity exists. Unlike
                ' txtmoneda4_Validated, this pass applies no discount.
                If Me.cmdGrabar.Enabled = True And CType(Me.TxtMoneda3, TextBox).Text <> "" Then

                    Dim canti As Decimal
                    canti = CType(Me.TxtMoneda3, TextBox).Text
                    Dim precioingresado As Decimal
                    precioingresado = CType(Me.TxtMoneda4, TextBox).Text

                    If ModificaPrecio = 2 Then
                        If precioingresado < precioventalista Then
                            Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                            TxtMoneda4.TextoSQL(precioventalista)
                            CType(Me.TxtMoneda4, TextBox).Focus()
                        End If
                    End If

                    ' A zero IVA percentage puts quantity × price into the exempt box TxtMoneda5
                    ' and zeroes the taxed box TxtMoneda6. Otherwise the product goes the other
                    ' way round.
                    If CType(Me.TxtMoneda19, TextBox).Text = 0 Then
                        'El Importe del iva=0
                        TxtMoneda5.TextoSQL(canti * precioingresado)
                        CType(Me.TxtMoneda6, TextBox).Text = 0
                    Else
                        'El importe del iva tiene valor
                        CType(Me.TxtMoneda5, TextBox).Text = 0
                        TxtMoneda6.TextoSQL(canti * (precioingresado))
                    End If
                End If

                ' TextBox19.Text is bound to NUMESTADOPRODUCTO. For "NOR" the current porcen is
                ' offered as an editable discount, and the commission comes from the seller in
                ' TextBox7.
                If TextBox19.Text.Trim = "NOR" Then
                    CType(Me.TxtMoneda29, TextBox).Text = porcen
                    CType(Me.TxtMoneda29, TextBox).ReadOnly = False

                    CType(Me.TxtMoneda30, TextBox).ReadOnly = False
                    comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                Else
                    CType(Me.TxtMoneda29, TextBox).ReadOnly = True
                    Dim codEstProd As Long, desEstadoProd As String
                    codEstProd = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")

                    desEstadoProd = funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", (codEstProd), EmpCodigo)
                    If desEstadoProd = "OFERTA" Then

                        CType(Me.TxtMoneda30, TextBox).ReadOnly = True
                        comision = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
                        Dim CodDescuento As Long
                        CodDescuento = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
                        porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", CodDescuento, EmpCodigo, "")
                        CType(Me.TxtMoneda29, TextBox).Text = porcen
                    End If
                End If

                CType(Me.TxtMoneda30, TextBox).Text = comision


                TxtMoneda29.TextoSQL(CType(Me.TxtMoneda29, TextBox).Text)

                TxtMoneda30.TextoSQL(CType(Me.TxtMoneda30, TextBox).Text)
                ' sal is the branch stock from the last row read above, or 0 when the branch had
                ' no row.
                CType(Me.TxtMoneda31, TextBox).Text = sal
                TxtMoneda31.TextoSQL(CType(Me.TxtMoneda31, TextBox).Text)
            Else
                ' Unknown barcode: the detail boxes are cleared and focus stays on the code box.
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()

            End If

        Else
            ' An empty code ends entry, so focus moves to save if it is enabled, otherwise to New.
            limpiarDetalle()
            If Me.cmdGrabar.Enabled = True Then
                Me.cmdGrabar.Focus()
            Else
                Me.cmdNuevo.Focus()
            End If
        End If ' fin textbox9
        ' The price box is locked on every path that reaches the end, including the unknown and
        ' empty code cases.
        CType(Me.TxtMoneda4, TextBox).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Recomputes the line amount after a price edit, and only in the "&amp;Grabar" or
    ''' "&amp;GrabarMod." save modes. Empty quantity, discount or price boxes are treated as 0
    ''' first.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then

                If CType(Me.TxtMoneda3, TextBox).Text.Length = 0 Then CType(Me.TxtMoneda3, TextBox).Text = 0

                If CType(Me.TxtMoneda29, TextBox).Text.Length = 0 Then CType(Me.TxtMoneda29, TextBox).Text = 0
                If CType(Me.TxtMoneda4, TextBox).Text.Length = 0 Then CType(Me.TxtMoneda4, TextBox).Text = 0


                Dim canti As Decimal
                canti = CType(Me.TxtMoneda3, TextBox).Text
                Dim precioingresado As Decimal
                precioingresado = CType(Me.TxtMoneda4, TextBox).Text
                Dim porcendesc As Decimal
                porcendesc = CType(Me.TxtMoneda29, TextBox).Text

                ' Below the list price, the floor price is restored both in the box and in
                ' precioingresado, so the amount below uses the floor.
                If ModificaPrecio = 2 Then
                    If precioingresado < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precioingresado = precioventalista
                        CType(Me.TxtMoneda4, TextBox).Focus()
                    End If
                End If


                ' Exempt path: canti × (price − price × discount / 100), rounded once to
                ' canDecimales. For example, 3 × (1000 − 125) = 2625 at a 12.5% discount.
                If CType(Me.TxtMoneda19, TextBox).Text = 0 Then
                    'El Importe del iva=0
                    TxtMoneda5.TextoSQL(Math.Round(canti * (precioingresado - (precioingresado * porcendesc / 100)), canDecimales))
                    CType(Me.TxtMoneda6, TextBox).Text = 0
                Else
                    'El importe del iva tiene valor
                    CType(Me.TxtMoneda5, TextBox).Text = 0
                    ' The taxed path rounds the discount amount on its own before subtracting it,
                    ' and Math.Round rounds halves to even. With canDecimales 0, price 5, discount
                    ' 10% and quantity 10, the discount 0.5 rounds to 0, giving 50. The exempt
                    ' formula would give 45.
                    TxtMoneda6.TextoSQL(Math.Round(canti * (precioingresado - Math.Round((precioingresado * porcendesc / 100), canDecimales)), canDecimales))
                    Dim dv As Decimal
                    dv = Math.Round(canti * (precioingresado - (precioingresado * porcendesc / 100)), canDecimales)
                End If
                cotizacionMP = CType(Me.TxtMoneda1, TextBox).Text
                ' A zero or negative price (after multiplying by the rate in TxtMoneda1) is
                ' reported, and the detail boxes are cleared.
                If precioingresado * cotizacionMP <= 0 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()

                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter in TxtMoneda10 moves focus to TxtMoneda11.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            CType(Me.TxtMoneda11, TextBox).Focus()
        End If
        ' A null character is marked handled, so the box does not process it.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any change to TxtMoneda10 triggers a full totals recalculation.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Resets the whole payment-entry row and puts focus on NumericUpDown1 for the next payment.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        ' Setting Value to 0 requires 0 to lie within the control's Minimum and Maximum, otherwise
        ' it throws.
        NumericUpDown1.Value = 0
        CType(Me.TxtMoneda13, TextBox).Text = ""
        CType(Me.TxtMoneda14, TextBox).Text = ""
        CType(Me.TxtMoneda16, TextBox).Text = "" 'saldografico
        TextBox22.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""

        NumericUpDown1.Focus()
    End Sub

    ''' <summary>
    ''' Clears only the amount, balance and TextBox25 fields. The counter, TxtMoneda14, TextBox22
    ''' and TextBox26 keep their values, unlike LimpiaFormaPago.
    ''' </summary>
    Private Sub Limpiardetallepago()
        CType(Me.TxtMoneda16, TextBox).Text = ""
        CType(Me.TxtMoneda13, TextBox).Text = ""
        TextBox25.Text = ""
    End Sub



End Class
End Namespace
