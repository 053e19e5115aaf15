' Handles line entry on a sales form. Validating a code typed or scanned into TextBox9 loads that
' product's description, price, cost, VAT, stock, discount and commission into the line fields.
' Validating the price in TxtMoneda4 then recomputes the line amount. A 13-character code starting
' with "20" is first split by CodigoBarra into a product code and a weight, and then goes back
' through the same validation. The form-level values EstadoDetalle, Linea and precioventalista
' carry state from code validation to price validation. The payment part builds and fills the
' detCobranza instalment table, and the text of textfocus2 sets the order of its steps.
Imports System.Data.SqlClient
Imports Datos.Datos
Imports Stock.Funcion
Imports WinPopup

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks the code up by barcode in PRODUCTOS for the current company. Validar_Tabla returning
    ''' zero is treated as "not found". A found code fills the line fields in a fixed order: product
    ''' data, price, cost conversion, stock check, subtotal, then discount and commission.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' The four amount boxes are switched to four decimals before any value is written to them,
        ' so the amounts set below are shown at that precision.
        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4
        Dim codProd As Long
        Dim precioventaoferta As Decimal
        If TextBox9.Text <> "" Then
            ' A 13-character code starting with "20" is rewritten by CodigoBarra to its product
            ' part, and CodigoBarra validates that shorter code itself.
            If TextBox9.Text.Length = 13 Then
                If TextBox9.Text.Substring(0, 2) = "20" Then
                    CodigoBarra()
                    Exit Sub
                End If
            End If
            codProd = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            ' A nonzero Long counts as True here, so any zero result from the lookup falls to the
            ' "does not exist" branch.
            If codProd Then
                TextBox6.ReadOnly = True 'la moneda ya no puede ser modificada
                ' On an invoice ("FAC"), a new line is refused once detVentas already holds
                ' cantidadLineas rows. Editing an existing line (EstadoDetalle other than 0) is
                ' still allowed.
                If detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And TextBox3.Text = "FAC" Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", 16, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                Else
                    ' For a new line the quantity is reset to 1, unless etiquetaPesable holds
                    ' "20". In that case the quantity already in TxtMoneda3, such as a weight
                    ' placed there by CodigoBarra, is kept.
                    If etiquetaPesable <> "20" Then
                        If EstadoDetalle = 0 Then
                            Dim dc As Decimal
                            dc = 1
                            TxtMoneda3.Text = dc
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        End If
                    End If
                    Dim l As Integer
                    ' Searches the detail rows for the same code. On a match, the form switches to
                    ' edit mode (EstadoDetalle = 2) with Linea as the 1-based row number, the
                    ' quantity box shows 1 and the price box shows the row's stored gross price.
                    For l = 1 To detVentas.Rows.Count
                        If EstadoDetalle = 2 And l = Linea = False Then
                            If detVentas.Rows(l - 1).Item("codigo") = TextBox9.Text Then
                                EstadoDetalle = 2
                                Linea = l
                                Dim cantiguardada, cantinuevo As Decimal
                                cantiguardada = detVentas.Rows(l - 1).Item("Cantidad")
                                cantinuevo = TxtMoneda3.Text
                                TxtMoneda3.Text = 1
                                TxtMoneda4.Text = detVentas.Rows(l - 1).Item("precioventabruto")
                                Exit For
                            End If
                        Else
                            If EstadoDetalle = 0 Then
                                If detVentas.Rows(l - 1).Item("codigo") = TextBox9.Text Then
                                    EstadoDetalle = 2
                                    Linea = l
                                    Dim cantiguardada, cantinuevo As Decimal
                                    cantiguardada = detVentas.Rows(l - 1).Item("Cantidad")
                                    cantinuevo = TxtMoneda3.Text
                                    TxtMoneda3.Text = 1
                                    TxtMoneda4.Text = detVentas.Rows(l - 1).Item("precioventabruto")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    ' The old bindings are cleared before new ones are added because a control
                    ' accepts only one binding per property. Each field binds to the first row of
                    ' the returned "Table", so the boxes show that product's values.
                    Dim DatosProd, TalleDts As New DataSet
                    TextBox9.Tag = codProd
                    DatosProd.Dispose()
                    DatosProd.Clear()
                    DatosProd = sentVentas.Productos_Datos(codProd, Principal.EmpCodigo, Principal.SucCodigo, 1, TextBox6.Tag)
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()
                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()
                    TextBox10.DataBindings.Add(New Binding("Text", DatosProd, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", DatosProd, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New Binding("Text", DatosProd, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New Binding("Text", DatosProd, "Table.COSTOPP"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", DatosProd, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", DatosProd, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", DatosProd, "Table.PORCENTAJEDESCUENTO"))
                    TextBox19.DataBindings.Add(New Binding("Text", DatosProd, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", DatosProd, "Table.PRODUCTOACTIVO"))
                    ' A tax-exempt client gets a VAT percentage of 0 and a coefficient of 1, so
                    ' the amounts below go to the untaxed column.
                    If ClienteExento = 1 Then
                        TxtMoneda19.Text = 0
                        TxtMoneda20.Text = 1

                    End If
                    ' The Tag is bound to PRODUCTOACTIVO, so a product flagged 0 is rejected
                    ' before any price or stock work is done.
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
                    ' A new line starts from price 0. An edited line keeps the price copied from
                    ' its detVentas row into precioventaoferta.
                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        precioventaoferta = TxtMoneda4.Text
                    End If

                    'buscar precio lista y precio oferta
                    SugerirPrecio(codProd, listaprecio)
                    'fin de lista precio y oferta
                    codmoneda = TextBox6.Tag
                    CotizacionMonedaProducto()
                    ' When TextBox11 is 1, the shown price is rebuilt from precioventalista plus
                    ' VAT, using TxtMoneda19 or, when Principal.CALCIVA is not 0, TxtMoneda22.
                    ' Example: base 100 with 21 gives 121, then Ajuste to 2 places and rounding to
                    ' canDecimales.
                    If TextBox11.Text = 1 Then
                        Dim precioventa As Decimal
                        Dim preciobase As Decimal = precioventalista
                        Dim porcentajeiva As Decimal
                        If Principal.CALCIVA = 0 Then
                            porcentajeiva = TxtMoneda19.Text
                        Else
                            porcentajeiva = TxtMoneda22.Text
                        End If
                        precioventa = preciobase + ((preciobase * porcentajeiva) / 100)
                        precioventa = sentFuncion.Ajuste(precioventa, 2)
                        precioventa = Math.Round(precioventa, canDecimales)
                        TxtMoneda4.Text = precioventa
                        TxtMoneda4.TextoSQL(precioventa)
                    End If
                    ' Whatever price ended up in TxtMoneda4 becomes the list price that both
                    ' handlers later use as the floor when ModificaPrecio is 2.
                    precioventalista = TxtMoneda4.Text
                    If TxtMoneda18.Text = "" Then
                        TxtMoneda18.Text = 0
                    End If
                    ultimocosto = TxtMoneda18.Text
                    ' If the product's currency (bound to TextBox10.Tag) differs from the document
                    ' currency (TextBox6.Tag), the cost is scaled by TxtMoneda15 / TxtMoneda1 and
                    ' adjusted to 2 places. Example: 10 × 40 / 1 gives 400.
                    If TextBox10.Tag <> TextBox6.Tag Then ultimocosto = sentFuncion.Ajuste(ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text, 2)

                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    costopro = TxtMoneda28.Text
                    ' costoproorigen keeps the cost in the product's own currency before the same
                    ' conversion is applied to costopro.
                    costoproorigen = TxtMoneda28.Text
                    If TextBox10.Tag <> TextBox6.Tag Then costopro = sentFuncion.Ajuste(costopro * TxtMoneda15.Text / TxtMoneda1.Text, 2)
                    TxtMoneda28.Text = costopro
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                    ' Reads this product's stock for the branch. With StockNegativo at 0, an
                    ' existence of 0, a requested quantity above the existence, or no row at all
                    ' shows a warning and calls agregarNuevoDetalle. The last existence read is
                    ' later shown in TxtMoneda31, and it stays 0 when no row is returned.
                    dr = sentVentas.Producto_Sucursal(TextBox9.Tag, txtNumSucursal.Tag)
                    Dim cantpedida, existencia As Decimal
                    cantpedida = TxtMoneda3.Text
                    If dr.HasRows = True Then
                        Do While dr.Read
                            existencia = dr.Item("cantidad")
                            If existencia = 0 And StockNegativo = 0 Then
                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, 16, "Ventas")
                            Else
                                If cantpedida > existencia And StockNegativo = 0 Then
                                    men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    MsgBox(men, 16, "Ventas")
                                End If
                            End If
                        Loop
                    Else
                        If StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, 16, "Ventas")
                        End If
                    End If
                    dr.Close()
                    ' Writes the subtotal as quantity × gross price, for example 2 × 50 = 100. It
                    ' goes into TxtMoneda5 when the VAT percentage is 0 and into TxtMoneda6
                    ' otherwise, and the other box is zeroed.
                    If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                        Dim cant As Decimal = TxtMoneda3.Text
                        Dim precioventabruto As Decimal = TxtMoneda4.Text
                        If ModificaPrecio = 2 Then
                            If precioventabruto < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                TxtMoneda4.Focus()
                            End If
                        End If
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(cant * precioventabruto)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(cant * precioventabruto)
                        End If
                    End If
                    ' For state "NOR", both the discount and commission boxes stay editable, and
                    ' the commission comes from the salesperson in TextBox7. Otherwise the
                    ' discount box is locked, and an "OFERTA" product takes its commission from
                    ' PRODUCTOS and also locks the commission box.
                    If TextBox19.Text.Trim = "NOR" Then
                        TxtMoneda29.ReadOnly = False
                        TxtMoneda30.ReadOnly = False
                        comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                        Dim coddescu As Long = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                        porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddescu, Principal.EmpCodigo)
                        TxtMoneda29.Text = porcen
                    Else
                        TxtMoneda29.ReadOnly = True
                        Dim codestado As Decimal = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                        Dim estado As String
                        estado = Principal.funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestado, Principal.EmpCodigo)
                        If estado = "OFERTA" Then
                            TxtMoneda30.ReadOnly = True
                            comision = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                            Dim coddescu As Long = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                            porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddescu, Principal.EmpCodigo)
                            TxtMoneda29.Text = porcen
                        Else
                            Dim coddescu As Decimal = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                            porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddescu, Principal.EmpCodigo)
                        End If
                    End If

                    ' Formats the discount, commission and existence values written above for
                    ' display.
                    TxtMoneda30.Text = comision
                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                    TxtMoneda31.Text = existencia
                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                End If
            Else
                ' An unknown code clears the line and returns focus to the code box; an empty code
                ' only clears it.
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
        End If
    End Sub
    ''' <summary>
    ''' Reads a 13-character code as "20", five product characters, then five weight characters in
    ''' thousandths. Example: 2012345012506 gives product 12345 and weight 1250 / 1000 = 1.25. The
    ''' thirteenth character is not read.
    ''' </summary>
    Private Sub CodigoBarra()
        Dim Codigo As String = TextBox9.Text
        Dim Producto As String = Codigo.Substring(2, 5)
        Dim prefijo As String = Codigo.Substring(0, 2)
        Dim Peso As Decimal
        If prefijo = "20" Then
            Peso = Codigo.Substring(7, 5)
            Peso = Peso / 1000
            ' The code box is replaced with the 5-character product code before the validation
            ' handler is re-run, so that call does the ordinary lookup instead of coming back
            ' here.
            TextBox9.Text = Producto
            TxtMoneda3.TextoSQL(Peso)
            TextBox9_Validated(Nothing, Nothing)
            ' The quantity handler runs after the product is loaded. An empty quantity afterwards
            ' means the line was dropped, so the detail is cleared.
            TxtMoneda3_Validated(Nothing, Nothing)

            If TxtMoneda3.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs only while the save button shows "&amp;Grabar" or "&amp;GrabarMod.". Empty quantity,
    ''' discount and price boxes are first set to 0 so the conversions below have a number.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        Dim cantidad As Decimal
        Dim precio As Decimal
        Dim descuento As Decimal
        Dim totproducto As Decimal

        If cmdGrabar.Enabled Then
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
                Dim its As Integer
                Dim cantant, cantpedida As Decimal
                ' If the code is already in detVentas, the typed quantity is added to that row's
                ' quantity. Example: 3 stored plus 2 typed gives 5.
                For its = 1 To detVentas.Rows.Count
                    If detVentas.Rows(its - 1).Item("codigo") = TextBox9.Text Then
                        cantant = detVentas.Rows(its - 1).Item("Cantidad")
                        cantpedida = TxtMoneda3.Text
                        TxtMoneda3.Text = cantant + cantpedida
                        Exit For

                    End If
                Next
                cantidad = TxtMoneda3.Text
                precio = TxtMoneda4.Text
                descuento = TxtMoneda29.Text
                ' With ModificaPrecio at 2, a price below precioventalista is put back to the list
                ' price, both in the box and in the value used for the amount.
                If ModificaPrecio = 2 Then
                    If precio < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                ' The line amount is quantity × (price − price × discount / 100), rounded to
                ' canDecimales. Example: 2 × (100 − 10) = 180 for a 10% discount. In the taxed
                ' branch, the discount amount is rounded on its own first.
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round((cantidad * (precio - ((precio * descuento) / 100))), canDecimales))
                    TxtMoneda6.Text = 0

                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round((cantidad * (precio - Math.Round((precio * descuento) / 100, canDecimales))), canDecimales))
                    totproducto = Math.Round((cantidad * (precio - ((precio * descuento) / 100))), canDecimales)
                End If
                cotizacionMP = TxtMoneda1.Text

                ' A zero or negative price once multiplied by TxtMoneda1 rejects the product and
                ' clears the line.
                If (precio * cotizacionMP) <= 0 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus on to TxtMoneda11. A key whose code is 0 is marked handled so the box
    ''' ignores it.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Changing this amount only recomputes the document totals through MakeTotales.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Resets the whole payment entry, including the instalment count, and puts focus back on
    ''' NumericUpDown1 to start a new payment.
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
    ''' Clears just the instalment number, amount and due date, leaving the other payment fields for
    ''' the next instalment.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
    ''' <summary>
    ''' The text of textfocus2 acts as a step marker. After "linea" and an added instalment it is
    ''' set to "agregarcuotas()", so the second test also passes in the same call, and a new
    ''' instalment is followed at once by agregarcuotas. A refused one keeps its typed fields.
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
    ''' Creates a new empty detCobranza table with Lin and Cuota as Long, and Importe and
    ''' Vencimiento as strings. It replaces the form's reference, so it must run before
    ''' MakeDataSetCobranza adds the table to the data set.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim cta As DataColumn = New DataColumn("Lin")
        cta.DataType = GetType(Long)
        Dim nrocta As DataColumn = New DataColumn("Cuota")
        nrocta.DataType = GetType(Long)
        Dim saldo As DataColumn = New DataColumn("Importe")
        saldo.DataType = GetType(String)
        Dim fechav As DataColumn = New DataColumn("Vencimiento")
        fechav.DataType = GetType(String)

        detCobranza.Columns.Add(cta)
        detCobranza.Columns.Add(nrocta)
        detCobranza.Columns.Add(saldo)
        detCobranza.Columns.Add(fechav)

    End Function
    ''' <summary>
    ''' The table is added to myDataSet2 only if no table with that name is there yet. With
    ''' EstadoDetalle2 at 2, row Linea_2 (1-based) is overwritten and edit mode is reset to 0.
    ''' Otherwise a row is appended with Lin set to the row count plus 1, so with 2 rows the new one
    ''' is Lin 3 at index 2.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If (myDataSet2.Tables.Contains("detCobranza")) = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim Linea As Integer
            Linea = detCobranza.Rows.Count + 1
            Dim dr As DataRow
            dr = detCobranza.NewRow
            dr.Item("Lin") = Linea
            detCobranza.Rows.Add(dr)
            detCobranza.Rows(Linea - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea - 1).Item("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea - 1).Item("Vencimiento") = TextBox25.Text
        End If
    End Function


End Class
End Namespace
